' Builds plain-text bracket and seating sheets for the contest selected in Text4, then prints them
' through the rich text print control on Module1.H1. PrintLBrackets and PrintSeating share one
' path: PrinterSetup picks the font and page settings, a list builder writes the whole page into
' rbox, and the text is copied into the print control. The user then confirms a print dialog, f8
' applies Font8 to every WOTCcert occurrence, and the document prints page by page. The abort
' flag, BrugerFont, BrugerFS, DefaultPrinterSettings and PrinterPageSetupDefault carry state
' between runs. checkPrint holds the print position, which BeginPrint resets.
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports ClassLibrary1.RichTextBoxPrintCtrl
Imports Microsoft.VisualBasic.Compatibility
Partial Public Class frmSideMain2
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' These are declared WithEvents so the handlers below attach to each new PrintDocument that
    ''' PrintLBrackets assigns. RSeating works the same way for PrintSeating.
    ''' </summary>
    Private WithEvents RBrackets As PrintDocument
    Private WithEvents RSeating As PrintDocument
    'Font has to be set with  on form

    Private Sub PrinterSetup(ByVal rp As PrintDocument)
        ' Runs the font step, then the page step, then BeregnLpp. A cancelled dialog or an
        ' exception sets abort, which the callers test straight after this call.
        Dim BrugerMargins As System.Drawing.Printing.Margins
        Try '01/07/2010
            sFontDialog()
            ' A stored font name with a nonzero size skips the font dialog. Only the first run, or
            ' a run after a failed font, asks the user.
            If Len(BrugerFont) = 0 OrElse BrugerFS = 0 Then
                If dlgFD.ShowDialog() = DialogResult.OK Then
                    BrugerFont = dlgFD.Font.Name
                    BrugerFS = dlgFD.Font.Size
                Else
                    abort = True
                    Exit Sub
                End If
            End If
            ' Margins are in hundredths of an inch, so 30 gives 0.3 inch on each side. They apply
            ' only while no page setup has been accepted.
            BrugerMargins = New System.Drawing.Printing.Margins(30, 30, 30, 30)
            ' Rebuilds dlgFD.Font from the stored BrugerFont and BrugerFS, so BeregnLpp measures
            ' the font that will be printed.
            sFontDialog()
            dlgPS.Document = rp
            ' Once a page setup has been accepted, the saved values are copied back onto the
            ' dialog's settings and the dialog is not shown again.
            If Not PrinterPageSetupDefault Then
                dlgPS.PageSettings.Margins = BrugerMargins
            Else
                dlgPS.PageSettings.Color = DefaultPrinterSettings.BrugerColor
                dlgPS.PageSettings.Landscape = DefaultPrinterSettings.Landscape
                dlgPS.PageSettings.Margins.Left = DefaultPrinterSettings.MarginsLeft
                dlgPS.PageSettings.Margins.Right = DefaultPrinterSettings.MarginsRight
                dlgPS.PageSettings.Margins.Top = DefaultPrinterSettings.MarginsTop
                dlgPS.PageSettings.Margins.Bottom = DefaultPrinterSettings.MarginsBottom
                dlgPS.PageSettings.PaperSize = DefaultPrinterSettings.PaperSize
            End If
            If Not PrinterPageSetupDefault Then
                If dlgPS.ShowDialog() <> DialogResult.OK Then
                    abort = True
                    Exit Sub
                Else
                    If Not PrinterPageSetupDefault Then
                        ' Saves the accepted choices and sets PrinterPageSetupDefault. Later
                        ' prints in this session then reuse them without asking.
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
            ' This must come last because it reads the final margins, the paper size and the font
            ' height.
            BeregnLpp()
        Catch ex As Exception 'added 05/07/2010
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            abort = True
        End Try
    End Sub
    ''' <summary>
    ''' Works out lpp, the number of text lines per page: the printable height divided by the font's
    ''' line height, minus six. For example, portrait height 1100 with margins of 30 gives 1040; at
    ''' font height 20, Int(52) - 6 = 46.
    ''' </summary>
    Private Sub BeregnLpp()
        Dim Bundtekst As Integer '01/07/2010
        Try
            Bundtekst = 6
            With dlgPS.PageSettings

                'Find the PrintableArea Height (I have to work with Pixels, rather than Inches or other Unit of Measure)
                iPrintAreaHeight = Int(If(.Landscape, .PaperSize.Width, .PaperSize.Height) - .Margins.Top - .Margins.Bottom)
                lpp = Int(iPrintAreaHeight / dlgFD.Font.Height) - Bundtekst  ' 6) this is a toptekst
            End With

        Catch ex As Exception 'added 05/07/2010
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            abort = True
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Prepares dlgFD with the stored font, or with cFont when none is stored. A bad stored name or
    ''' size raises an exception, which is reported and sets abort.
    ''' </summary>
    Private Sub sFontDialog()
        'variables to create FontDialog and PrintDialog
        Dim dFont As Font
        Try  'added 05/07/2010
            With dlgFD
                ' Fixed-pitch fonts keep the Space-padded columns of the bracket and seating text
                ' aligned.
                .FixedPitchOnly = True
                .FontMustExist = True
                If Len(BrugerFont) = 0 OrElse BrugerFS = 0 Then
                    .Font = cFont
                Else
                    dFont = New Font(BrugerFont, BrugerFS)
                    .Font = dFont
                End If
            End With
        Catch ex As Exception 'added 05/07/2010
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            abort = True
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Sets the print dialog's options only. The dialog itself is shown by the caller.
    ''' </summary>
    Private Sub sPrintDialog()
        Try  'added 05/07/2010
            With dlgPD
                .AllowPrintToFile = True
                .AllowSomePages = True
                .AllowSelection = True
                .ShowNetwork = True
                .ShowHelp = False
            End With
        Catch ex As Exception 'added 05/07/2010
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            abort = True
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Ends the page text with WOTCcert followed by Chr(12), the form-feed character.
    ''' </summary>
    Private Sub StandardFooter()
        rbox.Text = rbox.Text & vbCrLf & WOTCcert & Chr(12)
    End Sub
    ''' <summary>
    ''' Finds every case-insensitive occurrence of WOTCcert in the print control's text and sets it
    ''' to Font8. Errors are ignored so that printing still goes ahead.
    ''' </summary>
    Private Sub f8() 'added on 31/3/2008
        Dim lseek, lWOTC As Integer
        lseek = 1
        lWOTC = Len(WOTCcert)
        Try 'added 05/07/2010
            With Module1.H1.RichTextBoxPrintCtrl1
                Do While InStr(lseek, .Text, WOTCcert, CompareMethod.Text) > 0
                    ' InStr is 1-based and SelectionStart is 0-based, hence the minus one.
                    .SelectionStart = InStr(lseek, .Text, WOTCcert, CompareMethod.Text) - 1
                    ' A match starting at 0-based positions 1 to 9 has its selection moved back
                    ' one character.
                    If .SelectionStart < 10 AndAlso .SelectionStart > 0 Then  '13/03/2008
                        .SelectionStart -= 1
                    End If
                    .SelectionLength = lWOTC
                    .SelectionFont = Font8
                    ' Restarting the search one character past the found match lets the next InStr
                    ' find only a later occurrence. This ends the loop once none remain.
                    lseek = InStr(lseek, .Text, WOTCcert, CompareMethod.Text) + 1  '13/03/2008
                Loop
            End With
        Catch ex As Exception 'added 05/07/2010
            'no need to stop
        End Try
    End Sub
    ''' <summary>
    ''' The order matters. The page and font must be set up before the text is built and copied. The
    ''' copy must happen before f8, because assigning Text discards earlier formatting.
    ''' </summary>
    Private Sub PrintLBrackets()
        'Print Brackets Seating
        'Array is used to store names  - used to create list of candidates Selected for Brackets
        'It is filled with two sessions : sort, etc. Then see lines prior to do while loop 12, 13 rows
        RBrackets = New PrintDocument
        PrinterSetup(RBrackets)
        If abort Then Exit Sub
        WOTCcertification()
        BracketsList()
        Try 'added 05/07/2010
            With Module1.H1.RichTextBoxPrintCtrl1
                .Font = dlgFD.Font
                .Text = rbox.Text
            End With
            RBrackets.DefaultPageSettings = dlgPS.PageSettings
            dlgPS.Document = RBrackets
            sPrintDialog()
            dlgPD.Document = RBrackets
            Application.DoEvents()
            ' Cancelling the print dialog leaves the built text in place and prints nothing.
            If dlgPD.ShowDialog() <> DialogResult.OK Then
                Exit Sub
            End If
            f8()
            ' Print raises BeginPrint, which resets checkPrint, and then PrintPage once per page.
            RBrackets.Print()

        Catch ex As Exception 'added 05/07/2010
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
        'for codes PIN, Bracket name, see this procedure
    End Sub
    ''' <summary>
    ''' Writes the bracket sheet into rbox: a heading, eight names laid out as a bracket diagram,
    ''' then the bracket text wrapped to about 70 characters.
    ''' </summary>
    Private Sub BracketsList()
        Dim jmax, i, k, m, n, s As Integer
        Dim scol As String
        Dim MalName(17) As String
        Dim Mallcode As Integer
        Mallcode = Val(Text4.Text)
        rbox.Text = vbCrLf
        With rbox
            .Text &= Space(5) & FOL.organization & Space(5) & FOL.tnavn & Space(5) & Now & vbCrLf & vbCrLf & vbCrLf
            .Text &= Space(5) & langL(1212, 1) & " " & Mallcode & " " & Label1.Text & vbCrLf
            .Text &= Space(5) & langL(624, 1) & ": " & SEturn(Mallcode).Judge & vbCrLf & vbCrLf
            ' Field 1 is right-aligned in 10 characters, and the whole entry is cut to 32
            ' characters. A nonzero FOL.nsekvens puts field 3 before field 2, separated by a
            ' comma.
            For i = 1 To 8  '16 or 8 or 4 candidates
                If FOL.nsekvens = 0 Then
                    MalName(i) = Mid(String.Format("{0,10}", SEtdata(i, 1, Mallcode)) & " " & SEtdata(i, 2, Mallcode) & " " & SEtdata(i, 3, Mallcode), 1, 32)
                Else
                    MalName(i) = Mid(String.Format("{0,10}", SEtdata(i, 1, Mallcode)) & " " & SEtdata(i, 3, Mallcode) & ", " & SEtdata(i, 2, Mallcode), 1, 32)
                End If
            Next
            ' Because m is set to 8 here, jmax is always 11. That means 11 diagram rows, with only
            ' the tests for k up to 11 taking effect.
            m = 8
            If m = 4 Then
                jmax = 5
            End If
            If m = 8 Then
                jmax = 11
            End If
            If m = 16 Then
                jmax = 23
            End If
            s = 1
            .Text &= vbCrLf & vbCrLf & vbCrLf
            For k = 1 To jmax
                scol = Space(5)
                ' Rows where k Mod 3 is not zero each take the next name. Rows 1, 2, 4, 5, 7, 8,
                ' 10 and 11 carry the eight names, and rows 3, 6 and 9 carry connector lines only.
                If k Mod 3 <> 0 Then
                    scol &= MalName(s)
                    s += 1
                End If
                For i = 1 To 22 Step 3
                    If i = k Then
                        ' Pads the name out to column 32 before drawing the match line. On rows 1,
                        ' 4, 7 and 10 a vertical bar is added as well.
                        scol &= Space(32 - Len(MalName(s - 1))) & "________"
                        If i = 1 Then
                            .Text &= scol & vbCrLf
                        ElseIf i = 4 Then
                            .Text &= scol & "|        |" & vbCrLf
                        ElseIf i = 7 Then
                            .Text &= scol & "         |" & vbCrLf
                        ElseIf i = 10 Then
                            .Text &= scol & "|" & vbCrLf
                        End If
                    End If
                Next
                If k = 2 Then
                    ' s - 1 still points at the name just placed, so the padding keeps the bar at
                    ' a fixed column whatever the name's length.
                    .Text &= scol & Space(40 - Len(MalName(s - 1))) & "|" & vbCrLf
                End If
                If k = 3 Or k = 21 Then '|_|-------- Bye|
                    .Text &= scol & Space(40) & "|-------- Bye|_|" & vbCrLf
                End If
                If k = 5 Then  '|_|--------|Draw|
                    If m > 4 Then
                        .Text &= scol & Space(41 - Len(MalName(s - 1))) & "        |" & Space(8) & "|Draw|_|" & vbCrLf
                    Else
                        .Text &= scol & vbCrLf
                    End If
                End If
                If k = 6 Or k = 18 Then
                    .Text &= scol & Space(49) & "|--------|Bye |_|" & vbCrLf
                End If
                If k = 8 Then '|_|--------|
                    scol &= Space(40 - Len(MalName(s - 1))) & "|" & Space(8) & "|"
                    If m > 8 Then
                        .Text &= scol & Space(8) & "|" & vbCrLf
                    Else
                        .Text &= scol & vbCrLf
                    End If
                End If
                If k = 9 Or k = 15 Then '|_| -------- Bye|
                    scol &= Space(40) & "|-------- Bye|_|"
                    If (k = 9 And m > 8) Or (k = 15) Then
                        .Text &= scol & Space(9) & "| " & vbCrLf
                    Else
                        .Text &= scol & vbCrLf
                    End If
                End If
                If k = 11 Then '|_|
                    If m > 8 Then
                        .Text &= scol & Space(40 - Len(MalName(s - 1))) & Space(18) & "|" & vbCrLf
                    Else
                        .Text &= scol & vbCrLf
                    End If
                End If
            Next
            ' Wraps the text into lines of at most about 70 characters, broken at a space.
            ' BracketText2 is used when it is non-empty, and BracketText otherwise.
            s = 70
            n = 1
            If Len(BracketText2) > 0 Then
                .Text &= vbCrLf
                ' The line count is rounded up. For example, 150 characters give 150 \ 70 = 2, and
                ' 140 < 150 raises it to 3.
                jmax = BracketText2.Length \ 70
                If jmax * 70 < BracketText2.Length Then jmax += 1
                For m = 1 To jmax
                    If m < jmax Then
                        ' Walks back from s - 1 to the nearest space. For example, a space at
                        ' position 65 gives a first line of characters 1 to 64.
                        Do
                            s -= 1
                        Loop Until Mid(BracketText2, s, 1) = " "
                    End If
                    If m = jmax Then s = BracketText2.Length + 1
                    .Text &= " " & Mid(BracketText2, n, s - n) & vbCrLf
                    ' Skips the space itself. The next break is then searched for up to 70
                    ' characters further on from that space.
                    n = s + 1
                    s += 70
                Next
            Else    'english and spanish have BracketText
                .Text &= vbCrLf
                jmax = Len(BracketText) \ 70
                If jmax * 70 < Len(BracketText) Then jmax += 1
                For m = 1 To jmax
                    If m < jmax Then
                        Do
                            s -= 1
                        Loop Until Mid(BracketText, s, 1) = " "
                    End If
                    If m = jmax Then s = Len(BracketText) + 1
                    .Text &= " " & Mid(BracketText, n, s - n) & vbCrLf
                    n = s + 1
                    s += 70
                Next
            End If
        End With

        StandardFooter()
    End Sub
    ''' <summary>
    ''' Follows the same setup, build, dialog, f8 and print order as PrintLBrackets. m is passed on
    ''' to SeatingList to pick the seating order.
    ''' </summary>
    Private Sub PrintSeating(ByVal m As Integer)
        'Module 4 4_Print_Fsides
        'Print Seating
        'Array is used to store names  - used to create list of candidates Selected for Seating
        'It is filled with two sessions : sort, etc. Then see lines prior to do while loop 12, 13 rows
        RSeating = New PrintDocument
        PrinterSetup(RSeating)
        If abort Then Exit Sub
        WOTCcertification()
        SeatingList(m)
        Try 'added 05/07/2010
            With Module1.H1.RichTextBoxPrintCtrl1
                .Font = dlgFD.Font
                .Text = rbox.Text
            End With

            RSeating.DefaultPageSettings = dlgPS.PageSettings
            dlgPS.Document = RSeating
            sPrintDialog()
            dlgPD.Document = RSeating
            Application.DoEvents()
            If dlgPD.ShowDialog() <> DialogResult.OK Then
                Exit Sub
            End If
            f8()
            RSeating.Print()

        Catch ex As Exception 'added 05/07/2010
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Writes the seating list into rbox. Each of the eight seats reads its PIN and two name fields
    ''' from a row of AxMSFlexGrid1 that C chooses.
    ''' </summary>
    Private Sub SeatingList(ByVal m As Integer)
        '04/11/2007  m=1 On first seating; else =2; It prints Scores for firts round
        Dim i, j As Integer
        Dim VCS As String
        Dim C As Integer() = New Integer(9) {}
        Dim b As Integer() = New Integer(9) {}
        Dim Mallcode, r As Integer

        rbox.Text = vbCrLf
        Mallcode = Val(Text4.Text)
        With rbox
            .Text &= Space(5) & FOL.organization & Space(5) & FOL.tnavn & Space(5) & Now & vbCrLf & vbCrLf & vbCrLf
            .Text &= Space(5) & langL(1218, 1) & " " & Mallcode & vbCrLf
            .Text &= Space(5) & Label1.Text & vbCrLf & vbCrLf
            .Text &= Space(5) & langL(624, 1) & ": " & SEturn(Mallcode).Judge & vbCrLf & vbCrLf
            If m = 1 Then
                .Text &= Space(5) & langL(1219, 1) & vbCrLf
            Else
                .Text &= Space(5) & langL(1221, 1) & vbCrLf
            End If
            .Text &= vbCrLf & Space(10) & langL(1223, 1) & vbCrLf & vbCrLf
            If m = 1 Then
                r = 1
                ' Builds a random permutation of 1 to 8 in b(1..8). Each draw of j in 1 to 8 is
                ' retried until it hits an empty slot, so every value lands exactly once.
                Randomize()
                Do
                    Do
                        j = Int(8 * Rnd() + 1)
                    Loop While b(j) <> 0
                    b(j) = r
                    r += 1
                Loop While r <= 8

                ' Maps rank 1 to 8 onto grid rows while skipping rows 3, 6 and 9. For example, b =
                ' 3 becomes 4, 5 becomes 7 and 8 becomes 11.
                For i = 1 To 8
                    C(i) = b(i)
                    If b(i) > 2 Then C(i) += 1
                    If b(i) > 4 Then C(i) += 1
                    If b(i) > 6 Then C(i) += 1
                Next
            Else
                ' When m is not 1, the seating uses this fixed row order. It is drawn from the
                ' same eight rows the random mapping can produce.
                C(1) = 1
                C(2) = 8
                C(3) = 5
                C(4) = 11
                C(5) = 2
                C(6) = 7
                C(7) = 4
                C(8) = 10
            End If
            ' Redraw stays off while Row and Col are moved to read cells, and is turned back on
            ' afterwards.
            AxMSFlexGrid1.Redraw = False
            For i = 1 To 8
                AxMSFlexGrid1.Row = C(i)
                AxMSFlexGrid1.Col = 1
                VCS = Space(12) & VB6.Format(i) & " "
                ' Column 1 is passed through PINmask before it is printed.
                VCS = VCS & PINmask(Val(AxMSFlexGrid1.Text), 0) & " "
                AxMSFlexGrid1.Col = 2
                If FOL.nsekvens = 0 Then
                    VCS = VCS & AxMSFlexGrid1.Text & " "
                Else
                    VCS = VCS & AxMSFlexGrid1.Text & ", "
                End If
                AxMSFlexGrid1.Col = 3
                .Text &= VCS & AxMSFlexGrid1.Text & vbCrLf & vbCrLf
            Next
            AxMSFlexGrid1.Redraw = True

        End With
        StandardFooter()
    End Sub
    ''' <summary>
    ''' Prints from checkPrint onward and stores the returned position. Another page is requested
    ''' while that position is still below TextLength. An exception leaves HasMorePages at its
    ''' default of False, which ends the job.
    ''' </summary>
    Private Sub RBrackets_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles RBrackets.PrintPage
        Try 'added 05/07/2010
            With Module1.H1.RichTextBoxPrintCtrl1
                checkPrint = .Print(checkPrint, .TextLength, e)
                If checkPrint < .TextLength Then
                    e.HasMorePages = True
                Else
                    e.HasMorePages = False
                End If
            End With
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Resetting checkPrint makes each print job start from the first character.
    ''' </summary>
    Private Sub RBrackets_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles RBrackets.BeginPrint
        checkPrint = 0
    End Sub
    ''' <summary>
    ''' Same paging logic as RBrackets_PrintPage, sharing checkPrint.
    ''' </summary>
    Private Sub RSeating_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles RSeating.PrintPage
        Try 'added 05/07/2010
            With Module1.H1.RichTextBoxPrintCtrl1
                checkPrint = .Print(checkPrint, .TextLength, e)
                If checkPrint < .TextLength Then
                    e.HasMorePages = True
                Else
                    e.HasMorePages = False
                End If
            End With
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Resets the shared checkPrint so the seating job starts at the beginning of the text.
    ''' </summary>
    Private Sub RSeating_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles RSeating.BeginPrint
        checkPrint = 0
    End Sub

End Class
