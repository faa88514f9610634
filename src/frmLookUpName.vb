' Searches a Jet database file for people by last name, first name or a ten-character number, and
' lists the matches in a flex grid. A double-click on a row passes that row's number to another
' open form. Button1 runs the query: a name search scans tables pin1 to pin9 with a LIKE filter,
' while a number search reads one row from the table picked by the number's first character.
' Button4, or the plus or equals key, normalizes a typed number before searching. The three text
' boxes clear each other so only one search mode is filled at a time, and hits, set only by a name
' search, controls header-click sorting. Option Compare Text makes InStr and the other string
' comparisons here case-insensitive.
Option Compare Text

Imports System.Data.OleDb

Public Class frmLookUpName
    ''' <summary>
    ''' Count of grid rows filled by the last name search. It is reset to zero at the start of every
    ''' search and a number search leaves it at zero, so header sorting works only after a name
    ''' search with at least two matches.
    ''' </summary>
    Dim hits As Integer
    ''' <summary>
    ''' Set once in Load. When true the grid has nine columns and the form is wider, with columns 7
    ''' and 8 filled from Ratings.
    ''' </summary>
    Dim UseRatings As Boolean = False

    ''' <summary>
    ''' Clears the shared form reference so later code sees no open lookup window.
    ''' </summary>
    Private Sub frmLookUpName_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fLookUpName = Nothing
    End Sub

    ''' <summary>
    ''' Closes the info panel opened by Button3 together with this form. In team mode it also resets
    ''' both team lookup flags that the double-click handler sets or checks.
    ''' </summary>
    Private Sub frmLookUpName_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If fInfo IsNot Nothing Then fInfo.Close()
        If FO(nx).Team Then
            TeamNewLUN = False
            TeamLUN = False
        End If
    End Sub


    ''' <summary>
    ''' Sizes the form and builds the grid header before the form is shown. Under On Error Resume
    ''' Next any failing step, such as a missing heading image, is skipped and loading goes on.
    ''' </summary>
    Private Sub frmLookUpName_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim col1 As Color = SystemColors.ControlText
        Dim col2 As Color = SystemColors.Control
        On Error Resume Next
        Me.Width = 787
        ' Ratings columns appear only when FO(nx).program is 0, ratings are active for the format
        ' or enabled in the user config, and tWorld is off. The form then grows by 100 pixels for
        ' the two extra columns.
        If FO(nx).program = 0 Then
            If (RatingsActive(FO(nx).format) OrElse UserConfig.UseRatings) AndAlso Not FO(nx).tWorld Then
                Me.Width = 887
                UseRatings = True
            End If
        End If
        With AxMSFlexGrid1
            .Redraw = False
            .ScrollTrack = True
            .ScrollBars = MSFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
            ' Starts with 100 rows, with row 0 fixed as the header. Button1 later resets this to
            ' 101 and grows it as results arrive.
            .Rows = 100
            If Not UseRatings Then .Cols = 7 Else .Cols = 9
            .FixedRows = 1
            .FixedCols = 0
            .ColWidth(0) = 1500
            .ColWidth(1) = 1200
            .ColWidth(2) = 550
            .ColWidth(3) = 1200
            .ColWidth(4) = 1200
            .ColWidth(5) = 1000
            .ColWidth(6) = 1200
            If UseRatings Then
                .ColWidth(7) = 790
                .ColWidth(8) = 790
            End If
            .FixedAlignment(3) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .ColAlignment(3) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .ColAlignment(5) = MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter
            .ColAlignment(6) = MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter
            If UseRatings Then
                .ColAlignment(7) = MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter
                .ColAlignment(8) = MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter
            End If
            .Row = 0
            ' Without MBCS the headings are plain localized text. Otherwise each heading is drawn
            ' to an image by MBCSjdraw and loaded from JPdir under a file named after the same
            ' text id, e.g. 980.jpg for column 0.
            If Not MBCS Then
                .Col = 0
                .Text = langL(980, 1)
                .Col = 1
                .Text = langL(979, 1)
                .Col = 2
                .Text = langL(852, 1)
                .Col = 3
                .Text = langL(44, 1)
                .Col = 4
                .Text = langL(614, 1)
                .Col = 5
                .Text = langL(585, 1)
                .Col = 6
                .Text = langL(1297, 1)
                If UseRatings Then
                    .Col = 7
                    .Text = langL(1570, 1) & " 1"
                    .Col = 8
                    .Text = langL(1570, 1) & " 2"
                End If
            Else
                .Col = 0
                MBCSjdraw(980, col1, col2)
                .CellPicture = LoadHeadingImage(JPdir & "980.jpg")
                .Col = 1
                MBCSjdraw(979, col1, col2)
                .CellPicture = LoadHeadingImage(JPdir & "979.jpg")
                .Col = 2
                MBCSjdraw(852, col1, col2)
                .CellPicture = LoadHeadingImage(JPdir & "852.jpg")
                .Col = 3
                MBCSjdraw(44, col1, col2)
                .CellPicture = LoadHeadingImage(JPdir & "44.jpg")
                .Col = 4
                MBCSjdraw(614, col1, col2)
                .CellPictureAlignment = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
                .CellPicture = LoadHeadingImage(JPdir & "614.jpg")
                .Col = 5
                MBCSjdraw(585, col1, col2)
                .CellPictureAlignment = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
                .CellPicture = LoadHeadingImage(JPdir & "585.jpg")
                .Col = 6
                MBCSjdraw(1297, col1, col2)
                .CellPictureAlignment = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
                .CellPicture = LoadHeadingImage(JPdir & "1297.jpg")
                If UseRatings Then
                    .Col = 7
                    MBCSjdraw(1570, col1, col2)
                    .CellPicture = LoadHeadingImage(JPdir & "1570.jpg")
                    ' Both ratings columns reuse the 1570 image, so unlike the text headings they
                    ' carry no 1 or 2 suffix.
                    .Col = 8
                    .CellPicture = LoadHeadingImage(JPdir & "1570.jpg")
                End If
            End If
            .Redraw = True
        End With
        Label3.Text = langL(2059, 1)
        Label1.Text = langL(1836, 1)
        ' When LV is above 1 the caption, labels and buttons get localized text, and Label3 is
        ' given a different text than the one set just above.
        If LV > 1 Then
            Me.Text = langL(887, 1)
            Label3.Text = langL(639, 1)
            Label4.Text = langL(980, 1)
            Label5.Text = langL(979, 1)
            Button1.Text = langL(298, 1)
            Button2.Text = langL(652, 1)
            Button3.Text = langL(1013, 1)
        End If
        ' Label3 is hidden while nx is 0; Activated re-evaluates this each time the form is
        ' activated.
        If nx = 0 Then Label3.Visible = False
        ' The form is shown here so TextBox2, the last name box, can take focus, since Focus has
        ' no effect on a hidden control.
        Me.Show()
        TextBox2.Focus()
    End Sub


    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' F1 opens the info panel through Button3 and Escape closes the form. Both keys are marked
    ''' handled.
    ''' </summary>
    Private Sub frmLookUpName_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            e.Handled = True
            Button3.PerformClick()
        ElseIf e.KeyCode = Keys.Escape Then
            e.Handled = True
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Creates the info form once, with H1 as its MDI parent, and reuses it afterwards. It is
    ''' placed 5 pixels to the right of this form and filled with text 1837.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        On Error Resume Next
        If fInfo Is Nothing Then
            fInfo = New frmInfo
            fInfo.MdiParent = CType(H1, Form)
        End If
        With fInfo
            .Top = Me.Top
            .Left = Me.Left + Me.Width + 5
            .Width = 200
            .TextBox1.Text = langL(1837, 1)
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub frmLookUpName_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Skipped entirely while Goodbye is true.
        If Goodbye Then Exit Sub
        If nx = 0 Then Label3.Visible = False Else Label3.Visible = True
        Me.Focus()
    End Sub

    ''' <summary>
    ''' Delete empties the whole first name box rather than removing one character.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Delete Then
            e.Handled = True
            TextBox1.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Runs the search. A ten-character TextBox3 selects number mode; otherwise at least one name
    ''' box must hold non-numeric text. Results replace the grid contents, and any database error
    ''' jumps to data_error.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error Resume Next
        ' The database path must be at least two characters long and must name an existing file.
        ' Both failures show the same message.
        If Len(koord.pin_dbname) < 2 Then
            MsgBox(langL(1970, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        Dim FileExist As Boolean = System.IO.File.Exists(koord.pin_dbname)
        If Not FileExist Then
            MsgBox(langL(1970, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        Dim first, middle, last, zip, city, country, sql1, SearchValue As String
        Dim staff, j As Integer
        Dim ll As Long
        Dim LookMask, AddRow As Boolean
        hits = 0
        Dim SearchString1 As String = TextBox1.Text.Trim
        Dim SearchString2 As String = TextBox2.Text.Trim
        TextBox3.Text = TextBox3.Text.Trim
        Dim ValidPin2 As Boolean
        ' Number mode depends only on the length being exactly 10; ValidPin then checks the value
        ' below.
        If Len(TextBox3.Text) = 10 Then ValidPin2 = True Else ValidPin2 = False
        ' With both names filled, the SQL filters on last name and the first name is matched
        ' afterwards in code.
        If (Len(SearchString1) > 0) AndAlso (Len(SearchString2) > 0) Then LookMask = True
        If Not ValidPin2 Then
            ' Rejects a search where each name box is either empty or numeric, e.g. first name
            ' empty and last name 123.
            If (IsNumeric(SearchString1) OrElse (Len(SearchString1) = 0)) AndAlso (IsNumeric(SearchString2) OrElse (Len(SearchString2) = 0)) Then
                Media.SystemSounds.Beep.Play()
                TextBox2.Focus()
                Exit Sub
            End If
        Else
            If Len(TextBox3.Text) <> 10 Then
                TextBox3.Focus()
                Exit Sub
            End If
            If Not ValidPin(Val(TextBox3.Text)) Then
                MsgBox(langL(1043, 1), MsgBoxStyle.Information)
                TextBox3.Focus()
                Exit Sub
            End If
        End If
        Me.Cursor = Cursors.WaitCursor
        Label2.Text = ""
        ' DoEvents lets the cleared label and wait cursor paint before the grid is emptied and the
        ' query blocks the UI.
        System.Windows.Forms.Application.DoEvents()
        With AxMSFlexGrid1
            .Redraw = False
            ' Dropping to the header row discards all old results. Growing back to 101 rows gives
            ' 100 empty result rows starting at row 1.
            .Rows = 1
            System.Windows.Forms.Application.DoEvents()
            .Rows = 101
            .TopRow = 1
            .Redraw = True
        End With
        Dim conn, conn1 As OleDb.OleDbConnection
        Dim comm, comm1 As OleDb.OleDbCommand
        Dim rdr, rdr1 As OleDb.OleDbDataReader
        On Error GoTo data_error
        conn = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & koord.pin_dbname)
        conn.Open()
        ' j is the next grid row to fill; after the loop, j - 1 is the number of rows written.
        j = 1
        AxMSFlexGrid1.Redraw = False
        If Not ValidPin2 Then
            ' Range 1 to 11, with one step now and one per table, so the bar reaches 11 after the
            ' ninth table.
            With ProgressBar1
                .Minimum = 1
                .Maximum = 11
                .Step = 1
                .Value = 1
                .Visible = True
                .PerformStep()
            End With
            ' Tables pin1 to pin9 are queried in turn over the same open connection.
            For staff = 1 To 9
                ' Last name wins when both boxes have text. The % wildcards on each side make it a
                ' contains match, e.g. smi finds Smith and Nesmith.
                If Len(SearchString2) > 0 Then
                    sql1 = "select * from pin" & staff.ToString & " WHERE LastName LIKE ?"
                    SearchValue = "%" & SearchString2 & "%"
                ElseIf Len(SearchString1) > 0 Then
                    sql1 = "select * from pin" & staff.ToString & " WHERE FirstName LIKE ?"
                    SearchValue = "%" & SearchString1 & "%"
                End If
                comm = New OleDb.OleDbCommand(sql1, conn)
                ' OleDb binds parameters by position to the ? marker; the @name label is not used
                ' for matching.
                comm.Parameters.AddWithValue("@name", SearchValue)
                ' SequentialAccess requires columns to be read in ascending order, which the reads
                ' below keep. Reading an earlier column after a later one would fail.
                rdr = comm.ExecuteReader(CommandBehavior.SequentialAccess)
                With rdr
                    While .Read()
                        ' select * is read by position: 0 is the number, then first, middle and
                        ' last name, zip, city and country.
                        If Not .IsDBNull(0) Then ll = CLng(.GetValue(0))
                        If Not .IsDBNull(1) Then first = .GetString(1) Else first = ""
                        If Not .IsDBNull(2) Then middle = .GetString(2) Else middle = ""
                        If Not .IsDBNull(3) Then last = .GetString(3) Else last = ""
                        If Not .IsDBNull(4) Then zip = .GetString(4) Else zip = ""
                        If Not .IsDBNull(5) Then city = .GetString(5) Else city = ""
                        If Not .IsDBNull(6) Then country = .GetString(6) Else country = ""
                        AddRow = True
                        ' InStr follows Option Compare Text, so ann matches Joanne regardless of
                        ' case. Rows whose first name lacks the typed text are skipped.
                        If LookMask Then
                            If InStr(first, SearchString1) = 0 Then AddRow = False
                        End If
                        If AddRow Then
                            With AxMSFlexGrid1
                                .Row = j
                                .Col = 0
                                .Text = last
                                .Col = 1
                                .Text = first
                                .Col = 2
                                .Text = middle
                                .Col = 3
                                ' Column 3 holds MakeDigit2 of the stored number. The ratings
                                ' lookup and the double-click handler later read this text back
                                ' with Val.
                                .Text = MakeDigit2(ll).ToString
                                .Col = 4
                                .Text = country
                                .Col = 5
                                .Text = zip
                                .Col = 6
                                .Text = city
                                j += 1
                                ' Stops at 30000 rows. The reader and connection are closed and
                                ' the remaining tables are skipped.
                                If j > 30000 Then
                                    rdr.Close()
                                    conn.Close()
                                    GoTo myend
                                End If
                                ' Adds one row whenever the next row to fill is past the end. With
                                ' 101 rows, writing row 100 makes j 101, which exceeds 100 and
                                ' grows the grid to 102.
                                If j > .Rows - 1 Then .Rows += 1
                            End With
                        End If
                    End While
                End With
                comm = Nothing
                rdr.Close()
                rdr = Nothing
                ProgressBar1.PerformStep()
            Next staff
' Reached both after the ninth table and from the row cap.
myend:
            conn.Close()
            ProgressBar1.Visible = False
            hits = j - 1
            With AxMSFlexGrid1
                .Redraw = False
                ' Sorts only with two or more results. Both branches select columns 0 to 2 over
                ' rows 1 to j - 1 and differ only in which end is the anchor column.
                If j > 2 Then
                    .Row = 1
                    If Len(TextBox1.Text) > 0 Then .Col = 2 Else .Col = 0
                    .RowSel = j - 1
                    If Len(TextBox1.Text) > 0 Then .ColSel = 0 Else .ColSel = 2
                    .Sort = MSFlexGridLib.SortSettings.flexSortStringNoCaseAscending
                End If
                .Redraw = True
                ' Ratings are filled only when UBound of Ratings is above 2. Each row's column 3
                ' number is compared with Ratings from index 1 upward, and the first match
                ' supplies columns 7 and 8.
                If UseRatings Then
                    If UBound(Ratings) > 2 Then
                        .Redraw = False
                        For staff = 1 To j - 1
                            .Row = staff
                            .Col = 3
                            ll = CType(Val(.Text), Long)
                            For staff2 = 1 To UBound(Ratings)
                                If Ratings(staff2).pin = ll Then
                                    .Col = 7
                                    .Text = Ratings(staff2).Rating1.ToString
                                    .Col = 8
                                    .Text = Ratings(staff2).Rating2.ToString
                                    Exit For
                                End If
                            Next staff2
                        Next staff
                        .Redraw = True
                    End If
                End If
                .TopRow = 1
                .Row = 1
                .Col = 0
            End With
            ' Shows the count of written rows, j - 1, followed by a localized word.
            Label2.Text = CType(j - 1, String) & " " & langL(299, 1)
            Me.Cursor = Cursors.Default
            ' Returns focus to the last name box if it was used, else to the first name box.
            If Len(TextBox2.Text) > 0 Then
                TextBox2.Focus()
            Else
                TextBox1.Focus()
            End If
        Else
            ' Number mode opens a second connection while conn is still open; both are closed
            ' after the read.
            conn1 = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & koord.pin_dbname)
            conn1.Open()
            ' The first character picks the table and the remaining nine are the PIN value, e.g.
            ' 3123456789 reads table PIN3 where PIN = 123456789.
            sql1 = "select FirstName, MiddleName, LastName, Zip, City, Country from PIN" & Mid(TextBox3.Text, 1, 1) & " where PIN = ?"
            comm1 = New OleDb.OleDbCommand(sql1, conn1)
            comm1.Parameters.AddWithValue("@pin", CLng(Val(Mid(TextBox3.Text, 2))))
            rdr1 = comm1.ExecuteReader(CommandBehavior.SingleResult)
            With rdr1
                ' If several rows match, the last one read wins. The names stay Nothing when no
                ' row is found, which the Len check below treats as empty.
                While .Read()
                    If Not .IsDBNull(0) Then first = .GetString(0)
                    If Not .IsDBNull(1) Then middle = .GetString(1)
                    If Not .IsDBNull(2) Then last = .GetString(2)
                    If Not .IsDBNull(3) Then zip = .GetString(3) Else zip = ""
                    If Not .IsDBNull(4) Then city = .GetString(4) Else city = ""
                    If Not .IsDBNull(5) Then country = .GetString(5) Else country = ""
                End While
            End With
            rdr1.Close()
            rdr1 = Nothing
            conn1.Close()
            conn.Close()
            Me.Cursor = Cursors.Default
            If (Len(last) > 0) OrElse (Len(first) > 0) Then
                With AxMSFlexGrid1
                    .Redraw = False
                    .Row = 1
                    .Col = 0
                    .Text = last
                    .Col = 1
                    .Text = first
                    .Col = 2
                    .Text = middle
                    .Col = 3
                    ' Shows the typed ten characters as entered rather than a value from the row.
                    .Text = TextBox3.Text
                    .Col = 4
                    .Text = country
                    .Col = 5
                    .Text = zip
                    .Col = 6
                    .Text = city
                    .Redraw = True
                    If UseRatings Then
                        If UBound(Ratings) > 2 Then
                            .Redraw = False
                            ' Ratings are matched on Val of the full typed text. Only row 1 is
                            ' written, since the grid was cleared above.
                            ll = CType(Val(TextBox3.Text), Long)
                            For staff = 1 To UBound(Ratings)
                                If Ratings(staff).pin = ll Then
                                    .Col = 7
                                    .Text = Ratings(staff).Rating1.ToString
                                    .Col = 8
                                    .Text = Ratings(staff).Rating2.ToString
                                    Exit For
                                End If
                            Next staff
                            .Redraw = True
                        End If
                    End If
                End With
            Else
                AxMSFlexGrid1.Redraw = True
                ' A result with neither a first nor a last name counts as no match; the grid stays
                ' empty and a message is shown.
                MsgBox(langL(240, 1), MsgBoxStyle.Information)
            End If
        End If
        Exit Sub
' Shows the error number and text, then switches to data_error2 so that a failure while closing
' either connection ends the Sub without another message.
data_error:
        AxMSFlexGrid1.Redraw = True
        Me.Cursor = Cursors.Default
        MsgBox(Err.Number & " " & Err.Description, MsgBoxStyle.Exclamation)
        Err.Clear()
        On Error GoTo data_error2
        conn.Close()
        conn1.Close()
        TextBox2.Focus()
data_error2:
    End Sub

    ''' <summary>
    ''' Delete empties the whole last name box.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Delete Then
            e.Handled = True
            TextBox2.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Sends the clicked row's number to another form. Nothing happens unless nx is above 0 or a
    ''' side event is active.
    ''' </summary>
    Private Sub AxMSFlexGrid1_DblClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxMSFlexGrid1.DblClick
        On Error Resume Next
        If nx > 0 OrElse (SEActive AndAlso ActiveSideEvent) Then
            With AxMSFlexGrid1
                ' Moves the current row to the clicked one. The header row 0 and rows whose column
                ' 3 is empty or zero are ignored.
                .Row = .MouseRow
                .Redraw = False
                If .Row > 0 Then
                    .Col = 3
                    If Val(.Text) > 0.0# Then
                        If Not SEActive Then
                            If Not FO(nx).Team Then
                                F2.TextBox3.Text = Val(.Text).ToString
                                F2.Focus()
                            Else
                                ' In new-team mode the number goes to the first empty box of
                                ' TextBox5 and TextBox8, and to TextBox11 only for a team size of
                                ' 3. When all of them are filled, nothing is written.
                                If TeamNewLUN Then
                                    If Val(fTeamN.TextBox5.Text) = 0.0# Then
                                        fTeamN.TextBox5.Text = Val(.Text).ToString
                                        System.Windows.Forms.Application.DoEvents()
                                    ElseIf Val(fTeamN.TextBox8.Text) = 0.0# Then
                                        fTeamN.TextBox8.Text = Val(.Text).ToString
                                    Else
                                        If FO(nx).team_size = 3 Then
                                            If Val(fTeamN.TextBox11.Text) = 0.0# Then
                                                fTeamN.TextBox11.Text = Val(.Text).ToString
                                            End If
                                        End If
                                    End If
                                    fTeamN.Focus()
                                Else
                                    ' Otherwise TeamLUN is set before fTeam is filled, and
                                    ' FormClosing clears it again.
                                    TeamLUN = True
                                    fTeam.TextBox1.Text = Val(.Text).ToString
                                    fTeam.Focus()
                                End If
                            End If
                        Else
                            ' Side-event mode focuses fSideMain2 first and then sets its Text1.
                            fSideMain2.Focus()
                            fSideMain2.Text1.Text = Val(.Text).ToString
                        End If
                    End If
                End If
                .Redraw = True
            End With
        End If
    End Sub

    ''' <summary>
    ''' Typing a name empties the number box, so only one mode is filled. When both name boxes
    ''' become empty the grid is cleared back to 100 blank rows.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        If Len(TextBox1.Text) = 0 Then
            If Len(TextBox2.Text) = 0 Then
                With AxMSFlexGrid1
                    .Redraw = False
                    .Rows = 1
                    Application.DoEvents()
                    .Rows = 101
                    .Redraw = True
                End With
            End If
        Else
            TextBox3.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Mirrors TextBox1_TextChanged for the last name box.
    ''' </summary>
    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        If Len(TextBox2.Text) = 0 Then
            If Len(TextBox1.Text) = 0 Then
                With AxMSFlexGrid1
                    .Redraw = False
                    .Rows = 1
                    Application.DoEvents()
                    .Rows = 101
                    .Redraw = True
                End With
            End If
        Else
            TextBox3.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Entering a number clears both name boxes. Those clears run the name handlers, which empty
    ''' the grid once both boxes are blank.
    ''' </summary>
    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
        If Len(TextBox3.Text) > 0 Then
            TextBox1.Text = ""
            TextBox2.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Delete empties the whole number box.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Delete Then
            e.Handled = True
            TextBox3.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Normalizes a typed number. Four to seven digits go through MakeDigit and then MakeDigit2,
    ''' exactly eight must pass ValidPin before MakeDigit2, and other lengths show a message. On
    ''' success focus moves to Button1; non-numeric text is left unchanged and focus returns to the
    ''' box.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        On Error Resume Next
        If IsNumeric(TextBox3.Text) Then
            If Len(TextBox3.Text) > 3 Then
                If Len(TextBox3.Text) < 8 Then
                    TextBox3.Text = MakeDigit(Val(TextBox3.Text)).ToString
                    TextBox3.Text = MakeDigit2(Val(TextBox3.Text)).ToString
                    Button1.Focus()
                    Exit Sub
                ElseIf Len(TextBox3.Text) = 8 Then
                    If ValidPin(Val(TextBox3.Text)) Then
                        TextBox3.Text = MakeDigit2(Val(TextBox3.Text)).ToString
                        Button1.Focus()
                        Exit Sub
                    Else
                        MsgBox(langL(1043, 1), MsgBoxStyle.Information)
                    End If
                Else
                    MsgBox(langL(829, 1), MsgBoxStyle.Information)
                End If
            Else
                MsgBox(langL(829, 1), MsgBoxStyle.Information)
            End If

        End If
        TextBox3.Focus()
    End Sub

    ''' <summary>
    ''' A plus (43) or equals (61) key press on the form is swallowed. When TextBox3 has more than
    ''' three characters, the number is normalized through Button4 and then searched through
    ''' Button1, with DoEvents in between.
    ''' </summary>
    Private Sub frmLookUpName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        On Error Resume Next
        If (Asc(e.KeyChar) = 43) OrElse (Asc(e.KeyChar) = 61) Then
            e.Handled = True
            If Len(TextBox3.Text) > 3 Then
                Button4.PerformClick()
                Application.DoEvents()
                Button1.PerformClick()
            End If
        End If
    End Sub

    Private Sub frmLookUpName_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Click
        Me.Focus()
    End Sub

    ''' <summary>
    ''' Clicking a header cell sorts result rows 1 to hits, ascending and ignoring case. Column 0
    ''' sorts on columns 0 and 1 together, columns 1 and 3 to 6 sort on themselves alone, and
    ''' columns 2, 7 and 8 do nothing. This requires hits above 1.
    ''' </summary>
    Private Sub AxMSFlexGrid1_MouseDownEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_MouseDownEvent) Handles AxMSFlexGrid1.MouseDownEvent
        Dim rr, cc As Integer
        If hits > 1 Then
            With AxMSFlexGrid1
                rr = .MouseRow
                cc = .MouseCol
                If rr = 0 Then
                    .Redraw = False
                    If cc = 0 Then
                        .Row = 1
                        .Col = 0
                        .RowSel = hits
                        .ColSel = 1
                        .Sort = MSFlexGridLib.SortSettings.flexSortStringNoCaseAscending
                        .TopRow = 1
                        .Row = 1
                        .Col = 0
                    ElseIf cc = 1 Then
                        .Row = 1
                        .Col = 1
                        .RowSel = hits
                        .ColSel = 1
                        .Sort = MSFlexGridLib.SortSettings.flexSortStringNoCaseAscending
                        .TopRow = 1
                        .Row = 1
                        .Col = 1
                    ElseIf cc = 3 Then
                        .Row = 1
                        .Col = 3
                        .RowSel = hits
                        .ColSel = 3
                        .Sort = MSFlexGridLib.SortSettings.flexSortStringNoCaseAscending
                        .TopRow = 1
                        .Row = 1
                        .Col = 3
                    ElseIf cc = 4 Then
                        .Row = 1
                        .Col = 4
                        .RowSel = hits
                        .ColSel = 4
                        .Sort = MSFlexGridLib.SortSettings.flexSortStringNoCaseAscending
                        .TopRow = 1
                        .Row = 1
                        .Col = 4
                    ElseIf cc = 5 Then
                        .Row = 1
                        .Col = 5
                        .RowSel = hits
                        .ColSel = 5
                        .Sort = MSFlexGridLib.SortSettings.flexSortStringNoCaseAscending
                        .TopRow = 1
                        .Row = 1
                        .Col = 5
                    ElseIf cc = 6 Then
                        .Row = 1
                        .Col = 6
                        .RowSel = hits
                        .ColSel = 6
                        .Sort = MSFlexGridLib.SortSettings.flexSortStringNoCaseAscending
                        .TopRow = 1
                        .Row = 1
                        .Col = 6
                    End If
                End If
                .Redraw = True
            End With
        End If
    End Sub

    ''' <summary>
    ''' Keeps the grid 238 pixels narrower than the form, but only in the normal window state, so
    ''' minimizing or maximizing leaves it unchanged.
    ''' </summary>
    Private Sub frmLookUpName_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        If Me.WindowState = FormWindowState.Normal Then AxMSFlexGrid1.Width = Me.Width - 238
    End Sub


End Class
