' Builds and prints tournament reports for side events, and loads and saves the side-event data
' files. PrintLJob drives printing: it picks a report by name and runs PrinterSetup to set the
' font and page layout. A list builder then writes paginated plain text into the off-screen rbox,
' and PrintLJob copies that text into H1.RichTextBoxPrintCtrl1, shrinks each footer with f8 and
' starts the matching PrintDocument, whose BeginPrint and PrintPage handlers feed the control page
' by page through checkPrint. The module-level abort flag lets any step cancel the rest, while L
' and lpp carry the line count and page capacity between the list builders and their header
' routines. FirstSE must set the file paths before in_Lfaste, in_Lturn, gem_Lfaste, gem_Lturn or
' gem_Ldelt touch the files.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports System.IO
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.ControlChars

Module ModSideEvents
    ''' <summary>
    ''' ReportName must match one of the six Case labels, and any other value does nothing. sw is
    ''' used only by the random-draw report, as the number of players to draw. Every case runs the
    ''' same steps in the same order, and those steps are explained under the Rwinners case.
    ''' </summary>
    Sub PrintLJob(ByVal ReportName As String, ByVal sw As Integer)

        Dim msgL1852 As MsgBoxResult

        ' With no printer installed the user may still go on. The question defaults to No, and any
        ' answer but Yes leaves without printing.
        If PrinterSettings.InstalledPrinters.Count = 0 Then
            msgL1852 = MsgBox(langL(1459, 1), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
            If msgL1852 <> MsgBoxResult.Yes Then Exit Sub
        End If

        ' The error handler is armed only after the printer question. abort is cleared here
        ' because PrinterSetup, the list builders and their helpers set it to stop the job, and a
        ' value left from an earlier run would otherwise end this one at once.
        On Error GoTo PROC_ERR
        abort = False
        WOTCcertification()

        Select Case ReportName

            Case "Rwinners"
                ' A new document is made for each job. Assigning it to the WithEvents field hooks
                ' it to Rwinners_BeginPrint and Rwinners_PrintPage, and PrinterSetup receives it
                ' so the page setup dialog edits this document's settings.
                Rwinners = New PrintDocument()
                PrinterSetup(Rwinners)
                If abort = True Then Exit Sub
                ' Builds the report text in rbox. It sets abort when there is nothing to print or
                ' the user cancels the confirmation.
                RWinnersList()
                If abort = True Then Exit Sub
                ' The font chosen in PrinterSetup is applied before the text is copied, so the
                ' whole body prints in that fixed-pitch font, and f8 later changes only the
                ' footers.
                H1.RichTextBoxPrintCtrl1.Font = dlgFD.Font
                H1.RichTextBoxPrintCtrl1.Text = rbox.Text
                ' Carries the margins, paper and orientation chosen in page setup onto the
                ' document, and re-pointing the dialog keeps both on the same settings.
                Rwinners.DefaultPageSettings = dlgPS.PageSettings
                dlgPS.Document = Rwinners
                Call sPrintDialog()
                ' Binding the print dialog to the document makes the printer, page range and
                ' copies chosen there apply to this run. Cancel leaves without printing.
                dlgPD.Document = Rwinners
                If dlgPD.ShowDialog() <> DialogResult.OK Then Exit Sub

                ' Lets the closing dialog finish repainting before f8 walks the text and Print
                ' raises the printing events.
                Application.DoEvents()
                f8()

                ' Print raises BeginPrint once, which resets checkPrint, then raises PrintPage
                ' until a handler reports no more pages.
                Rwinners.Print()

                Exit Sub
            Case "RXrandom"
                ' Same sequence as the winners report; only the list builder differs, and here it
                ' receives sw as the number of players to draw.
                RXrandom = New PrintDocument()
                PrinterSetup(RXrandom)
                If abort = True Then Exit Sub
                RXrandomList(sw)
                If abort = True Then Exit Sub
                H1.RichTextBoxPrintCtrl1.Font = dlgFD.Font
                H1.RichTextBoxPrintCtrl1.Text = rbox.Text
                RXrandom.DefaultPageSettings = dlgPS.PageSettings
                dlgPS.Document = RXrandom
                Call sPrintDialog()
                dlgPD.Document = RXrandom
                If dlgPD.ShowDialog() <> DialogResult.OK Then Exit Sub

                Application.DoEvents()
                f8()

                RXrandom.Print()

                Exit Sub
            Case "Ropen"
                ' Same sequence, listing tournaments that are still open for players.
                Ropen = New PrintDocument()
                PrinterSetup(Ropen)
                If abort = True Then Exit Sub
                RopenList()
                If abort = True Then Exit Sub
                H1.RichTextBoxPrintCtrl1.Font = dlgFD.Font
                H1.RichTextBoxPrintCtrl1.Text = rbox.Text
                Ropen.DefaultPageSettings = dlgPS.PageSettings
                dlgPS.Document = Ropen
                Call sPrintDialog()
                dlgPD.Document = Ropen
                If dlgPD.ShowDialog() <> DialogResult.OK Then Exit Sub

                Application.DoEvents()
                f8()

                Ropen.Print()

                Exit Sub
            Case "Rrunning"
                ' Same sequence, listing tournaments that are running.
                Rrunning = New PrintDocument()
                PrinterSetup(Rrunning)
                If abort = True Then Exit Sub
                RrunningList()
                If abort = True Then Exit Sub
                H1.RichTextBoxPrintCtrl1.Font = dlgFD.Font
                H1.RichTextBoxPrintCtrl1.Text = rbox.Text
                Rrunning.DefaultPageSettings = dlgPS.PageSettings
                dlgPS.Document = Rrunning
                Call sPrintDialog()
                dlgPD.Document = Rrunning
                If dlgPD.ShowDialog() <> DialogResult.OK Then Exit Sub

                Application.DoEvents()
                f8()

                Rrunning.Print()

                Exit Sub
            Case "Rall"
                ' Same sequence, listing every tournament whatever its state.
                Rall = New PrintDocument()
                PrinterSetup(Rall)
                If abort = True Then Exit Sub
                RallList()
                If abort = True Then Exit Sub
                H1.RichTextBoxPrintCtrl1.Font = dlgFD.Font
                H1.RichTextBoxPrintCtrl1.Text = rbox.Text
                Rall.DefaultPageSettings = dlgPS.PageSettings
                dlgPS.Document = Rall
                Call sPrintDialog()
                dlgPD.Document = Rall
                If dlgPD.ShowDialog() <> DialogResult.OK Then Exit Sub

                Application.DoEvents()
                f8()

                Rall.Print()

                Exit Sub
            Case "Rsummary"
                ' Same sequence for the event summary.
                Rsummary = New PrintDocument()
                PrinterSetup(Rsummary)
                If abort = True Then Exit Sub
                RsummaryList()
                If abort = True Then Exit Sub

                H1.RichTextBoxPrintCtrl1.Font = dlgFD.Font
                H1.RichTextBoxPrintCtrl1.Text = rbox.Text
                Rsummary.DefaultPageSettings = dlgPS.PageSettings
                dlgPS.Document = Rsummary

                Call sPrintDialog()
                dlgPD.Document = Rsummary
                If dlgPD.ShowDialog() <> DialogResult.OK Then Exit Sub

                Application.DoEvents()
                f8()

                Rsummary.Print()


                Exit Sub

        End Select

        Exit Sub

PROC_ERR:

        ' A runtime error from any step ends the job here, showing the error number and text, and
        ' abort is left as it was.
        MsgBox(Err.Number & " " & Err.Description, MsgBoxStyle.Exclamation)
    End Sub
    ''' <summary>
    ''' The text of Print > Event Summary, for View > Event Summary.
    ''' </summary>
    Friend Function SummaryText() As String
        ' Builds the same text as the printed summary in rbox, closing footer and form feed
        ' included, but skips all printer and dialog steps. The next report built overwrites that
        ' text.
        RsummaryList()
        Return rbox.Text
    End Function
    Public Sub FirstSE()
        '
        '     made at 24.02.2007 17:21:52
        '
        On Error GoTo PROC_ERR
        ' Each data file is named from SEdir, FOL.ident and a fixed numeric suffix, so FOL.ident
        ' must be set before this runs and again whenever it changes. The load and save routines
        ' below use only these paths.
        fileSEdata = SEdir & FOL.ident & "351.dat"
        fileSEdelt = SEdir & FOL.ident & "352.dat"
        fileSEturn = SEdir & FOL.ident & "353.dat"
        fileSEbtxt = SEdir & FOL.ident & "354.txt"
        fileSEjudge = SEdir & FOL.ident & "355.dat"
        fileSElog = SEdir & FOL.ident & "356.txt"
        fileSENotePad = SEdir & FOL.ident & "357.txt"

        Exit Sub
PROC_ERR:
        MsgBox(Err.Number & " " & Err.Description, MsgBoxStyle.Exclamation)

    End Sub
    ''' <summary>
    ''' Reads the first line of the header file, a tab-separated record in the field order
    ''' gem_Lfaste writes, and copies its 19 fields into FOL. A missing file leaves FOL untouched.
    ''' </summary>
    Public Sub in_Lfaste()
        Dim linie As String
        Dim filnr As Integer
        '
        '    read Hold
        '
        If File.Exists(fileSEdata) Then
            filnr = FreeFile()
            FileOpen(filnr, fileSEdata, OpenMode.Input)
            linie = LineInput(filnr)
            FileClose(filnr)

            ' From here on, a failed conversion such as Val or CBool on unexpected text is
            ' skipped, and that FOL field keeps its previous value.
            On Error Resume Next
            With H1.AxMSFlexGrid1
                '
                'read standard data
                '
                .Redraw = False
                .Clear()
                .Rows = 1
                .Cols = 19
                ' AddItem splits the tab-separated line into the grid's 19 cells and inserts it as
                ' row 0, which the reads below take apart column by column.
                .AddItem(linie, 0)
                '
                .Redraw = True
                '
                .Redraw = False
                .Row = 0
                .Col = 0
                FOL.tnavn = .Text
                .Col = 1
                FOL.ident = .Text
                .Col = 2
                FOL.hostevent = .Text
                .Col = 3
                FOL.Address1 = .Text
                .Col = 4
                FOL.Address2 = .Text
                .Col = 5
                FOL.City = .Text
                .Col = 6
                FOL.Region = .Text
                .Col = 7
                FOL.Zip = .Text
                .Col = 8
                FOL.event_date = .Text
                .Col = 9
                FOL.country_code = .Text
                .Col = 10
                FOL.organization = .Text
                .Col = 11
                FOL.OrganizerPin = Val(.Text)
                .Col = 12
                FOL.organizer = .Text
                .Col = 13
                FOL.HeadJudgePin = Val(.Text)
                .Col = 14
                FOL.HeadJudgeName = .Text
                .Col = 15
                FOL.nsekvens = Val(.Text)
                .Col = 16
                ' gem_Lfaste writes the Booleans as their text, so CBool reads them back from that
                ' same text.
                FOL.prize2 = CBool(.Text)
                .Col = 17
                FOL.prize34 = CBool(.Text)
                .Col = 18
                FOL.MadeUpload = .Text
                '
                'slut
                .Redraw = True
            End With

        End If
    End Sub
    ''' <summary>
    ''' Overwrites the header file with FOL as a single tab-separated line, in the column order
    ''' in_Lfaste reads. No field may contain a tab, or in_Lfaste would read every later column
    ''' shifted.
    ''' </summary>
    Public Sub gem_Lfaste()
        Dim linie As String
        Dim filnr As Integer
        '
        'write
        '
        filnr = FreeFile()
        FileOpen(filnr, fileSEdata, OpenMode.Output)
        linie = FOL.tnavn & vbTab & FOL.ident & vbTab & FOL.hostevent & vbTab &
                FOL.Address1 & vbTab & FOL.Address2 & vbTab & FOL.City & vbTab &
                FOL.Region & vbTab & FOL.Zip & vbTab & FOL.event_date & vbTab &
                FOL.country_code & vbTab & FOL.organization & vbTab &
                FOL.OrganizerPin & vbTab & FOL.organizer & vbTab &
                FOL.HeadJudgePin & vbTab & FOL.HeadJudgeName & vbTab &
                FOL.nsekvens & vbTab & FOL.prize2 & vbTab & FOL.prize34 & vbTab & FOL.MadeUpload
        PrintLine(filnr, linie)
        FileClose(filnr)

    End Sub
    ''' <summary>
    ''' Loads the tournament list written by gem_Lturn: nine comma-separated values per record, read
    ''' back with Input in the same order. It sets ast to the number of records loaded, and a
    ''' missing file leaves SEturn and ast unchanged.
    ''' </summary>
    Public Sub in_Lturn()
        Dim kundebesked, filnr, i As Integer

        If Not File.Exists(fileSEturn) Then Exit Sub 'file not exist
        On Error GoTo PROC_ERR
        filnr = FreeFile()
        FileOpen(filnr, fileSEturn, OpenMode.Input)
        ' Records are stored from index 1, and slot 0 stays unused. A file with more than 1000
        ' records raises an error at record 1001. The handler then closes the file, shows the
        ' error, and ast counts only the records read in full.
        ReDim SEturn(1000)
        kundebesked = 0
        While Not EOF(filnr)
            kundebesked = kundebesked + 1
            i = kundebesked
            Input(filnr, SEturn(i).number) '1
            Input(filnr, SEturn(i).type) '2
            Input(filnr, SEturn(i).format) '3
            Input(filnr, SEturn(i).fee) '4
            Input(filnr, SEturn(i).players) '5
            Input(filnr, SEturn(i).status) '6
            Input(filnr, SEturn(i).FormatName) '7
            Input(filnr, SEturn(i).Judge) '8
            Input(filnr, SEturn(i).StartingTime) '9
        End While
        FileClose(filnr)
        ast = kundebesked
        ' Shrinks the array to the loaded count plus one spare slot and keeps the records; index
        ' ast + 1 exists but holds no record.
        ReDim Preserve SEturn(ast + 1)

        Exit Sub
PROC_ERR:
        If filnr > 0 Then FileClose(filnr)
        If kundebesked > 0 Then ast = kundebesked - 1
        MsgBox(Err.Number & " " & Err.Description, MsgBoxStyle.Exclamation)

    End Sub
    ''' <summary>
    ''' Writes records 1 to ast with WriteLine, which quotes strings and separates values with
    ''' commas, so in_Lturn can read them back with Input in the same field order. With ast at 0 the
    ''' existing file is left as it is, and any error is skipped silently.
    ''' </summary>
    Public Sub gem_Lturn()
        Dim i, k, filnr As Integer
        '
        On Error Resume Next
        If ast > 0 Then
            'open for output as
            filnr = FreeFile()
            FileOpen(filnr, fileSEturn, OpenMode.Output)
            For k = 1 To ast
                i = k
                WriteLine(filnr, SEturn(i).number, SEturn(i).type, _
                    SEturn(i).format, SEturn(i).fee, SEturn(i).players, SEturn(i).status, _
                    SEturn(i).FormatName, SEturn(i).Judge, SEturn(i).StartingTime)
            Next k
            FileClose(filnr)

        End If
    End Sub
    ''' <summary>
    ''' Writes 14 lines of 7 values for each tournament 1 to ast. The first and seventh values are
    ''' written as numbers through Val and the rest as text, so with ast at 2 the file holds 28
    ''' lines.
    ''' </summary>
    Public Sub gem_Ldelt()
        Dim c, r, filnr As Integer
        '
        If ast = 0 Then Exit Sub 'no data
        '
        On Error GoTo PROC_ERR
        'open for output as
        filnr = FreeFile()
        FileOpen(filnr, fileSEdelt, OpenMode.Output)

        For r = 1 To ast
            For c = 1 To 14
                WriteLine(filnr, Val(SEtdata(c, 1, r)), SEtdata(c, 2, r), _
                   SEtdata(c, 3, r), SEtdata(c, 4, r), SEtdata(c, 5, r), _
                   SEtdata(c, 6, r), Val(SEtdata(c, 7, r)))
            Next c
        Next r
        FileClose(filnr)
        Exit Sub
PROC_ERR:
        FileClose(filnr)
        MsgBox(Err.Description, MsgBoxStyle.Exclamation)
    End Sub
    ''' <summary>
    ''' Lists in fSideMain2.ListBox1 each entry of Games, from index 1 up, that has a format above
    ''' zero and is not a team game, storing the format number as item data. Sorting is turned off
    ''' so the item just added sits at index j, the index SetItemData needs. RsummaryList later
    ''' reads these item data to name the formats.
    ''' </summary>
    Public Sub FormatLkoder()
        Dim i, j As Integer
        Dim mylist As ListBox = fSideMain2.ListBox1
        mylist.Items.Clear()
        mylist.BeginUpdate()
        mylist.Sorted = False
        j = 0
        For i = 1 To UBound(Games)
            If Games(i).format > 0 Then
                If Not Games(i).Team Then
                    mylist.Items.Add(Games(i).GameName)
                    VB6.SetItemData(fSideMain2.ListBox1, j, Games(i).format)
                    j = j + 1
                End If
            End If
        Next i
        mylist.EndUpdate()
        mylist = Nothing
    End Sub
    ''' <summary>
    ''' Prepares the font and page layout for pJob before any text is built, because the list
    ''' builders rely on the lpp computed at the end. Cancelling either dialog, or any exception,
    ''' sets abort and returns.
    ''' </summary>
    Private Sub PrinterSetup(ByVal pJob As PrintDocument)
        Dim pageMargins As Margins


        Try
            sFontDialog()
            ' The font dialog is shown only while no font has been saved. After the first choice,
            ' the saved name and size are reused silently.
            If Len(BrugerFont) = 0 Or BrugerFS = 0 Then
                If dlgFD.ShowDialog() = DialogResult.OK Then
                    BrugerFont = dlgFD.Font.Name
                    BrugerFS = dlgFD.Font.Size
                Else
                    abort = True
                    Exit Sub
                End If
            End If
            ' Get default margins
            pageMargins = New Margins(30, 30, 30, 30)

            ' Pointing the dialog at pJob makes dlgPS.PageSettings that document's settings, so
            ' every change below lands on pJob.
            dlgPS.Document = pJob
            ' PrinterPageSetupDefault stays False until a page setup is accepted. Until then,
            ' margins of 30 hundredths of an inch are applied on each side; after that, the stored
            ' choices are applied instead.
            If Not PrinterPageSetupDefault Then
                'Use system default
                dlgPS.PageSettings.Margins = pageMargins
            Else
                'Use user defaults
                dlgPS.PageSettings.Color = DefaultPrinterSettings.BrugerColor
                dlgPS.PageSettings.Landscape = DefaultPrinterSettings.Landscape
                dlgPS.PageSettings.Margins.Left = DefaultPrinterSettings.MarginsLeft
                dlgPS.PageSettings.Margins.Right = DefaultPrinterSettings.MarginsRight
                dlgPS.PageSettings.Margins.Top = DefaultPrinterSettings.MarginsTop
                dlgPS.PageSettings.Margins.Bottom = DefaultPrinterSettings.MarginsBottom
                dlgPS.PageSettings.PaperSize = DefaultPrinterSettings.PaperSize
            End If
            ' The page setup dialog is shown only until it is accepted once. Cancelling it aborts
            ' this job and leaves the flag False, so the dialog appears again next time.
            If Not PrinterPageSetupDefault Then
                ' get user page settings
                If dlgPS.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
                    abort = True
                    Exit Sub
                End If
                ' update user defaults with changes
                DefaultPrinterSettings.BrugerColor = dlgPS.PageSettings.Color
                DefaultPrinterSettings.Landscape = dlgPS.PageSettings.Landscape
                DefaultPrinterSettings.MarginsLeft = dlgPS.PageSettings.Margins.Left
                DefaultPrinterSettings.MarginsRight = dlgPS.PageSettings.Margins.Right
                DefaultPrinterSettings.MarginsTop = dlgPS.PageSettings.Margins.Top
                DefaultPrinterSettings.MarginsBottom = dlgPS.PageSettings.Margins.Bottom
                DefaultPrinterSettings.PaperSize = dlgPS.PageSettings.PaperSize
                PrinterPageSetupDefault = True
            End If

            ' Runs last so lpp reflects both the final page settings and the font placed in dlgFD.
            BeregnLpp()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            abort = True
        End Try
    End Sub
    ''' <summary>
    ''' Computes lpp, the body lines per page. The printable height is the paper height (its width
    ''' in landscape) less the top and bottom margins; this is divided by the font height, and 6
    ''' header lines are taken off. For example, a height of 1100 with margins of 30 leaves 1040,
    ''' and a font height of 18 gives Int(57.8) = 57, so lpp is 51.
    ''' </summary>
    Private Sub BeregnLpp()
        Dim Editorhovede As Integer
        Try
            Editorhovede = 6
            With dlgPS.PageSettings

                iPrintAreaHeight = Int(If(.Landscape, .PaperSize.Width, .PaperSize.Height) - .Margins.Top - .Margins.Bottom)
                ' The 6 matches the value every header routine gives L after writing a page
                ' header.
                lpp = Int(iPrintAreaHeight / dlgFD.Font.Height) - Editorhovede
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            abort = True
        End Try
    End Sub
    ''' <summary>
    ''' Limits the font dialog to fixed-pitch fonts because the reports align columns with spaces.
    ''' It starts from the saved font, or from Courier New 12 when none is saved.
    ''' </summary>
    Private Sub sFontDialog()
        Try
            With dlgFD
                .FixedPitchOnly = True
                .FontMustExist = True
                Dim myfont As System.Drawing.Font
                If Len(BrugerFont) = 0 Or BrugerFS = 0 Then
                    .Font = cFont
                Else
                    myfont = New Font(BrugerFont, BrugerFS)
                    .Font = myfont
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            abort = True
        End Try
    End Sub
    ''' <summary>
    ''' Enables file output, page ranges, selection and the network button. The dialog is shared by
    ''' all reports, so these settings persist between jobs.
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
    ''' <summary>
    ''' Ends a page with a line break, the WOTCcert text and a form feed character, Chr(12). f8
    ''' later finds each WOTCcert copy to shrink it.
    ''' </summary>
    Private Sub StandardFooter()
        rbox.Text += vbCrLf & WOTCcert & Chr(12)
    End Sub
    ''' <summary>
    ''' Sets Font8 on every occurrence of WOTCcert in the print control text, searching without
    ''' regard to case. Each pass restarts one character after the previous match, and an exception
    ''' simply ends the loop. This must run after the text is assigned, since assigning Text
    ''' replaces all formatting.
    ''' </summary>
    Private Sub f8()
        Dim st As Integer
        st = 1
        Dim lng As Integer = Len(WOTCcert)
        Try
            With H1.RichTextBoxPrintCtrl1
                While InStr(st, .Text, WOTCcert, CompareMethod.Text) > 0
                    .SelectionStart = InStr(st, .Text, WOTCcert, CompareMethod.Text) - 1
                    ' A match starting at positions 1 to 9 has its selection moved back by one
                    ' character, while a match at position 0 is left where it was found.
                    If .SelectionStart < 10 AndAlso .SelectionStart > 0 Then .SelectionStart = .SelectionStart - 1
                    .SelectionLength = lng
                    .SelectionFont = Font8
                    st = InStr(st, .Text, WOTCcert, CompareMethod.Text) + 1
                End While
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' One document per report, each declared WithEvents so that its Handles clauses attach the
    ''' handlers below whenever PrintLJob assigns a new instance.
    ''' </summary>
    Private WithEvents Rwinners As PrintDocument
    Private WithEvents RXrandom As PrintDocument
    Private WithEvents Rrunning As PrintDocument
    Private WithEvents Ropen As PrintDocument
    Private WithEvents Rall As PrintDocument
    Private WithEvents Rsummary As PrintDocument

    Private printFont As System.Drawing.Font
    ''' <summary>
    ''' Index of the next character of the print control to print. All six documents share it, which
    ''' is why each BeginPrint resets it to 0.
    ''' </summary>
    Private checkPrint As Integer


    Private iPrintAreaHeight As Integer

    ''' <summary>
    ''' lpp is the body line count from BeregnLpp. L is the number of lines on the current page:
    ''' each header sets it to 6, each list line raises it, and once it passes lpp the builder
    ''' closes the page.
    ''' </summary>
    Private lpp As Integer
    Private L As Integer


    ''' <summary>
    ''' Scratch line shared by the list builders and the header routines.
    ''' </summary>
    Dim linie As String
    ''' <summary>
    ''' Off-screen controls: rbox collects the report text before it is copied to the print control,
    ''' and lbox sorts report lines through its Sorted property.
    ''' </summary>
    Dim rbox As New System.Windows.Forms.RichTextBox
    Dim lbox As New System.Windows.Forms.ListBox

    Dim cFont As New Font("Courier New", 12, FontStyle.Regular)
    Dim Font8 As New Font("Courier New", 8.0, FontStyle.Regular)
    ''' <summary>
    ''' The dialogs live as long as the module, so the page settings and chosen font carry over from
    ''' one print job to the next.
    ''' </summary>
    Dim dlgPS As New PageSetupDialog
    Dim dlgFD As New FontDialog
    Dim dlgPD As New PrintDialog
    ''' <summary>
    ''' Set by any step that cancels or fails. PrintLJob checks it after setup and again after the
    ''' text is built.
    ''' </summary>
    Dim abort As Boolean = False

    ''' <summary>
    ''' Lists the winner of each tournament with status 2. Row 13 is used when its fifth column is
    ''' X, otherwise row 14 when its fifth column is X, and a tournament with neither is left out.
    ''' The lines are sorted as whole strings, so they order by the second column's text first. The
    ''' user then confirms the count, and Cancel, or finding no winners, sets abort.
    ''' </summary>
    Private Sub RWinnersList()

        Dim i, knr, b As Integer
        Dim msgL1893 As MsgBoxResult
        Dim mylist As System.Windows.Forms.ListBox = lbox
        mylist.Items.Clear()
        mylist.Sorted = False
        mylist.BeginUpdate()
        For i = 1 To ast
            If SEturn(i).status = 2 Then
                If SEtdata(13, 5, i) = "X" Then
                    mylist.Items.Add(SEtdata(13, 2, i) & " " & SEtdata(13, 3, i) & PINmask(Val(SEtdata(13, 1, i)), 0) & " " & SEturn(i).FormatName & " " & SEturn(i).StartingTime.ToString())
                ElseIf SEtdata(14, 5, i) = "X" Then
                    mylist.Items.Add(SEtdata(14, 2, i) & " " & SEtdata(14, 3, i) & PINmask(Val(SEtdata(14, 1, i)), 0) & " " & SEturn(i).FormatName & " " & SEturn(i).StartingTime.ToString())
                End If
            End If
        Next i
        mylist.Sorted = True
        mylist.EndUpdate()

        knr = mylist.Items.Count
        If knr > 0 Then
            msgL1893 = MsgBox(knr & langL(1546, 1), MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2)

            If msgL1893 = MsgBoxResult.Ok Then
            Else
                abort = True
                Exit Sub
            End If
            b = 1
            RwinnersHeader(b)
            ' Pagination example: the header sets L to 6, so with lpp at 51 the 46th line raises L
            ' to 52. That closes the page with a footer and starts the next one with page number b
            ' + 1.
            For i = 0 To mylist.Items.Count - 1
                rbox.Text += Space(2) & mylist.GetItemText(mylist.Items(i)) & vbCrLf
                L = L + 1
                If L > lpp Then
                    StandardFooter()
                    L = 0
                    b = b + 1
                    RwinnersHeader(b)
                End If
            Next
            StandardFooter()
        Else
            MsgBox(langL(1547, 1), MsgBoxStyle.Information)
            abort = True
            Exit Sub
        End If

        mylist = Nothing
    End Sub
    ''' <summary>
    ''' Page 1 clears rbox, and later pages append to it. The title line joins AppShortName with the
    ''' first 50 characters of the organization and tnavn, followed by the page label and number.
    ''' The next line stamps the current time.
    ''' </summary>
    Private Sub RwinnersHeader(ByVal pnr As Integer)
        Dim ctl As System.Windows.Forms.RichTextBox = rbox
        If pnr = 1 Then
            ctl.Text = ""
            ctl.Text += vbCrLf
        Else
            ctl.Text += vbCrLf
        End If

        linie = AppShortName & Space(3) & Mid(FOL.organization & Space(5) & FOL.tnavn, 1, 50)
        linie = linie & SpaceSet(66, linie) & langL(503, 1) & pnr
        ctl.Text += linie & vbCrLf & vbCrLf
        ctl.Text += Space(15) & langL(1613, 1) & " " & Now() & vbCrLf & vbCrLf

        ctl = Nothing
        L = 6
    End Sub

    ''' <summary>
    ''' Draws antal different players at random from tournaments with status above 0 and prints them
    ''' sorted. Each draw picks a random tournament and a random seat from 1 to 8, then keeps that
    ''' seat's column 1 number unless it was already drawn. RX rows 1 to antal start at 0, which
    ''' marks a free row.
    ''' </summary>
    Private Sub RXrandomList(ByVal antal As Integer)
        Dim i, j, k, lim, qq, pnr As Integer
        Dim zz As Long
        Dim tries As Long
        Dim RX(,) As String
        Dim found As Integer = 0

        For i = 1 To ast
            If SEturn(i).status > 0 Then
                found = 1
                Exit For
            End If
        Next
        If found = 0 Then
            MsgBox(langL(1614, 1), MsgBoxStyle.Information)
            abort = True
            Exit Sub
        End If
        ReDim RX(antal + 1, 4)
        For i = 1 To antal
            RX(i, 1) = "0"
        Next
        Randomize()
        Do
            Do
                ' Repeats until it lands on a tournament with status above 0. The check above
                ' guarantees at least one exists, so the loop ends.
                k = Int(ast * Rnd() + 1)
            Loop While SEturn(k).status <= 0
            lim = Int(8 * Rnd() + 1)
            zz = Val(SEtdata(lim, 1, k))
            For j = 1 To antal
                ' A number already drawn ends the scan without adding anything. A player number of
                ' 0 equals every free row's value, so it is never added either. With antal at 0,
                ' the outer loop stops after one pass with qq at 0, which leads to the abort
                ' below.
                If zz = Val(RX(j, 1)) Then Exit For
                If Val(RX(j, 1)) = 0 Then
                    RX(j, 1) = zz.ToString
                    RX(j, 2) = SEtdata(lim, 2, k)
                    RX(j, 3) = SEtdata(lim, 3, k)
                    qq = qq + 1
                    Exit For
                End If
            Next j
            tries = tries + 1
            ' Caps the draw at 100000 attempts. Asking for more distinct players than exist
            ' therefore stops with qq below antal, and only the qq players found are listed.
            If tries > 100000 Then
                Exit Do
            End If
        Loop Until qq = antal
        If qq > 0 Then
            MsgBox(qq & langL(1615, 1), MsgBoxStyle.Information)
            Dim mylist As ListBox = lbox
            mylist.Items.Clear()
            mylist.Sorted = False
            mylist.BeginUpdate()
            For i = 1 To qq
                mylist.Items.Add(PINmask(Val(RX(i, 1)), 0) & " " & RX(i, 2) & " " & RX(i, 3))
            Next
            mylist.Sorted = True
            mylist.EndUpdate()
            '
            Dim sform As Integer
            sform = 1
            ' Same pagination as the winners list, with each line indented by 15 spaces.
            RXrandomHeader(sform, qq)
            For pnr = 0 To mylist.Items.Count - 1
                rbox.Text += Space(15) & mylist.GetItemText(mylist.Items(pnr)) & vbCrLf
                L = L + 1
                If L > lpp Then
                    StandardFooter()
                    L = 0
                    sform = sform + 1
                    RXrandomHeader(sform, qq)
                End If
            Next
            StandardFooter()
            mylist = Nothing
        Else
            MsgBox(langL(1616, 1), MsgBoxStyle.Exclamation)
            abort = True
            Exit Sub
        End If
    End Sub
    Private Sub RXrandomHeader(ByVal pnr As Integer, ByVal antal As Integer)
        Dim ctl As System.Windows.Forms.RichTextBox = rbox
        If pnr = 1 Then
            ctl.Text = ""
            ctl.Text += vbCrLf
        Else
            ctl.Text += vbCrLf
        End If

        linie = AppShortName & Space(3) & Mid(FOL.organization & Space(5) & FOL.tnavn, 1, 50)
        linie = linie & SpaceSet(66, linie) & langL(503, 1) & pnr.ToString
        ctl.Text += linie & vbCrLf & vbCrLf
        ctl.Text += Space(15) & antal & langL(1623, 1) & Now() & vbCrLf & vbCrLf

        ctl = Nothing
        L = 6
    End Sub
    ''' <summary>
    ''' Lists tournaments with status 0 and fewer than 8 players, double-spaced, so each one raises
    ''' L by 2. The number is right-aligned in 3 characters and the type and format name are cut to
    ''' 35. The fee is right-aligned in 8 and the open seats (8 minus players) in 4, so 5 players
    ''' shows 3.
    ''' </summary>
    Private Sub RopenList()
        Dim ok, nos As Integer
        Dim i, side As Integer
        side = 1
        RopenHeader(side)
        For i = 1 To ast
            If SEturn(i).status = 0 AndAlso SEturn(i).players < 8 Then
                ok = 1
                nos = i
                linie = Space(5)
                linie = linie & String.Format("{0,3}", SEturn(nos).number.ToString) & " " & _
                    Mid(SEturn(nos).type & " " & SEturn(nos).FormatName, 1, 35).Trim
                linie = linie & SpaceSet(46, linie) & _
                    String.Format("{0,8}", SEturn(i).fee.ToString) & _
                    String.Format("{0,4}", ((8 - SEturn(nos).players).ToString))
                rbox.Text += linie & vbCrLf & vbCrLf
                L = L + 2
                If L > lpp Then
                    StandardFooter()
                    L = 0
                    side = side + 1
                    RopenHeader(side)
                End If
            End If
        Next i
        If ok = 0 Then
            MsgBox(langL(1652, 1), MsgBoxStyle.Information)
            abort = True
            Exit Sub
        End If
        StandardFooter()
    End Sub
    ''' <summary>
    ''' Writes the same title lines as the other headers plus a column title line, and still sets L
    ''' to 6.
    ''' </summary>
    Private Sub RopenHeader(ByVal pnr As Integer)
        Dim ctl As System.Windows.Forms.RichTextBox = rbox
        If pnr = 1 Then
            ctl.Text = ""
            ctl.Text += vbCrLf
        Else
            ctl.Text += vbCrLf
        End If
        linie = AppShortName & Space(3) & Mid(FOL.organization & Space(5) & FOL.tnavn, 1, 50)
        linie = linie & SpaceSet(66, linie) & langL(503, 1) & pnr.ToString
        ctl.Text += linie & vbCrLf & vbCrLf
        ctl.Text += Space(15) & langL(1653, 1) & Now() & vbCrLf & vbCrLf
        ctl.Text += Space(5) & langL(1654, 1) & vbCrLf & vbCrLf


        ctl = Nothing
        L = 6
    End Sub
    ''' <summary>
    ''' Lists tournaments with status 1, double-spaced, with the type and format name not cut to a
    ''' length. An empty list shows a message and sets abort.
    ''' </summary>
    Private Sub RrunningList()
        Dim ok, nos As Integer
        Dim i, side As Integer
        side = 1
        RrunningHeader(side)
        For i = 1 To ast
            If SEturn(i).status = 1 Then
                ok = 1
                nos = i
                linie = Space(5)
                linie = linie & String.Format("{0,3}", SEturn(nos).number.ToString) & " " & _
                  (SEturn(nos).type & " " & SEturn(nos).FormatName).Trim
                rbox.Text += linie & vbCrLf & vbCrLf
                L = L + 2
                If L > lpp Then
                    StandardFooter()
                    L = 0
                    side = side + 1
                    RrunningHeader(side)
                End If
            End If
        Next i
        If ok = 0 Then
            MsgBox(langL(1054, 1), MsgBoxStyle.Information)
            abort = True
            Exit Sub
        End If
        StandardFooter()
    End Sub

    Private Sub RrunningHeader(ByVal pnr As Integer)
        Dim ctl As System.Windows.Forms.RichTextBox = rbox
        If pnr = 1 Then
            ctl.Text = ""
            ctl.Text += vbCrLf
        Else
            ctl.Text += vbCrLf
        End If
        linie = AppShortName & Space(3) & Mid(FOL.organization & Space(5) & FOL.tnavn, 1, 50)
        linie = linie & SpaceSet(66, linie) & langL(503, 1) & pnr.ToString
        ctl.Text += linie & vbCrLf & vbCrLf
        ctl.Text += Space(15) & langL(1511, 1) & Now() & vbCrLf & vbCrLf
        ctl.Text += Space(5) & "No. Description" & vbCrLf & vbCrLf


        ctl = Nothing
        L = 6
    End Sub
    ''' <summary>
    ''' Lists every tournament from 1 to ast, one line each: number, name cut to 35 characters, open
    ''' seats (8 minus players), fee, and a state label for status 0, for status 1, or for any other
    ''' value. It never sets abort, so with ast at 0 the report holds only a header and a footer.
    ''' </summary>
    Private Sub RallList()

        Dim side, i As Integer
        side = 1
        RallHeader(side)
        For i = 1 To ast

            linie = String.Format("{0,3}", SEturn(i).number.ToString) & " " & _
                Mid(SEturn(i).type & " " & SEturn(i).FormatName, 1, 35).Trim
            linie = linie & SpaceSet(44, linie) & _
                String.Format("{0,4}", ((8 - SEturn(i).players).ToString))
            linie = linie & String.Format("{0,9}", SEturn(i).fee.ToString) & "  "
            If SEturn(i).status = 0 Then
                linie = linie & langL(1409, 1)
            ElseIf SEturn(i).status = 1 Then
                linie = linie & langL(863, 1)
            Else
                linie = linie & langL(1901, 1)
            End If
            rbox.Text += linie & vbCrLf
            L = L + 1
            If L > lpp Then
                StandardFooter()
                L = 0
                side = side + 1
                RallHeader(side)
            End If
        Next i
        StandardFooter()
    End Sub

    Private Sub RallHeader(ByVal pnr As Integer)
        Dim ctl As System.Windows.Forms.RichTextBox = rbox
        If pnr = 1 Then
            ctl.Text = ""
            ctl.Text += vbCrLf
        Else
            ctl.Text += vbCrLf
        End If
        linie = AppShortName & Space(3) & Mid(FOL.organization & Space(5) & FOL.tnavn, 1, 50)
        linie = linie & SpaceSet(66, linie) & langL(503, 1) & pnr.ToString
        ctl.Text += linie & vbCrLf & vbCrLf
        ctl.Text += Space(15) & langL(1656, 1) & Now() & vbCrLf & vbCrLf

        ctl.Text += langL(1659, 1) & vbCrLf & vbCrLf


        ctl = Nothing
        L = 6
    End Sub
    ''' <summary>
    ''' Builds the event summary directly into rbox, without pages or headers. Format names come
    ''' from the item data of fSideMain2.ListBox1, which is why the form is created and shown first
    ''' when it does not exist. On Error Resume Next covers the whole routine, so a failing line is
    ''' skipped and the counts so far are kept.
    ''' </summary>
    Private Sub RsummaryList()
        Dim i, s, withFee, withoutFee As Integer
        Dim played1, played2, played3, played4, played5, played6 As Integer
        Dim f, q As Single
        Dim nbrows, maxrows, ant As Integer
        Dim winners As Integer

        If fSideMain2 Is Nothing Then
            fSideMain2 = New frmSideMain2
            fSideMain2.MdiParent = H1
            fSideMain2.Show()
            Application.DoEvents()
        End If
        On Error Resume Next
        Dim tantal(201, 3) As String
        Dim tkt(,), dets, Rindex As Long
        ' tantal is indexed by format number from 1 to 200: column 1 counts tournaments and column
        ' 2 holds the name shown.
        For i = 1 To 200
            tantal(i, 1) = "0"
            tantal(i, 2) = "0"
        Next
        With fSideMain2.ListBox1
            For i = 0 To .Items.Count - 1
                Rindex = VB6.GetItemData(fSideMain2.ListBox1, i)
                If Rindex > 0 Then
                    ' Formats numbered above 26, except 78, keep their list name; all the others
                    ' get a Magic prefix.
                    If Rindex > 26 AndAlso Rindex <> 78 Then
                        tantal(Rindex, 2) = .GetItemText(.Items(i))
                    Else
                        tantal(Rindex, 2) = "Magic " & .GetItemText(.Items(i))
                    End If
                End If
            Next
        End With
        ' Counts only tournaments with status above 0. Status 2 counts as completed, and each
        ' tournament is counted as with or without a fee depending on whether its fee is above 0.
        For i = 1 To ast
            If SEturn(i).status > 0 Then
                If SEturn(i).status = 2 Then
                    winners = winners + 1
                End If
                If SEturn(i).format > 0 AndAlso SEturn(i).format < 201 Then
                    tantal(SEturn(i).format, 1) = (Val(tantal(SEturn(i).format, 1)) + 1).ToString
                End If
                If SEturn(i).fee > 0 Then
                    withFee = withFee + 1
                Else
                    withoutFee = withoutFee + 1
                End If
            End If
        Next
        ' tkt holds one row per distinct player number, with room for 8 per tournament. Column 1
        ' is the number and column 2 the tournaments played, and a row with 0 in column 1 marks
        ' the end of the used rows.
        ReDim tkt(ast * 8 + 1, 3)
        For i = 1 To ast
            If SEturn(i).status > 0 Then
                For s = 1 To 8
                    dets = Val(SEtdata(s, 1, i))
                    Rindex = 0
                    ' Searches linearly for the player's row or the first free row. A seat with
                    ' player number 0 lands on that free row and writes 0 back into it, so it
                    ' never counts as a player.
                    Do
                        Rindex = Rindex + 1
                        If tkt(Rindex, 1) = 0 Then Exit Do
                        If tkt(Rindex, 1) = dets Then Exit Do
                    Loop
                    If tkt(Rindex, 1) = 0 Then
                        tkt(Rindex, 1) = dets
                        tkt(Rindex, 2) = 1
                    Else
                        tkt(Rindex, 2) += 1
                    End If
                    ' For each seat in a fee tournament, the fee goes to q when column 4 reads OK
                    ' and to f otherwise. A fee of 5 with 6 seats marked OK and 2 not gives q 30
                    ' and f 10.
                    If SEturn(i).fee > 0 Then
                        If SEtdata(s, 4, i) = "OK" Then q += SEturn(i).fee Else f += SEturn(i).fee
                    End If
                Next
            End If
        Next
        ' nbrows, the number of distinct players, is the count of rows before the first free one.
        Rindex = 0
        Do
            Rindex = Rindex + 1
        Loop While tkt(Rindex, 1) <> 0
        nbrows = Rindex - 1
        maxrows = ast * 8 + 1
        ' count tournaments played per player
        For s = 1 To maxrows
            If tkt(s, 1) > 0 Then
                ant = tkt(s, 2)
                ' Buckets each player by tournaments played: counts 1 to 5 each have their own
                ' total, and anything higher goes into played6.
                Select Case ant
                    Case 1 To 5
                        Select Case ant
                            Case 1 : played1 += 1
                            Case 2 : played2 += 1
                            Case 3 : played3 += 1
                            Case 4 : played4 += 1
                            Case 5 : played5 += 1
                        End Select
                    Case Else
                        played6 += 1
                End Select
            End If
        Next
        '
        rbox.Text = vbCrLf
        With rbox
            .Text += "Event Summary for 8-player Side Events during " & vbCrLf
            .Text += FOL.hostevent & " " & FOL.tnavn & " " & Now() & vbCrLf & vbCrLf
            .Text += "Tournaments:" & vbCrLf & vbCrLf
            .Text += " Completed              " & String.Format("{0,4}", winners.ToString) & vbCrLf
            .Text += " With fee               " & String.Format("{0,4}", withFee.ToString) & vbCrLf
            .Text += " Without fee            " & String.Format("{0,4}", withoutFee.ToString) & vbCrLf & vbCrLf
            .Text += " DCI Formats:" & vbCrLf & vbCrLf
            For s = 1 To 200
                If Val(tantal(s, 1)) > 0 Then .Text += String.Format("{0,6}", Val(tantal(s, 1)).ToString) & " " & tantal(s, 2) & vbCrLf

            Next
            .Text += vbCrLf
            .Text += "Players:" & vbCrLf & vbCrLf
            .Text += " Different players      " & String.Format("{0,4}", nbrows.ToString) & vbCrLf
            .Text += " Played 1 tournament    " & String.Format("{0,4}", played1.ToString) & vbCrLf
            .Text += " Played 2 tournaments   " & String.Format("{0,4}", played2.ToString) & vbCrLf
            .Text += " Played 3 tournaments   " & String.Format("{0,4}", played3.ToString) & vbCrLf
            .Text += " Played 4 tournaments   " & String.Format("{0,4}", played4.ToString) & vbCrLf
            .Text += " Played 5 tournaments   " & String.Format("{0,4}", played5.ToString) & vbCrLf
            .Text += " Played 6+ tournaments  " & String.Format("{0,4}", played6.ToString) & vbCrLf
            ' The revenue block appears only when some started tournament had a fee, and the
            ' amounts use the system currency format.
            If withFee > 0 Then
                .Text += vbCrLf
                .Text += "Revenue:" & vbCrLf & vbCrLf
                .Text += " Fee collected          " & VB6.Format(q, "currency") & vbCrLf
                .Text += " Fee not yet collected  " & VB6.Format(f, "currency") & vbCrLf
            End If
        End With

        ' Ends with the same footer and form feed as the paged reports, so f8 shrinks it as well
        ' when printed.
        StandardFooter()
    End Sub

    ' Whenever a page is to be printed, this subroutine determines if
    ' there are more pages needed.

    Private Sub RWinners_PrintPage(ByVal sender As System.Object, _
                                    ByVal e As System.Drawing.Printing.PrintPageEventArgs) _
                                    Handles Rwinners.PrintPage

        With H1.RichTextBoxPrintCtrl1
            ' Print the contents of the Rich Text Box with the next call
            ' to RichTextBoxPrintCtrl1.Print.  It will continue printing from
            ' where it left off
            checkPrint = .Print(checkPrint, CInt(.TextLength), e)

            ' If there are more characters to print, indicate there
            ' are more pages to print
            If checkPrint < .TextLength Then
                e.HasMorePages = True
            Else
                e.HasMorePages = False
            End If
        End With
    End Sub

    ' Whenever printing begins initialize checkPrint to 0, so the
    ' printing will always start with the first character of text in the
    ' Rich Text Box
    Private Sub RWinners_BeginPrint(ByVal sender As System.Object, _
                                    ByVal e As System.Drawing.Printing.PrintEventArgs) _
                                    Handles Rwinners.BeginPrint
        checkPrint = 0

    End Sub


    Private Sub RXrandom_PrintPage(ByVal sender As System.Object, _
                                   ByVal e As System.Drawing.Printing.PrintPageEventArgs) _
                                   Handles RXrandom.PrintPage

        ' Continues the random-draw text from checkPrint and asks for another page while the text
        ' is not finished, in the same way as RWinners_PrintPage.
        With H1.RichTextBoxPrintCtrl1
            checkPrint = .Print(checkPrint, CInt(.TextLength), e)
            If checkPrint < .TextLength Then
                e.HasMorePages = True
            Else : e.HasMorePages = False
            End If
        End With
    End Sub

    ' Whenever printing begins initialize checkPrint to 0, so the
    ' printing will always start with the first character of text in the
    ' Rich Text Box

    Private Sub RXrandom_BeginPrint(ByVal sender As System.Object, _
                                 ByVal e As System.Drawing.Printing.PrintEventArgs) _
                                 Handles RXrandom.BeginPrint

        checkPrint = 0
    End Sub


    Private Sub Rrunning_PrintPage(ByVal sender As System.Object, _
                               ByVal e As System.Drawing.Printing.PrintPageEventArgs) _
                               Handles Rrunning.PrintPage

        With H1.RichTextBoxPrintCtrl1
            checkPrint = .Print(checkPrint, CInt(.TextLength), e)
            If checkPrint < .TextLength Then
                e.HasMorePages = True
            Else : e.HasMorePages = False
            End If
        End With
    End Sub

    ' Whenever printing begins initialize checkPrint to 0, so the
    ' printing will always start with the first character of text in the
    ' Rich Text Box

    Private Sub Rrunning_BeginPrint(ByVal sender As System.Object, _
                                 ByVal e As System.Drawing.Printing.PrintEventArgs) _
                                 Handles Rrunning.BeginPrint

        checkPrint = 0
    End Sub

    Private Sub Ropen_PrintPage(ByVal sender As System.Object, _
                               ByVal e As System.Drawing.Printing.PrintPageEventArgs) _
                               Handles Ropen.PrintPage

        With H1.RichTextBoxPrintCtrl1
            checkPrint = .Print(checkPrint, CInt(.TextLength), e)
            If checkPrint < .TextLength Then
                e.HasMorePages = True
            Else : e.HasMorePages = False
            End If
        End With
    End Sub

    ' Whenever printing begins initialize checkPrint to 0, so the
    ' printing will always start with the first character of text in the
    ' Rich Text Box

    Private Sub Ropen_BeginPrint(ByVal sender As System.Object, _
                                 ByVal e As System.Drawing.Printing.PrintEventArgs) _
                                 Handles Ropen.BeginPrint

        checkPrint = 0
    End Sub

    Private Sub Rall_PrintPage(ByVal sender As System.Object, _
                               ByVal e As System.Drawing.Printing.PrintPageEventArgs) _
                               Handles Rall.PrintPage

        With H1.RichTextBoxPrintCtrl1
            checkPrint = .Print(checkPrint, CInt(.TextLength), e)
            If checkPrint < .TextLength Then
                e.HasMorePages = True
            Else : e.HasMorePages = False
            End If
        End With
    End Sub

    ' Whenever printing begins initialize checkPrint to 0, so the
    ' printing will always start with the first character of text in the
    ' Rich Text Box

    Private Sub Rall_BeginPrint(ByVal sender As System.Object, _
                                 ByVal e As System.Drawing.Printing.PrintEventArgs) _
                                 Handles Rall.BeginPrint

        checkPrint = 0
    End Sub

    Private Sub Rsummary_PrintPage(ByVal sender As System.Object, _
                               ByVal e As System.Drawing.Printing.PrintPageEventArgs) _
                               Handles Rsummary.PrintPage

        With H1.RichTextBoxPrintCtrl1
            checkPrint = .Print(checkPrint, CInt(.TextLength), e)
            If checkPrint < .TextLength Then
                e.HasMorePages = True
            Else : e.HasMorePages = False
            End If
        End With
    End Sub

    ' Whenever printing begins initialize checkPrint to 0, so the
    ' printing will always start with the first character of text in the
    ' Rich Text Box

    Private Sub Rsummary_BeginPrint(ByVal sender As System.Object, _
                                 ByVal e As System.Drawing.Printing.PrintEventArgs) _
                                 Handles Rsummary.BeginPrint

        checkPrint = 0
    End Sub

End Module
