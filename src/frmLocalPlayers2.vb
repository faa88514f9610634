' Maintains a local list of players in a six-column flex grid, loads it from and saves it to a
' tab-separated text file, and copies marked rows into the current tournament's Players array for
' enrollment, pre-registration or bye assignment. The grid is the working copy: column 0 holds the
' pin, 1 the country code, 2 and 3 first and last name, 4 an "X" selection mark and 5 the row's
' index into LP. UpdateLP rebuilds LP from the grid in row order and has to run after rows are
' reordered or removed, before code reads LP through column 5. Cell editing happens in TextBox2,
' floated over the current cell and copied back when the grid regains focus or a cell is left.
' NulOpdat is raised during programmatic cursor moves so the enter/leave handlers skip their
' coloring and commits, and FileDirty drives the save prompts on load, new and close.
Imports System.IO
Imports System.Drawing.Printing

Public Class frmLocalPlayers2
    ''' <summary>
    ''' VB6-style key names. They are compared with KeyCode values, and vbKeyReturn also with Asc of
    ''' a typed character, which works because the Return key code 13 equals the carriage-return
    ''' character code.
    ''' </summary>
    Private Const vbKeyReturn As Integer = Keys.Return
    Private Const vbKeySpace As Integer = Keys.Space
    Private Const vbKeyUp As Integer = Keys.Up
    Private Const vbKeyDown As Integer = Keys.Down

    ''' <summary>
    ''' Set by the sort routines: 0 after SortPin, 1 after SortCountry, 2 after SortFirst or
    ''' SortLast. The search box compares it to decide whether to sort again before searching.
    ''' </summary>
    Private SOrder As Integer
    Private sn As Long
    ''' <summary>
    ''' True after grid edits, added rows, removed marked rows or imports; cleared by a successful
    ''' save, a load or a new list. The load, new, close and form-closing prompts read it.
    ''' </summary>
    Private FileDirty As Boolean
    ''' <summary>
    ''' Raised while code moves the grid cursor or sorts, so EnterCell and LeaveCell skip recoloring
    ''' cells and committing TextBox2 for every cell passed over.
    ''' </summary>
    Private NulOpdat As Boolean
    ''' <summary>
    ''' True only during form load, so LoadFile reuses the file remembered in koord.lpFileName
    ''' instead of showing the open dialog.
    ''' </summary>
    Private Opstart As Boolean
    ''' <summary>
    ''' Set when UserConfig.LocalPlayersMul is False: the list then lives in StandardFile, the File
    ''' menu is hidden, no file dialogs are shown and pending changes are saved on close without
    ''' asking.
    ''' </summary>
    Private Beginner As Boolean
    ''' <summary>
    ''' Set on load in Beginner mode when StandardFile doesn't exist yet, so the form goes straight
    ''' to creating an empty list.
    ''' </summary>
    Private MustCreate As Boolean

    ''' <summary>
    ''' Recreated for each print; its PrintPage handler pulls its lines from fileToPrint.
    ''' </summary>
    WithEvents LPlist As PrintDocument

    ''' <summary>
    ''' Default shown in the font dialog when no user font is configured.
    ''' </summary>
    Private cFont As Font = New System.Drawing.Font("Courier New", 12, FontStyle.Regular)
    ''' <summary>
    ''' Font picked in the font dialog; PrintPage uses it for both line height and drawing, so it
    ''' must be set before LPlist.Print runs.
    ''' </summary>
    Private printFont As Font
    Private dlgFD As FontDialog = New FontDialog()
    Private dlgPD As PrintDialog = New PrintDialog()

    ''' <summary>
    ''' Reader over the temporary print file, shared between the print menu handler and PrintPage;
    ''' it is open only while LPlist.Print runs.
    ''' </summary>
    Private fileToPrint As StreamReader

    ''' <summary>
    ''' Set by TextBox2's PreviewKeyDown when Tab leaves the editor, and consumed by
    ''' TextBox1_GotFocus to turn that Tab into a Return on the grid.
    ''' </summary>
    Private TabWasPressed As Boolean
    ''' <summary>
    ''' Fixed path used for loading and saving in Beginner mode, set in the Load handler.
    ''' </summary>
    Private StandardFile As String

    ''' <summary>
    ''' Builds the empty grid: six columns, one fixed heading row, column widths that depend on
    ''' UserConfig.UseCountryCode, and bold headings drawn either as text or, in MBCS mode, as
    ''' heading pictures. It ends with only the heading row, so every data row is added later by
    ''' loading, Button2, Button3 or a new list.
    ''' </summary>
    Private Sub grid_setup()
        Dim BackColor As System.Drawing.Color
        Dim ThisColor As System.Drawing.Color
        BackColor = SystemColors.Control
        ThisColor = SystemColors.ControlText
        With AxMSFlexGrid1
            .Redraw = True
            If UserConfig.UseCountryCode Then
                .Width = 610
            Else
                ' Without the country column the grid is 1000 twips, converted to pixels, narrower
                ' and centred in the 610-pixel band: Left = (610 - Width) \ 2 + 10.
                .Width = 610 - Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsX(1000)
                .Left = (610 - .Width) \ 2 + 10
            End If
            .Redraw = False
            ' A data row exists while the headings are set up; it is removed at the end, leaving
            ' only the fixed heading row.
            .Rows = 2
            .Cols = 6
            .FixedRows = 1
            .FixedCols = 0
            .ScrollBars = MSFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
            .SelectionMode = MSFlexGridLib.SelectionModeSettings.flexSelectionFree
            .HighLight = MSFlexGridLib.HighLightSettings.flexHighlightNever
            .AllowBigSelection = True
            .ScrollTrack = True
            .set_ColWidth(0, 1200)
            If UserConfig.UseCountryCode Then
                .set_ColWidth(1, 1000)
            Else
                ' A 5-twip width keeps column 1 present but practically invisible, so every column
                ' index stays the same whether or not country codes are used.
                .set_ColWidth(1, 5)
            End If
            .set_ColWidth(2, 2800)
            .set_ColWidth(3, 2800)
            .set_ColWidth(4, 1000)
            ' Column 5 holds each row's LP index and is kept practically invisible in the same
            ' way.
            .set_ColWidth(5, 5)

            .set_FixedAlignment(0, 4)
            If UserConfig.UseCountryCode Then .set_FixedAlignment(1, 4)
            .set_FixedAlignment(4, 4)

            .set_ColAlignment(0, 4)
            If UserConfig.UseCountryCode Then .set_ColAlignment(1, 4)
            .set_ColAlignment(4, 4)
            .Row = 0
            Dim i As Integer
            ' Cols - 2 is 4, so the hidden index column gets no bold heading style.
            For i = 0 To .Cols - 2
                .Col = i
                .CellFontBold = True
                .CellTextStyle = MSFlexGridLib.TextStyleSettings.flexTextFlat
            Next
            If MBCS = False Then

                .Col = 0
                .Text = langL(44, 1)

                If UserConfig.UseCountryCode Then
                    .Col = 1
                    .Text = langL(614, 1)
                End If

                .Col = 2
                .Text = langL(979, 1)

                .Col = 3
                .Text = langL(980, 1)

                .Col = 4
                .Text = langL(2088, 1)

            Else
                ' In MBCS mode each heading cell gets a picture from JPdir named after its langL
                ' number, after MBCSjdraw has been called with the same number and the control
                ' colors.
                .Col = 0
                Call MBCSjdraw(44, ThisColor, BackColor)
                .CellPicture = LoadHeadingImage(JPdir & "44.jpg")
                If UserConfig.UseCountryCode Then
                    .Col = 1
                    Call MBCSjdraw(614, ThisColor, BackColor)
                    .CellPictureAlignment = 4
                    .CellPicture = LoadHeadingImage(JPdir & "614.jpg")
                End If

                .Col = 2
                Call MBCSjdraw(979, ThisColor, BackColor)
                .CellPicture = LoadHeadingImage(JPdir & "979.jpg")

                .Col = 3
                Call MBCSjdraw(980, ThisColor, BackColor)
                .CellPicture = LoadHeadingImage(JPdir & "980.jpg")

                .Col = 4
                Call MBCSjdraw(2088, ThisColor, BackColor)
                .CellPicture = LoadHeadingImage(JPdir & "2088.jpg")
            End If
            .Col = 0

            ' Redraw is switched on around DoEvents so the headings paint once before the grid is
            ' frozen again for the row reset.
            .Redraw = True
            Application.DoEvents()
            .Redraw = False
            .Col = 0
            .Rows = 1
        End With
    End Sub

    ''' <summary>
    ''' Opens the floating TextBox2 editor over the current cell, for every column except the last
    ''' (the index column). Callers pass 32 to mean "edit the existing text": the key press handler
    ''' passes the typed key, double-click passes vbKeySpace, EditKeyCode passes 32 after advancing.
    ''' </summary>
    Private Sub MSFlexGridEdit(ByVal Edt As TextBox, ByVal KeyAscii As Integer)
        On Error Resume Next
        With AxMSFlexGrid1
            .Redraw = False
            If .Col < .Cols - 1 Then
                Select Case KeyAscii
                    ' Codes 0 to 32 open the editor with the cell's current text and a queued End
                    ' key puts the caret after it; any other key starts the editor with just that
                    ' character, so typing replaces the cell content.
                    Case 0 To 32
                        Edt.Text = .Text
                        SendKeys.Send("{END}")
                    Case Else
                        Edt.Text = Chr(KeyAscii)
                        Edt.SelectionStart = 1
                End Select
                ' CellLeft, CellTop, CellWidth and CellHeight are in twips relative to the grid,
                ' so they are converted to pixels and offset by the grid's own position; width and
                ' height are one pixel smaller than the cell.
                Edt.Left = .Left + Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsX(.CellLeft)
                Edt.Top = .Top + Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsY(.CellTop)
                Edt.Width = Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsX(.CellWidth) - 1
                Edt.Height = Microsoft.VisualBasic.Compatibility.VB6.TwipsToPixelsY(.CellHeight) - 1
                Edt.Visible = True
                Edt.Focus()
            End If
            .Redraw = True
        End With
    End Sub

    ''' <summary>
    ''' Key handling for the floating editor. Return validates a pin typed in column 0, commits the
    ''' text by focusing the grid, whose GotFocus copies TextBox2 into the cell, and then advances;
    ''' Up and Down move one data row. A nonzero cancel keeps the cursor on the current cell.
    ''' </summary>
    Private Sub EditKeyCode(ByVal Edt As TextBox, ByVal KeyCode As Integer, ByVal Shift As Boolean)
        On Error Resume Next
        Dim cancel As Integer = 0
        With AxMSFlexGrid1
            .Redraw = False
            Select Case KeyCode
                Case vbKeyReturn
                    ' Pins of 8 or 10 characters go through ValidPin. An invalid one beeps, shows
                    ' a message and is shortened; a valid 8-character one is replaced by
                    ' MakeDigit2's result; a valid 10-character one is kept as typed.
                    If .Col = 0 Then
                        If Len(Edt.Text) = 8 OrElse Len(Edt.Text) = 10 Then
                            If ValidPin(Val(Edt.Text)) = False Then
                                cancel = 1
                                System.Media.SystemSounds.Beep.Play()
                                MsgBox(langL(1043, 1), vbInformation)
                                ' Trailing characters with codes up to 13 are stripped one at a
                                ' time, stopping when a single character is left, before the
                                ' length test below.
                                If Asc(Microsoft.VisualBasic.Right(Edt.Text, 1)) <= 13 Then
                                    Do
                                        Edt.Text = Mid(Edt.Text, 1, Len(Edt.Text) - 1)
                                        If Len(Edt.Text) = 1 Then Exit Do
                                    Loop Until Asc(Microsoft.VisualBasic.Right(Edt.Text, 1)) > 13
                                End If

                                ' An invalid 8-character pin keeps its first 7 characters and a
                                ' 10-character one its first 8, e.g. 1234567890 becomes 12345678;
                                ' then an Enter is queued.
                                If Len(Edt.Text) = 8 Then
                                    Edt.Text = Mid(Edt.Text, 1, 7)
                                ElseIf Len(Edt.Text) = 10 Then
                                    Edt.Text = Mid(Edt.Text, 1, 8)
                                End If

                                SendKeys.Send("{ENTER}")
                            Else
                                If Len(Edt.Text) = 8 Then
                                    Edt.Text = MakeDigit2(Val(Edt.Text))
                                    SendKeys.Send("{ENTER}")
                                End If
                            End If
                        Else
                            ' Numeric entries of 4 to 7 characters are not converted here; an
                            ' Enter is queued and they are stored as typed. The enrollment buttons
                            ' later convert such pins with MakeDigit and MakeDigit2.
                            If Len(Edt.Text) > 3 AndAlso
                               Len(Edt.Text) < 8 AndAlso
                               IsNumeric(Edt.Text) Then
                                SendKeys.Send("{ENTER}")
                            Else
                                ' Non-numeric text of 4 to 8 or of 10 characters beeps and keeps
                                ' the cursor on the cell, since cancel becomes its nonzero length.
                                ' The message appears only when Val finds a positive leading
                                ' number: "123A" gives Val 123 and shows it, "AB12" gives 0 and
                                ' doesn't.
                                If Len(Edt.Text) >= 4 AndAlso
                                   Len(Edt.Text) <> 9 AndAlso
                                   Len(Edt.Text) <= 10 AndAlso (Not IsNumeric(Edt.Text)) Then
                                    cancel = Len(Edt.Text)
                                    System.Media.SystemSounds.Beep.Play()
                                    If Val(Edt.Text) > 0 Then
                                        MsgBox(langL(1043, 1), vbInformation)
                                    End If
                                    If cancel > 0 Then
                                        If cancel > 10 Then
                                            Edt.Text = Mid(Edt.Text, 1, 10)
                                        Else
                                            Edt.Text = Mid(Edt.Text, 1, cancel)
                                        End If
                                    Else
                                        cancel = 1
                                        Edt.Text = "0"
                                    End If
                                    SendKeys.Send("{ENTER}")
                                End If
                            End If
                        End If
                    End If
                    ' Focusing the grid triggers its GotFocus handler, which copies the editor
                    ' text into the cell and hides the editor; DoEvents lets that finish before
                    ' the cursor moves.
                    .Focus()
                    Application.DoEvents()
                    If cancel = 0 Then
                        ' With six columns, Cols - 3 is 3, so from columns 0 to 2 the cursor moves
                        ' right and the editor reopens on the existing text. Without country
                        ' codes, column 0 jumps straight to column 2. From column 3 the cursor
                        ' goes to column 0 of the next row without opening the editor, and it
                        ' stays put on the last row.
                        If .Col < .Cols - 3 Then
                            If UserConfig.UseCountryCode Then
                                .Col += 1
                            Else
                                If .Col = 0 Then .Col += 2 Else .Col += 1
                            End If
                            MSFlexGridEdit(TextBox2, 32)
                        ElseIf .Row < .Rows - 1 Then
                            .Row += 1
                            .LeftCol = 0
                            .Col = 0
                        End If
                    End If
                Case vbKeyUp
                    .Focus()
                    Application.DoEvents()
                    ' Up never moves onto the fixed heading row; Down stops at the last data row.
                    If .Row > .FixedRows Then .Row -= 1
                Case vbKeyDown
                    .Focus()
                    Application.DoEvents()
                    If .Row < .Rows - 1 Then .Row += 1
                Case Else
            End Select
            .Redraw = True
        End With
    End Sub

    ''' <summary>
    ''' Sorts all data rows by column 0 as case-insensitive text, so pins order by characters, not
    ''' value: "1000" comes before "999". Only row order changes; column 5 keeps each row's old LP
    ''' index until UpdateLP renumbers it.
    ''' </summary>
    Private Sub SortPin()
        On Error Resume Next
        With AxMSFlexGrid1
            .Focus()
            ' Fewer than two data rows leave nothing to sort; SOrder is then left unchanged.
            If .Rows < 3 Then Exit Sub
            .Redraw = False
            ' Raised during the selection and sort so the enter/leave handlers don't recolor or
            ' commit the cells the cursor passes.
            NulOpdat = True
            .Row = 1
            .Col = 0
            .RowSel = .Rows - 1
            .ColSel = 0
            .Sort = MSFlexGridLib.SortSettings.flexSortStringNoCaseAscending
            .TopRow = 1
            .LeftCol = 0
            .Row = 1
            .Col = 0
            .TopRow = 1
            .Redraw = True
            SOrder = 0
            NulOpdat = False
        End With
    End Sub

    ''' <summary>
    ''' Sorts the data rows by first name (column 2) with the same selection, case-insensitive text
    ''' sort and NulOpdat handling as SortPin.
    ''' </summary>
    Private Sub SortFirst()
        On Error Resume Next
        With AxMSFlexGrid1
            .Focus()
            If .Rows < 3 Then Exit Sub
            .Redraw = False
            NulOpdat = True
            .Row = 1
            .Col = 2
            .RowSel = .Rows - 1
            .ColSel = 2
            .Sort = MSFlexGridLib.SortSettings.flexSortStringNoCaseAscending
            .TopRow = 1
            .LeftCol = 0
            SOrder = 2
            .TopRow = 1
            .Row = 1
            .Col = 2
            .Redraw = True
            NulOpdat = False
        End With
    End Sub

    ''' <summary>
    ''' Sorts the data rows by last name (column 3). Loading, saving, printing, importing and the
    ''' name search all use this order.
    ''' </summary>
    Private Sub SortLast()
        On Error Resume Next
        With AxMSFlexGrid1
            .Focus()
            If .Rows < 3 Then Exit Sub
            .Redraw = False
            NulOpdat = True
            .Row = 1
            .Col = 3
            .RowSel = .Rows - 1
            .ColSel = 3
            .Sort = MSFlexGridLib.SortSettings.flexSortStringNoCaseAscending
            .TopRow = 1
            .LeftCol = 0
            SOrder = 2
            .TopRow = 1
            .Row = 1
            .Col = 3
            .Redraw = True
            NulOpdat = False

        End With
    End Sub

    ''' <summary>
    ''' Sorts the data rows by the country column (column 1).
    ''' </summary>
    Private Sub SortCountry()
        On Error Resume Next
        With AxMSFlexGrid1
            .Focus()
            If .Rows < 3 Then Exit Sub
            .Redraw = False
            NulOpdat = True
            .Row = 1
            .Col = 1
            .RowSel = .Rows - 1
            .ColSel = 1
            .Sort = MSFlexGridLib.SortSettings.flexSortStringNoCaseAscending
            .TopRow = 1
            .LeftCol = 0
            SOrder = 1
            .TopRow = 1
            .Row = 1
            .Col = 1
            .Redraw = True
            NulOpdat = False

        End With
    End Sub

    ''' <summary>
    ''' Counts rows marked "X" in column 4, in either letter case, shows the total in TextBox4 and
    ''' puts the cursor back on row 1, column 0. With no data rows the count is 0.
    ''' </summary>
    Private Sub CountSelected()
        Dim count As Integer = 0
        With AxMSFlexGrid1
            .Redraw = False
            If .Rows > 1 Then
                .Col = 4
                Dim i As Integer
                For i = 1 To .Rows - 1
                    .Row = i
                    If String.Compare(.Text, "X", True) = 0 Then
                        count += 1
                    End If
                Next
            End If
            TextBox4.Text = count.ToString
            If .Rows > 1 Then
                .Row = 1
                .Col = 0
            End If

            .Redraw = True
        End With
    End Sub

    ''' <summary>
    ''' Clears the selection mark in column 4 of every data row and resets the counter to 0; no rows
    ''' are removed.
    ''' </summary>
    Private Sub DeleteSelected()
        With AxMSFlexGrid1
            .Redraw = False
            If .Rows > 1 Then
                .Col = 4
                Dim i As Integer
                For i = 1 To .Rows - 1
                    .Row = i
                    .Text = ""
                Next
                .Row = 1
                .Col = 0
            End If
            .Redraw() = True
        End With
        TextBox4.Text = "0"
    End Sub

    ''' <summary>
    ''' Renumbers column 5 with each row's position, then rebuilds LP in grid order so LP(i)
    ''' describes row i, and sets lasp to the number of data rows. Any earlier LP contents are
    ''' discarded by the ReDim. It leaves NulOpdat set to True for the caller to reset.
    ''' </summary>
    Private Sub UpdateLP()
        With AxMSFlexGrid1
            .Redraw = False
            .Col = 5
            Dim i As Integer
            For i = 1 To .Rows - 1
                .Row = i
                .Text = i.ToString
            Next
            If .Rows > 1 Then
                ' LP is sized to Rows so indices 1 to Rows - 1 are valid; with no data rows it
                ' still gets a small array.
                ReDim LP(.Rows)
            Else
                ReDim LP(2)
            End If
            lasp = .Rows - 1
            NulOpdat = True
            If .Rows > 1 Then
                Dim ln As Integer
                For i = 1 To .Rows - 1
                    .Row = i
                    ln = i
                    .Col = 0
                    ' Rows whose pin cell isn't a positive number keep a default LP entry, and
                    ' SaveFile skips such entries because their pin is 0.
                    If Val(.Text) > 0 Then
                        LP(ln).pin = Val(.Text)
                        .Col = 1
                        LP(ln).f1 = .Text.Trim
                        .Col = 2
                        LP(ln).FirstName = .Text.Trim
                        .Col = 3
                        LP(ln).LastName = .Text.Trim
                    End If
                Next
            End If
            .Redraw = True
        End With
    End Sub

    ''' <summary>
    ''' Loads a tab-separated player file into the grid and LP. It first offers to save unsaved
    ''' changes, picks the file (the remembered one at startup, StandardFile in Beginner mode,
    ''' otherwise the open dialog), checks the first line's field count, reads up to 15000 valid
    ''' rows, sorts by last name and remembers the file for the next start.
    ''' </summary>
    Private Sub LoadFile()
        On Error Resume Next
        ' Cancel aborts the load; No discards the changes; any other answer saves first.
        If AxMSFlexGrid1.Rows > 1 AndAlso FileDirty AndAlso Beginner = False Then
            Dim mr As MsgBoxResult
            mr = MsgBox(langL(1005, 1), vbOKCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question)
            If mr = MsgBoxResult.Cancel Then
                Exit Sub
            End If
            If mr <> MsgBoxResult.No Then
                SaveFile()
            End If
            FileDirty = False
        End If

        TextBox1.Text = ""

        On Error GoTo L2

        Dim fn As Integer
        Dim FileName As String
        ' At startup a remembered name of 2 characters or fewer leaves FileName empty, and the
        ' length test below ends the load quietly.
        If Opstart Then
            If Len(koord.lpFileName) > 2 Then
                If File.Exists(koord.lpFileName) Then
                    FileName = koord.lpFileName
                Else
                    With OpenFileDialog1
                        If .ShowDialog() <> Windows.Forms.DialogResult.OK Then GoTo L2
                        FileName = .FileName
                    End With
                End If
            End If
        Else
            If Beginner = False Then
                With OpenFileDialog1
                    If .ShowDialog() <> Windows.Forms.DialogResult.OK Then GoTo L2
                    FileName = .FileName
                End With
            ElseIf Beginner Then
                FileName = StandardFile
            End If
        End If
        If Len(FileName) = 0 Then Exit Sub

        Dim fnr As Integer, dline As String
        Dim RStr() As String
        fnr = FreeFile()


        On Error GoTo L0
        ' Only the first line is read here, to check the format: it must split on tabs into 4
        ' fields (UBound 3) or 15 fields (UBound 14). "12345<TAB>Ann<TAB>Lee<TAB>dk" passes; a
        ' comma-separated line gives UBound 0 and is refused with a message.
        FileOpen(fnr, FileName, OpenMode.Input)
        dline = LineInput(fnr)
        RStr = dline.Split(Convert.ToChar(9))

        FileClose(fnr)
        If UBound(RStr) = 3 OrElse UBound(RStr) = 14 Then
        Else
            MsgBox(langL(969, 1), vbExclamation, )
            Exit Sub
        End If
        ' A 15-field file is accepted with an information message; its rows are read without a
        ' country code.
        If UBound(RStr) = 14 Then
            MsgBox(langL(2099, 1), vbInformation)
        End If
        
        koord.lpColumns = 1
        fnr = FreeFile()

        FileOpen(fnr, FileName, OpenMode.Input)
        Cursor = System.Windows.Forms.Cursors.WaitCursor
        TextBox3.Text = "0"
        Application.DoEvents()
        NulOpdat = True
        ' LP holds up to 15001 entries while reading; it is trimmed once the row count is known.
        ReDim LP(15001)
        lasp = 0
        fn = 0
        With AxMSFlexGrid1
            .Redraw = False
            .Rows = 1
        End With
        Do While Not EOF(fnr)
            dline = LineInput(fnr)
            ' Double quotes in a line are turned into apostrophes before it is split.
            dline = Replace(dline, Chr(34), "'")
            RStr = dline.Split(Convert.ToChar(9))
            If UBound(RStr) = 3 OrElse UBound(RStr) = 14 Then
                Dim pin As Long = 0
                pin = Val(RStr(0))
                ' Lines whose first field doesn't give a positive Val, such as heading lines or
                ' blank lines, are skipped and don't count toward fn.
                If pin > 0 Then
                    fn += 1
                    LP(fn).pin = Val(RStr(0))
                    LP(fn).FirstName = RStr(1)
                    LP(fn).LastName = RStr(2)
                    ' Only the 4-field format carries a country, stored upper-cased; 15-field rows
                    ' get a single space.
                    If UBound(RStr) = 3 Then
                        LP(fn).f1 = RStr(3).ToUpper
                    Else
                        LP(fn).f1 = " "
                    End If
                    ' Column 1 receives the country only when UserConfig.UseCountryCode is set; in
                    ' every other case it gets a space. Column 5 gets the running count fn as the
                    ' row's LP index.
                    If UserConfig.AwardedByes OrElse UserConfig.UseCountryCode Then
                        If UserConfig.UseCountryCode Then
                            dline = LP(fn).pin & ChrW(9) & LP(fn).f1 & ChrW(9) & LP(fn).FirstName & ChrW(9) & LP(fn).LastName & ChrW(9) & " " & ChrW(9) & fn.ToString
                        Else
                            dline = LP(fn).pin & ChrW(9) & " " & ChrW(9) & LP(fn).FirstName & ChrW(9) & LP(fn).LastName & ChrW(9) & " " & ChrW(9) & fn.ToString
                        End If
                    Else
                        dline = LP(fn).pin & ChrW(9) & " " & ChrW(9) & LP(fn).FirstName & ChrW(9) & LP(fn).LastName & ChrW(9) & " " & ChrW(9) & fn.ToString
                    End If
                    With AxMSFlexGrid1
                        .AddItem(dline)
                        ' The row counter on screen is refreshed every 100 rows, with DoEvents
                        ' keeping the form responsive.
                        If fn Mod 100 = 0 Then
                            TextBox3.Text = fn.ToString
                            Application.DoEvents()
                        End If
                        ' Reading stops once fn passes 15000; the grid keeps the rows read so far
                        ' and a message shows the limit.
                        If fn > 15000 Then
                            System.Media.SystemSounds.Beep.Play()
                            Cursor = System.Windows.Forms.Cursors.Default
                            .Rows = fn + 1
                            .Redraw = True
                            MsgBox(langL(349, 1) & " (15000)", vbInformation, )
                            Exit Do
                        End If
                    End With
                End If
            End If
        Loop
        FileClose(fnr)
        If fn > 1 Then
            ReDim Preserve LP(fn + 1)
        Else
            ReDim LP(2)
        End If
        ' After sorting by last name, UpdateLP renumbers column 5 and rebuilds LP in the sorted
        ' order, so the LP filled while reading is replaced.
        If fn > 0 Then
            With AxMSFlexGrid1
                .Rows = fn + 1
                SOrder = 3
                SortLast()
                .ScrollTrack = True
                .Redraw = True
            End With
        End If
        FileDirty = False

        Application.DoEvents()

        ' A file with no valid rows shows a message and leaves lasp at 0.
        If fn < 1 Then
            System.Media.SystemSounds.Beep.Play()
            Cursor = System.Windows.Forms.Cursors.Default
            MsgBox(langL(1000, 1), MsgBoxStyle.Exclamation, )
            lasp = 0
            TextBox3.Text = "0"
            NulOpdat = False
            Exit Sub
        End If

        Text = menusL(15) & " " & FileName

        ' LclFile is used as the save dialog's default name and to decide whether a save needs a
        ' backup copy.
        LclFile = FileName
        lasp = AxMSFlexGrid1.Rows - 1

        UpdateLP()

        ' The file name is stored in koord and written with SaveCoord so the next startup loads it
        ' again.
        koord.lpFileName = FileName
        Call SaveCoord()

        TextBox3.Text = lasp.ToString
        Cursor = System.Windows.Forms.Cursors.Default
        If lasp > 0 Then
            TextBox1.Focus()
        End If
        NulOpdat = False
        Exit Sub
' Read errors land here: the file is closed, the grid is unfrozen and the error text is shown.
L0:
        NulOpdat = False
        Cursor = System.Windows.Forms.Cursors.Default
        AxMSFlexGrid1.Redraw = True
        System.Media.SystemSounds.Beep.Play()
        FileClose(fnr)
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, )

        Exit Sub
' Reached when the open dialog is cancelled or an error occurs before reading starts; it only
' restores the cursor and grid state.
L2:
        NulOpdat = False
        Cursor = System.Windows.Forms.Cursors.Default
        AxMSFlexGrid1.Redraw = True
        AxMSFlexGrid1.Focus()
    End Sub

    ''' <summary>
    ''' Writes the grid back to a tab-separated file. A single blank row deletes the current file;
    ''' otherwise the rows are sorted by pin, adjacent duplicate pins are removed after one
    ''' confirmation, LP is rebuilt and each valid row is written as pin, first name, last name,
    ''' country. Overwriting the current file first copies it to lclbackx.txt in swissdir, and that
    ''' copy is restored when nothing gets written or an error occurs.
    ''' </summary>
    Private Sub SaveFile()
        Dim rx, i, d, fnr, n, sn As Integer
        Dim Lin, FileName As String
        Dim dline As String

        d = 0
        ' With one data row whose pin cell is empty, the list counts as empty: the current file is
        ' deleted, the remembered name is cleared and nothing else is written.
        If AxMSFlexGrid1.Rows = 2 Then
            With AxMSFlexGrid1
                .Redraw = False
                .Row = 1
                .Col = 0
                If Me.AxMSFlexGrid1.Text = "" Then
                    If Beginner = False Then
                        MsgBox(langL(1703, 1), vbInformation, )
                    End If
                    .Redraw = True
                    If File.Exists(LclFile) Then
                        File.Delete(LclFile)
                        koord.lpFileName = ""
                        Call SaveCoord()
                        FileDirty = False
                    End If
                    Exit Sub
                Else
                    .Redraw = True
                End If
            End With
        End If

        ' Outside Beginner mode the save dialog starts at LclFile; cancelling or an empty name
        ' ends the save with no changes.
        If Beginner = False Then
            With SaveFileDialog1
                If Len(LclFile) > 0 Then .FileName = LclFile
                If .ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
                FileName = .FileName
            End With
            If Len(FileName) = 0 Then Exit Sub
        Else
            FileName = StandardFile
        End If

        Application.DoEvents()
        ' Sorting by pin places equal pin texts next to each other, so one pass comparing each row
        ' with the previous kept pin finds every duplicate.
        Call SortPin()
        
        With AxMSFlexGrid1
            .Redraw = False
            .Col = 0
            .Row = 1
            Dim temp, ttemp As Long
            temp = Val(.Text)
            Dim I1 As Integer = 1

            ' I1 is lowered after a removal so the row that moved up is compared next. Pins 100,
            ' 100, 200: row 2 is removed, the former row 3 becomes row 2 and is compared with 100,
            ' differs, and 200 becomes the new comparison value.
            Do
                I1 += 1
                If I1 > .Rows - 1 Then Exit Do
                .Row = I1
                ttemp = Val(Me.AxMSFlexGrid1.Text)
                If temp = ttemp Then
                    If d = 0 Then
                        Dim mr As MsgBoxResult
                        mr = MsgBox(langL(1027, 1), MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                        ' The question is asked only for the first duplicate; once confirmed,
                        ' later duplicates are removed without asking. Any other answer leaves the
                        ' loop and keeps every duplicate from there on.
                        If mr <> MsgBoxResult.Yes Then Exit Do
                        d = 1
                    End If
                    .RemoveItem(I1)
                    I1 -= 1
                Else
                    temp = Val(Me.AxMSFlexGrid1.Text)
                End If
            Loop
            .Redraw = True
        End With

        ' Only an overwrite of the current file is backed up; saving under another name needs no
        ' copy.
        If String.Compare(LclFile, FileName, True) = 0 Then
            If File.Exists(LclFile) Then
                File.Copy(LclFile, swissdir & "lclbackx.txt", True)
            End If
        End If

        Try
            Cursor = System.Windows.Forms.Cursors.WaitCursor
            fnr = FreeFile()
            ' UpdateLP runs after the sort and duplicate removal so column 5 and LP match the
            ' current rows before they are written.
            Call UpdateLP()

            FileOpen(fnr, FileName, OpenMode.Output)
            AxMSFlexGrid1.Redraw = False
            For n = 1 To AxMSFlexGrid1.Rows - 1
                AxMSFlexGrid1.Row = n
                AxMSFlexGrid1.Col = 5
                rx = Val(AxMSFlexGrid1.Text)

                If rx > 0 Then
                    i = rx
                    If LP(i).pin > 0 Then
                        Lin = LP(i).pin.ToString
                        ' Pins of 4 to 8 or of 10 digits are written; 9 digits or fewer than 4 are
                        ' dropped, and 8- and 10-digit pins must also pass ValidPin. For example
                        ' 12345 is written and 123456789 is skipped.
                        If Len(Lin) <> 9 AndAlso Len(Lin) >= 4 Then
                            d = 1
                            If Len(Lin) = 10 OrElse Len(Lin) = 8 Then
                                If ValidPin(LP(i).pin) = False Then d = 0
                            End If
                            If d = 1 Then
                                ' Each line has four tab-separated fields, which is the 4-field
                                ' format LoadFile accepts.
                                Dim plinfo() As String = New String() {LP(i).pin.ToString, ChrW(9), LP(i).FirstName, ChrW(9), LP(i).LastName}
                                dline = String.Concat(plinfo)
                                ' The country comes from the row's column 1; if that is empty,
                                ' from koord.CountryCode, then FO(nx).DefCountryCode, each used
                                ' only when longer than one character; otherwise a space is
                                ' written.
                                If Len(LP(i).f1) > 0 Then
                                    dline = dline & ChrW(9) & LP(i).f1.ToUpper
                                Else
                                    If Len(koord.CountryCode) > 1 Then
                                        dline = dline & ChrW(9) & koord.CountryCode.ToUpper
                                    Else
                                        If Len(FO(nx).DefCountryCode) > 1 Then
                                            dline = dline & ChrW(9) & FO(nx).DefCountryCode.ToUpper
                                        Else
                                            dline = dline & ChrW(9) & " "
                                        End If
                                    End If
                                End If
                                PrintLine(fnr, dline)
                                sn += 1
                            End If
                        End If
                    End If
                End If
            Next
            FileClose(fnr)
            NulOpdat = True

            Cursor = System.Windows.Forms.Cursors.Default

            With AxMSFlexGrid1
                .Row = 1
                .Col = 0
                .Redraw = True
            End With

            Application.DoEvents()
            ' Only a save that wrote at least one line clears FileDirty and remembers the file.
            ' When every row was filtered out, the backup is copied over the target so it keeps
            ' its earlier content.
            If sn > 0 Then
                FileDirty = False
                koord.lpFileName = FileName
                koord.lpColumns = 1
                Call SaveCoord()
                TextBox3.Text = sn.ToString
                Text = menusL(15) & " " & FileName
            Else
                If File.Exists(swissdir & "lclbackx.txt") Then
                    File.Copy(swissdir & "lclbackx.txt", FileName, True)
                End If
            End If
            NulOpdat = False
            ' The backup is deleted after either outcome; the message then shows how many players
            ' were written.
            File.Delete(swissdir & "lclbackx.txt")
            MsgBox(sn.ToString & langL(1435, 1), MsgBoxStyle.Information, )
        Catch ex As Exception
            System.Media.SystemSounds.Exclamation.Play()
            Cursor = System.Windows.Forms.Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, )
            GoTo L2
        End Try
        NulOpdat = False
        Call SortLast()
        Cursor = System.Windows.Forms.Cursors.Default
        AxMSFlexGrid1.Redraw = True
        Exit Sub
' If the failed save targeted the current file and a backup exists, the partly written file is
' deleted and the backup is restored under LclFile.
L2:
        FileClose(fnr)
        NulOpdat = False
        Cursor = System.Windows.Forms.Cursors.Default
        AxMSFlexGrid1.Redraw = True
        If String.Compare(LclFile, FileName, True) = 0 AndAlso File.Exists(swissdir & "lclbackx.txt") Then
            File.Delete(FileName)
            File.Delete(LclFile)
            File.Copy(swissdir & "lclbackx.txt", LclFile, True)
            File.Delete(swissdir & "lclbackx.txt")
        End If
    End Sub

    ''' <summary>
    ''' Hides and disables Button1 whenever FO(nx).program is greater than 0, and shows it
    ''' otherwise; skipped while Goodbye is set.
    ''' </summary>
    Private Sub frmLocalPlayers2_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If Goodbye Then Exit Sub
        If FO(nx).program > 0 Then
            Button1.Visible = False
            Button1.Enabled = False
        Else
            Button1.Visible = True
            Button1.Enabled = True
        End If
    End Sub

    Private Sub frmLocalPlayers2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        Me.Focus()
    End Sub

    ''' <summary>
    ''' Clears the shared form reference so a later open creates a fresh instance.
    ''' </summary>
    Private Sub frmLocalPlayers2_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fLocalPlayers2 = Nothing
    End Sub

    ''' <summary>
    ''' Closes the info window, offers to save unsaved changes (Beginner mode saves without asking)
    ''' and restores a minimized status window when nx is nonzero. Nothing is done while Goodbye is
    ''' set.
    ''' </summary>
    Private Sub frmLocalPlayers2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Goodbye Then Exit Sub
        If fInfo IsNot Nothing Then
            fInfo.Close()
        End If
        If FileDirty Then
            If Not Beginner Then
                Dim mr As MsgBoxResult
                mr = MsgBox(langL(1005, 1), vbOKCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question)
                If mr = MsgBoxResult.Cancel Then
                    e.Cancel = True
                    Exit Sub
                End If
                ' Cancel keeps the form open; only Yes saves, and any other answer closes without
                ' saving.
                If mr = MsgBoxResult.Yes Then SaveFile()
            Else
                SaveFile()
            End If
        End If
        If nx > 0 Then
            If fStatus IsNot Nothing Then
                If fStatus.WindowState = FormWindowState.Minimized Then
                    fStatus.WindowState = FormWindowState.Normal
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Escape closes the form through Button8; F1 opens the info window when UserConfig.AwardedByes
    ''' is set.
    ''' </summary>
    Private Sub frmLocalPlayers2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            Button8.PerformClick()
            Exit Sub
        End If
        If e.KeyCode = Keys.F1 Then
            e.Handled = True
            ' The info window is placed to the right of this form, matching its top and height,
            ' after the form is moved to Left = 50.
            If UserConfig.AwardedByes Then
                If fInfo Is Nothing Then
                    fInfo = New frmInfo
                    fInfo.MdiParent = H1
                End If
                Me.Left = 50
                With fInfo
                    .Left = Me.Left + Me.Width + 1
                    .Top = Me.Top
                    .Height = Me.Height
                    .TextBox1.Text = langL(1007, 1)
                    .Show()
                End With
                Me.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets up the grid and localized captions, chooses Beginner or normal mode, hides the buttons
    ''' that don't apply to FO(nx), loads the remembered or standard file and minimizes the status
    ''' window. Opstart is True only for this method's LoadFile call.
    ''' </summary>
    Private Sub frmLocalPlayers2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Show()
        Me.Top = 50
        Me.Left = 150
        grid_setup()
        AxMSFlexGrid1.Redraw = True
        FileDirty = False
        Opstart = True
        TextBox2.Text = ""
        lasp = 0
        FileToolStripMenuItem.Text = menusL(1)
        PrintToolStripMenuItem.Text = menusL(6)
        CreateNewLocalDatabaseToolStripMenuItem.Text = menusL(150)
        LoadLocalDatabaseToolStripMenuItem.Text = menusL(151)
        SaveLocalDatabaseToolStripMenuItem.Text = menusL(152)
        CloseLocalPlayersToolStripMenuItem.Text = menusL(153)
        PrintListOfPlayersToolStripMenuItem.Text = menusL(154)
        ' Beginner mode uses StandardFile for all loading and saving.
        If UserConfig.LocalPlayersMul = False Then
            Beginner = True
            StandardFile = "C:\MELVATIAReporterUser\LocalPlayers.txt"
        End If
        If Beginner = True Then
            FileToolStripMenuItem.Visible = False
        End If
        ' Button5 is shown only with UserConfig.AwardedByes and when none of the listed FO(nx)
        ' flags is set; Button6 is shown only with UserConfig.PreRegistration and none of its
        ' flags.
        If ((UserConfig.AwardedByes = False) OrElse
            FO(nx).Team OrElse
            FO(nx).Manual OrElse
            FO(nx).BoardGame OrElse
            FO(nx).Selim OrElse
            FO(nx).DoubleElim) Then Button5.Visible = False
        If FO(nx).program > 0 Then Button1.Visible = False
        If ((UserConfig.PreRegistration = False) OrElse
            FO(nx).Team OrElse
            FO(nx).Manual OrElse
            FO(nx).BoardGame) Then Button6.Visible = False
        Text = menusL(15)
        ' Button and label captions are replaced with langL texts only when LV is above 1.
        If LV > 1 Then
            Me.Button1.Text = langL(1024, 1)
            Me.Button2.Text = langL(1008, 1)
            Me.Button3.Text = langL(1009, 1)
            Me.Button4.Text = langL(1010, 1)
            Me.Button5.Text = langL(35, 1)
            Me.Button6.Text = langL(1018, 1)
            Me.Button7.Text = langL(1020, 1)
            Me.Button8.Text = langL(652, 1)
            Me.Label1.Text = langL(638, 1)
            Me.Label2.Text = langL(1014, 1)
            Me.Label3.Text = langL(1015, 1)
        End If
        ' Normal mode loads only when a file name longer than 2 characters is remembered. Beginner
        ' mode remembers StandardFile before loading it, or sets MustCreate when it doesn't exist.
        If Beginner = False Then
            If Len(koord.lpFileName) > 2 Then
                LoadFile()
            End If
        Else
            If File.Exists(StandardFile) Then
                koord.lpColumns = 1
                koord.lpFileName = StandardFile
                Call SaveCoord()
                LoadFile()
            Else
                MustCreate = True
            End If
        End If
        NulOpdat = False
        Opstart = False
        If fStatus IsNot Nothing Then
            fStatus.WindowState = FormWindowState.Minimized
        End If
        Application.DoEvents()
        ' A loaded list puts the cursor in the search box; an empty Beginner list triggers the
        ' create-new menu item, which opens the editor on the first pin cell.
        If lasp > 0 Then
            TextBox1.Focus()
        Else
            If Beginner AndAlso MustCreate Then
                CreateNewLocalDatabaseToolStripMenuItem.PerformClick()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every key reaching the editor, arrows included, marks the list as changed after EditKeyCode
    ''' has handled it.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        EditKeyCode(TextBox2, e.KeyCode, e.Shift)
        FileDirty = True
    End Sub

    ''' <summary>
    ''' The Return character is marked handled so the text box doesn't act on it; EditKeyCode has
    ''' already processed the key.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        If Asc(e.KeyChar) = vbKeyReturn OrElse Asc(e.KeyChar) = vbKeyReturn Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Tab is seen here but not in KeyDown, so it is only flagged and handled when the focus
    ''' arrives in TextBox1.
    ''' </summary>
    Private Sub TextBox2_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles TextBox2.PreviewKeyDown
        If e.KeyCode = Keys.Tab Then TabWasPressed = True
    End Sub

    ''' <summary>
    ''' In column 4 any text becomes "X" while nx is nonzero, FO(nx).program is 0 and the event
    ''' isn't Team; otherwise the text is cleared. The assignment raises TextChanged again, but "X"
    ''' maps to itself and "" has nothing to clear, so it settles after one extra call.
    ''' </summary>
    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        On Error Resume Next
        With AxMSFlexGrid1
            .Redraw = False
            If .Col = 4 Then
                If FO(nx).program = 0 AndAlso
                    (nx > 0) AndAlso Not ((FO(nx).Team)) Then
                    If Len(TextBox2.Text) > 0 Then TextBox2.Text = "X"
                Else
                    TextBox2.Text = ""
                End If
            End If
            .Redraw = True
        End With
    End Sub

    ''' <summary>
    ''' Clicking the grid clears the search text, which also resets the search selection.
    ''' </summary>
    Private Sub AxMSFlexGrid1_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxMSFlexGrid1.ClickEvent
        TextBox1.Text = ""
        AxMSFlexGrid1.Focus()
    End Sub

    ''' <summary>
    ''' Double-clicking a data row opens the editor with the cell's existing text; the heading row
    ''' is ignored.
    ''' </summary>
    Private Sub AxMSFlexGrid1_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxMSFlexGrid1.DblClick
        On Error Resume Next
        Dim row, col As Integer
        With AxMSFlexGrid1
            row = .MouseRow
            col = .MouseCol
            If row > 0 Then
                MSFlexGridEdit(TextBox2, vbKeySpace)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Shows the current cell white on blue, in bold for the mark column, unless code is moving the
    ''' cursor under NulOpdat.
    ''' </summary>
    Private Sub AxMSFlexGrid1_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxMSFlexGrid1.EnterCell
        On Error Resume Next
        If NulOpdat = False Then
            With AxMSFlexGrid1
                If .Row > 0 Then
                    .CellForeColor = Color.White
                    .CellBackColor = Color.Blue
                    If .Col = 4 Then .CellFontBold = True
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Copies the editor text into the current cell and hides the editor, whatever the column; this
    ''' is how EditKeyCode commits an edit.
    ''' </summary>
    Private Sub AxMSFlexGrid1_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxMSFlexGrid1.GotFocus
        If TextBox2.Visible Then
            On Error Resume Next
            AxMSFlexGrid1.Text = TextBox2.Text
            TextBox2.Visible = False
        End If
    End Sub

    Private Sub AxMSFlexGrid1_KeyPressEvent(ByVal sender As System.Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyPressEvent) Handles AxMSFlexGrid1.KeyPressEvent
        Call MSFlexGridEdit(TextBox2, e.keyAscii)
    End Sub

    ''' <summary>
    ''' Restores the cell colors, upper-cases the mark column and commits a visible editor into the
    ''' cell being left. In column 0 the text is copied only if ValidPin accepts it; otherwise the
    ''' cell keeps its previous value and the typed pin is discarded when the editor is hidden.
    ''' </summary>
    Private Sub AxMSFlexGrid1_LeaveCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxMSFlexGrid1.LeaveCell
        On Error Resume Next
        With AxMSFlexGrid1
            If NulOpdat = False Then
                If .Row > 0 Then
                    .CellForeColor = .ForeColor
                    .CellBackColor = .BackColor
                    If .Col = 4 Then .Text = UCase(.Text)
                End If
                If TextBox2.Visible Then
                    If .Col > 0 Then
                        AxMSFlexGrid1.Text = TextBox2.Text
                    Else
                        If ValidPin(Val(TextBox2.Text)) Then
                            AxMSFlexGrid1.Text = TextBox2.Text
                        End If
                    End If
                    TextBox2.Visible = False
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' A click on the heading row sorts by columns 0 to 3. A click in column 4 toggles the "X" mark
    ''' when nx is nonzero and the event isn't Team, or clears all marks with a message when nx is
    ''' 0. A click in the hidden column 5 moves the cursor to column 0.
    ''' </summary>
    Private Sub AxMSFlexGrid1_MouseDownEvent(ByVal sender As System.Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_MouseDownEvent) Handles AxMSFlexGrid1.MouseDownEvent
        On Error Resume Next
        Dim row, col As Integer
        With AxMSFlexGrid1
            .Redraw = False
            row = .MouseRow
            col = .MouseCol
            If row = 0 Then
                .SelectionMode = MSFlexGridLib.SelectionModeSettings.flexSelectionFree
                'Choose sort
                Select Case col
                    Case 0 : SortPin()
                    Case 1 : SortCountry()
                    Case 2 : SortFirst()
                    Case 3 : SortLast()
                End Select
                .Row = 1
                '  end sort
            ElseIf col = 4 AndAlso nx > 0 AndAlso Not (FO(nx).Team) Then
                ' After toggling, CountSelected moves the cursor, so the clicked row and column
                ' are set again.
                .SelectionMode = MSFlexGridLib.SelectionModeSettings.flexSelectionFree
                .Row = row
                .Col = 4
                If .Row > 0 Then
                    If .Text <> "X" Then
                        .Text = "X"
                    Else
                        .Text = ""
                    End If
                    CountSelected()
                    .Row = row
                    .Col = col
                End If
            ElseIf col = 4 AndAlso nx = 0 Then
                ' With nx 0 there's no tournament to mark players for, so all marks are cleared
                ' through Button7.
                MsgBox(langL(489, 1), MsgBoxStyle.Information, )
                Button7.PerformClick()
            ElseIf col = 5 Then
                .Col = col - 5
            End If
            TextBox1.Text = ""
            .Redraw = True
        End With
    End Sub

    ''' <summary>
    ''' A visible editor is committed by a queued Enter before the grid scrolls away from it.
    ''' </summary>
    Private Sub AxMSFlexGrid1_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxMSFlexGrid1.Scroll
        If TextBox2.Visible Then
            SendKeys.Send("{ENTER}")
        End If
    End Sub

    ''' <summary>
    ''' When Tab left the editor, focus is sent back to the grid and the key is handled as Return,
    ''' so Tab commits and advances like Enter.
    ''' </summary>
    Private Sub TextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus
        If TabWasPressed Then
            TabWasPressed = False
            AxMSFlexGrid1.Focus()
            SendKeys.Send("{ENTER}")
            EditKeyCode(TextBox2, vbKeyReturn, False)
        End If
    End Sub

    ''' <summary>
    ''' Delete clears the search box; Return and Escape are swallowed so the box ignores them.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Delete Then
            e.Handled = True
            TextBox1.Text = ""
        ElseIf e.KeyCode = Keys.Return OrElse
               e.KeyCode = Keys.Return OrElse
               e.KeyCode = Keys.Escape Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Incremental search. Text that isn't a number searches last names by prefix; a number of 10
    ''' or more digits looks up an exact pin; empty text removes the search selection.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        On Error Resume Next
        Dim row, srow, MaxL, c, sSearchLen As Integer
        Dim fs As Long
        Dim stmp As String

        With AxMSFlexGrid1
            If Not IsNumeric(TextBox1.Text) Then
                MaxL = Len(TextBox1.Text)
                If MaxL = 0 Then
                    .Redraw = False
                    .SelectionMode = 0
                    .HighLight = 0
                    .Redraw = True
                Else
                    ' With fewer than two data rows, search only switches selection mode and
                    ' stops.
                    If .Rows < 3 Then
                        .SelectionMode = 0
                        Exit Sub
                    Else
                        .SelectionMode = 1
                        .HighLight = 1
                        NulOpdat = True
                        If SOrder <> 3 Then
                            SOrder = 3
                            SortLast()
                        End If
                        .Redraw = False
                        .Col = 3
                        ' Rows are sorted by last name, so matches form one block: c keeps the
                        ' first matching row, srow the last, and the scan stops at the first
                        ' mismatch after the block. With Smith and Smyth on rows 5 and 6, "sm"
                        ' gives c = 5 and srow = 6.
                        For row = 1 To .Rows - 1
                            .Row = row
                            stmp = Mid(.Text, 1, MaxL)
                            If String.Compare(stmp, TextBox1.Text, True) = 0 Then
                                If c = 0 Then c = row
                                srow = row
                            Else
                                If c > 0 Then Exit For
                            End If
                        Next row
                    End If

                    ' The matching block is selected in column 3 and scrolled to the top; with no
                    ' match, selection and scroll position stay as they were.
                    If c > 0 AndAlso srow > 0 Then
                        .Col = 3
                        .Row = c
                        .ColSel = 3
                        .RowSel = srow
                        .TopRow = c
                    End If
                End If
                .Redraw = True
            Else
                ' Numeric text sorts the rows by pin first, unless SOrder already says they are.
                .HighLight = 1
                NulOpdat = True
                If SOrder <> 0 Then
                    SOrder = 0
                    SortPin()
                End If
                fs = Val(TextBox1.Text)
                sSearchLen = 0
                ' Only values above 999999999, i.e. at least 10 digits, are looked up; shorter
                ' numbers just keep the pin order. LP is checked first and the grid is scanned
                ' only if LP contains the pin.
                If fs > 999999999 Then
                    Dim hititperson As Integer
                    For hititperson = 1 To UBound(LP)
                        If fs = LP(hititperson).pin Then
                            sSearchLen = 1
                            Exit For
                        End If
                    Next
                    .Redraw = False
                    If sSearchLen > 0 Then
                        .Col = 0
                        sSearchLen = 0
                        For row = 1 To .Rows - 1
                            .Row = row
                            If fs = Val(.Text) Then
                                .Col = 0
                                .Row = row
                                .ColSel = 0
                                .RowSel = row
                                .TopRow = row
                                sSearchLen = 1
                                Exit For
                            End If
                        Next

                    End If
                    ' An unknown pin selects and shows the first data row.
                    If sSearchLen = 0 Then
                        .Col = 0
                        .Row = 1
                        .ColSel = 0
                        .RowSel = 1
                        .TopRow = 1
                    End If
                End If
            End If
        End With

        ' Focus goes back to the search box so typing can go on.
        AxMSFlexGrid1.Redraw = True
        NulOpdat = False
        TextBox1.Focus()

    End Sub

    ''' <summary>
    ''' Removes every selection mark; no rows are deleted.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        DeleteSelected()
    End Sub

    ''' <summary>
    ''' Deletes all marked rows after confirmation, then rebuilds LP and saves the file. Nothing
    ''' happens when the counter in TextBox4 is 0 or the grid has no data rows.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If Val(TextBox4.Text) = 0 Then MsgBox(langL(1025, 1), vbInformation, ) : Exit Sub
        If AxMSFlexGrid1.Rows < 2 Then Exit Sub
        Dim mr As MsgBoxResult, dcnt, strLen, d As Integer
        mr = MsgBox(langL(1026, 1), MsgBoxStyle.Question + vbOKCancel + MsgBoxStyle.DefaultButton2)
        If mr <> MsgBoxResult.OK Then Exit Sub
        With AxMSFlexGrid1
            .Redraw = False
            .Col = 4
            Do
                ' When one data row is left and it is marked, its cells are blanked instead of
                ' removed, and the loop ends.
                If .Rows = 2 Then
                    .Row = 1
                    If String.Compare(.text, "X", True) = 0 Then
                        FileDirty = True
                        For strLen = 0 To .Cols - 1
                            .Col = strLen
                            .Text = ""
                        Next
                    End If
                    Exit Do
                End If
                ' Each pass removes the first marked row and starts scanning again, because
                ' removal moves the following rows up. Marks on rows 2 and 3 take two removing
                ' passes and a third that finds none.
                d = 0
                For dcnt = 1 To .Rows - 1
                    .Row = dcnt
                    If String.Compare(.Text, "X", True) = 0 Then
                        .RemoveItem(dcnt)
                        d = 1
                        FileDirty = True
                        Exit For
                    End If
                Next
                If d = 0 Then Exit Do
            Loop
            .Row = 1
            .Col = 0
            .Redraw = True

        End With
        ' UpdateLP realigns LP with the remaining rows before SaveFile writes them.
        Call UpdateLP()
        TextBox4.Text = "0"
        SaveFile()

    End Sub

    ''' <summary>
    ''' Copies a bye count from the local list to tournament players with the same pin, for
    ''' pre-registered (Enrolled 0) and enrolled (Enrolled 1) players whose Status is 0. The count
    ''' is the numeric value of each row's column 1. Answering Yes also sets Byes to 0 for listed
    ''' players without a positive value and for players not found in the list.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        On Error Resume Next
        If nx = 0 Then MsgBox(langL(1, 1), vbExclamation, ) : Exit Sub
        If FO(nx).Selim OrElse FO(nx).Team Then MsgBox(langL(227, 1), vbInformation, ) : Exit Sub
        If PreRegistered(nx) = 0 AndAlso asp(nx) = 0 Then
            MsgBox(langL(69, 1), vbInformation, ) : Exit Sub
        End If
        If FO(nx).program > 0 Then MsgBox(langL(520, 1), MsgBoxStyle.Information, ) : Exit Sub
        If AxMSFlexGrid1.Rows < 2 Then MsgBox(langL(519, 1), MsgBoxStyle.Information, ) : Exit Sub
        Dim mr As MsgBoxResult
        mr = MsgBox(langL(518, 1), MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2)
        If mr = MsgBoxResult.Cancel Then Exit Sub
        Dim i, d, b, n As Integer, comb(,) As Long, sn As Long
        Dim preCount, enrCount As Integer
        ' n = 1 means Yes: unmatched players and zero values reset Byes to 0; No changes only
        ' players that have a positive value.
        If mr = MsgBoxResult.Yes Then n = 1
        ' Goodbye is set while the other player forms are closed, so their close handlers that
        ' check it skip their usual work.
        Goodbye = True
        If F2 IsNot Nothing Then F2.Button2.PerformClick()
        If fPlayers IsNot Nothing Then fPlayers.Close()
        Goodbye = False
        With AxMSFlexGrid1
            .Redraw = False
            ' comb(b, 1) holds the pin and comb(b, 2) the value of column 1 for grid row b; row 0
            ' and the extra rows stay 0.
            ReDim Preserve comb(.Rows + 1, 3)
            For b = 1 To .Rows - 1
                .Row = b
                .Col = 0
                comb(b, 1) = Val((.Text))
                .Col = 1
                comb(b, 2) = Val((.Text))
            Next

            ' Pre-registered players are matched only when their Sanct has more than 3 digits;
            ' preCount counts those given a positive bye value.
            If PreRegistered(nx) > 0 Then
                For i = 1 To asp(nx)
                    If Players(i).Enrolled = 0 AndAlso Players(i).Status = 0 Then
                        sn = Players(i).Sanct
                        If Len(sn.ToString) > 3 Then
                            b = 0
                            For d = 1 To UBound(comb)
                                If sn = comb(d, 1) Then
                                    b = d
                                    Exit For
                                End If
                            Next
                            If b > 0 Then
                                If Val(comb(b, 2)) > 0 Then
                                    Players(i).Byes = CInt(comb(b, 2))
                                    preCount += 1
                                Else
                                    If n = 1 Then Players(i).Byes = 0
                                End If
                            Else
                                If n = 1 Then Players(i).Byes = 0
                            End If
                        End If
                        Application.DoEvents()
                    End If
                Next
            End If
            ' Enrolled players are matched regardless of Sanct length, and enrCount counts those
            ' given a positive bye value.
            If asp(nx) > 0 Then
                For i = 1 To asp(nx)
                    If Players(i).Enrolled = 1 AndAlso
                       Players(i).Status = 0 Then
                        sn = Players(i).Sanct
                        b = 0
                        For d = 1 To UBound(comb) - 1
                            If sn = comb(d, 1) Then
                                b = d
                                Exit For
                            End If
                        Next
                        If b > 0 Then
                            If Val(comb(b, 2)) > 0 Then
                                Players(i).Byes = CInt(comb(b, 2))
                                enrCount += 1
                            Else
                                If n = 1 Then Players(i).Byes = 0
                            End If
                        Else
                            If n = 1 Then Players(i).Byes = 0
                        End If
                        Application.DoEvents()
                    End If
                Next
            End If

            .Redraw = True
        End With

        ' After saving, both counts are reported and a fresh player entry form is opened.
        Call SavePlayers()

        MsgBox(preCount & langL(1641, 1) & enrCount & langL(1642, 1), MsgBoxStyle.Information, )
        F2 = New frmPlayerEntry
        F2.MdiParent = H1
        F2.Show()
    End Sub

    ''' <summary>
    ''' Pre-registers marked players. One marked row is checked, its pin normalized and its data
    ''' typed into the player entry form, which is submitted unless the event's flags need manual
    ''' completion. Several marked rows are, after confirmation, appended directly to Players with
    ''' Enrolled 0.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        On Error Resume Next
        If nx = 0 Then MsgBox(langL(1, 1), vbExclamation, ) : Exit Sub
        If FO(nx).program > 0 Then MsgBox(langL(107, 1), vbInformation, ) : Exit Sub
        If AxMSFlexGrid1.Rows < 2 Then Exit Sub
        Cursor = System.Windows.Forms.Cursors.WaitCursor
        NulOpdat = True
        Dim i, n, d, row As Integer
        Dim fs As Long
        Dim mr As MsgBoxResult

        With AxMSFlexGrid1
            .Redraw = False
            n = 0
            .Col = 4
            For i = 1 To .Rows - 1
                .Row = i
                If String.Compare(.Text, "X", True) = 0 Then
                    If n = 0 Then row = i
                    n += 1
                End If
            Next
            Cursor = System.Windows.Forms.Cursors.Default
        End With

        ' Multiple marks are refused for Team, AgeGroup or SwissSpreadCode events; otherwise OK
        ' jumps to the batch at L0 and Cancel clears the marks.
        If n > 1 Then
            If Not (FO(nx).Team) AndAlso
               Not (FO(nx).AgeGroup) AndAlso
               Not (FO(nx).SwissSpreadCode) Then
                mr = MsgBox(langL(1470, 1) & n.ToString & langL(1589, 1), MsgBoxStyle.OkCancel)
                If mr = MsgBoxResult.Ok Then
                    GoTo L0
                Else
                    DeleteSelected()
                End If
            Else
                Cursor = System.Windows.Forms.Cursors.Default
                MsgBox(langL(1029, 1), vbInformation, )
            End If
        ElseIf n = 1 Then
            ' With one mark, row holds the marked row; if it is 0 the current selection row is
            ' used.
            With AxMSFlexGrid1
                If row > 0 Then
                    .Row = row
                Else
                    .Row = .RowSel
                End If
                .Col = 3
                ' A missing last name or non-numeric pin ends the action with the offending cell
                ' selected, and no entry is made.
                If Len(.Text) < 1 Then
                    .RowSel = .Row
                    .ColSel = 3
                    .Redraw = True
                    Cursor = System.Windows.Forms.Cursors.Default
                    NulOpdat = False
                    Exit Sub
                Else
                    .Col = 0
                    If Not IsNumeric(.Text) Then
                        System.Media.SystemSounds.Beep.Play()
                        .RowSel = .Row
                        .ColSel = 0
                        .Redraw = True
                        Cursor = System.Windows.Forms.Cursors.Default
                        NulOpdat = False
                        Exit Sub
                    End If
                    ' Pin normalization: 8 digits must pass ValidPin and become MakeDigit2's
                    ' result; 4 to 7 digits go through MakeDigit and then MakeDigit2; 10 digits
                    ' must pass ValidPin; any other length, e.g. 3 or 9 digits, is rejected with d
                    ' = 1.
                    d = 0
                    AxMSFlexGrid1.Col = 0
                    fs = Val(AxMSFlexGrid1.Text.Trim)
                    If Len(fs.ToString) = 8 Then
                        If ValidPin(fs) Then
                            fs = MakeDigit2(fs)
                        Else
                            d = 1
                        End If
                    Else
                        If Len(fs.ToString) > 3 AndAlso Len(fs.ToString) < 8 Then
                            fs = MakeDigit(fs)
                            fs = MakeDigit2(fs)
                        Else
                            If Len(fs.ToString) = 10 Then
                                If ValidPin(fs) Then
                                    d = 0
                                Else
                                    d = 1
                                End If
                            Else
                                d = 1
                            End If
                        End If
                    End If
                    If d = 1 Then
                        System.Media.SystemSounds.Beep.Play()
                        .RowSel = .Row
                        .ColSel = 0
                        .Redraw = True
                        Cursor = System.Windows.Forms.Cursors.Default
                        NulOpdat = False
                        Exit Sub
                    End If
                    .Col = 3
                    If Len(.Text) < 1 Then
                        System.Media.SystemSounds.Beep.Play()
                        .RowSel = .Row
                        .ColSel = 3
                        Cursor = System.Windows.Forms.Cursors.Default
                        NulOpdat = False
                        Exit Sub
                    End If
                    .Col = 2
                    .Redraw = True
                    If Len(.Text) < 1 Then
                        System.Media.SystemSounds.Beep.Play()
                        .RowSel = .Row
                        .ColSel = 2
                        Cursor = System.Windows.Forms.Cursors.Default
                        NulOpdat = False
                        Exit Sub
                    End If
                End If
            End With

            Application.DoEvents()
            ' FromLclPlayers stays True while this form fills the entry form's fields, and is
            ' cleared after the entry is submitted or left open.
            If Not (FO(nx).Team) Then

                If F2 Is Nothing Then
                    F2 = New frmPlayerEntry
                    F2.MdiParent = H1
                End If
                F2.Show()
                Application.DoEvents()
                With F2
                    If Not (.RadioButton5.Checked) Then .RadioButton5.Checked = True
                    FromLclPlayers = True
                    AxMSFlexGrid1.Col = 0
                    FromLclPlayers = True
                    .TextBox3.Text = fs.ToString
                    If FO(nx).PlayerCountryCode Then
                        AxMSFlexGrid1.Col = 1
                        .TextBox11.Text = AxMSFlexGrid1.Text.ToUpper
                    End If
                    If FO(nx).ProFlag Then .TextBox12.Text = "0"
                    AxMSFlexGrid1.Col = 2
                    .TextBox2.Text = AxMSFlexGrid1.Text.Trim
                    AxMSFlexGrid1.Col = 3
                    .TextBox10.Text = AxMSFlexGrid1.Text.Trim
                    ' The entry form is submitted automatically and the marks are cleared, unless
                    ' the event is Team, has program set, SwissSpreadCode or AgeGroup; then focus
                    ' moves to the first visible extra field for the user to complete.
                    If Not (FO(nx).Team OrElse
                            FO(nx).program <> 0 OrElse
                            FO(nx).SwissSpreadCode OrElse
                            FO(nx).AgeGroup) Then
                        .Button1.PerformClick()
                        Application.DoEvents()
                        FromLclPlayers = False
                        AxMSFlexGrid1.Focus()
                        Application.DoEvents()
                        DeleteSelected()
                        AxMSFlexGrid1.Col = 2
                        AxMSFlexGrid1.RowSel = AxMSFlexGrid1.Row
                        AxMSFlexGrid1.ColSel = 3
                    Else
                        AxMSFlexGrid1.Focus()
                        If .TextBox4.Visible Then
                            .TextBox4.Focus()
                        ElseIf .TextBox9.Visible Then
                            .TextBox9.Focus()
                        ElseIf .TextBox12.Visible Then
                            .TextBox12.Focus()
                        Else
                            .Focus()
                        End If
                        Cursor = System.Windows.Forms.Cursors.Default
                        NulOpdat = False
                        FromLclPlayers = False
                        Exit Sub
                    End If
                End With

            End If
    
        Else
            System.Media.SystemSounds.Beep.Play()
            Cursor = System.Windows.Forms.Cursors.Default
            MsgBox("0" + langL(1589, 1), MsgBoxStyle.Exclamation, )
            GoTo L1
        End If
        GoTo L1
' Batch pre-registration: the entry and players forms are closed under Goodbye first, then each
' marked row with a valid pin is appended at Players(asp(nx) + 1) while asp(nx) is below
' MaxPlayers. Rows with invalid pins or beyond the limit are skipped and their marks stay until
' the marks are cleared below.
L0:
        Cursor = System.Windows.Forms.Cursors.Default
        Goodbye = True
        If F2 IsNot Nothing Then F2.Button2.PerformClick()
        If fPlayers IsNot Nothing Then fPlayers.Close()
        Goodbye = False
        AxMSFlexGrid1.Focus()
        Application.DoEvents()
        With AxMSFlexGrid1

            n = 0
            .Redraw = False
            Application.DoEvents()
            For i = 1 To .Rows - 1
                .Row = i
                .Col = 4
                If String.Compare(.Text, "X", True) = 0 Then
                    .Col = 0
                    d = 0
                    fs = Val(AxMSFlexGrid1.Text.Trim)
                    If Len(fs.ToString) = 8 Then
                        If ValidPin(fs) Then
                            fs = MakeDigit2(fs)
                        Else
                            d = 1
                        End If
                    Else
                        If Len(fs.ToString) > 3 AndAlso Len(fs.ToString) < 8 Then
                            fs = MakeDigit(fs)
                            fs = MakeDigit2(fs)
                        Else
                            If Len(fs.ToString) = 10 Then
                                If ValidPin(fs) Then
                                    d = 0
                                Else
                                    d = 1
                                End If
                            Else
                                d = 1
                            End If
                        End If
                    End If
                    If d = 0 Then
                        If asp(nx) < MaxPlayers Then
                            .Col = 3
                            ' tjek34 is applied to both names and written back into the grid
                            ' before they are copied into Players.
                            If Len(.Text) > 0 Then .Text = tjek34(.Text)
                            .Col = 2
                            If Len(.Text) > 0 Then .Text = tjek34(.Text)
                            .Col = 3
                            Players(asp(nx) + 1).LastName = .Text.Trim
                            .Col = 2
                            Players(asp(nx) + 1).FirstName = .Text.Trim
                            ' FullName is "first last" unless FO(nx).nSekvens is set, which gives
                            ' "last, first".
                            If Not (FO(nx).nSekvens) Then
                                Players(asp(nx) + 1).FullName = _
                                Players(asp(nx) + 1).FirstName & " " & _
                                Players(asp(nx) + 1).LastName
                            Else
                                Players(asp(nx) + 1).FullName = _
                                    Players(asp(nx) + 1).LastName & ", " & _
                                    Players(asp(nx) + 1).FirstName
                            End If
                            Players(asp(nx) + 1).ScCode = " "
                            Players(asp(nx) + 1).Byes = 0
                            Players(asp(nx) + 1).AgeGroup = 0
                            Players(asp(nx) + 1).Sanct = fs
                            ' Outside manual events with player country codes, the country comes
                            ' from column 1, then FO(nx).DefCountryCode, then koord.CountryCode
                            ' upper-cased, each used only when longer than one character, else
                            ' empty.
                            If Not (FO(nx).Manual) Then
                                If FO(nx).PlayerCountryCode Then
                                    .Col = 1
                                    If Len(.Text) > 0 Then
                                        Players(asp(nx) + 1).CountryCode = .Text.ToUpper
                                    Else
                                        If Len(FO(nx).DefCountryCode) > 1 Then
                                            Players(asp(nx) + 1).CountryCode = FO(nx).DefCountryCode
                                        Else
                                            If Len(koord.CountryCode) > 1 Then
                                                Players(asp(nx) + 1).CountryCode = UCase(koord.CountryCode)
                                            Else
                                                Players(asp(nx) + 1).CountryCode = ""
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                            ' The new player is pre-registered (Enrolled 0, Status 0) and asp(nx)
                            ' grows only after every field is set.
                            Players(asp(nx) + 1).Enrolled = 0
                            Players(asp(nx) + 1).Status = 0
                            asp(nx) += 1
                            n += 1
                        End If
                    End If
                End If
            Next
            .Redraw = True
            Cursor = System.Windows.Forms.Cursors.Default
        End With

        ' n counts the players added; when any were added, the marks are cleared, the players are
        ' counted and saved and the entry form is shown with a radio button switched.
        If n > 0 Then
            Cursor = System.Windows.Forms.Cursors.Default
            MsgBox(n & langL(871, 1), vbInformation, )
            Cursor = System.Windows.Forms.Cursors.WaitCursor
            DeleteSelected()
            Call Count_Players()
            If F2 Is Nothing Then
                F2 = New frmPlayerEntry
                F2.MdiParent = H1
            End If
            F2.Show()
            If Not (F2.RadioButton4.Checked) Then
                F2.RadioButton4.Checked = True
            Else
                F2.RadioButton5.Checked = True
            End If
            SavePlayers()
        Else
            MsgBox(langL(872, 1), vbInformation, )
        End If

' Common exit: clears NulOpdat, shows this form and returns the focus to the grid.
L1:
        NulOpdat = False
        Me.Visible = True
        Cursor = System.Windows.Forms.Cursors.Default
        AxMSFlexGrid1.Focus()
        AxMSFlexGrid1.Redraw = True
    End Sub

    
  ''' <summary>
  ''' Enrolls marked players. One mark fills and submits the player entry form; several marks, after
  ''' confirmation, are appended directly to Players with Enrolled 1, skipping pins already
  ''' enrolled. Players are saved and counted at the end whenever n is above 0.
  ''' </summary>
  Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        On Error Resume Next

        If nx = 0 Then MsgBox(langL(1, 1), vbExclamation, ) : Exit Sub
        If AxMSFlexGrid1.Rows < 2 Then Exit Sub

        Dim i, n, p As Integer
        Dim n1 As Long
        Dim mr As MsgBoxResult
        Dim doubles As Boolean = False
        Dim PlayerGotSanct As Boolean = False
        n = 0
        NulOpdat = True

        With AxMSFlexGrid1
            Cursor = System.Windows.Forms.Cursors.WaitCursor
            .Redraw = False
            p = 0

            Application.DoEvents()
            .Col = 4
            For i = 1 To .Rows - 1
                .Row = i
                ' This comparison needs an upper-case "X", while the other mark checks ignore
                ' case; the editor and LeaveCell store the mark in upper case.
                If .Text = "X" Then
                    If p = 0 Then
                        p = i
                    End If
                    n += 1
                End If
            Next
            Cursor = System.Windows.Forms.Cursors.Default
            .Redraw = True
        End With
        ' Several marks are refused for Team, AgeGroup, Clan or SwissSpreadCode events; otherwise
        ' OK runs the batch at L0 and Cancel clears the marks.
        If n > 1 Then
            If ((FO(nx).Team = False) AndAlso
               (FO(nx).AgeGroup = False) AndAlso
               (FO(nx).Clan = False) AndAlso
               (FO(nx).SwissSpreadCode = False)) Then
                mr = MsgBox(langL(1588, 1) & n & langL(1589, 1), MsgBoxStyle.OkCancel)
                If mr = MsgBoxResult.Ok Then
                    GoTo L0
                Else
                    DeleteSelected()
                End If
            Else
                Cursor = System.Windows.Forms.Cursors.Default
                MsgBox(langL(1029, 1), vbInformation, )
                GoTo L1
            End If
        ElseIf n = 1 Then
            ' p holds the first marked row; if it is 0 the current selection row is used.
            With AxMSFlexGrid1
                If p > 0 Then
                    .Row = p
                Else
                    .Row = .RowSel
                End If
                .Col = 3
                If Len(.Text) < 1 Then
                    .ColSel = 2
                    GoTo L1
                End If

                ' When FO(nx).program is above 0, Selim events refuse the entry; other events ask
                ' first and stop unless OK is chosen.
                If FO(nx).program > 0 Then
                    System.Media.SystemSounds.Beep.Play()
                    If FO(nx).Selim Then
                        Cursor = System.Windows.Forms.Cursors.Default
                        MsgBox(langL(708, 1), MsgBoxStyle.Information, )
                        GoTo L1
                    Else
                        Cursor = System.Windows.Forms.Cursors.Default
                        mr = MsgBox(langL(297, 1), MsgBoxStyle.OkCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Critical)
                        If mr <> MsgBoxResult.Ok Then NulOpdat = False : Exit Sub
                        Cursor = System.Windows.Forms.Cursors.WaitCursor
                        Application.DoEvents()
                    End If
                End If

                ' For sanct events a numeric pin must have 3 to 8 or 10 characters. A 3-character
                ' pin passes this check but is still rejected by the normalization below.
                If FO(nx).sanct Then
                    .Col = 0
                    If Not IsNumeric(.Text) Then
                        System.Media.SystemSounds.Beep.Play()
                        .RowSel = .Row
                        .ColSel = 0
                        GoTo L1
                    Else
                        If Len(.Text) < 3 OrElse Len(.Text) = 9 OrElse Len(.Text) > 10 Then
                            System.Media.SystemSounds.Beep.Play()
                            .RowSel = .Row
                            .ColSel = 0
                            GoTo L1
                        End If
                    End If
                End If

            End With
            If F2 Is Nothing Then
                F2 = New frmPlayerEntry
                F2.MdiParent = H1
            End If
            F2.Show()
            With F2
                .Focus()
                If Not (.RadioButton4.Checked) Then .RadioButton4.Checked = True
                ' A checked CheckBox5 is cleared during the automatic entry and checked again
                ' afterwards.
                If .CheckBox5.CheckState = CheckState.Checked Then
                    doubles = True
                    .CheckBox5.Checked = False
                End If
                FromLclPlayers = True
                ' PlayerGotSanct = True here means the pin was rejected. The normalization matches
                ' Button6: 8 digits need ValidPin and go through MakeDigit2, 4 to 7 through
                ' MakeDigit then MakeDigit2, 10 digits need ValidPin, and any other length is
                ' rejected.
                If FO(nx).sanct Then
                    PlayerGotSanct = False
                    AxMSFlexGrid1.Col = 0
                    n1 = Val(AxMSFlexGrid1.Text.Trim)
                    If Len(n1.ToString) = 8 Then
                        If ValidPin(n1) Then
                            n1 = MakeDigit2(n1)
                        Else
                            PlayerGotSanct = True
                        End If
                    Else
                        If Len(n1.ToString) > 3 AndAlso Len(n1.ToString) < 8 Then
                            n1 = MakeDigit(n1)
                            n1 = MakeDigit2(n1)
                        Else
                            If Len(n1.ToString) = 10 Then
                                If ValidPin(n1) Then
                                    PlayerGotSanct = False
                                Else
                                    PlayerGotSanct = True
                                End If
                            Else
                                PlayerGotSanct = True
                            End If
                        End If
                    End If
                    If PlayerGotSanct = False Then
                        .TextBox3.Text = n1.ToString
                    Else
                        GoTo L1
                    End If
                End If

                If FO(nx).ProFlag Then
                    .TextBox12.Text = "0"
                End If
                ' Automatic submission happens only with RadioButton4 checked and none of the
                ' listed FO(nx) flags set; otherwise focus moves to the first visible extra field
                ' of the entry form and the marks stay.
                If Not (FO(nx).Team OrElse
                        FO(nx).program <> 0 OrElse
                        FO(nx).SwissSpreadCode OrElse
                        FO(nx).Clan OrElse
                        FO(nx).AgeGroup OrElse
                        (.RadioButton4.Checked = False)) Then
                    i = AxMSFlexGrid1.Row
                    AxMSFlexGrid1.Row = i
                    AxMSFlexGrid1.Col = 2
                    .TextBox2.Text = AxMSFlexGrid1.Text
                    AxMSFlexGrid1.Col = 3
                    .TextBox10.Text = AxMSFlexGrid1.Text
                    If FO(nx).ProFlag Then
                        .TextBox12.Text = "0"
                    End If
                    ' The country is filled only for sanct events with player country codes that
                    ' aren't manual: column 1 if longer than one character, else
                    ' FO(nx).DefCountryCode if not empty, else koord.CountryCode if longer than
                    ' one character.
                    If FO(nx).sanct AndAlso FO(nx).PlayerCountryCode AndAlso Not (FO(nx).Manual) Then
                        If FO(nx).PlayerCountryCode Then
                            AxMSFlexGrid1.Col = 1
                            If Len(AxMSFlexGrid1.Text) > 1 Then
                                .TextBox11.Text = AxMSFlexGrid1.Text.ToUpper
                            Else
                                If Len(FO(nx).DefCountryCode) > 0 Then
                                    .TextBox11.Text = FO(nx).DefCountryCode
                                Else
                                    If Len(koord.CountryCode) > 1 Then
                                        .TextBox11.Text = koord.CountryCode
                                    Else
                                        .TextBox11.Text = ""
                                    End If
                                End If
                            End If
                        End If
                    End If
                    .Button1.PerformClick()
                    Application.DoEvents()
                    FromLclPlayers = False
                    If doubles Then
                        .CheckBox5.CheckState = CheckState.Checked
                        doubles = False
                        Application.DoEvents()
                    End If
                    AxMSFlexGrid1.Focus()
                Else
                    FromLclPlayers = False
                    If .TextBox4.Visible Then
                        .TextBox4.Focus()
                    ElseIf .TextBox9.Visible Then
                        .TextBox9.Focus()
                    ElseIf .TextBox12.Visible Then
                        .TextBox12.Focus()
                    Else
                        .Focus()
                    End If
                    Exit Sub
                End If
                ' secons succesfully entered or not, with our withou focus error now delete the entry 
            End With
            ' After the entry is submitted, every mark is cleared and the row's mark cell is
            ' blanked again.
            Call DeleteSelected()
            With AxMSFlexGrid1
                .Row = i
                .Col = 4
                .Text = ""
            End With
        Else
            System.Media.SystemSounds.Beep.Play()
            Cursor = System.Windows.Forms.Cursors.Default
            MsgBox("0" + langL(1589, 1), MsgBoxStyle.Information, )
            GoTo L1
        End If

        GoTo L1
' Batch enrollment: the entry and players forms are closed under Goodbye, then each marked row
' with a valid pin is appended while asp(nx) is below MaxPlayers.
L0:
        Cursor = System.Windows.Forms.Cursors.WaitCursor
        AxMSFlexGrid1.Redraw = True

        Goodbye = True

        If F2 IsNot Nothing Then F2.Button2.PerformClick()
        If fPlayers IsNot Nothing Then fPlayers.Close()
        Goodbye = False

        Dim p4 As Integer
        n = 0
        Dim n2 As Long
        With AxMSFlexGrid1

            .Focus()
            Application.DoEvents()

            .Redraw = False


            For i = 1 To .Rows - 1
                .Row = i
                .Col = 4
                If String.Compare(.Text, "X", True) = 0 Then
                    PlayerGotSanct = False
                    .Col = 0
                    n2 = Val(.text.Trim)
                    If Len(n2.ToString) = 8 Then
                        If ValidPin(n2) Then
                            n2 = MakeDigit2(n2)
                        Else
                            PlayerGotSanct = True
                        End If
                    Else
                        If Len(n2.ToString) > 3 AndAlso Len(n2.ToString) < 8 Then
                            n2 = MakeDigit(n2)
                            n2 = MakeDigit2(n2)
                        Else
                            If Len(n2.ToString) = 10 Then
                                If ValidPin(n2) Then
                                    PlayerGotSanct = False
                                Else
                                    PlayerGotSanct = True
                                End If
                            Else
                                PlayerGotSanct = True
                            End If
                        End If
                    End If
                    ' A valid pin that already belongs to an enrolled player with Status 0 is
                    ' treated as rejected, so no one is enrolled twice by the batch.
                    If Not (PlayerGotSanct) Then
                        If asp(nx) > 0 Then

                            For p4 = 1 To asp(nx)
                                If n2 = Players(p4).Sanct Then
                                    If Players(p4).Status = 0 AndAlso
                                       Players(p4).Enrolled = 1 Then
                                        PlayerGotSanct = True
                                        Exit For
                                    End If
                                End If

                            Next

                        End If
                    End If
                    If PlayerGotSanct = False AndAlso
                       asp(nx) < MaxPlayers Then

                        .Col = 3
                        If Len(.Text) > 0 Then .Text = tjek34(.Text)

                        .Col = 2
                        If Len(.Text) > 0 Then .Text = tjek34(.Text)

                        .Col = 3
                        Players(asp(nx) + 1).LastName = .Text.Trim
                        .Col = 2
                        Players(asp(nx) + 1).FirstName = .Text.Trim
                        If Not (FO(nx).nSekvens) Then
                            Players(asp(nx) + 1).FullName = _
                            Players(asp(nx) + 1).FirstName & " " & _
                            Players(asp(nx) + 1).LastName
                        Else
                            Players(asp(nx) + 1).FullName = _
                                    Players(asp(nx) + 1).LastName & ", " & _
                                    Players(asp(nx) + 1).FirstName
                        End If

                        Players(asp(nx) + 1).Byes = 0
                        Players(asp(nx) + 1).Drop = 0
                        Players(asp(nx) + 1).Sanct = n2

                        ' ProFlag and country are set only for sanct events; the country falls
                        ' back to FO(nx).DefCountryCode and then koord.CountryCode, each used only
                        ' when longer than one character.
                        If FO(nx).sanct Then
                            If FO(nx).ProFlag Then Players(asp(nx) + 1).ProFlag = 0
                            If FO(nx).PlayerCountryCode AndAlso Not (FO(nx).Manual) Then
                                .Col = 1
                                If Len(.Text) > 1 Then
                                    Players(asp(nx) + 1).CountryCode = .Text.ToUpper
                                Else
                                    If Len(FO(nx).DefCountryCode) > 1 Then
                                        Players(asp(nx) + 1).CountryCode = FO(nx).DefCountryCode
                                    Else
                                        If Len(koord.CountryCode) > 1 Then
                                            Players(asp(nx) + 1).CountryCode = UCase(koord.CountryCode)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        ' The new player is enrolled (Enrolled 1, Status 0, Drop 0) before asp(nx)
                        ' grows.
                        Players(asp(nx) + 1).Enrolled = 1
                        Players(asp(nx) + 1).Status = 0
                        Players(asp(nx) + 1).Drop = 0

                        asp(nx) += 1
                        n += 1

                    End If
                End If
            Next
            .Redraw = True
        End With

        Cursor = System.Windows.Forms.Cursors.Default
        Application.DoEvents()

        ' When any were added, the count is shown, the marks are cleared and the entry form is
        ' shown; otherwise a message says none were added.
        If n > 0 Then

            Cursor = System.Windows.Forms.Cursors.Default
            MsgBox(n & langL(1590, 1), vbInformation, )
            Cursor = System.Windows.Forms.Cursors.WaitCursor
            DeleteSelected()
            Application.DoEvents()

            If F2 Is Nothing Then
                F2 = New frmPlayerEntry
                F2.MdiParent = H1
            End If
            F2.Show()
            Me.Focus()
            Application.DoEvents()
        Else
            Cursor = System.Windows.Forms.Cursors.Default
            MsgBox(langL(1591, 1), vbInformation, )
            GoTo L1
        End If
' Common exit; the players are saved and counted only if at least one was added on either path.
L1:
        NulOpdat = False
        Cursor = System.Windows.Forms.Cursors.Default
        With AxMSFlexGrid1
            .Focus()
            .Redraw = True
        End With
        If n > 0 Then
            Call SavePlayers()
            Call Count_Players()
        End If
    End Sub

    ''' <summary>
    ''' Appends an empty row for a new player, but only when the last row's pin cell isn't empty, so
    ''' pressing the button twice doesn't leave two blank rows. The new row gets its LP index in
    ''' column 5 and is scrolled into view.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        On Error Resume Next
        With AxMSFlexGrid1
            .Focus()
            .Redraw = False
            If .Rows > 1 Then
                .Row = .Rows - 1
            Else
                .Row = 1
            End If
            .Col = 0
            If .Text <> "" Then
                .Rows = .Rows + 1

                ' LP grows with Preserve so existing entries keep their data; the new entry stays
                ' empty until UpdateLP or a save fills it.
                ReDim Preserve LP(.Rows)
                .Row = .Rows - 1
                .Col = 5
                .Text = (.Rows - 1).ToString
                If .Rows > 2 Then lasp = .Rows - 1
                .Row = .Rows - 1
                .Redraw = True
                ' TopRow is raised one row at a time until the new row is visible.
                If Not (.get_RowIsVisible(.Row)) Then
                   Do
                        .TopRow += 1
                    Loop Until .get_RowIsVisible(.Row)
                End If
                .Col = 0
            End If
            .Redraw = True
            .TopRow += 1
        End With
        FileDirty = True
    End Sub

    ''' <summary>
    ''' Imports the tournament's enrolled players into the local list. A player is added when Status
    ''' is below 99, Sanct is above 1 and has 10 digits, the last name is longer than one character
    ''' and the pin isn't already in LP. n counts added players and d skipped ones.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        On Error Resume Next

        If (nx = 0) OrElse (asp(nx) < 1) Then Exit Sub
        Dim i, d, n, found As Integer
        Dim sn As Long
        Dim ddd As Integer
        With AxMSFlexGrid1

            NulOpdat = True
            .Focus()
            .Redraw = False
            For i = 1 To asp(nx)
                ' The grid stops growing at 15000 rows, with a message, like the limit used by
                ' LoadFile.
                If .Rows >= 15000 Then
                    System.Media.SystemSounds.Beep.Play()
                    MsgBox(langL(349, 1) & " (15000)", MsgBoxStyle.Information, )
                    Exit For
                End If
                If Players(i).Status < 99 AndAlso
                   (Players(i).Sanct > 1 AndAlso
                    Players(i).Enrolled = 1 AndAlso
                    Len(Players(i).LastName) > 1) Then
                    ' player ok
                    sn = Players(i).Sanct
                    If Len(sn.ToString) = 10 Then
                        found = 0
                        If lasp > 0 Then
                            ' LP is searched only when lasp shows existing entries.
                            For ddd = 1 To UBound(LP)
                                If LP(ddd).pin = sn Then
                                    found = 1
                                    Exit For
                                End If
                            Next
                        End If
                        If found = 0 Then
                            lasp += 1
                            ReDim Preserve LP(lasp + 1)
                            LP(lasp).pin = sn
                            With AxMSFlexGrid1
                                .Rows = .Rows + 1
                                .Row = .Rows - 1
                                .Col = 0
                                .Text = (sn.ToString)
                                .Col = 3
                                .Text = (Players(i).LastName.Trim)
                                LP(lasp).LastName = Players(i).LastName.Trim
                                .Col = 2
                                .Text = Players(i).FirstName.Trim
                                LP(lasp).FirstName = Players(i).FirstName.Trim
                                .Col = 1
                                .Text = ""
                                ' The country comes from the player, then FO(nx).DefCountryCode,
                                ' then FO(nx).country_code, each used only when longer than one
                                ' character; otherwise the cell stays empty.
                                If Len(Players(i).CountryCode) > 1 Then
                                    .Text = Players(i).CountryCode
                                ElseIf Len(FO(nx).DefCountryCode) > 1 Then
                                    .Text = FO(nx).DefCountryCode
                                ElseIf Len(FO(nx).country_code) > 1 Then
                                    .Text = FO(nx).country_code
                                End If


                                .Col = 5
                                .Text = lasp.ToString
                            End With
                            n += 1
                            Application.DoEvents()
                        Else
                            d += 1
                        End If
                    Else
                        d += 1
                    End If
                Else
                    d += 1
                End If

            Next
        End With
        ' After the last-name sort, a blank row left by a new list sorts first by its empty name,
        ' so row 1 is removed if its pin is empty.
        SortLast()
        Application.DoEvents()
        FileDirty = True
        With AxMSFlexGrid1
            .Row = 1
            .Col = 0
            If .Text = "" Then
                .RemoveItem(1)
            End If
        End With
        ' lasp and LP are rebuilt from the final grid, so LP indices match rows after the sort.
        lasp = AxMSFlexGrid1.Rows - 1

        UpdateLP()
        MsgBox(langL(1437, 1) & n & vbCrLf & langL(1438, 1) & d, MsgBoxStyle.Information, )
        AxMSFlexGrid1.Focus()
        AxMSFlexGrid1.TopRow = 1
        AxMSFlexGrid1.Redraw = True
        NulOpdat = False
        TextBox1.Focus()

    End Sub

    ''' <summary>
    ''' Starts an empty list: offers to save unsaved changes, shrinks the grid to one blank data row
    ''' whose column 5 holds 1, and opens the editor on its pin cell. Outside Beginner mode the
    ''' current file name is forgotten, so the next save asks for a name.
    ''' </summary>
    Private Sub CreateNewLocalDatabaseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateNewLocalDatabaseToolStripMenuItem.Click
        On Error Resume Next
        If AxMSFlexGrid1.Rows > 1 AndAlso FileDirty Then
            Dim mr As MsgBoxResult
            mr = MsgBox(langL(1005, 1), vbOKCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question)
            If mr = MsgBoxResult.Cancel Then
                Exit Sub
            Else
                If mr <> MsgBoxResult.No Then
                    SaveFile()
                End If
            End If
        End If
        If Beginner = False Then
            koord.lpColumns = 1
            LclFile = ""
        End If
        Text = menusL(15)
        Application.DoEvents()
        Dim i As Integer
        With AxMSFlexGrid1
            .Redraw = False
            ' Both branches leave exactly one data row with every cell blank; the larger grid only
            ' gets a wait cursor and a repaint first.
            If .Rows > 2 Then
                Cursor = System.Windows.Forms.Cursors.WaitCursor
                .Rows = 2
                .Redraw = True
                Application.DoEvents()
                .Redraw = False
                .Row = 1
                For i = 0 To .Cols - 1
                    .Col = i
                    .Text = ""
                Next
                Cursor = System.Windows.Forms.Cursors.Default
            Else
                .Rows = 2
                .Row = 1
                For i = 0 To .Cols - 1
                    .Col = i
                    .Text = ""
                Next
            End If
            .Row = 1
            .Col = 5
            .Text = "1"
            .Redraw = True
        End With
        lasp = 0
        AxMSFlexGrid1.Col = 0
        Call MSFlexGridEdit(TextBox2, vbKeySpace)
        FileDirty = False
    End Sub

    ''' <summary>
    ''' Yes saves first; No leaves FileDirty set, so LoadFile asks again before replacing the list.
    ''' </summary>
    Private Sub LoadLocalDatabaseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadLocalDatabaseToolStripMenuItem.Click
        If FileDirty Then
            Dim mr As MsgBoxResult
            mr = MsgBox(langL(1005, 1), MsgBoxStyle.YesNo + MsgBoxStyle.Question)
            If mr = MsgBoxResult.Yes Then SaveFile()
        End If
        LoadFile()
    End Sub

    ''' <summary>
    ''' Saving needs at least one data row; otherwise a message is shown.
    ''' </summary>
    Private Sub SaveLocalDatabaseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveLocalDatabaseToolStripMenuItem.Click
        If AxMSFlexGrid1.Rows > 1 Then
            SaveFile()
        Else
            MsgBox(langL(209, 1), vbInformation, )
        End If
    End Sub

    ''' <summary>
    ''' The prompt appears only with unsaved changes and more than one data row. Yes saves; answers
    ''' other than Cancel clear FileDirty so the closing handler doesn't ask again.
    ''' </summary>
    Private Sub CloseLocalPlayersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseLocalPlayersToolStripMenuItem.Click
        If FileDirty AndAlso AxMSFlexGrid1.Rows > 2 Then
            Dim mr As MsgBoxResult
            mr = MsgBox(langL(1005, 1), vbOKCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question)
            If mr = MsgBoxResult.Cancel Then
                Exit Sub
            End If
            If mr = MsgBoxResult.Yes Then
                SaveFile()
            Else
                FileDirty = False
            End If
        End If
        Me.Close()
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' In the normal window state the width is fixed at 631 and the grid and bottom controls are
    ''' placed at fixed offsets from the form's height.
    ''' </summary>
    Private Sub frmLocalPlayers2_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        With Me
            If .WindowState = 0 Then
                .Width = 631
                AxMSFlexGrid1.Height = (.Height - MenuStrip1.Height) - 175
                Dim i As Integer = .Height - 144
                TextBox1.Top = i
                TextBox3.Top = i
                TextBox4.Top = i
                Button2.Top = i - 2
                Button7.Top = i - 2
                Label1.Top = i
                Button4.Top = .Height - 112
                Label2.Top = .Height - 121
                Label3.Top = .Height - 121
                i = .Height - 68
                Button5.Top = i
                Button6.Top = i
                Button8.Top = i
                TextBox2.Top = i
                Button1.Top = .Height - 91
                Button3.Top = .Height - 91

            End If
        End With
    End Sub

    ''' <summary>
    ''' Sets the font dialog to fixed-pitch fonts that must exist, starting from BrugerFont at size
    ''' BrugerFS, or from the Courier New default when either is unset.
    ''' </summary>
    Private Sub sFontDialog()

        With dlgFD
            Dim userFont As Font
            .FixedPitchOnly = True
            .FontMustExist = True
            If Len(BrugerFont) = 0 OrElse BrugerFS = 0 Then
                .Font = cFont
            Else
                userFont = New System.Drawing.Font(BrugerFont, BrugerFS)
                .Font = userFont
            End If
        End With
    End Sub

    ''' <summary>
    ''' Prints the list through a temporary text file: the title and date, a blank line, and one
    ''' line per LP entry from 1 to lasp. The entries come in LP order, i.e. the order at the last
    ''' UpdateLP, not the sort done here. Cancelling the font or print dialog ends it with nothing
    ''' printed.
    ''' </summary>
    Private Sub PrintListOfPlayersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintListOfPlayersToolStripMenuItem.Click
        If lasp = 0 Then Exit Sub
        SortLast()
        Try
            LPlist = New PrintDocument
            sFontDialog()
            If dlgFD.ShowDialog() <> DialogResult.OK Then Exit Sub
            printFont = dlgFD.Font
            dlgPD.Document = LPlist
            Application.DoEvents()
            If dlgPD.ShowDialog() <> DialogResult.OK Then Exit Sub
            Dim n, i As Integer
            Dim s As String
            n = FreeFile()
            FileOpen(n, swissdir & "printfile.txt", OpenMode.Output, OpenAccess.Default, OpenShare.Default)
            Print(n, Text & " " & Microsoft.VisualBasic.Compatibility.VB6.Format(Now, "D") & vbCrLf)
            Print(n, " " & vbCrLf)
            For i = 1 To lasp
                ' Each line is PINmask's form of the pin, then with country codes the code
                ' right-aligned in four characters ("DK" becomes "  DK") and a space, then "Last,
                ' First". A fixed-pitch font keeps these columns aligned.
                s = PINmask(LP(i).pin, 0)
                If UserConfig.UseCountryCode Then
                    s = s & String.Format("{0,4}", LP(i).f1) & " "
                Else
                    s &= " "
                End If
                s = s & LP(i).LastName & ", " & LP(i).FirstName
                Print(n, s & vbCrLf)
            Next
            FileClose(n)
            ' The reader stays open through LPlist.Print, whose PrintPage events read it, and is
            ' closed and the file deleted afterwards.
            fileToPrint = New StreamReader(swissdir & "printfile.txt")
            LPlist.Print()
            fileToPrint.Close()
            File.Delete(swissdir & "printfile.txt")
        Catch ex As Exception
            If fileToPrint IsNot Nothing Then fileToPrint.Close()
            MsgBox(ex.Message, vbExclamation, )
        End Try
    End Sub

    ''' <summary>
    ''' Draws one page from fileToPrint, one line per font height inside the margins.
    ''' </summary>
    Private Sub LPprint_Print(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles LPlist.PrintPage
        Dim linesPerPage As Single = 0
        Dim Ypos As Single = 0
        Dim cnt As Integer = 0
        Dim leftMargin As Single = e.MarginBounds.Left
        Dim topMargin As Single = e.MarginBounds.Top
        Dim line As String = Nothing
        Try

            ' linesPerPage may be fractional: a 900-unit margin height and an 18.5-unit font give
            ' about 48.6, so lines are drawn while cnt runs from 0 to 48, which is 49 lines.
            linesPerPage = e.MarginBounds.Height / printFont.GetHeight(e.Graphics)
            While cnt < linesPerPage

                line = fileToPrint.ReadLine()
                If line Is Nothing Then
                    Exit While
                End If
                Ypos = topMargin + (cnt * printFont.GetHeight(e.Graphics))
                e.Graphics.DrawString(line, printFont, Brushes.Black, _
                leftMargin, Ypos, New StringFormat())
                cnt += 1
            End While
            ' Another page is requested while the last read returned a line and the file has more.
            If Not line Is Nothing AndAlso fileToPrint.Peek() <> -1 Then e.HasMorePages = True
        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation, )
        End Try
    End Sub

End Class
