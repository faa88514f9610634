' Lists the players who placed in each tournament (winner, runner-up, final draw, third and
' fourth) in a checkable list that the user can tick off. FyldList builds the list from SEturn and
' SEtdata. It orders tournaments by start time and restores each entry's tick from column 7 of
' that player's row, and ItemCheck writes every later tick back to that column. Each list entry
' carries its tournament index as item data, and the hidden ListBox lbox serves as the sort buffer
' for both the start-time order and the name order. SortOrder and Out record the current order and
' whether ticked entries are hidden, so the reload buttons can reapply both after FyldList resets
' the list.
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.Compatibility.VB6

Public Class frmSidePrizes

    ''' <summary>
    ''' 1 after FyldList (start-time order), 2 after Button4 has re-sorted by name; reload handlers
    ''' save it before FyldList and compare afterwards to decide whether to sort by name again.
    ''' </summary>
    Private SortOrder As Integer
    ''' <summary>
    ''' Used in this form only as a sorting buffer: items go in unsorted, Sorted is switched on, and
    ''' the new order is read back.
    ''' </summary>
    Private lbox As New ListBox
    ''' <summary>
    ''' True only from Load until the first FyldList finishes; while it is set, ItemCheck ignores
    ''' the check events raised by the fill itself, so the initial load writes nothing back into
    ''' SEtdata.
    ''' </summary>
    Private PrizeLoad As Boolean
    ''' <summary>
    ''' Set by Button2 once ticked entries have been hidden and cleared by Button6; after a reload,
    ''' Button4's toggle and Button5 hide the ticked entries again when it is True.
    ''' </summary>
    Private Out As Boolean
    ''' <summary>
    ''' Rebuilds CheckedListBox1 from scratch. Each entry is the player's name cut or padded to 23
    ''' characters, a 12-character placing label, the tournament index right-aligned in three
    ''' places, and up to 40 characters of type plus format name. For example, "Ann Lee" in
    ''' tournament 7 gets 16 spaces, then " (Winner)     ", then " (  7) ". Ends with SortOrder
    ''' reset to 1 and PrizeLoad cleared.
    ''' </summary>
    Private Sub FyldList()
        ' The wait cursor plus DoEvents lets the cursor change show before the fill runs.
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()
        Dim i, j, zz As Integer
        Dim ln As String

        With lbox
            .Items.Clear()
            ' Sorted stays off while adding, so each index j is the position the item was just
            ' appended at when SetItemData attaches the tournament number.
            .Sorted = False
            .BeginUpdate()
        End With

        j = 0
        For i = 1 To ast
            lbox.Items.Add(SEturn(i).StartingTime.ToString)
            SetItemData(lbox, j, i)
            j += 1
        Next i
        ' Turning Sorted on reorders the start-time texts as strings; the loop below finds each
        ' tournament again through its attached number, not through its position.
        lbox.Sorted = True
        lbox.EndUpdate()

        With CheckedListBox1
            .Items.Clear()
            .BeginUpdate()
            j = 0
            ' The loop walks the sorted list from the last entry to the first, so tournaments
            ' whose start-time text sorts highest are listed first.
            For i = lbox.Items.Count - 1 To 0 Step -1
                zz = GetItemData(lbox, i)
                ' Status 2 tournaments yield winner, runner-up, draw and third/fourth entries;
                ' status 1 tournaments (branch below) yield only third/fourth, and only when
                ' prize34 is on.
                If SEturn(zz).status = 2 Then
                    ' Rows 13 and 14 hold the two finalists: column 5 carries the mark tested
                    ' here, columns 2 and 3 form the displayed name, and column 7 holds the "1"
                    ' tick flag.
                    If SEtdata(13, 5, zz) = "X" OrElse SEtdata(13, 5, zz) = "B" Then
                        ln = Mid$(SEtdata(13, 2, zz) + " " + SEtdata(13, 3, zz), 1, 23)
                        ' A name shorter than 23 characters is padded out to 23; a name already
                        ' cut to 23 gets a single space, so the label always starts in the same
                        ' column.
                        If Len(ln) < 23 Then
                            ln &= SpaceSet(23, ln)
                        Else
                            ln &= " "
                        End If
                        ' Every placing label is 12 characters wide, which keeps the
                        ' tournament-index column aligned across entries.
                        ln &= " (" + "Winner)     "
                        ln &= " (" & String.Format("{0,3}", zz.ToString) & ") " & Mid$(SEturn(zz).type + " " + SEturn(zz).FormatName, 1, 40).Trim
                        .Items.Add(ln)
                        ' The item data of each entry is the tournament number zz; ItemCheck uses
                        ' it to find the SEtdata rows to update.
                        SetItemData(CheckedListBox1, j, zz)
                        j += 1
                        ' The stored tick is restored onto the entry just added, at index j - 1.
                        If Val(SEtdata(13, 7, zz)) = 1 Then .SetItemChecked(j - 1, True)
                        ' With prize2 on and a "B" mark, the other finalist is listed as runner-up
                        ' right here; an "X" mark gets its runner-up from the block after this
                        ' chain.
                        If FOL.prize2 AndAlso SEtdata(13, 5, zz) = "B" Then
                            ln = Mid$(SEtdata(14, 2, zz) + " " + SEtdata(14, 3, zz), 1, 23)
                            If ln.Length < 23 Then
                                ln &= Space(23 - ln.Length)
                            Else
                                ln &= " "
                            End If
                            ln &= " (" + "Runner-up)  "
                            ln &= " (" & String.Format("{0,3}", zz.ToString) & ") " & Mid$(SEturn(zz).type + " " + SEturn(zz).FormatName, 1, 40).Trim
                            .Items.Add(ln)
                            SetItemData(CheckedListBox1, j, zz)
                            j += 1
                            If Val(SEtdata(14, 7, zz)) = 1 Then .SetItemChecked(j - 1, True)
                        End If
                    ElseIf SEtdata(14, 5, zz) = "X" OrElse SEtdata(14, 5, zz) = "B" Then
                        ln = Mid$(SEtdata(14, 2, zz) + " " + SEtdata(14, 3, zz), 1, 23)
                        If ln.Length < 23 Then
                            ln &= Space(23 - ln.Length)
                        Else
                            ln &= " "
                        End If
                        ln &= " (" + "Winner)     "
                        ln &= " (" & String.Format("{0,3}", zz.ToString) & ") " & Mid$(SEturn(zz).type + " " + SEturn(zz).FormatName, 1, 40).Trim
                        .Items.Add(ln)
                        SetItemData(CheckedListBox1, j, zz)
                        j += 1
                        If Val(SEtdata(14, 7, zz)) = 1 Then .SetItemChecked(j - 1, True)
                        If FOL.prize2 AndAlso SEtdata(14, 5, zz) = "B" Then
                            ln = Mid$(SEtdata(13, 2, zz) + " " + SEtdata(13, 3, zz), 1, 23)
                            If ln.Length < 23 Then
                                ln &= Space(23 - ln.Length)
                            Else
                                ln &= " "
                            End If
                            ln &= " (" + "Runner-up)  "
                            ln &= " (" & String.Format("{0,3}", zz.ToString) & ") " & Mid$(SEturn(zz).type + " " + SEturn(zz).FormatName, 1, 40).Trim
                            .Items.Add(ln)
                            SetItemData(CheckedListBox1, j, zz)
                            j += 1
                            If Val(SEtdata(13, 7, zz)) = 1 Then .SetItemChecked(j - 1, True)
                        End If
                    ElseIf SEtdata(13, 5, zz) = "D" Then
                        ln = Mid$(SEtdata(13, 2, zz) + " " + SEtdata(13, 3, zz), 1, 23)
                        If ln.Length < 23 Then
                            ln &= Space(23 - ln.Length)
                        Else
                            ln &= " "
                        End If
                        ln &= " (" + "Draw, final)"
                        ln &= " (" & String.Format("{0,3}", zz.ToString) & ") " & Mid$(SEturn(zz).type + " " + SEturn(zz).FormatName, 1, 40).Trim
                        .Items.Add(ln)
                        SetItemData(CheckedListBox1, j, zz)
                        j += 1
                        If Val(SEtdata(13, 7, zz)) = 1 Then .SetItemChecked(j - 1, True)
                        ln = Mid$(SEtdata(14, 2, zz) + " " + SEtdata(14, 3, zz), 1, 23)
                        If ln.Length < 23 Then
                            ln &= Space(23 - ln.Length)
                        Else
                            ln &= " "
                        End If
                        ln &= " (" + "Draw, final)"
                        ln &= " (" & String.Format("{0,3}", zz.ToString) & ") " & Mid$(SEturn(zz).type + " " + SEturn(zz).FormatName, 1, 40).Trim
                        .Items.Add(ln)
                        SetItemData(CheckedListBox1, j, zz)
                        j += 1
                        If Val(SEtdata(14, 7, zz)) = 1 Then .SetItemChecked(j - 1, True)
                    ElseIf SEtdata(13, 5, zz) = "NC" AndAlso FOL.prize2 Then
                        ln = Mid$(SEtdata(13, 2, zz) + " " + SEtdata(13, 3, zz), 1, 23)
                        If ln.Length < 23 Then
                            ln &= Space(23 - ln.Length)
                        Else
                            ln &= " "
                        End If
                        ln &= " (" + "Runner-up)  "
                        ln &= " (" & String.Format("{0,3}", zz.ToString) & ") " & Mid$(SEturn(zz).type + " " + SEturn(zz).FormatName, 1, 40).Trim
                        .Items.Add(ln)
                        SetItemData(CheckedListBox1, j, zz)
                        j += 1
                        If Val(SEtdata(13, 7, zz)) = 1 Then .SetItemChecked(j - 1, True)
                        ln = Mid$(SEtdata(14, 2, zz) + " " + SEtdata(14, 3, zz), 1, 23)
                        If ln.Length < 23 Then
                            ln &= Space(23 - ln.Length)
                        Else
                            ln &= " "
                        End If
                        ln &= " (" + "Runner-up)  "
                        ln &= " (" & String.Format("{0,3}", zz.ToString) & ") " & Mid$(SEturn(zz).type + " " + SEturn(zz).FormatName, 1, 40).Trim
                        .Items.Add(ln)
                        SetItemData(CheckedListBox1, j, zz)
                        j += 1
                        If Val(SEtdata(14, 7, zz)) = 1 Then .SetItemChecked(j - 1, True)
                    End If
                    ' Example: row 13 marked "X" with prize2 on. The first branch above adds row
                    ' 13 as winner, and this block adds row 14 as runner-up.
                    If FOL.prize2 AndAlso SEtdata(13, 5, zz) = "X" Then
                        ln = Mid$(SEtdata(14, 2, zz) + " " + SEtdata(14, 3, zz), 1, 23)
                        If ln.Length < 23 Then
                            ln &= Space(23 - ln.Length)
                        Else
                            ln &= " "
                        End If
                        ln &= " (" + "Runner-up)  "
                        ln &= " (" & String.Format("{0,3}", zz.ToString) & ") " & Mid$(SEturn(zz).type + " " + SEturn(zz).FormatName, 1, 40).Trim
                        .Items.Add(ln)
                        SetItemData(CheckedListBox1, j, zz)
                        j += 1
                        If Val(SEtdata(14, 7, zz)) = 1 Then
                            .SetItemChecked(j - 1, True)
                        End If
                    ElseIf FOL.prize2 AndAlso SEtdata(14, 5, zz) = "X" Then
                        ln = Mid$(SEtdata(13, 2, zz) + " " + SEtdata(13, 3, zz), 1, 23)
                        If ln.Length < 23 Then
                            ln &= Space(23 - ln.Length)
                        Else
                            ln &= " "
                        End If
                        ln &= " (" + "Runner-up)  "
                        ln &= " (" & String.Format("{0,3}", zz.ToString) & ") " & Mid$(SEturn(zz).type + " " + SEturn(zz).FormatName, 1, 40).Trim
                        .Items.Add(ln)
                        SetItemData(CheckedListBox1, j, zz)
                        j += 1
                        If Val(SEtdata(13, 7, zz)) = 1 Then
                            .SetItemChecked(j - 1, True)
                        End If
                    End If
                    ' a becomes the row paired with whichever of rows 9 and 10 is marked X or B,
                    ' and b does the same for rows 11 and 12. For example, row 11 marked "X" gives
                    ' b = 12, so row 12's player is listed as 4th. A value of 0 means neither row
                    ' is marked, and no entry is added.
                    If FOL.prize34 Then
                        Dim a, b As Integer
                        a = 0 : b = 0
                        If SEtdata(9, 5, zz) = "X" OrElse SEtdata(9, 5, zz) = "B" Then
                            a = 10
                        ElseIf SEtdata(10, 5, zz) = "X" OrElse SEtdata(10, 5, zz) = "B" Then
                            a = 9
                        End If
                        If SEtdata(11, 5, zz) = "X" OrElse SEtdata(11, 5, zz) = "B" Then
                            b = 12
                        ElseIf SEtdata(12, 5, zz) = "X" OrElse SEtdata(12, 5, zz) = "B" Then
                            b = 11
                        End If
                        If a > 0 Then
                            ln = Mid$(SEtdata(a, 2, zz) + " " + SEtdata(a, 3, zz), 1, 23)
                            ln &= SpaceSet(23, ln) + " (3rd   )     "
                            ln &= " (" & String.Format("{0,3}", zz.ToString) & ") " & Mid$(SEturn(zz).type + " " + SEturn(zz).FormatName, 1, 40).Trim
                            .Items.Add(ln)
                            SetItemData(CheckedListBox1, j, zz)
                            j += 1
                            If Val(SEtdata(a, 7, zz)) = 1 Then .SetItemChecked(j - 1, True)
                        End If
                        If b > 0 Then
                            ln = Mid$(SEtdata(b, 2, zz) + " " + SEtdata(b, 3, zz), 1, 23)
                            ln &= SpaceSet(23, ln) + " (4th   )     "
                            ln &= " (" & String.Format("{0,3}", zz.ToString) & ") " & Mid$(SEturn(zz).type + " " + SEturn(zz).FormatName, 1, 40).Trim
                            .Items.Add(ln)
                            SetItemData(CheckedListBox1, j, zz)
                            j += 1
                            If Val(SEtdata(b, 7, zz)) = 1 Then .SetItemChecked(j - 1, True)
                        End If
                    End If
                ElseIf SEturn(zz).status = 1 AndAlso FOL.prize34 Then
                    Dim a, b As Integer
                    a = 0 : b = 0
                    If SEtdata(9, 5, zz) = "X" OrElse SEtdata(9, 5, zz) = "B" Then
                        a = 10
                    ElseIf SEtdata(10, 5, zz) = "X" OrElse SEtdata(10, 5, zz) = "B" Then
                        a = 9
                    End If
                    If SEtdata(11, 5, zz) = "X" OrElse SEtdata(11, 5, zz) = "B" Then
                        b = 12
                    ElseIf SEtdata(12, 5, zz) = "X" OrElse SEtdata(12, 5, zz) = "B" Then
                        b = 11
                    End If
                    If a > 0 Then
                        ln = Mid$(SEtdata(a, 2, zz) + " " + SEtdata(a, 3, zz), 1, 23)
                        ln &= SpaceSet(23, ln) + " (3rd   )     "
                        ln &= " (" & String.Format("{0,3}", zz.ToString) & ") " & Mid$(SEturn(zz).type + " " + SEturn(zz).FormatName, 1, 40).Trim
                        .Items.Add(ln)
                        SetItemData(CheckedListBox1, j, zz)
                        j += 1
                        If Val(SEtdata(a, 7, zz)) = 1 Then .SetItemChecked(j - 1, True)
                    End If
                    If b > 0 Then
                        ln = Mid$(SEtdata(b, 2, zz) + " " + SEtdata(b, 3, zz), 1, 23)
                        ln &= SpaceSet(23, ln) + " (4th   )     "
                        ln &= " (" & String.Format("{0,3}", zz.ToString) & ") " & Mid$(SEturn(zz).type + " " + SEturn(zz).FormatName, 1, 40).Trim
                        .Items.Add(ln)
                        SetItemData(CheckedListBox1, j, zz)
                        j += 1
                        If Val(SEtdata(b, 7, zz)) = 1 Then .SetItemChecked(j - 1, True)
                    End If
                End If
            Next i
            .EndUpdate()

            ' Resetting to 1 tells callers that had name order to run Button4 again.
            SortOrder = 1
            .TopIndex = 0
        End With
        Me.Cursor = Cursors.Default
        Application.DoEvents()
        ' This is the only place PrizeLoad is cleared, so later refills do fire ItemCheck for
        ' their restored ticks.
        PrizeLoad = False
        ' An empty result only shows the message here; Load then closes the form.
        If CheckedListBox1.Items.Count = 0 Then
            MsgBox(langL(1514, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Clears the shared fsidePrizes reference once this form is gone.
    ''' </summary>
    Private Sub frmSidePrizes_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        fsidePrizes = Nothing
    End Sub

    ''' <summary>
    ''' When Goodbye is set, closing skips gem_Ldelt; otherwise it makes the same gem_Ldelt call as
    ''' Button3.
    ''' </summary>
    Private Sub frmSidePrizes_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Goodbye Then Exit Sub
        gem_Ldelt()
    End Sub

    ''' <summary>
    ''' Captions come from langL and menusL; when LV is above 1, each button caption is replaced by
    ''' the langL entry for LV.
    ''' </summary>
    Private Sub frmSidePrizes_Load(sender As Object, e As EventArgs) Handles Me.Load
        On Error Resume Next
        Me.Show()
        Label1.Text = langL(1447, 1)
        Button4.Text = "by &Name"
        Me.Text = menusL(115)
        If LV > 1 Then
            Button1.Text = langL(652, LV)
            Button2.Text = langL(1450, LV)
            Button3.Text = langL(651, LV)
            Button4.Text = menusL(95)
            Button5.Text = langL(1631, LV)
            Button6.Text = langL(1448, LV)
        End If

        Application.DoEvents()
        ' Set just before the first fill, so the SetItemChecked calls in FyldList are not written
        ' back by ItemCheck.
        PrizeLoad = True
        FyldList()
        ' FyldList has already shown its message for an empty list, so the form closes rather than
        ' stay open empty: after Show, which fails on a form closed inside its Load.
        If CheckedListBox1.Items.Count = 0 Then
            BeginInvoke(New MethodInvoker(AddressOf Close))
            Exit Sub
        End If
        Me.Focus()
    End Sub


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Removes every ticked entry. Each scan removes the first checked item it finds and then
    ''' restarts, because RemoveAt shifts the later indices; scanning stops when a pass finds
    ''' nothing checked or the list is empty. s keeps the sort order, because FyldList resets it.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        On Error Resume Next
        Dim s, smallest, ex As Integer
        With CheckedListBox1
            s = SortOrder
            If .Items.Count = 0 Then Exit Sub
            Do
                ex = 0
                For smallest = 0 To .Items.Count - 1
                    If .GetItemCheckState(smallest) = CheckState.Checked Then
                        ex = 1 'One or more candidates are checked
                        .Items.RemoveAt(smallest)
                        If .Items.Count = 0 Then Exit Do
                        Exit For
                    End If
                Next smallest
                If ex = 0 Then Exit Do
            Loop

            ' Out is set even when nothing was removed, so later reloads hide ticked entries
            ' again.
            Out = True
            ' If every entry was removed, the list is rebuilt in full, name order is restored if
            ' it was active, and the user is told.
            If CheckedListBox1.Items.Count = 0 Then
                MsgBox(langL(1464, 1), MsgBoxStyle.Information)
                FyldList()
                If Not SortOrder = s Then Button4.PerformClick()
                CheckedListBox1.TopIndex = 1
            End If


        End With
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        gem_Ldelt()
    End Sub
    ''' <summary>
    ''' Toggles the order. In name order, a click reloads in start-time order and hides ticked
    ''' entries again if Out is set; otherwise the current entries are re-sorted by their text.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        On Error Resume Next
        Dim a, j As Integer
        If SortOrder = 2 Then
            Button4.Text = menusL(95)
            FyldList()
            If Out Then Button2.PerformClick()
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()
        With CheckedListBox1
            If .Items.Count = 0 Then Exit Sub
            lbox.Items.Clear()
            lbox.Sorted = False
            lbox.BeginUpdate()
            j = 0
            ' A checked entry is copied with " *" appended, so its checked state survives the sort
            ' as part of the text.
            For a = 0 To .Items.Count - 1
                If .GetItemChecked(a) = False Then
                    lbox.Items.Add(.GetItemText(.Items(a)))
                Else
                    lbox.Items.Add(.GetItemText(.Items(a)) & " *")
                End If
                SetItemData(lbox, j, GetItemData(CheckedListBox1, a))
                j += 1
            Next a
            ' Sorting is on the full entry text; since every entry starts with the padded name,
            ' this gives name order, then label order.
            lbox.Sorted = True
            lbox.EndUpdate()

            .Items.Clear()
            j = 0
            For a = 0 To lbox.Items.Count - 1
                ' A trailing "*" marks a formerly checked entry: the text is put back without its
                ' last character, and the entry is ticked again.
                If String.Compare(Microsoft.VisualBasic.Right(lbox.GetItemText(lbox.Items(a)), 1), "*", True) <> 0 Then
                    .Items.Add(lbox.GetItemText(lbox.Items(a)))
                Else
                    .Items.Add(Mid$(lbox.GetItemText(lbox.Items(a)), 1, Len(lbox.GetItemText(lbox.Items(a))) - 1))
                    SetItemData(CheckedListBox1, j, GetItemData(lbox, a))
                    .SetItemChecked(j, True)
                End If
                SetItemData(CheckedListBox1, j, GetItemData(lbox, a))
                j += 1
            Next a
            .EndUpdate()

            ' Records name order and switches the caption, so the next click takes the start-time
            ' branch above.
            SortOrder = 2
            Button4.Text = langL(1465, 1)
        End With
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Reloads from the data while keeping the current order and hide mode.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim SortBefore As Integer = SortOrder
        FyldList()
        If SortBefore <> SortOrder Then
            Button4.PerformClick()
        End If
        If Out Then Button2.PerformClick()
    End Sub

    ''' <summary>
    ''' Reloads with all entries shown again, keeping the current order.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Dim sb As Integer = SortOrder
        Out = False
        FyldList()
        If SortOrder <> sb Then Button4.PerformClick()

    End Sub


    ''' <summary>
    ''' e.NewValue is the state about to be applied. The row to update is chosen from the entry's
    ''' label text: for Winner, whichever of rows 13 and 14 is marked X or B; for Runner-up and
    ''' Draw, the row whose 23-character name appears in the text; for 3rd and 4th, the paired row,
    ''' chosen as in FyldList. It writes "1" or "0" into column 7, which FyldList reads back.
    ''' </summary>
    Private Sub CheckedListBox1_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles CheckedListBox1.ItemCheck
        On Error Resume Next
        If PrizeLoad Then Exit Sub
        Dim ind, s As Integer
        Dim cnam As String
        ind = e.Index
        s = GetItemData(CheckedListBox1, ind)

        With CheckedListBox1
            cnam = .GetItemText(.Items(ind))

            If e.NewValue = CheckState.Checked Then
                If InStr(1, cnam, "Winner", CompareMethod.Text) > 0 Then
                    If SEtdata(13, 5, s) = "X" OrElse SEtdata(13, 5, s) = "B" Then
                        SEtdata(13, 7, s) = "1"
                    ElseIf SEtdata(14, 5, s) = "X" OrElse SEtdata(14, 5, s) = "B" Then
                        SEtdata(14, 7, s) = "1"
                    End If
                ElseIf InStr(1, cnam, "Runner-up", CompareMethod.Text) > 0 Then
                    ' A runner-up can come from either finalist row, so the row is found by
                    ' locating its truncated name inside the entry text.
                    If InStr(1, cnam, Mid$(SEtdata(13, 2, s) + " " + SEtdata(13, 3, s), 1, 23), CompareMethod.Text) > 0 Then
                        SEtdata(13, 7, s) = "1"
                    ElseIf InStr(1, cnam, Mid$(SEtdata(14, 2, s) + " " + SEtdata(14, 3, s), 1, 23), CompareMethod.Text) > 0 Then
                        SEtdata(14, 7, s) = "1"
                    End If
                ElseIf InStr(1, cnam, "Draw,", CompareMethod.Text) > 0 Then
                    If InStr(1, cnam, Mid$(SEtdata(13, 2, s) + " " + SEtdata(13, 3, s), 1, 23), CompareMethod.Text) > 0 Then
                        SEtdata(13, 7, s) = "1"
                    Else
                        SEtdata(14, 7, s) = "1"
                    End If
                ElseIf InStr(1, cnam, "3rd", CompareMethod.Text) > 0 Then
                    ' The marked row's partner is the listed third, which mirrors how FyldList
                    ' picks a.
                    If SEtdata(9, 5, s) = "X" OrElse SEtdata(9, 5, s) = "B" Then
                        SEtdata(10, 7, s) = "1"
                    ElseIf SEtdata(10, 5, s) = "X" OrElse SEtdata(10, 5, s) = "B" Then
                        SEtdata(9, 7, s) = "1"
                    End If
                ElseIf InStr(1, cnam, "4th", CompareMethod.Text) > 0 Then
                    If SEtdata(11, 5, s) = "X" OrElse SEtdata(11, 5, s) = "B" Then
                        SEtdata(12, 7, s) = "1"
                    ElseIf SEtdata(12, 5, s) = "X" OrElse SEtdata(12, 5, s) = "B" Then
                        SEtdata(11, 7, s) = "1"
                    End If
                End If
            Else
                ' Unticking uses the same row mapping to store "0".
                If InStr(1, cnam, "Winner", CompareMethod.Text) > 0 Then
                    If SEtdata(13, 5, s) = "X" OrElse SEtdata(13, 5, s) = "B" Then
                        SEtdata(13, 7, s) = "0"
                    ElseIf SEtdata(14, 5, s) = "X" OrElse SEtdata(14, 5, s) = "B" Then
                        SEtdata(14, 7, s) = "0"
                    End If
                ElseIf InStr(1, cnam, "Runner-up", CompareMethod.Text) > 0 Then
                    If InStr(1, cnam, Mid$(SEtdata(13, 2, s) + " " + SEtdata(13, 3, s), 1, 23), CompareMethod.Text) > 0 Then
                        SEtdata(13, 7, s) = "0"
                    ElseIf InStr(1, cnam, Mid$(SEtdata(14, 2, s) + " " + SEtdata(14, 3, s), 1, 23), CompareMethod.Text) > 0 Then
                        SEtdata(14, 7, s) = "0"
                    End If
                ElseIf InStr(1, cnam, "Draw", CompareMethod.Text) > 0 Then
                    If InStr(1, cnam, Mid$(SEtdata(13, 2, s) + " " + SEtdata(13, 3, s), 1, 23), CompareMethod.Text) > 0 Then
                        SEtdata(13, 7, s) = "0"
                    Else
                        SEtdata(14, 7, s) = "0"
                    End If
                ElseIf InStr(1, cnam, "3rd", CompareMethod.Text) > 0 Then
                    If SEtdata(9, 5, s) = "X" OrElse SEtdata(9, 5, s) = "B" Then
                        SEtdata(10, 7, s) = "0"
                    ElseIf SEtdata(10, 5, s) = "X" OrElse SEtdata(10, 5, s) = "B" Then
                        SEtdata(9, 7, s) = "0"
                    End If
                ElseIf InStr(1, cnam, "4th", CompareMethod.Text) > 0 Then
                    If SEtdata(11, 5, s) = "X" OrElse SEtdata(11, 5, s) = "B" Then
                        SEtdata(12, 7, s) = "0"
                    ElseIf SEtdata(12, 5, s) = "X" OrElse SEtdata(12, 5, s) = "B" Then
                        SEtdata(11, 7, s) = "0"
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Runs only in the normal window state. Example: at height 500, the list gets height 368 and
    ''' the buttons move to top 436; the form is held to at least 50 by 150.
    ''' </summary>
    Private Sub frmSidePrizes_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If Me.WindowState <> FormWindowState.Normal Then Exit Sub
        On Error Resume Next
        With CheckedListBox1
            .Height = Me.Height - 132
            If Me.Height < 50 Then Me.Height = 50
            If Me.Width < 150 Then Me.Width = 150
            .Width = Me.Width - 24

            Button1.Top = Me.Height - 64
            Button2.Top = Button1.Top
            Button3.Top = Button1.Top
            Button4.Top = Button1.Top
            Button5.Top = Button1.Top
            Button6.Top = Button1.Top
        End With
    End Sub

    ''' <summary>
    ''' After a click, the currently selected entry is set as selected again.
    ''' </summary>
    Private Sub CheckedListBox1_MouseClick(sender As Object, e As MouseEventArgs) Handles CheckedListBox1.MouseClick
        With CheckedListBox1
            If .SelectedIndex >= 0 Then .SetSelected(.SelectedIndex, True)
        End With
    End Sub
End Class
