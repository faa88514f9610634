' Computes Elo-style rating changes for the enrolled players of the current event, shows them in a
' five-column grid, and prints them as a paged text report. Command1_Click seeds mat with each
' player's start rating, replays every round's results into the next column of mat, then fills the
' grid and sorts it by adjustment. The progress window reads the same mat. Command6_Click must run
' PrinterSetup before RreportList, because the page-break count lpp comes from the chosen page and
' font. The report is built as plain text in rbox by RreportHeader and RreportList, copied into
' H1.RichTextBoxPrintCtrl1, and printed page by page from the offset kept in checkPrint.
Option Explicit On 
Option Strict On

Imports System.IO.File, System.IO.Path, System.IO.StreamReader
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Printing
Imports ClassLibrary1

Public Class frmRating
    Inherits System.Windows.Forms.Form
    ' Column of langL that the printouts read.
    Private Const G As Integer = 1
    ''' <summary>
    ''' The dialogs are kept as fields so the chosen font, page setup and printer options carry over
    ''' from one print to the next.
    ''' </summary>
    Dim dlgPS As New PageSetupDialog
    Dim dlgFD As New FontDialog
    Dim dlgPD As New PrintDialog
    ' Row i is player number i, column 1 holds the start rating and column K+1 the rating after
    ' round K; Compute fills it and the progress window (frmRating2) reads it.
    Friend mat(,) As Double
    ''' <summary>
    ''' Never shown; it is only a text buffer where the report is built before being copied into the
    ''' print control.
    ''' </summary>
    Dim rbox As New RichTextBox
    ''' <summary>
    ''' Holds the report line being assembled while RreportList walks the columns of one grid row.
    ''' </summary>
    Dim linie As String
    Private WithEvents Rreport As PrintDocument
    ''' <summary>
    ''' f8 applies this font to every occurrence of WOTCcert after the report text is in the print
    ''' control.
    ''' </summary>
    Dim Font8 As New Font("Courier New", 8, System.Drawing.FontStyle.Regular)
    ''' <summary>
    ''' Fallback report font, used when no user font name or size is set; it is monospaced so the
    ''' space-padded columns line up.
    ''' </summary>
    Dim cFont As New Font("Courier New", 12, System.Drawing.FontStyle.Regular)
    ''' <summary>
    ''' The setup routines set this when a dialog is cancelled or throws; Command6_Click clears it
    ''' before PrinterSetup and stops when it comes back set.
    ''' </summary>
    Dim abort As Boolean = False
    ''' <summary>
    ''' Character offset into the print control's text where the next page starts; BeginPrint resets
    ''' it to zero.
    ''' </summary>
    Dim checkPrint As Int32 ' -> erlaubt in der Schleife zu durchlaufen
    Dim iPrintAreaHeight As Integer
    ''' <summary>
    ''' Body lines per page, computed by BeregnLpp; RreportList starts a new page once its line
    ''' counter exceeds this.
    ''' </summary>
    Dim lpp As Integer


#Region " Print Thingys "
    '//  druckerSetup
    ''' <summary>
    ''' Druckereinstellungen
    ''' </summary>
    Private Sub PrinterSetup()
        ' The font is chosen first because BeregnLpp divides by its height; page setup comes
        ' second, and the line count is computed last.
        Try
            sFontDialog()
            If dlgFD.ShowDialog <> System.Windows.Forms.DialogResult.OK Then
                abort = True
                Exit Sub
            End If

            ' Margins are in hundredths of an inch, so 30 is 0.3 inch on each side.
            Dim margins As New Margins(30, 30, 30, 30) ' -> R, L, T, B -> Raender
            ' Binding the document lets the page setup dialog edit its page settings, which
            ' Command6_Click later copies into DefaultPageSettings.
            dlgPS.Document = Rreport
            dlgPS.PageSettings.Margins = margins
            If dlgPS.ShowDialog <> System.Windows.Forms.DialogResult.OK Then
                abort = True
                Exit Sub
            End If
            ' Runs only after both dialogs returned OK, so lpp reflects the accepted font and
            ' page.
            BeregnLpp()
        Catch objE As Exception
            MsgBox(objE.Message, MsgBoxStyle.Exclamation)
            abort = True
        End Try
    End Sub

    '//  BeregnLpp
    ''' <summary>
    ''' Beregne antal linier paa en side (Lines per page) 
    ''' </summary>
    Private Sub BeregnLpp()
        Try
            Dim head As Integer = 6 '//6 linier er reserveret til sidehoved. En linie mellem hver
            With dlgPS.PageSettings
                ' In landscape the paper's width is the vertical extent, so it is used instead of
                ' the height; the margins are then subtracted to leave the printable height.
                iPrintAreaHeight = VB.Int(If(.Landscape, .PaperSize.Width, .PaperSize.Height) - .Margins.Top - .Margins.Bottom)
                ' Worked example: a 1100-unit page with 30-unit top and bottom margins leaves
                ' 1040; with a font height of 19 that is Int(54.7) = 54 lines, and minus the 6
                ' reserved header lines lpp = 48.
                lpp = CInt(VB.Int(iPrintAreaHeight / dlgFD.Font.Height)) - head
            End With
        Catch objE As Exception
            MsgBox(objE.Message, MsgBoxStyle.Exclamation)
            abort = True
        End Try
    End Sub

    '//  sFontDialog
    ''' <summary>
    ''' Fontdialog
    ''' </summary>
    Private Sub sFontDialog()

        Try
            With dlgFD
                ' Only fixed-pitch fonts are offered because the report aligns its columns with
                ' spaces and fixed-width format strings.
                .FixedPitchOnly = True
                .FontMustExist = True
                'hvis der ikke er nogle systemfonts
                If Len(BrugerFont) = 0 OrElse BrugerFS = 0.0 Then
                    .Font = cFont
                Else
                    ' Building a Font from a stored name and size can throw; the Catch then shows
                    ' the message and sets abort, so printing stops.
                    Dim fnt As New Font(BrugerFont, BrugerFS)
                    .Font = fnt
                End If
            End With
        Catch objE As Exception
            MsgBox(objE.Message, MsgBoxStyle.Exclamation)
            abort = True
        End Try
    End Sub

    '//  sPrintDialog
    ''' <summary>
    ''' Printdialog
    ''' </summary>
    Private Sub sPrintDialog()
        Try
            With dlgPD
                ' Only sets the dialog's options; Command6_Click shows the dialog after the
                ' document is attached.
                .AllowPrintToFile = True
                .AllowSomePages = True
                .AllowSelection = True
                .ShowNetwork = True
                .ShowHelp = False
            End With
        Catch objE As Exception
            MsgBox(objE.Message, MsgBoxStyle.Exclamation)
            abort = True
        End Try
    End Sub

    Private Sub StandardFooter(ByVal lin As Integer)
        ' Appends a line break, the WOTCcert text and a form feed character, closing the current
        ' page of report text.
        rbox.Text = rbox.Text & vbCrLf & WOTCcert & vbFormFeed
    End Sub

    '//  F8
    ''' <summary>
    ''' Gives a different font point size to a specific string into the text
    ''' </summary>
    ''' <remarks>It could be used in a loop to work with increments</remarks>

    Private Sub f8()
        ' InStr positions are 1-based, so the search starts at character 1.
        Dim _start As Integer = 1
        Dim _length As Integer = Len(WOTCcert)

        Try
            With H1.RichTextBoxPrintCtrl1
                ' while loop below is used when there are several occurences of the
                ' same string in the text and you want all of them to be formated.
                While Microsoft.VisualBasic.InStr(_start, .Text, WOTCcert, CompareMethod.Text) > 0
                    ' InStr returns a 1-based position, and subtracting 1 gives the 0-based
                    ' SelectionStart the control expects. A match starting between positions 1 and
                    ' 9 is moved back one character before the selection is made.
                    .SelectionStart = Microsoft.VisualBasic.InStr(_start, .Text, WOTCcert, CompareMethod.Text) - 1
                    If .SelectionStart < 10 AndAlso .SelectionStart > 0 Then .SelectionStart = .SelectionStart - 1
                    .SelectionLength = _length
                    .SelectionFont = Font8
                    ' Restarting one character past the last match start finds each occurrence
                    ' once, and the loop ends when InStr returns 0. Any exception ends the
                    ' formatting silently.
                    _start = Microsoft.VisualBasic.InStr(_start, .Text, WOTCcert, CompareMethod.Text) + 1
                End While
            End With
        Catch
        End Try
    End Sub


    ''' <summary>
    ''' Builds the body of the report from the grid rows, breaking pages by lpp. RreportHeader(1)
    ''' first empties rbox, so each call rebuilds the whole text.
    ''' </summary>
    Private Sub RreportList()
        Dim lctr, c, i, j As Integer
        Dim pnr As Integer = 1
        RreportHeader(pnr)

        With AxMSFlexGrid1
            ' Redraw stays off while rows are read and is switched back on after the loop.
            .Redraw = False
            '//  #1: Sort the list to alphabetical order
            .Row = 2
            .RowSel = 2
            .Col = 1
            .ColSel = 1
            .Sort = MSFlexGridLib.SortSettings.flexSortStringAscending
            System.Windows.Forms.Application.DoEvents()

            '//  #2: Print the form
            For i = 2 To .Rows - 1
                .Row = i
                For j = 0 To .Cols - 1
                    .Col = j
                    Select Case j
                        Case 0
                            ' Column 0 holds the player number. A blank or zero cell ends the
                            ' column loop with c = 0, so that row is left out of the report.
                            c = CInt(Val(.Text))
                            If c = 0 Then
                                Exit For
                            End If
                        Case 1
                            ' The name is left-aligned in 28 characters after the PINmask output,
                            ' and the three numeric columns are right-aligned in 9, 8 and 8
                            ' characters, so rows line up in a fixed-pitch font.
                            linie = PINmask(Players(c).Sanct, c) & " " & String.Format("{0,-28}", .Text)
                        Case 2
                            linie = linie & String.Format("{0,9}", .Text)
                        Case 3
                            linie = linie & String.Format("{0,8}", .Text)
                        Case 4
                            linie = linie & String.Format("{0,8}", .Text)
                    End Select
                Next j
                If c > 0 Then
                    rbox.Text = rbox.Text & VB.Space(6) & linie & vbCrLf
                    lctr = lctr + 1
                    ' The counter is checked after each line, so a page takes lpp + 1 rows. With
                    ' lpp = 48 the footer follows the 49th row, the counter restarts, and the next
                    ' header carries the incremented page number.
                    If lctr > lpp Then
                        StandardFooter(lctr)
                        lctr = 0
                        pnr = pnr + 1
                        RreportHeader(pnr)
                    End If
                End If
            Next i

            .Redraw = True
        End With
        ' The last page gets its footer here after the loop ends.
        StandardFooter(lctr)

    End Sub

    ''' <summary>
    ''' Writes the page header: a title line with the page number, a line with FO(nx).kampf, caption
    ''' lines from langL, the K factor line, and the column captions, separated by blank lines.
    ''' </summary>
    Private Sub RreportHeader(ByVal pnr As Integer)
        Dim s As String
        Dim size As Integer
        With rbox
            If FO(nx).POar = 0 Then
                size = FO(nx).kampf
            Else
                size = FO(nx).ar + FO(nx).POKampf
            End If

            ' The first page starts from an empty buffer, so a new report never keeps text from an
            ' earlier print.
            If pnr = 1 Then
                .Text = ""
                .Text = .Text & vbCrLf
            Else
                .Text = .Text & vbCrLf
            End If
            s = AppShortName & VB.Space(5) & FO(nx).event_name
            ' Pads the application and event name to 63 characters so the page caption lands in
            ' the same column; a longer title just gets one space.
            If Len(s) < 63 Then
                s = s & VB.Space(63 - Len(s))
            Else
                s = s & " "
            End If
            .Text = .Text + s + langL(503, G) + " " & pnr.ToString & vbCrLf & vbCrLf
            .Text = .Text + VB.Space(10) + langL(1940, G) & FO(nx).kampf
            If FO(nx).POar > 0 Then .Text = .Text + langL(1941, G)

            .Text = .Text & vbCrLf & langL(1942, G) & vbCrLf & vbCrLf
            ' The K factor shown is the number currently in TextBox1, which Command1_Click
            ' restricts to an accepted value.
            s = Space(20) & langL(1943, G) & Val(TextBox1.Text)
            ' When s is shorter than 52 characters, SpaceSet(52, s) is appended; otherwise one
            ' space separates it from the Start, Adjust and New captions.
            If Len(s) < 52 Then s = s & SpaceSet(52, s) Else s = s & " "
            s = s & "Start    Adjust   New"
            .Text = .Text + s + vbCrLf & vbCrLf
        End With
    End Sub

    Private Sub Rreport_PrintPage( _
                ByVal sender As Object, _
                ByVal e As System.Drawing.Printing.PrintPageEventArgs _
                ) Handles Rreport.PrintPage
        With H1.RichTextBoxPrintCtrl1
            ' Print renders from checkPrint toward the end of the text within this page and
            ' returns the offset where it stopped, which becomes the start of the next page.
            checkPrint = .Print(checkPrint, .TextLength, e)
            ' then you check if there is more text (or object) to print
            If checkPrint < .TextLength Then
                e.HasMorePages = True ' that means there is one more page
            Else
                e.HasMorePages = False             ' else no more pages to print
            End If
        End With
    End Sub

    ''' <summary>
    ''' Without resetting the offset here, a second print of the same document would begin where the
    ''' last one ended.
    ''' </summary>
    Private Sub Rreport_BeginPrint( _
                ByVal sender As Object, _
                ByVal e As System.Drawing.Printing.PrintEventArgs _
                ) Handles Rreport.BeginPrint
        ' reset the PageCounter
        checkPrint = 0
    End Sub

#End Region

#Region " Form Stuff "

    Private Sub frmRating_FormClosed(ByVal sender As System.Object, _
                                     ByVal e As System.Windows.Forms.FormClosedEventArgs _
                                     ) Handles Me.FormClosed
        ' Clearing the shared reference lets the next request create a fresh form instead of
        ' reusing the closed one.
        fRating = Nothing
    End Sub

    Private Sub frmRating_FormClosing(ByVal sender As System.Object, _
                                      ByVal e As System.Windows.Forms.FormClosingEventArgs _
                                      ) Handles Me.FormClosing
        ' This handler and Activated return early while Goodbye is set, so closing the child
        ' windows below does not re-enter them; the flag is cleared once they are closed.
        If Goodbye = True Then Exit Sub
        Goodbye = True
        If fInfo Is Nothing = False Then fInfo.Close()
        If fRating2 Is Nothing = False Then fRating2.Close()
        If fRating3 Is Nothing = False Then fRating3.Close()
        Goodbye = False
    End Sub

    Private Sub frmRating_Load(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs _
                               ) Handles MyBase.Load
        ' Any error during setup, such as a missing heading image, is skipped, and loading goes on
        ' with the next statement.
        On Error Resume Next

        If LV > 1 Then
            Me.Text = langL(1136, G)
            Command1.Text = langL(461, G)
            Command2.Text = langL(652, G)
            Command3.Text = langL(1439, G)
            Command4.Text = langL(1224, G)
            Command5.Text = langL(1013, G)
            Command6.Text = langL(665, G)
            Label1.Text = langL(632, G)
        End If

        Dim cb, cf As Color

        With AxMSFlexGrid1
            .Redraw = False
            .ScrollTrack = True
            .ScrollBars = MSFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
            ' Two fixed header rows sit above one row per player slot.
            .Rows = asp(nx) + 2
            .Cols = 5
            .FixedRows = 2
            .FixedCols = 0
            .set_ColWidth(0, 700)
            .set_ColWidth(1, 2500)
            .set_ColWidth(2, 1100)
            .set_ColWidth(3, 1100)
            .set_ColWidth(4, 1100)
            .set_ColAlignment(0, 4)
            .set_ColAlignment(2, 4)
            .set_ColAlignment(3, 4)
            .set_ColAlignment(4, 4)
            ' Header Row with Column Headings ---------------------------
            .Row = 0
            ' Without MBCS the headings are plain text. With it, each heading cell gets MBCSjdraw
            ' for a langL index and then a picture loaded from JPdir, named after that same index.
            If MBCS = False Then
                .Col = 2
                .Text = langL(1636, G)
                .Col = 3
                .Text = langL(1570, G)
                .Col = 4
                .Text = langL(1936, G)
                .Row = 1
                .Col = 0
                .Text = langL(33, G)
                .Col = 1
                .Text = langL(34, G)
                .Col = 2
                .Text = langL(1570, G)
                .Col = 3
                .Text = langL(1626, G)
                .Col = 4
                .Text = langL(1570, G)
            Else
                cf = System.Drawing.SystemColors.ControlText
                cb = System.Drawing.SystemColors.Control
                .Col = 2
                Call MBCSjdraw(1636, cf, cb)
                .CellPictureAlignment = 4
                .CellPicture = LoadHeadingImage(JPdir & "1636.jpg")
                .Col = 3
                Call MBCSjdraw(1570, cf, cb)
                .CellPictureAlignment = 4
                .CellPicture = LoadHeadingImage(JPdir & "1570.jpg")
                .Col = 4
                Call MBCSjdraw(1936, cf, cb)
                .CellPictureAlignment = 4
                .CellPicture = LoadHeadingImage(JPdir & "1936.jpg")
                .Row = 1
                .Col = 0
                Call MBCSjdraw(33, cf, cb)
                .CellPictureAlignment = 4
                .CellPicture = LoadHeadingImage(JPdir & "33.jpg")
                .Col = 1
                Call MBCSjdraw(34, cf, cb)
                .CellPicture = LoadHeadingImage(JPdir & "34.jpg")
                .Col = 2
                Call MBCSjdraw(1570, cf, cb)
                .CellPictureAlignment = 4
                .CellPicture = LoadHeadingImage(JPdir & "1570.jpg")
                .Col = 3
                Call MBCSjdraw(1626, cf, cb)
                .CellPictureAlignment = 4
                .CellPicture = LoadHeadingImage(JPdir & "1626.jpg")
                .Col = 4
                Call MBCSjdraw(1570, cf, cb)
                .CellPictureAlignment = 4
                .CellPicture = LoadHeadingImage(JPdir & "1570.jpg")
            End If
            .Redraw = True
        End With

        Label2.Text = langL(1456, G)
        ' The form is shown before the default K factor is set, so it is visible while the
        ' remaining setup runs.
        Me.Show()
        Application.DoEvents()

        ' The default K factor comes from enrolled minus canceled players. It is 16 when
        ' FO(nx).rulesenforce is above 1 and that count is at least 17; otherwise 32 above 32
        ' players and 24 for the rest. For example, 20 players with rulesenforce 1 gives 24. A
        ' changed text raises TextChanged, which clears the grid.
        If FO(nx).rulesenforce > 1 AndAlso (Enrolled(nx) - FO(nx).canceled) >= 17 Then
            TextBox1.Text = "16"
        Else
            If (Enrolled(nx) - FO(nx).canceled) > 32 Then
                TextBox1.Text = "32"
            Else
                TextBox1.Text = "24"
            End If
        End If

        ' Sends the End key to whichever control has focus.
        SendKeys.Send("{END}")
        If FO(nx).POar = 0 Then
            ' Same sizing as Command1_Click: rows up to asp(nx) + 1, and columns for the start
            ' rating, one rating per round and spare columns. This lets the progress window read
            ' mat before any calculation.
            ReDim mat(asp(nx) + 1, FO(nx).kampf + 6 + 1)
        Else
            ReDim mat(asp(nx) + 1, FO(nx).ar + FO(nx).POKampf + 6 + 1)
        End If
    End Sub

    Private Sub frmRating_Activated( _
                 ByVal sender As Object, _
                 ByVal e As System.EventArgs _
                 ) Handles Me.Activated
        If Goodbye = True Then Exit Sub
        ' A handler that exits early can leave Redraw off, so it is switched back on whenever the
        ' form is activated.
        AxMSFlexGrid1.Redraw = True
    End Sub


    Private Sub frmRating_KeyDown(ByVal sender As Object, _
                                  ByVal e As System.Windows.Forms.KeyEventArgs _
                                  ) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            Me.Close()
        ElseIf e.KeyCode = Keys.F1 Then
            e.Handled = True
            ' F1 opens the help text through the same button as a mouse click.
            Command5.PerformClick()
        End If
    End Sub

    Private Sub frmRating_Click(ByVal sender As Object, _
                                ByVal e As System.EventArgs _
                                ) Handles MyBase.Click
        Me.Focus()
    End Sub

    Private Sub frmRating_Resize(ByVal sender As Object, _
                                 ByVal e As System.EventArgs _
                                 ) Handles MyBase.Resize
        If Me.WindowState = FormWindowState.Normal Then
            ' Width is capped at 472; the 150 minimum height applies only when the width was not
            ' capped in the same pass.
            If Me.Width > 472 Then
                Me.Width = 472
            ElseIf Me.Height < 150 Then
                Me.Height = 150
            End If

            ' The grid fills the height less 138; the upper control row sits 98 above the bottom
            ' edge and the lower row 64 above it.
            AxMSFlexGrid1.Height = Me.Height - 138

            Dim i As Integer
            i = Me.Height - 98
            Command4.Top = i
            Command6.Top = i
            Label1.Top = i
            TextBox1.Top = i
            i = Me.Height - 64
            Command1.Top = i
            Command2.Top = i
            Command3.Top = i
            Command5.Top = i
        End If
    End Sub

#End Region

    Private Sub AxMSFlexGrid1_MouseDownEvent( _
                ByVal sender As Object, _
                ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_MouseDownEvent _
                ) Handles AxMSFlexGrid1.MouseDownEvent

        ' Errors from sorting are ignored.
        On Error Resume Next
        If e.button = 1 Then ' LEFT mouse button

            With AxMSFlexGrid1
                .Redraw = False
                ' Only clicks on either of the two heading rows sort. Data rows start at row 2, so
                ' each sort covers rows 2 to the last.
                If .MouseRow = 0 OrElse .MouseRow = 1 Then
                    Dim i As Integer = .MouseCol

                    ' The number column sorts ascending and the name column alphabetically; the
                    ' three rating columns sort descending so the highest values come first.
                    Select Case i
                        Case 0
                            .Row = 2
                            .RowSel = .Rows - 1
                            .Col = 0
                            .ColSel = 0
                            .Sort = MSFlexGridLib.SortSettings.flexSortNumericAscending

                        Case 1
                            .Row = 2
                            .RowSel = .Rows - 1
                            .Col = 1
                            .ColSel = 1
                            .Sort = MSFlexGridLib.SortSettings.flexSortStringAscending

                        Case 2
                            .Row = 2
                            .RowSel = .Rows - 1
                            .Col = 2
                            .ColSel = 2
                            .Sort = MSFlexGridLib.SortSettings.flexSortNumericDescending

                        Case 3
                            .Row = 2
                            .RowSel = .Rows - 1
                            .Col = 3
                            .ColSel = 3
                            .Sort = MSFlexGridLib.SortSettings.flexSortNumericDescending

                        Case 4
                            .Row = 2
                            .RowSel = .Rows - 1
                            .Col = 4
                            .ColSel = 4
                            .Sort = MSFlexGridLib.SortSettings.flexSortNumericDescending

                    End Select

                    ' After sorting, the view scrolls back to the first data row and the current
                    ' cell moves into the sorted column.
                    .TopRow = 2
                    .Row = 2
                    .Col = i

                End If
                .Redraw = True
            End With

        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, _
                                     ByVal e As System.EventArgs _
                                     ) Handles TextBox1.TextChanged

        On Error Resume Next
        Dim r As Integer
        With AxMSFlexGrid1
            .Redraw = False
            ' Shrinking to three rows drops all previous results; the remaining data row is
            ' blanked, and the grid then grows to 100 empty rows, because a changed K factor makes
            ' the shown ratings stale.
            .Rows = 3
            .Row = 2
            For r = 0 To .Cols - 1
                .Col = r
                .Text = ""
            Next r
            .Rows = 100
            .Redraw = True
        End With
        ' The progress window reads mat, which no longer matches the new K factor, so it is
        ' closed.
        If fRating2 Is Nothing = False Then fRating2.Close()
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, _
                                  ByVal e As System.Windows.Forms.KeyPressEventArgs _
                                  ) Handles TextBox1.KeyPress
        ' Enter (character 13) starts the calculation as if Command1 were clicked.
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            Command1.PerformClick()
        End If
    End Sub

    Private Sub Command4_Click(ByVal sender As Object, _
                               ByVal e As System.EventArgs _
                               ) Handles Command4.Click
        ' The progress window is closed first; one frmRating3 instance is created and reused while
        ' the reference is set.
        If fRating2 Is Nothing = False Then fRating2.Close()
        If fRating3 Is Nothing Then
            fRating3 = New frmRating3
            fRating3.MdiParent = H1
        End If
        fRating3.Show()
    End Sub

    Private Sub Command2_Click(ByVal sender As Object, _
                               ByVal e As System.EventArgs _
                               ) Handles Command2.Click
        Me.Close()
    End Sub


    Private Sub Command3_Click(ByVal sender As Object, _
                               ByVal e As System.EventArgs _
                               ) Handles Command3.Click
        ' Display Rating Progress
        Try
            ' A single progress window is kept. It reads mat, so it shows the values of the last
            ' calculation.
            If fRating2 Is Nothing Then
                fRating2 = New frmRating2
                fRating2.MdiParent = H1
            End If
            fRating2.Show()
        Catch ex As Exception
        End Try
    End Sub


    Private Sub Command5_Click(ByVal sender As Object, _
                               ByVal e As System.EventArgs _
                               ) Handles Command5.Click
        On Error Resume Next
        If fInfo Is Nothing Then
            fInfo = New frmInfo
            fInfo.MdiParent = H1
        End If
        fInfo.TextBox1.Text = langL(1939, G)
        ' The info window is placed 5 pixels to the right of this form, with the same top and
        ' height.
        fInfo.Top = Me.Top
        fInfo.Height = Me.Height
        fInfo.Left = Me.Left + Me.Width + 5
        fInfo.Show()
    End Sub

    Private Sub Command1_Click(ByVal sender As Object, _
                               ByVal e As System.EventArgs _
                               ) Handles Command1.Click

        Dim i, n, r, c, K, ct As Integer
        Dim K1 As Integer
        Dim M As Double
        Dim D As Double
        Dim Ea As Double
        Dim tiril As Integer
        Dim test2 As Boolean

        Try

            'close children windows
            If fRating2 Is Nothing = False Then fRating2.Close()

            ' Only 8, 16, 24, 32, 40 or 48 are accepted as the K factor. Anything else, including
            ' blank text, falls back to 16 and resets TextBox1, which also clears the grid through
            ' TextChanged.
            M = Val(TextBox1.Text)
            If M = 8 OrElse M = 16 OrElse M = 24 OrElse M = 32 OrElse M = 40 OrElse M = 48 Then
                test2 = True
            Else
                test2 = False
            End If

            If test2 = True Then
                K1 = CInt(Val(TextBox1.Text))
            Else
                K1 = 16
                TextBox1.Text = "16"
            End If


            ' mat is rebuilt on every run, so no value from an earlier K factor survives. ct is
            ' the number of rounds to replay: FO(nx).kampf, or FO(nx).ar plus FO(nx).POKampf.
            If FO(nx).POar = 0 Then
                ReDim mat(asp(nx) + 1, FO(nx).kampf + 6 + 1)
                ct = FO(nx).kampf                        '// finde kampskal
            Else
                ct = FO(nx).ar + FO(nx).POKampf
                ReDim mat(asp(nx) + 1, ct + 6 + 1)
            End If

            ' tiril is the 400-point scale of the Elo expected-score formula: a 400-point gap
            ' gives the stronger player an expected score of about 0.91.
            tiril = 400
            'mat(Row,index)  og mat(Row, max+1)--> progress pjunk
            If asp(nx) > 0 Then
                For i = 1 To asp(nx)
                    If Players(i).Status <> 99 AndAlso Players(i).Enrolled = 1 Then
                        If Players(i).Rating1 > 0 Then
                            mat(i, 1) = Players(i).Rating1
                        Else
                            MsgBox(langL(1938, G), MsgBoxStyle.Information) '"Can not make Rating list until previous values have been entered"
                            Command4.PerformClick()
                            Exit Sub
                        End If
                    End If
                Next i
            Else
                System.Media.SystemSounds.Beep.Play()
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()

            For K = 1 To ct
                ' Pairings per round run to asp(nx) \ 2, an integer division, so 9 slots give 4
                ' pairings.
                For r = 1 To asp(nx) \ 2
                    If Matches(nx, r, K).match > 0 Then
                        If Matches(nx, r, K).a > 0 AndAlso Matches(nx, r, K).b > 0 Then '//  Not bye
                            If Matches(nx, r, K).da = Matches(nx, r, K).db Then '//  Draw result
                                ' An equal score is rated only when da is positive and not 7, or
                                ' when dd is 99, because AndAlso binds tighter than OrElse. Any
                                ' other equal score copies both ratings unchanged.
                                If Matches(nx, r, K).da > 0 AndAlso (Matches(nx, r, K).da <> 7 OrElse Matches(nx, r, K).db <> 7) _
                                               OrElse Matches(nx, r, K).dd = 99 Then
                                    '// loss of points 0.5 x K1 for a draw
                                    Ea = 1 / (10 ^ ((mat(Matches(nx, r, K).b, K) - mat(Matches(nx, r, K).a, K)) / tiril) + 1) '// Ea is a percentage
                                    ' Ea is player a's expected score from rating column K. Player
                                    ' a gains K1 * (0.5 - Ea) and b loses the same, so the pair's
                                    ' total is kept. Example: a at 1600, b at 1400 and K1 = 16
                                    ' give Ea = 1 / (10^-0.5 + 1) = 0.76 and D = -4.16, so a drops
                                    ' to 1595.84 and b rises to 1404.16.
                                    D = K1 * (0.5 - Ea)
                                    mat(Matches(nx, r, K).a, K + 1) = mat(Matches(nx, r, K).a, K) + D
                                    mat(Matches(nx, r, K).b, K + 1) = mat(Matches(nx, r, K).b, K) - D
                                Else '//                          ( 2nd of draw states we just copy... )
                                    mat(Matches(nx, r, K).a, K + 1) = mat(Matches(nx, r, K).a, K)
                                    mat(Matches(nx, r, K).b, K + 1) = mat(Matches(nx, r, K).b, K)
                                End If

                            ElseIf Matches(nx, r, K).da > Matches(nx, r, K).db AndAlso Matches(nx, r, K).da <> 9 Then
                                '// player a has won
                                '// adding points
                                Ea = 1 / (10 ^ ((mat(Matches(nx, r, K).b, K) - mat(Matches(nx, r, K).a, K)) / tiril) + 1)
                                ' A win by a scores 1, so with the same ratings D = 16 * (1 -
                                ' 0.76) = 3.84, taking a to 1603.84 and b to 1396.16. A da of 9 is
                                ' excluded here and falls through to the copy branch.
                                D = K1 * (1 - Ea)
                                mat(Matches(nx, r, K).a, K + 1) = mat(Matches(nx, r, K).a, K) + D
                                mat(Matches(nx, r, K).b, K + 1) = mat(Matches(nx, r, K).b, K) - D

                            ElseIf Matches(nx, r, K).da < Matches(nx, r, K).db AndAlso Matches(nx, r, K).db <> 9 Then
                                '//  player b has won
                                Ea = 1 / (10 ^ ((mat(Matches(nx, r, K).a, K) - mat(Matches(nx, r, K).b, K)) / tiril) + 1)
                                D = K1 * (1 - Ea)
                                mat(Matches(nx, r, K).a, K + 1) = mat(Matches(nx, r, K).a, K) - D
                                mat(Matches(nx, r, K).b, K + 1) = mat(Matches(nx, r, K).b, K) + D
                            Else  '// dupl win
                                mat(Matches(nx, r, K).a, K + 1) = mat(Matches(nx, r, K).a, K)
                                mat(Matches(nx, r, K).b, K + 1) = mat(Matches(nx, r, K).b, K)
                            End If
                        End If
                    End If
                Next r
                ' Anyone not set in round K still holds 0 in column K+1 and inherits the previous
                ' column, so every column is filled before the next round reads it.
                For r = 1 To asp(nx)
                    If mat(r, K + 1) = 0 Then mat(r, K + 1) = mat(r, K) '// transfer old rating
                Next r
            Next K

            '/// put on grid
            Dim lstSort As New ListBox

            ' n counts the items added, so SetItemData can attach the player number to the item
            ' just added.
            n = 0

            With lstSort
                .Items.Clear()
                .Sorted = False
                .BeginUpdate()
                For i = 1 To asp(nx)
                    If Players(i).Status <> 99 AndAlso Players(i).Enrolled = 1 Then
                        ' The key is the rating from column ct rounded to a whole number and
                        ' zero-padded to four digits, so text sorting orders values up to 9999
                        ' numerically.
                        .Items.Add(VB6.Format(Int(mat(i, ct) + 0.5), "0000"))
                        VB6.SetItemData(lstSort, n, i)
                        n = n + 1
                    End If
                Next i

                .Sorted = True
                .EndUpdate()
            End With

            r = 2
            c = ct + 1

            With AxMSFlexGrid1
                .Redraw = False
                .Rows = lstSort.Items.Count + 2
                ' Walking the sorted list from last to first writes rows from the highest key to
                ' the lowest, starting at row 2.
                For n = lstSort.Items.Count - 1 To 0 Step -1
                    i = VB6.GetItemData(lstSort, n)
                    If Players(i).Status <> 99 Then
                        .Row = r
                        .Col = 0
                        .Text = i.ToString
                        .Col = 1
                        .Text = Players(i).FullName
                        .Col = 2
                        .Text = Players(i).Rating1.ToString
                        .Col = 3
                        ' The adjustment is the final rating from column ct+1, rounded half up by
                        ' Int(x + 0.5), minus the start rating. For example, 1603.84 rounds to
                        ' 1604, an adjustment of 4 against 1600.
                        .Text = (Int(mat(i, c) + 0.5) - Players(i).Rating1).ToString
                        .Col = 4
                        .Text = Int(mat(i, c) + 0.5).ToString
                        r = r + 1
                    End If
                Next n

                ' Trailing rows whose player-number cell is blank or zero are removed from the
                ' bottom up, stopping at the first filled row or at the header.
                r = .Rows - 1
                .Row = r
                .Col = 0
                If Val(.Text) = 0 Then
                    r = r + 1
                    Do
                        r = r - 1
                        If r < 2 Then Exit Do
                        .Row = r
                        If Val(.Text) = 0 Then .RemoveItem(r) Else Exit Do
                    Loop
                End If


                ' The final order is by adjustment, largest first, which replaces the order in
                ' which the rows were written.
                .Row = 2
                .Col = 3
                .RowSel = .Rows - 1
                .ColSel = 3
                .Sort = MSFlexGridLib.SortSettings.flexSortNumericDescending
                .TopRow = 2
                .Row = 2
                .Col = 3
                .Redraw = True
            End With

            ' Printing becomes available only after a calculation has filled the grid, since the
            ' report is read from it.
            Command6.Enabled = True

        Catch ex As Exception
            ' On any error the grid is redrawn and the cursor restored; no message is shown.
            AxMSFlexGrid1.Redraw = True
        End Try

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub Command6_Click(ByVal sender As Object, _
                               ByVal e As System.EventArgs _
                               ) Handles Command6.Click
        ' With no installed printer, the user is asked whether to go on; anything but Yes cancels.
        If PrinterSettings.InstalledPrinters.Count = 0 Then
            'no printers
            Dim ans As Microsoft.VisualBasic.MsgBoxResult
            ans = MsgBox(langL(1459, G), _
                         MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, Nothing)
            If ans <> Microsoft.VisualBasic.MsgBoxResult.Yes Then Exit Sub
        End If

        ' A new document each time rebinds the WithEvents handlers to it.
        Rreport = New PrintDocument

        abort = False
        PrinterSetup()
        If abort <> False Then
            Exit Sub
        End If
        ' Called before the report text is built and before f8 searches for WOTCcert.
        Call WOTCcertification()
        Call RreportList()
        With H1.RichTextBoxPrintCtrl1
            ' The chosen font is applied before the text, and f8 formats only after the text is in
            ' place, because assigning Text to a RichTextBox replaces its formatting.
            .Font = dlgFD.Font
            .Text = rbox.Text
        End With
        ' The accepted page settings become the document's defaults, so printing uses the margins
        ' and orientation that lpp was computed for.
        Rreport.DefaultPageSettings = dlgPS.PageSettings
        dlgPS.Document = Rreport
        Call sPrintDialog()
        dlgPD.Document = Rreport
        System.Windows.Forms.Application.DoEvents()

        '*** skjuler bort PrintDialogen og printer ut...
        If dlgPD.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        ' The small-font pass runs only after the print dialog is confirmed, just before Print
        ' raises BeginPrint and PrintPage.
        f8()
        Rreport.Print()
    End Sub

End Class
