' Builds a printable seating list in rbox from the seating grid AxMSFlexGrid1, using one of five
' layouts chosen by the PBTable, pbpin, FO(nx).Team and CheckBox5 states. Outside table order,
' grid rows are first turned into display strings in lbox. Each item's data carries the table
' number, or the player index in PIN order. The sorted list is then laid out in pages of lpp lines
' framed by SeatAllHeader and StandardFooter. With FixNameRange on, the whole build repeats once
' per configured letter range, and the PBName, PBTable and pbpin flags are cleared at the end, so
' callers set them before each call.
#Region "Imports"
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.Compatibility.VB6
#End Region
Partial Public Class frmSeatAll
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Grid columns are read by position: col 0 is the table number, cols 1–3 hold the first seat
    ''' (player or team number, a three-character value, name) and cols 4–6 the second seat, while
    ''' team layouts keep names in cols 3 and 7. Text is appended to rbox, with the page number in k
    ''' and the lines on the current page in j.
    ''' </summary>
    Private Sub SeatAllList()
        Dim DisplayLine As String
        Dim Tline As Integer
        Dim temp As String
        Dim jx, j, k, nl, i As Integer
        Dim td As String
        Dim name() As String
        Dim m As Integer
        Dim select_list As Integer
        ' Here select_list only decides whether an empty range list (nRanges = 0) switches the
        ' name-range filter off; it is reset before each row is tested below.
        If FixNameRange And Me.CheckBox5.CheckState = 0 Then select_list = 1 Else select_list = 0
        If select_list Then
            If nRanges = 0 Then FixNameRange = False
        End If
        ' Prunder counts passes through again, and pass n copies nrange n, so six ranges are the
        ' most that are handled.
        Prunder = 0
' Later passes re-enter here from the end of the method to list the next name range.
again:
        If Not PBTable And pbpin = False And Me.CheckBox5.CheckState = 0 Then
            If FixNameRange Then
                Prunder = Prunder + 1
                If Prunder = 1 Then
                    ' Indexes 1 to UBound-1 of the range are copied into name, so index 0 and the
                    ' last slot are never used; the match loops below use the same bounds.
                    ReDim name(UBound(nrange1))
                    For m = 1 To UBound(name) - 1
                        name(m) = nrange1(m)
                    Next
                ElseIf Prunder = 2 Then
                    ReDim name(UBound(nrange2))
                    For m = 1 To UBound(name) - 1
                        name(m) = nrange2(m)
                    Next
                ElseIf Prunder = 3 Then
                    ReDim name(UBound(nrange3))
                    For m = 1 To UBound(name) - 1
                        name(m) = nrange3(m)
                    Next
                ElseIf Prunder = 4 Then
                    ReDim name(UBound(nrange4))
                    For m = 1 To UBound(name) - 1
                        name(m) = nrange4(m)
                    Next
                ElseIf Prunder = 5 Then
                    ReDim name(UBound(nrange5))
                    For m = 1 To UBound(name) - 1
                        name(m) = nrange5(m)
                    Next
                ElseIf Prunder = 6 Then
                    ReDim name(UBound(nrange6))
                    For m = 1 To UBound(name) - 1
                        name(m) = nrange6(m)
                    Next
                End If
                ' The first and last letters of the current range are kept in prl1 and prl2, set
                ' before SeatAllHeader is called for this pass.
                prl1 = name(1)
                prl2 = name(UBound(name) - 1)
            End If
        End If

        With AxMSFlexGrid1
            ' Redraw stays off while Row and Col are moved about to read cells, and is switched
            ' back on before printing.
            .Redraw = False
            lbox.Items.Clear()
            ' Sorting is off while loading so that Tline equals the index of each newly added item
            ' for SetItemData; the list is sorted only once it is complete.
            lbox.Sorted = False
            lbox.BeginUpdate()

#Region "Load lbox from table"

            Tline = 0
            ' PBTable mode reads the grid directly during output, so lbox is only filled for the
            ' name and PIN layouts.
            If PBTable = False And pbpin = False Then
                If Not FO(nx).Team Then
                    Tline = 0
                    For i = 1 To .Rows - 1
                        .Row = i
                        .Col = 0
                        ' A row with no positive table number in col 0 is skipped.
                        jx = Val(.Text)

                        If jx > 0 Then
                            .Col = 1
                            select_list = 0
                            If Val(.Text) > 0 Then
                                If FixNameRange = 0 Then
                                    select_list = 1
                                Else
                                    .Col = 3
                                    ' Only the upper-cased first letter of the name is tested, and
                                    ' String.Compare is case-sensitive here, so range entries
                                    ' match only as upper-case letters. Example: "smith" gives
                                    ' "S", which matches a range holding "S".
                                    td = Mid(.Text, 1, 1).ToUpper
                                    For m = 1 To UBound(name) - 1
                                        If String.Compare(td, name(m), False) = 0 Then
                                            select_list = 1
                                            GoTo frmSeatAllList0
                                        End If
                                    Next
frmSeatAllList0:
                                End If
                            End If
                            If select_list = 1 Then
                                .Col = 3
                                ' The item text is the name cut to 26 characters plus the col 2
                                ' value right-aligned in three, or "xxx" when empty; output later
                                ' strips these last three characters off again. Example: "Jones"
                                ' with "7" gives "Jones  7".
                                DisplayLine = Mid(.Text, 1, 26)
                                .Col = 2
                                If Len(.Text) > 0 Then
                                    DisplayLine = DisplayLine & String.Format("{0,3}", .Text)
                                Else
                                    DisplayLine = DisplayLine & "xxx"
                                End If
                                lbox.Items.Add(DisplayLine)
                                ' The item data holds the table number jx, which is printed beside
                                ' the name later.
                                VB6.SetItemData(lbox, Tline, jx)
                                Tline = Tline + 1
                            End If
                            select_list = 0
                            ' The second seat at the same table goes through the same steps using
                            ' cols 4, 5 and 6.
                            .Col = 4
                            If Val(.Text) > 0 Then
                                If FixNameRange = 0 Then
                                    select_list = 1
                                Else
                                    .Col = 6
                                    td = Mid(.Text, 1, 1).ToUpper
                                    For m = 1 To UBound(name) - 1
                                        If String.Compare(td, name(m), False) = 0 Then
                                            select_list = 1
                                            GoTo cont0
                                        End If
                                    Next
                                End If
cont0:
                                If select_list = 1 Then
                                    .Col = 6
                                    DisplayLine = Mid(.Text, 1, 26)
                                    .Col = 5
                                    If Len(.Text) > 0 Then
                                        DisplayLine = DisplayLine & String.Format("{0,3}", .Text)
                                    Else
                                        DisplayLine = DisplayLine & "xxx"
                                    End If
                                    lbox.Items.Add(DisplayLine)
                                    VB6.SetItemData(lbox, Tline, jx)
                                    Tline = Tline + 1
                                End If
                            End If
                        End If
                    Next

                ElseIf Me.CheckBox5.CheckState = 0 Then 'Team and UnChecked
                    Tline = 0
                    For i = 1 To .Rows - 1
                        .Row = i
                        .Col = 0
                        jx = Val(.Text)
                        If jx > 0 Then
                            .Col = 3
                            If Len(.Text) > 0 Then
                                select_list = 0
                                If FixNameRange = 0 Then
                                    select_list = 1
                                Else
                                    td = UCase(Mid(.Text, 1, 1))
                                    For m = 1 To UBound(name) - 1
                                        If String.Compare(td, name(m), False) = 0 Then
                                            select_list = 1
                                            GoTo cont1
                                        End If
                                    Next
                                End If
cont1:
                                If select_list = 1 Then
                                    .Col = 3
                                    DisplayLine = Mid(.Text, 1, 26)
                                    ' When this test is nonzero, .Row moves to the first row of
                                    ' the team's block, where col 1 holds the team number.
                                    ' Example: team_size 4 and row 7 give ((7 - 1) \ 4) * 4 + 1 =
                                    ' 5.
                                    If (i - 1 Mod FO(nx).team_size) <> 0 Then
                                        If .Row > FO(nx).team_size Then
                                            .Row = (((.Row - 1) \ FO(nx).team_size) * FO(nx).team_size) + 1
                                        Else
                                            .Row = 1
                                        End If
                                    End If
                                    .Col = 1
                                    ' TeamBP sets bptxt from the team number, and bptxt fills the
                                    ' three-character slot in place of a grid cell.
                                    TeamBP(Val(.Text))
                                    If Len(bptxt) > 0 Then
                                        DisplayLine = DisplayLine & String.Format("{0,3}", bptxt)
                                    Else
                                        DisplayLine = DisplayLine & "xxx"
                                    End If
                                    lbox.Items.Add(DisplayLine)
                                    VB6.SetItemData(lbox, Tline, jx)
                                    Tline = Tline + 1
                                    ' The current row is restored so the second name in col 7 is
                                    ' read from row i.
                                    .Row = i
                                End If
                            End If
                            ' The second team name, in col 7, takes its team number from col 5 of
                            ' the block's first row.
                            .Col = 7
                            If Len(.Text) > 0 Then
                                select_list = 0
                                If FixNameRange = 0 Then
                                    select_list = 1
                                Else
                                    td = UCase(Mid(.Text, 1, 1))
                                    For m = 1 To UBound(name) - 1
                                        If String.Compare(td, name(m), False) = 0 Then
                                            select_list = 1
                                            GoTo cont2
                                        End If
                                    Next

                                End If
cont2:
                                If select_list = 1 Then
                                    .Col = 7
                                    DisplayLine = Mid(.Text, 1, 26)
                                    If (i - 1 Mod FO(nx).team_size) <> 0 Then
                                        If .Row > FO(nx).team_size Then
                                            .Row = (((.Row - 1) \ FO(nx).team_size) * FO(nx).team_size) + 1
                                        Else
                                            .Row = 1
                                        End If
                                    End If
                                    .Col = 5
                                    TeamBP(Val(.Text))
                                    If Len(bptxt) > 0 Then
                                        DisplayLine = DisplayLine & String.Format("{0,3}", bptxt)
                                    Else
                                        DisplayLine = DisplayLine & "xxx"
                                    End If
                                    lbox.Items.Add(DisplayLine)
                                    VB6.SetItemData(lbox, Tline, jx)
                                    Tline = Tline + 1
                                End If
                            End If
                        End If
                    Next
                Else 'Team and Checked
                    ' With CheckBox5 checked, col 2 text is listed as it stands next to its table
                    ' number, and no name-range filter applies.
                    For i = 1 To .Rows - 1
                        .Row = i
                        .Col = 0
                        jx = Val(.Text)
                        If jx > 0 Then
                            .Col = 2
                            lbox.Items.Add(.Text)
                            VB6.SetItemData(lbox, Tline, jx)
                            Tline = Tline + 1
                        End If
                    Next
                End If
            End If

            ' PIN order makes each seated player an item keyed by player index k; only k up to
            ' asp(nx) is listed.
            If pbpin = True Then
                Tline = 0
                For i = 1 To .Rows - 1
                    .Row = i
                    .Col = 0
                    jx = Val(.Text)
                    If jx > 0 Then
                        .Col = 1
                        If Val(.Text) > 0 Then
                            k = Val(.Text)
                            If k <= asp(nx) Then
                                ' The item text is Sanct right-aligned in 10, then the table
                                ' number in 4, then the three-character col 2 value or "xxx", and
                                ' PIN output reads the table number back from characters 11–14.
                                ' Example: Sanct 1234 at table 5 starts "      1234   5".
                                temp = String.Format("{0,10}", Players(k).Sanct.ToString) & String.Format("{0,4}", jx.ToString)
                                .Col = 2
                                If Len(.Text) > 0 Then
                                    DisplayLine = temp & String.Format("{0,3}", .Text)
                                Else
                                    DisplayLine = temp & "xxx"
                                End If
                                lbox.Items.Add(DisplayLine)
                                ' Here the item data is the player index, not the table number.
                                VB6.SetItemData(lbox, Tline, k)
                                Tline = Tline + 1
                            End If
                        End If
                                .Col = 4
                                If Val(.Text) > 0 Then
                                    k = Val(.Text)
                                    If k <= asp(nx) Then
                                        temp = String.Format("{0,10}", Players(k).Sanct.ToString) & String.Format("{0,4}", jx.ToString)
                                        .Col = 5
                                        If Len(.Text) > 0 Then
                                            DisplayLine = temp & String.Format("{0,3}", .Text)
                                        Else
                                            DisplayLine = temp & "xxx"
                                        End If
                                        lbox.Items.Add(DisplayLine)
                                        VB6.SetItemData(lbox, Tline, k)
                                        Tline = Tline + 1
                                    End If
                                End If
                    End If
                Next
            End If

            .Redraw = True
        End With

        ' Turning Sorted on after loading sorts all items by text, so the name layouts come out by
        ' name and the PIN layout by the Sanct string.
        lbox.Sorted = True
        lbox.EndUpdate()
#End Region
        ' An empty list beeps and prints nothing, but PBTable mode never fills lbox, so it always
        ' goes on to print.
        If lbox.Items.Count = 0 And PBTable = False Then
            System.Media.SystemSounds.Beep.Play()
        Else
            ' k is the page number and j counts lines printed on the current page.
            SeatAllHeader(1)
            k = 1
            j = 0
            If PBTable = False And pbpin = False And Me.CheckBox5.CheckState = 0 Then
                With lbox
                    ' A list that fits in lpp - 7 lines is printed as a single column; longer
                    ' lists use two columns.
                    If .Items.Count <= (lpp - 7) Then
                        For i = 0 To lbox.Items.Count - 1
                            If VB6.GetItemData(lbox, i) > 0 Then
                                ' Each line is 16 spaces and the table number in four, then the
                                ' three-character value (four spaces when it is "xxx"), then the
                                ' name, which is the item text minus its last three characters.
                                DisplayLine = Space(16) & String.Format("{0,4}", VB6.GetItemData(lbox, i).ToString) & " "
                                If Strings.Right(.GetItemText(CObj(.Items.Item(i))), 3) <> "xxx" Then
                                    DisplayLine = DisplayLine & Strings.Right(.GetItemText(CObj(.Items.Item(i))), 3) & " "
                                Else
                                    DisplayLine = DisplayLine & "    "
                                End If
                            End If
                            DisplayLine = DisplayLine & Mid(.GetItemText(CObj(.Items.Item(i))), 1, Len(.GetItemText(CObj(.Items.Item(i)))) - 3)
                            rbox.Text = rbox.Text & DisplayLine & vbCrLf
                            j = j + 1
                        Next
                        StandardFooter()
                    Else
                        Tline = 0
                        ' In the two-column layout the left column walks from Tline and the right
                        ' from nl, which starts lpp + 1 items ahead, so a page holds 2 × (lpp + 1)
                        ' items. Example: with lpp 50, page 1 has items 0–50 on the left and
                        ' 51–101 on the right, and page 2 starts at 102 and 153.
                        nl = lpp + 1
                        Do Until Tline >= lbox.Items.Count
                            If VB6.GetItemData(lbox, Tline) > 0 Then
                                If Strings.Right(.GetItemText(CObj(.Items.Item(Tline))), 3) <> "xxx" Then
                                    DisplayLine = String.Format("{0,4}", VB6.GetItemData(lbox, Tline).ToString) & " " & Strings.Right(.GetItemText(CObj(.Items.Item(Tline))), 3) & " "
                                Else
                                    DisplayLine = String.Format("{0,4}", VB6.GetItemData(lbox, Tline).ToString) & "     "
                                End If
                            End If
                            DisplayLine = DisplayLine & Mid(.GetItemText(CObj(.Items.Item(Tline))), 1, Len(.Items.Item(Tline).ToString) - 3)
                            Tline = Tline + 1
                            ' A right-column entry is added only while nl is still inside the
                            ' list. The left part gets SpaceSet(36, ...) when shorter than 36
                            ' characters, and a single space otherwise.
                            If nl < .Items.Count Then
                                If VB6.GetItemData(lbox, nl) > 0 Then
                                    If Len(DisplayLine) < 36 Then
                                        DisplayLine = DisplayLine & SpaceSet(36, DisplayLine)
                                    Else
                                        DisplayLine = DisplayLine & " "
                                    End If
                                    If Strings.Right(.GetItemText(CObj(.Items.Item(nl))), 3) <> "xxx" Then
                                        DisplayLine = DisplayLine & String.Format("{0,4}", VB6.GetItemData(lbox, nl).ToString) & " " & Strings.Right(.GetItemText(CObj(.Items.Item(nl))), 3) & " "
                                    Else
                                        DisplayLine = DisplayLine & String.Format("{0,4}", VB6.GetItemData(lbox, nl).ToString) & "     "
                                    End If
                                End If
                                DisplayLine = DisplayLine & Mid(.GetItemText(CObj(.Items.Item(nl))), 1, Len(.GetItemText(CObj(.Items.Item(nl)))) - 3)
                                nl = nl + 1
                            End If
                            rbox.Text = rbox.Text & DisplayLine & vbCrLf
                            j = j + 1
                            ' After lpp + 1 lines, the next page's left column starts where the
                            ' right column stopped. If the right column has already reached the
                            ' end, every later item is already printed on the right, so the loop
                            ' ends.
                            If lpp < j Then
                                If nl < .Items.Count Then
                                    Tline = nl
                                    nl = Tline + lpp + 1
                                    StandardFooter()
                                    j = 0
                                    k = k + 1
                                    SeatAllHeader(k)
                                Else
                                    Exit Do
                                End If
                            End If
                        Loop
                        StandardFooter()
                    End If
                End With
            ElseIf PBTable Then
                ' Table order prints straight from the grid, one line per table: first seat name,
                ' value, table number, then the second seat's value and name.
                With AxMSFlexGrid1
                    .Redraw = False
                    For i = 1 To .Rows - 1
                        .Row = i
                        .Col = 0
                        If Val(.Text) > 0 Then
                            .Col = 3
                            If Len(.Text) > 0 Then
                                DisplayLine = Mid(.Text, 1, 26)
                                ' The name is padded to 28 characters so the fields after it line
                                ' up.
                                DisplayLine = DisplayLine & Space(28 - Len(DisplayLine))
                                If Not FO(nx).Team Then
                                    .Col = 2
                                    If Len(.Text) > 0 Then
                                        DisplayLine = DisplayLine & String.Format("{0,5}", .Text) & " "
                                    Else
                                        DisplayLine = DisplayLine & Space(6)
                                    End If
                                Else
                                    .Col = 1
                                    ' In team events col 1 is filled only on the row carrying the
                                    ' team number, so rows are walked upward until one is found,
                                    ' and Row is reset to i after TeamBP.
                                    If Val(.Text) = 0 Then
                                        Do
                                            .Row = .Row - 1
                                        Loop Until Val(.Text) > 0
                                    End If
                                    TeamBP(Val(.Text))
                                    If Len(bptxt) > 0 Then
                                        DisplayLine = DisplayLine & String.Format("{0,5}", bptxt) & " "
                                    Else
                                        DisplayLine = DisplayLine & Space(6)
                                    End If
                                    .Row = i
                                End If
                                .Col = 0
                                ' The table number from col 0 is right-aligned in four.
                                DisplayLine = DisplayLine & String.Format("{0,4}", .Text) & " "
                                If Not FO(nx).Team Then
                                    .Col = 6
                                Else
                                    .Col = 7
                                End If
                                ' The second seat's fields are added only when its name column (6
                                ' for individuals, 7 for teams) is non-empty.
                                If Len(.Text) > 0 Then
                                    .Col = 5
                                    If Not FO(nx).Team Then
                                        If Len(.Text) > 0 Then
                                            DisplayLine = DisplayLine & String.Format("{0,3}", .Text) & " "
                                        Else
                                            DisplayLine = DisplayLine & Space(4)
                                        End If
                                    Else
                                        ' In team mode an empty col 5 marks a later row of a team
                                        ' block, so rows are walked upward to the row that holds
                                        ' the team number.
                                        If Len(.Text) = 0 Then
                                            Do
                                                .Row = .Row - 1
                                            Loop Until Val(.Text) > 0
                                        End If
                                        TeamBP(Val(.Text))
                                        If Len(bptxt) > 0 Then
                                            DisplayLine = DisplayLine & String.Format("{0,3}", bptxt) & " "
                                        Else
                                            DisplayLine = DisplayLine & Space(4)
                                        End If
                                        .Row = i
                                    End If
                                    If Not FO(nx).Team Then
                                        .Col = 6
                                    Else
                                        .Col = 7
                                    End If
                                    DisplayLine = DisplayLine & .Text
                                End If
                                rbox.Text = rbox.Text & DisplayLine & vbCrLf
                                j = j + 1
                                ' A new page starts once more than lpp lines are on the current
                                ' page.
                                If j > lpp Then
                                    StandardFooter()
                                    j = 0
                                    k = k + 1
                                    SeatAllHeader(k)
                                End If
                            End If
                        End If

                    Next
                    .Redraw = True
                End With
                StandardFooter()
            ElseIf pbpin Then
                With lbox
                    For i = 0 To lbox.Items.Count - 1
                        If VB6.GetItemData(lbox, i) > 0 Then
                            ' The line holds PINmask output without its first character, then the
                            ' table number read from characters 11–14 of the item text,
                            ' right-aligned in seven.
                            DisplayLine = Space(16) & Mid(PINmask(Players(VB6.GetItemData(lbox, i)).Sanct, VB6.GetItemData(lbox, i)), 2)
                            DisplayLine = DisplayLine & String.Format("{0,7}", Val(Mid(.GetItemText(CObj(.Items.Item(i))), 11, 4)).ToString)
                            If Strings.Right(.GetItemText(CObj(.Items.Item(i))), 3) = "xxx" Then
                                DisplayLine = DisplayLine & "     "
                            Else
                                DisplayLine = DisplayLine & String.Format("{0,4}", Strings.Right(.GetItemText(CObj(.Items.Item(i))), 3)) & " "
                            End If
                            ' The full name comes from Players through the player index in the
                            ' item data, not from the item text.
                            DisplayLine = DisplayLine & Players(VB6.GetItemData(lbox, i)).FullName
                            rbox.Text = rbox.Text & DisplayLine & vbCrLf
                            j = j + 1
                            If j > lpp Then
                                k = k + 1
                                StandardFooter()
                                j = 0
                                SeatAllHeader(k)
                            End If
                        End If
                    Next
                End With
                StandardFooter()
            ElseIf FO(nx).Team And Me.CheckBox5.CheckState = CheckState.Checked Then
                With lbox
                    For i = 0 To .Items.Count - 1
                        ' The checked team layout is 15 spaces, the table number in five, two
                        ' spaces, then the col 2 text.
                        rbox.Text = rbox.Text & Space(15) & String.Format("{0,5}", VB6.GetItemData(lbox, i).ToString) & "  " & .GetItemText(CObj(.Items.Item(i))) & vbCrLf
                        j = j + 1
                        If j > lpp Then
                            StandardFooter()
                            j = 0
                            k = k + 1
                            SeatAllHeader(k)
                        End If
                    Next
                End With
                StandardFooter()
            End If
        End If
            ' When the name-range filter is on in the name layouts, control returns to again for
            ' the next range until Prunder reaches nRanges, and each pass appends its own pages to
            ' rbox.
            If PBTable = False AndAlso FixNameRange = True AndAlso pbpin = False AndAlso (Not Me.CheckBox5.CheckState = 1) Then
                If Prunder < nRanges Then GoTo again
            End If
            ' The mode flags are cleared so the next call falls back to the name layout unless the
            ' caller sets them again.
            PBName = False
            PBTable = False
            pbpin = False
    End Sub
End Class
