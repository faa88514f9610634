' Lets the user swap the pairings of two boards in the current round. Activated rebuilds ListBox1
' from Matches, with one row per match slot, each row led by its board number. Double-clicking
' rows or typing fills TextBox1 and TextBox2 with two board numbers. Button1 then exchanges the
' two slots' player and result fields, rewrites both rows, saves the matches and appends a line to
' the log file. Board numbers are match indexes shifted by sTable for the round in FO(nx).program.
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic.Compatibility.VB6

Public Class frmOrderedTable

    Private Sub frmOrderedTable_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fOrdTable = Nothing 'indicator for opening window vs. bringing it to front
    End Sub

    Private Sub frmOrderedTable_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Show()
        Me.Focus()
        Me.Text = langL(700, 1)

        If LV > 1 Then
            Label2.Text = langL(701, 1)
            Button1.Text = langL(702, 1)
            Button2.Text = langL(652, 1)
            Button3.Text = langL(1201, 1)
        End If

        Me.Label1.Text = langL(400, 1) & FO(nx).program & Chr(13) & Chr(10) & langL(401, 1)

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error Resume Next
        Dim n As Integer
        Dim j As Integer
        Dim k As Integer

        If Val(TextBox1.Text) <= 0 OrElse Val(TextBox2.Text) <= 0 Then GoTo skip
        ' A board number is valid only if, after removing the sTable offset, it does not exceed
        ' asp(nx) \ 2, the number of match slots that Activated lists.
        If Val(TextBox1.Text) < 1 OrElse Val(TextBox1.Text) - sTable(nx, FO(nx).program) > asp(nx) \ 2 Then GoTo skip
        If Val(TextBox2.Text) < 1 OrElse Val(TextBox2.Text) - sTable(nx, FO(nx).program) > asp(nx) \ 2 Then GoTo skip
        'now swap matches
        Cursor = Cursors.WaitCursor

        ' With sTable = 10, board 13 gives j = 2, the list row that holds match slot 3, because
        ' Activated adds exactly one row per slot in order.
        j = CInt(Val(TextBox1.Text) - 1 - sTable(nx, FO(nx).program)) 'put index into range 0 to n/2 - 1
        k = CInt(Val(TextBox2.Text) - 1 - sTable(nx, FO(nx).program)) 'put index into same range
        ' Rows for empty or one-sided slots carry item data 0, so they can never take part in a
        ' swap.
        If GetItemData(ListBox1, j) = 0 OrElse GetItemData(ListBox1, k) = 0 Then GoTo skip

        Dim t1 As String = ListBox1.GetItemText(ListBox1.Items.Item(j)) 'match info
        Dim t2 As String = ListBox1.GetItemText(ListBox1.Items.Item(k))
        ' The match slot is recovered from the four-character board prefix of the row text. For
        ' example, "  13" with sTable = 10 gives p1 = 3.
        Dim p1 As Integer = CInt(Val(Mid(t1, 1, 4)) - sTable(nx, FO(nx).program))
        ' All five fields of slot p1 are held first, because the lines below overwrite them with
        ' slot p2's values. The match field is not exchanged and stays with its slot.
        Dim v1 = Matches(nx, p1, FO(nx).program).a, v2 = Matches(nx, p1, FO(nx).program).b, v3 = Matches(nx, p1, FO(nx).program).da
        Dim v4 = Matches(nx, p1, FO(nx).program).db, v5 = Matches(nx, p1, FO(nx).program).dd
        Dim p2 As Integer = CInt(Val(Mid(t2, 1, 4)) - sTable(nx, FO(nx).program))
        Matches(nx, p1, FO(nx).program).a = Matches(nx, p2, FO(nx).program).a
        Matches(nx, p1, FO(nx).program).b = Matches(nx, p2, FO(nx).program).b
        Matches(nx, p1, FO(nx).program).da = Matches(nx, p2, FO(nx).program).da
        Matches(nx, p1, FO(nx).program).db = Matches(nx, p2, FO(nx).program).db
        Matches(nx, p1, FO(nx).program).dd = Matches(nx, p2, FO(nx).program).dd

        Matches(nx, p2, FO(nx).program).a = v1
        Matches(nx, p2, FO(nx).program).b = v2
        Matches(nx, p2, FO(nx).program).da = v3
        Matches(nx, p2, FO(nx).program).db = v4
        Matches(nx, p2, FO(nx).program).dd = v5

        ' Each row's text moves with its players to the other position, but it takes the board
        ' number of its new position. Board numbers therefore keep their order down the list.
        t1 = String.Format("{0,4}", (p2 + sTable(nx, FO(nx).program)).ToString) & Mid(t1, 5)
        t2 = String.Format("{0,4}", (p1 + sTable(nx, FO(nx).program)).ToString) & Mid(t2, 5)

        ListBox1.Items.Item(k) = t1
        ListBox1.Items.Item(j) = t2
        ' Row index plus one equals the match slot, so this restores the same item data that
        ' Activated would assign.
        SetItemData(ListBox1, j, j + 1) : SetItemData(ListBox1, k, k + 1)

        ' Changes are saved and logged only after both the array and the list agree.
        SaveMatches()
        n = FreeFile()
        FileOpen(n, filelog(nx), OpenMode.Append)
        WriteLine(n, ModFunctions.TimeStamp, "Ordered table assignment round " & FO(nx).program)
        FileClose(n)

        TextBox1.Text = ""
        TextBox2.Text = ""
        Cursor = Cursors.Default
        If Not M1 Is Nothing Then M1.Close()
        If Not M2 Is Nothing Then M2.Close()
        MsgBox(langL(403, 1), MsgBoxStyle.Information)
        Exit Sub
skip:
        Cursor = Cursors.Default
        System.Media.SystemSounds.Beep.Play()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        'clear pairing
        On Error Resume Next
        TextBox1.Text = ""
        TextBox2.Text = ""
        ListBox1.SelectedIndex = -1
    End Sub

    Private Sub frmOrderedTable_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Activated runs each time the form regains focus, so the list always reflects the current
        ' Matches contents. This rebuild is skipped once Goodbye is set.
        If Goodbye Then Exit Sub
        On Error Resume Next
        Dim i As Integer
        'fill the listbox
        ListBox1.Items.Clear()
        ' Sorting stays off so that row n keeps matching slot n + 1, which Button1 and the
        ' double-click handler rely on.
        ListBox1.Sorted = False
        ListBox1.BeginUpdate()
        Dim n As Integer = 0
        Dim t As String
        For i = 1 To asp(nx) \ 2
            If Matches(nx, i, FO(nx).program).match > 0 Then
                If Matches(nx, i, FO(nx).program).a > 0 AndAlso Matches(nx, i, FO(nx).program).b > 0 Then
                    t = String.Format("{0,4}", (i + sTable(nx, FO(nx).program)).ToString) & " " _
                    & String.Format("{0,-28}", Players(Matches(nx, i, FO(nx).program).a).FullName) & " - " _
                    & Players(Matches(nx, i, FO(nx).program).b).FullName
                    ListBox1.Items.Add(t)
                    SetItemData(ListBox1, n, i)
                    n += 1
                Else
                    ListBox1.Items.Add(String.Format("{0,4}", (i + sTable(nx, FO(nx).program)).ToString))
                    SetItemData(ListBox1, n, 0)
                    n += 1
                End If
            Else
                ListBox1.Items.Add(String.Format("{0,4}", (i + sTable(nx, FO(nx).program)).ToString))
                SetItemData(ListBox1, n, 0)
                n += 1
            End If
        Next i
        ListBox1.EndUpdate()
    End Sub

    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        On Error Resume Next
        With ListBox1
            ' Rows with item data 0 cannot be picked and only beep.
            If GetItemData(ListBox1, ListBox1.SelectedIndex) = 0 Then
                System.Media.SystemSounds.Beep.Play()
                Exit Sub
            End If
            ' When both boxes already hold numbers, a new pick replaces the first one. When only
            ' the first is filled, the pick goes into the second, and when neither is filled it
            ' goes into the first.
            If IsNumeric(TextBox1.Text) Then
                If IsNumeric(TextBox1.Text) AndAlso IsNumeric(TextBox2.Text) Then
                    TextBox1.Text = (.SelectedIndex + 1 + sTable(nx, FO(nx).program)).ToString
                Else
                    TextBox2.Text = (.SelectedIndex + 1 + sTable(nx, FO(nx).program)).ToString
                End If
            Else
                TextBox1.Text = (.SelectedIndex + 1 + sTable(nx, FO(nx).program)).ToString
            End If
        End With
        ' Picking the same board twice leaves only one selection, because a board cannot be
        ' swapped with itself.
        If TextBox1.Text = TextBox2.Text Then TextBox2.Text = ""
    End Sub

    Private Sub frmOrderedTable_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        Me.Focus()
    End Sub

    Private Sub frmOrderedTable_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape closes the form like Button2, and FormClosed then clears fOrdTable.
        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            Me.Close()
        End If
    End Sub

End Class
