' Prepares shared printing state for the module's reports: a fixed-width header line, a
' fixed-pitch font, page setup and the number of text lines that fit on a page. PrinterSetup is
' the entry point for a job. It runs sFontDialog, may show the font and page setup dialogs, and
' ends by calling BeregnLpp, which stores the result in lpp. A cancel or an exception sets the
' module-wide abort flag rather than raising. Page settings accepted on the first interactive run
' are stored in DefaultPrinterSettings and reused later without asking.
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.IO
Imports System.Windows.Forms

Partial Module Module4

    ''' <summary>
    ''' Each report has its own PrintDocument, and WithEvents lets handlers attach to their events
    ''' through Handles clauses.
    ''' </summary>
    Dim WithEvents QueryDoc As PrintDocument
    Dim WithEvents M1Doc As PrintDocument
    Dim WithEvents M2Doc As PrintDocument
    Dim WithEvents M3Doc As PrintDocument
    Dim WithEvents M4Doc As PrintDocument
    Dim WithEvents PrintStandings As PrintDocument
    Dim WithEvents PrintTStandings As PrintDocument
    Dim WithEvents POT As PrintDocument
    Dim WithEvents Players1 As PrintDocument
    Dim WithEvents Players2 As PrintDocument
    Dim WithEvents PlayersPod As PrintDocument
    Dim WithEvents PlayersCC As PrintDocument
    Dim WithEvents PlayersAB As PrintDocument
    Dim WithEvents PlayersPro As PrintDocument
    Dim WithEvents PreReg As PrintDocument
    Dim WithEvents SelectedPlayers As PrintDocument
    Dim WithEvents PrintBrackets As PrintDocument
    Dim WithEvents TeamMaster As PrintDocument
    Dim WithEvents TeamActive As PrintDocument

    Dim lbox As New ListBox
    Dim rbox As New RichTextBox
    Dim printFont As Font
    Dim cFont As New Font("Courier New", 12, FontStyle.Regular)
    Dim Font8 As New Font("Courier New", 8, FontStyle.Regular)
    Dim dlgPS As New PageSetupDialog
    Dim dlgFD As New FontDialog
    Dim dlgPP As New PrintPreviewDialog
    Dim dlgPD As New PrintDialog
    ''' <summary>
    ''' Set to True when a dialog is cancelled or a setup step throws; nothing here resets it to
    ''' False.
    ''' </summary>
    Dim abort As Boolean = False
    Dim fileToPrint As StreamReader
    Dim iPrintAreaHeight As Integer
    ''' <summary>
    ''' lpp holds the lines-per-page count written by BeregnLpp.
    ''' </summary>
    Dim r, v, lpp, prunder As Integer
    Dim prl1, prl2 As String
    Dim linie As String
    Dim response As MsgBoxResult
    Dim wrindx As Integer
    Dim idrop As Integer
    Dim tb As Integer
    Dim wsw As Integer

    ''' <summary>
    ''' Pads the header to at least 63 characters so that text appended after it lines up in a
    ''' fixed-pitch font. For example, a 40-character header gets 23 spaces, while a 70-character
    ''' one gets a single separating space and becomes 71.
    ''' </summary>
    Private Sub FirstLine()
        linie = AppShortName & Space(5) & FO(nx).event_name
        If Len(linie) < 63 Then
            linie = linie & Space(63 - Len(linie))
        Else
            linie = linie & " "
        End If
    End Sub

    Private Sub PrinterSetup(ByVal pJob As PrintDocument)
        Try
            'Set Font
            sFontDialog()
            ' The font dialog appears only for a non-collected print when no font name or size is
            ' saved; cancelling it aborts the job.
            If CollectedPrint = False AndAlso (Len(BrugerFont) = 0 OrElse BrugerFS = 0) Then
                If dlgFD.ShowDialog = Windows.Forms.DialogResult.OK Then
                    BrugerFont = dlgFD.Font.Name
                    BrugerFS = dlgFD.Font.Size
                Else
                    abort = True
                    Exit Sub
                End If
            End If

            Dim m As New System.Drawing.Printing.Margins(30, 30, 30, 30)

            With dlgPS
                .Document = pJob
                ' Collected prints always use the fixed 30-unit margins and never show the page
                ' setup dialog.
                If CollectedPrint = False Then
                    If PrinterPageSetupDefault = False Then
                        .PageSettings.Margins = m
                    Else
                        .PageSettings.Color = DefaultPrinterSettings.BrugerColor
                        .PageSettings.Landscape = DefaultPrinterSettings.Landscape
                        .PageSettings.Margins.Left = DefaultPrinterSettings.MarginsLeft
                        .PageSettings.Margins.Right = DefaultPrinterSettings.MarginsRight
                        .PageSettings.Margins.Top = DefaultPrinterSettings.MarginsTop
                        .PageSettings.Margins.Bottom = DefaultPrinterSettings.MarginsBottom
                        .PageSettings.PaperSize = DefaultPrinterSettings.PaperSize
                    End If
                Else
                    .PageSettings.Margins = m
                End If

                ' The dialog is shown only until a setup is first accepted; after that
                ' PrinterPageSetupDefault is True and the stored settings are applied instead.
                If CollectedPrint = False AndAlso PrinterPageSetupDefault = False Then
                    If .ShowDialog <> Windows.Forms.DialogResult.OK Then
                        abort = True
                        Exit Sub
                    Else
                        If PrinterPageSetupDefault = False Then
                            DefaultPrinterSettings.BrugerColor = dlgPS.PageSettings.Color
                            DefaultPrinterSettings.Landscape = dlgPS.PageSettings.Landscape
                            DefaultPrinterSettings.MarginsLeft = dlgPS.PageSettings.Margins.Left
                            DefaultPrinterSettings.MarginsRight = dlgPS.PageSettings.Margins.Right
                            DefaultPrinterSettings.MarginsTop = dlgPS.PageSettings.Margins.Top
                            DefaultPrinterSettings.MarginsBottom = dlgPS.PageSettings.Margins.Bottom
                            DefaultPrinterSettings.PaperSize = dlgPS.PageSettings.PaperSize
                            PrinterPageSetupDefault = True
                        End If
                    End If
                End If
                ' This must run after the page settings are final, because lpp depends on paper
                ' size, orientation and margins.
                BeregnLpp(pJob.DocumentName)
            End With

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            abort = True
        End Try
    End Sub

    Private Sub BeregnLpp(ByVal pjob As String)
        Try
            Dim tot As Integer
            Select Case pjob
                ' Standings reports subtract eight lines from the page count instead of six.
                Case "Standings", "TStandings"
                    tot = 8
                Case Else
                    tot = 6
            End Select
            With dlgPS.PageSettings
                ' In landscape, the paper width becomes the vertical extent. For example, a
                ' portrait height of 1100 with 30 top and bottom margins gives 1040; with a font
                ' height of 19, Int(1040/19) is 54, and minus 6 gives an lpp of 48.
                iPrintAreaHeight = Int(If(.Landscape, .PaperSize.Width, .PaperSize.Height) - .Margins.Top - .Margins.Bottom)
                lpp = Int((iPrintAreaHeight) / dlgFD.Font.Height) - tot
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            abort = True
        End Try
    End Sub

    Private Sub sFontDialog()
        Try
            With dlgFD
                ' Only fixed-pitch fonts are allowed so that columns aligned with Space padding
                ' stay aligned on paper.
                .FixedPitchOnly = True
                .FontMustExist = True

                ' Falls back to Courier New 12 when no font name or size has been saved.
                If Len(BrugerFont) = 0 OrElse BrugerFS = 0 Then
                    .Font = cFont
                Else
                    Dim f As New Font(BrugerFont, BrugerFS)
                    .Font = f
                End If
            End With

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            abort = True
        End Try
    End Sub

    ''' <summary>
    ''' Enables print-to-file, page ranges and selection in the shared print dialog; an error sets
    ''' abort.
    ''' </summary>
    Private Sub sPrintDialog()
        Try
            With dlgPD
                .AllowPrintToFile = True
                .AllowSomePages = True
                .AllowSelection = True
                .ShowNetwork = True
                .ShowHelp = False
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            abort = True
        End Try
    End Sub

    Private Sub StandardFooter()
        ' Appends the certification text on a new line, followed by a form-feed character
        ' (Chr(12)).
        rbox.Text = rbox.Text & vbCrLf & WOTCcert & Chr(12)
    End Sub
End Module
