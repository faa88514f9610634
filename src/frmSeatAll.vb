' Builds and prints a seating list for the current event `nx`, and shows the seating in a grid. On
' load, the form is sized for individual or team mode and an MSFlexGrid is laid out with 7 or 9
' columns. The grid headings are written as localized text, or as heading images when `MBCS` is
' set. `PrintJobS` runs the print job in order: `PrinterSetup` picks the font, page and lines per
' page; the report text built into `rbox` is copied to the print box; the print dialog is shown;
' `f8` restyles matches; an optional preview follows; then printing. `BeginPrint`/`PrintPage` page
' through the print box using `checkPrint`, and the shared `abort` flag lets any setup step cancel
' the job.
Partial Public Class frmSeatAll
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Searches the print box text case-insensitively for every occurrence of `WOTCcert` and sets
    ''' the font of each match to `Font8`; the characters themselves are not changed.
    ''' </summary>
    Private Sub f8()
        'upper case all ALVIVIK entries:
        Dim word As String
        Dim start As Integer

        ' `InStr` is 1-based, so the search begins at the first character, and `pos - 1` below
        ' converts a hit to the 0-based `SelectionStart`.
        start = 1
        word = WOTCcert
        Dim textlen As Integer = Len(word)
        Try
            With H1.RichTextBoxPrintCtrl1
                While (InStr(start, .Text, word, CompareMethod.Text)) > 0
                    Dim pos As Integer = InStr(start, .Text, word, CompareMethod.Text)
                    .SelectionStart = pos - 1
                    ' A match at 0-based positions 1 through 9 is moved one character left. For
                    ' example, `InStr` position 5 gives `SelectionStart` 4, then 3, with the
                    ' length still `textlen`.
                    If .SelectionStart < 10 AndAlso .SelectionStart > 0 Then .SelectionStart -= 1
                    .SelectionLength = textlen
                    .SelectionFont = Font8
                    ' The next search starts one character after the current hit, so overlapping
                    ' matches are also found. The loop ends when `InStr` returns 0.
                    start = pos + 1
                End While
            End With
        Catch ex As Exception
        End Try
    End Sub

    Private file_dirty As Boolean

    ''' <summary>
    ''' Drives one complete print run. If the user cancels the page setup, font or print dialog, or
    ''' a preview, the run stops without printing. Any exception is shown to the user and sets
    ''' `abort`.
    ''' </summary>
    Public Sub PrintJobS()

        ' A new `PrintDocument` is created for each job. Because the field is declared
        ' `WithEvents`, the `BeginPrint`/`PrintPage` handlers follow the new instance.
        SeatAllPrint = New System.Drawing.Printing.PrintDocument()

        PrinterSetup()

        ' `abort` is set by `PrinterSetup` or `sFontDialog` on cancel or error.
        If abort Then Return

        WOTCcertification()             ' Set certificate cert
        SeatAllList()
        Try
            With H1.RichTextBoxPrintCtrl1
                ' The print box uses the font held by `dlgFD`, which `sFontDialog` took from
                ' `BrugerFont`/`BrugerFS` or from `cFont`.
                .Font = dlgFD.Font
                ' transfer data to Printing Text Box:
                .Text = rbox.Text
            End With
            SeatAllPrint.DefaultPageSettings = dlgPS.PageSettings
            dlgPS.Document = SeatAllPrint
            sPrintDialog()
            Application.DoEvents()
            dlgPD.Document = SeatAllPrint
            ' A cancel here leaves `rbox` and the print box filled, because they are cleared only
            ' after a print.
            If dlgPD.ShowDialog <> Windows.Forms.DialogResult.OK Then Return
            ' Matches are restyled only once printing is confirmed, so the fonts are in place
            ' before the first page is rendered.
            f8()
            ' A preview is offered only when `asp(nx)` exceeds 200. Closing the preview with
            ' anything but OK abandons the job.
            If asp(nx) > 200 Then
                dlgPV.Document = SeatAllPrint
                If dlgPV.ShowDialog <> Windows.Forms.DialogResult.OK Then Return
            End If
            ' `Print` raises `BeginPrint` and then `PrintPage` repeatedly until `HasMorePages` is
            ' False.
            SeatAllPrint.Print()
            ' Both text holders are emptied so the next job starts from blank text.
            rbox.Clear()
            H1.RichTextBoxPrintCtrl1.Text = ""

        Catch exc As Exception
            MsgBox(exc.Message, MsgBoxStyle.Exclamation)
            abort = True
        End Try
    End Sub

    Private r As Integer
    ''' <summary>
    ''' Lines per page, computed in `PrinterSetup` from the printable height and the font height.
    ''' </summary>
    Private lpp As Integer

    Private dlgPS As New PageSetupDialog
    Private dlgFD As New FontDialog
    Private dlgPD As New PrintDialog
    Private dlgPV As New PrintPreviewDialog


    Private abort As Boolean
    ''' <summary>
    ''' Printable height in hundredths of an inch, the unit used by `PaperSize` and `Margins`.
    ''' </summary>
    Private iPrintAreaHeight As Integer
    ''' <summary>
    ''' Character index in the print box where the next page starts rendering.
    ''' </summary>
    Private checkPrint As Int32

    Private Sub SeatAll_BeginPrint(ByVal sender As Object, ByVal e As Printing.PrintEventArgs) Handles SeatAllPrint.BeginPrint
        ' Resetting here makes a preview followed by a real print each start at the first
        ' character.
        checkPrint = 0

    End Sub
    Private Sub SeatAll_PrintPage(ByVal sender As Object, ByVal e As Printing.PrintPageEventArgs) Handles SeatAllPrint.PrintPage
        ' Print contents of text box.
        With H1.RichTextBoxPrintCtrl1
            ' The value returned by `.Print` is kept as the index of the first character not yet
            ' printed, and becomes the start for the next page.
            checkPrint = .Print(checkPrint, .TextLength, e)
            ' Pages continue while that index is short of the text length. For example, a
            ' 5000-character text whose first page returns 2100 sets `HasMorePages` True.
            If (checkPrint < .TextLength) Then
                e.HasMorePages = True
            Else
                e.HasMorePages = False
            End If
        End With
    End Sub

#Region "Printer setup"
    'printer setup start
    Private Sub PrinterSetup()
        Try

            ' Prepares `dlgFD` with the stored or fallback font before it is possibly shown.
            sFontDialog()
            ' The font dialog appears only when no font name or size has been stored. Cancelling
            ' it aborts the job.
            If Len(BrugerFont) = 0 OrElse BrugerFS = 0 Then
                If dlgFD.ShowDialog() = DialogResult.OK Then
                    BrugerFont = dlgFD.Font.Name
                    BrugerFS = dlgFD.Font.Size
                Else
                    abort = True
                    Exit Sub
                End If
            End If

            ' Margins of 30 hundredths of an inch on each side, applied only while no page setup
            ' has been saved.
            Dim margin As New Printing.Margins(30, 30, 30, 30)

            dlgPS.Document = SeatAllPrint
            ' Until `PrinterPageSetupDefault` is set, the default margins are used and the page
            ' setup dialog is shown below. After that, the saved `DefaultPrinterSettings` are
            ' applied silently.
            If Not PrinterPageSetupDefault Then
                dlgPS.PageSettings.Margins = margin
            Else
                With dlgPS.PageSettings
                    .Color = DefaultPrinterSettings.BrugerColor
                    .Landscape = DefaultPrinterSettings.Landscape
                    .Margins.Left = DefaultPrinterSettings.MarginsLeft
                    .Margins.Right = DefaultPrinterSettings.MarginsRight
                    .Margins.Top = DefaultPrinterSettings.MarginsTop
                    .Margins.Bottom = DefaultPrinterSettings.MarginsBottom
                    .PaperSize = DefaultPrinterSettings.PaperSize
                End With
            End If

            If Not PrinterPageSetupDefault Then
                ' On OK, the chosen settings are copied into `DefaultPrinterSettings` and the flag
                ' is raised, so later jobs skip this dialog.
                If dlgPS.ShowDialog() <> DialogResult.OK Then
                    abort = True
                    Exit Sub
                Else
                    With dlgPS.PageSettings
                        DefaultPrinterSettings.BrugerColor = .Color
                        DefaultPrinterSettings.Landscape = .Landscape
                        DefaultPrinterSettings.MarginsLeft = .Margins.Left
                        DefaultPrinterSettings.MarginsRight = .Margins.Right
                        DefaultPrinterSettings.MarginsTop = .Margins.Top
                        DefaultPrinterSettings.MarginsBottom = .Margins.Bottom
                        DefaultPrinterSettings.PaperSize = .PaperSize
                    End With
                    PrinterPageSetupDefault = True
                End If
            End If
            With dlgPS.PageSettings
                ' Height is taken from the paper width in landscape and from the paper height
                ' otherwise, less the top and bottom margins. For example, a 1169 paper height
                ' with margins of 30 and 30 gives 1109.
                iPrintAreaHeight = Int(If(.Landscape, .PaperSize.Width, .PaperSize.Height) - .Margins.Top - .Margins.Bottom)
                ' The division is truncated and then six lines are reserved. For example, 1109 /
                ' 15 gives 73.9, truncated to 73, minus 6 leaves 67.
                lpp = CInt(Int(iPrintAreaHeight / dlgFD.Font.Height)) - 6  'lines per page

            End With
        Catch exc As Exception
            MsgBox(exc.Message, MsgBoxStyle.Exclamation)
            abort = True
        End Try
    End Sub
    ''' <summary>
    ''' Limits the font dialog to existing fixed-pitch fonts so the report's columns line up. It
    ''' preselects the stored font when both name and size are set, otherwise `cFont`.
    ''' </summary>
    Private Sub sFontDialog()
        Try
            With dlgFD
                .FixedPitchOnly = True
                .FontMustExist = True
                If Len(BrugerFont) <> 0 AndAlso BrugerFS <> 0 Then
                    .Font = New Font(BrugerFont, BrugerFS)
                Else
                    .Font = cFont
                End If
            End With
        Catch exc As Exception
            MsgBox(exc.Message, MsgBoxStyle.Exclamation)
            abort = True
        End Try
    End Sub
    ''' <summary>
    ''' Sets the print dialog options: page ranges and print to file are allowed, printing only a
    ''' selection is not, the network button is shown and help is hidden.
    ''' </summary>
    Private Sub sPrintDialog()
        Try
            With dlgPD
                .AllowPrintToFile = True
                .AllowSomePages = True
                .AllowSelection = False
                .ShowNetwork = True
                .ShowHelp = False
            End With
        Catch exc As Exception
            MsgBox(exc.Message, MsgBoxStyle.Exclamation)
            abort = True
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Appends a line break, the `WOTCcert` text and `Chr(12)` (form feed) to the report text.
    ''' </summary>
    Private Sub StandardFooter()

        With rbox
            .Text &= vbCrLf & WOTCcert & Chr(12)
        End With
    End Sub

    ''' <summary>
    ''' Sets `bptxt` to the bye/program marker for team `n`. A team number of 0 leaves it empty. `On
    ''' Error Resume Next` skips any failing statement, so a failed lookup leaves a partial or empty
    ''' marker.
    ''' </summary>
    Private Sub TeamBP(ByVal n As Integer) ' Build Bye/Program fields
        On Error Resume Next
        bptxt = ""
        If n = 0 Then Exit Sub

        ' With no program set, any byes are shown as a count, using suffix F when `LV` is 4 and B
        ' otherwise. For example, 2 byes gives "2B".
        If FO(nx).program = 0 Then
            If Team(n).Byes > 0 Then
                If LV <> 4 Then
                    bptxt = Format(Team(n).Byes) & "B"
                Else
                    bptxt = Format(Team(n).Byes) & "F"
                End If
            End If
        Else
            ' With a program set, a bye count below it is shown as a count. For example, 1 bye
            ' with program 3 gives "1B". Otherwise only a bare letter is shown, and only when the
            ' opponent in that program round is `ByeNb`.
            If Team(n).Byes < FO(nx).program Then
                If LV <> 4 Then
                    bptxt = Format(Team(n).Byes) & "B" 'show byes not rostered
                Else
                    bptxt = Format(Team(n).Byes) & "F" 'show byes not rostered
                End If
            ElseIf Toppon(nx, n, FO(nx).program).opponent = ByeNb Then
                If LV <> 4 Then
                    bptxt = "B"
                Else
                    bptxt = "F"
                End If
            End If
        End If

        ' P is appended when both the event and the team have the pro flag, as in "2BP".
        If FO(nx).ProFlag Then
            If Team(n).ProFlag = 1 Then bptxt &= "P"
        End If

    End Sub


    ''' <summary>
    ''' Output of `TeamBP`, overwritten on each call.
    ''' </summary>
    Private bptxt As String


    Private Sub frmSeatAll_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Clears the shared reference to this form once it has closed.
        fSeatAll = Nothing
    End Sub

    Private Sub frmSeatAll_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' When `Goodbye` is set, the info form is left open.
        If Goodbye Then Return

        If fInfo IsNot Nothing Then
            fInfo.Close()
        End If
    End Sub

    ''' <summary>
    ''' Positions and sizes the form for team or individual mode and sets the initial button states
    ''' and localized captions. It then shows the form and lays out the grid headings. `On Error
    ''' Resume Next` below makes any failing statement be skipped.
    ''' </summary>
    Private Sub frmSeatAll_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim iBackColor As Color
        Dim iForeColor As Color

        If Not FO(nx).Team Then
            Me.Left = 310
        Else
            Me.Left = 200
        End If
        Me.Top = 30
        Me.Height = 504
        On Error Resume Next

        If Not FO(nx).Team Then
            Me.Width = 523
        Else
            Me.Width = 791
            CheckBox2.Checked = False
            CheckBox2.Visible = False
        End If
        ' Players are counted before the grid is sized, since its row count comes from
        ' `Aktive(nx)`.
        Count_Players()
        file_dirty = False
        Button5.Enabled = False
        Button3.Enabled = False
        If Not FO(nx).Team Then Button6.Enabled = False

        ' `Button9` appears only when email or phone alerts are enabled, and it starts disabled.
        If Not FO(nx).CellEmailAlert AndAlso Not FO(nx).CellPhoneAlert Then
            Button9.Visible = False
        Else
            Button9.Visible = True
            Button9.Enabled = False
        End If

        If FO(nx).Team Then
            Me.Text = menusL(75)
            Button6.Visible = False
            ' `CheckBox3` and `CheckBox4` stay visible only for teams of three.
            If FO(nx).team_size <> 3 Then
                CheckBox3.Visible = False
                CheckBox4.Visible = False
            End If
        Else
            CheckBox3.Visible = False
            CheckBox4.Visible = False
        End If

        ' At `LV` above 1, the designer captions are replaced by `langL`/`menusL` entries.
        If LV > 1 Then
            If Not FO(nx).Team Then Me.Text = menusL(74)
            GroupBox1.Text = langL(665, 1)
            Button1.Text = langL(1996, 1)
            Button2.Text = langL(652, 1)
            Button4.Text = langL(1013, 1)
            Button3.Text = langL(112, 1)
            Button5.Text = menusL(95)
            Button6.Text = menusL(98)
            Button7.Text = langL(651, 1)
            Button8.Text = langL(1995, 1)
            Button9.Text = langL(2012, 1)
            CheckBox1.Text = langL(1627, 1)
            CheckBox2.Text = langL(100, 1)
            CheckBox3.Text = langL(173, 1)
            CheckBox4.Text = langL(590, 1)
            CheckBox5.Text = langL(1974, 1)



        End If
        Me.Show()

        With AxMSFlexGrid1
            ' Repainting is suspended while the grid is configured and is turned back on after the
            ' headings are written.
            .Redraw = False

            ' The grid fills the form less 18 in width and 168 in height. For example, 523 by 504
            ' gives 505 by 336.
            .Width = Me.Width - 18
            .Height = Me.Height - 168
            ' One fixed heading row plus `Aktive(nx)` + 1 data rows. For example, 20 active
            ' entries give 22 rows.
            .Rows = Aktive(nx) + 2
            .ScrollBars = MSFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
            .ScrollTrack = True
            .SelectionMode = MSFlexGridLib.SelectionModeSettings.flexSelectionFree
            ' Individual mode uses a row label plus two sets of seed or pod, B/P and name columns.
            ' Team mode widens each set to four columns.
            If Not FO(nx).Team Then
                .Cols = 7
            Else
                .Cols = 9
            End If

            .FixedRows = 1
            .FixedCols = 1
            ' Colours passed to `MBCSjdraw` in `MBCS` mode.
            If MBCS Then
                iForeColor = SystemColors.ControlText
                iBackColor = SystemColors.Control
            End If
            If Not FO(nx).Team Then
                .FixedAlignment(0) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
                .FixedAlignment(1) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
                .FixedAlignment(2) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
                .FixedAlignment(4) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
                .FixedAlignment(5) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter

                .ColAlignment(0) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
                .ColAlignment(1) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
                .ColAlignment(2) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
                .ColAlignment(4) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
                .ColAlignment(5) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter

                ' Column widths are in twips, the unit MSFlexGrid uses.
                .ColWidth(0) = 500
                .ColWidth(1) = 450
                .ColWidth(2) = 400 '2 1/2 digits
                .ColWidth(3) = 2500
                .ColWidth(4) = 450 '3 digits
                .ColWidth(5) = 400  '2 digits
                .ColWidth(6) = 2500
                .Row = 0
                .Col = 0
                If Not MBCS Then
                    .Text = langL(156, 1)
                    .Col = 1
                    ' The pod heading replaces the seed heading in a draft that has pods.
                    If FO(nx).Draft AndAlso FO(nx).pods > 0 Then
                        .Text = langL(805, 1) 'pod
                    Else
                        .Text = langL(33, 1)  'seed
                    End If
                    .Col = 2
                    If LV <> 4 Then
                        .Text = "B/P"
                    Else
                        .Text = "F/P"
                    End If
                    .Col = 3
                    .Text = langL(134, 1)

                    .Col = 4
                    If FO(nx).Draft AndAlso FO(nx).pods > 0 Then
                        .Text = langL(805, 1) 'pod
                    Else
                        .Text = langL(33, 1)  'seed
                    End If
                    .Col = 5
                    If LV <> 4 Then
                        .Text = "B/P"
                    Else
                        .Text = "F/P"
                    End If
                    .Col = 6
                    .Text = langL(134, 1)
                Else
                    ' In `MBCS` mode each heading is a picture loaded from `JPdir`, from a file
                    ' named after the `langL` index, after `MBCSjdraw` is called with that same
                    ' index.
                    MBCSjdraw(156, iForeColor, iBackColor)
                    .CellPicture = LoadHeadingImage(JPdir & "156.jpg")
                    .Col = 1
                    If FO(nx).Draft AndAlso FO(nx).pods > 0 Then
                        MBCSjdraw(805, iForeColor, iBackColor) ' pod
                        .CellPicture = LoadHeadingImage(JPdir & "805.jpg")
                    Else
                        MBCSjdraw(33, iForeColor, iBackColor)  'seed
                        .CellPicture = LoadHeadingImage(JPdir & "33.jpg")
                    End If
                    .Col = 2
                    .Text = "B/P"
                    .Col = 3
                    MBCSjdraw(134, iForeColor, iBackColor)
                    .CellPicture = LoadHeadingImage(JPdir & "134.jpg")
                    .Col = 4
                    If FO(nx).Draft AndAlso FO(nx).pods > 0 Then
                        ' Columns 4 and 6 reload the images already drawn for columns 1 and 3,
                        ' without calling `MBCSjdraw` again.
                        .CellPicture = LoadHeadingImage(JPdir & "805.jpg")
                    Else
                        .CellPicture = LoadHeadingImage(JPdir & "33.jpg")
                    End If
                    .Col = 5
                    .Text = "B/P"
                    .Col = 6
                    .CellPicture = LoadHeadingImage(JPdir & "134.jpg")
                End If
            Else

                .FixedAlignment(0) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
                .FixedAlignment(1) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter

                .FixedAlignment(5) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter

                .ColAlignment(0) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
                .ColAlignment(1) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter

                .ColAlignment(4) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
                .ColAlignment(5) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter

                .ColAlignment(8) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter

                .ColWidth(0) = 500
                .ColWidth(1) = 450
                .ColWidth(2) = 1950
                .ColWidth(3) = 2500
                .ColWidth(4) = 450
                .ColWidth(5) = 450  '2 digits
                .ColWidth(6) = 1950
                .ColWidth(7) = 2500
                .ColWidth(8) = 450
                .Row = 0
                .Col = 0
                If Not MBCS Then
                    .Text = langL(156, 1)
                    .Col = 1
                    .Text = langL(33, 1)  'seed
                    .Col = 2
                    .Text = langL(722, 1)
                    .Col = 3
                    .Text = langL(134, 1)

                    .Col = 4
                    .Text = langL(1273, 1)
                    .Col = 5
                    .Text = langL(33, 1)    'seed
                    .Col = 6
                    .Text = langL(722, 1)
                    .Col = 7
                    .Text = langL(134, 1)
                    .Col = 8
                    .Text = langL(1273, 1)

                Else

                    MBCSjdraw(156, iForeColor, iBackColor)
                    .CellPicture = LoadHeadingImage(JPdir & "156.jpg")
                    .Col = 1

                    MBCSjdraw(33, iForeColor, iBackColor)  'seed
                    .CellPicture = LoadHeadingImage(JPdir & "33.jpg")
                    .Col = 2

                    MBCSjdraw(722, iForeColor, iBackColor)
                    .CellPicture = LoadHeadingImage(JPdir & "722.jpg")
                    .Col = 3

                    MBCSjdraw(134, iForeColor, iBackColor)

                    .CellPicture = LoadHeadingImage(JPdir & "134.jpg")
                    .Col = 4

                    MBCSjdraw(1273, iForeColor, iBackColor)
                    .CellPicture = LoadHeadingImage(JPdir & "1273.jpg")
                    .Col = 5

                    ' The right-hand set, columns 5 to 8, reuses the images produced for columns 1
                    ' to 4.
                    .CellPicture = LoadHeadingImage(JPdir & "33.jpg")
                    .Col = 6

                    .CellPicture = LoadHeadingImage(JPdir & "722.jpg")
                    .Text = langL(722, 1)
                    .CellPicture = LoadHeadingImage(JPdir & "722.jpg")

                    .Col = 7

                    .CellPicture = LoadHeadingImage(JPdir & "134.jpg")

                    .Col = 8
                    .CellPicture = LoadHeadingImage(JPdir & "1273.jpg")
                End If

            End If
            .Redraw = True
        End With
        Me.Height -= 1
        System.Windows.Forms.Application.DoEvents()
    End Sub

#Region " Windows Form Designer generated code "

    Friend WithEvents AxMSFlexGrid1 As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents CheckBox2 As CheckBox
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents CheckBox3 As CheckBox
    Friend WithEvents CheckBox4 As CheckBox
    Friend WithEvents CheckBox5 As CheckBox
    ''' <summary>
    ''' Fallback font for the font dialog when no font has been stored.
    ''' </summary>
    Private cFont As Font
    ''' <summary>
    ''' Font applied by `f8` to each `WOTCcert` match.
    ''' </summary>
    Private Font8 As Font
    ''' <summary>
    ''' Buffer holding the report text until it is copied to the print box.
    ''' </summary>
    Private rbox As RichTextBox
    ''' <summary>
    ''' Declared `WithEvents` so the `Handles` clauses bind to each new `PrintDocument`.
    ''' </summary>
    Private WithEvents SeatAllPrint As Printing.PrintDocument
#End Region

End Class
