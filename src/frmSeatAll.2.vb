' Builds the seating for the next round when Button1 is clicked. It puts the players that are not
' dropped and are enrolled, or the teams, in an order chosen by the check boxes and the tournament
' settings, then writes them onto the rows of AxMSFlexGrid1. The order is first collected in
' tisch_list, where places 1 and 2 share the first table, 3 and 4 the next, and so on. The player
' layout and two of the team layouts read that list two places at a time. Seats taken from SMA(nx,
' i, 3) are zeroed as they are used, and a random draw, sorted list-box keys or pod order take
' their place when fixed seating is off. With Option Strict Off, the Double results of Int and Val
' are narrowed to Integer implicitly and used directly as array indices.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Partial Public Class frmSeatAll
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Does the whole seating in one pass: it checks the counts, fills tisch_list, writes the grid
    ''' and enables buttons. The two beep exits return before the cursor is changed, so they leave
    ''' the grid and the cursor untouched.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' sr2 to sr6 and level only hold the six cells of one grid row while two rows are swapped
        ' in the fixed-seat pass.
        Dim sr2, sr3, sr4, sr5, sr6, level As String
        ' tisch is the number of tables, or of teams. cnt and lcnt are the two scan pointers of
        ' the fixed-seat pairing, and cnt later also serves as the grid row counter. pos indexes
        ' tisch_list.
        Dim sc, i, cnt, lcnt, pos, pos1, i1, tisch As Integer
        Dim ki, ps, sr, sr1, j As Integer
        ' Both arrays are used from index 1, so index 0 stays unused. tisch_list holds the seating
        ' order and list is the pool for the random draw.
        Dim tisch_list(), list() As Integer
        Dim tab(,) As String

        ' With On Error Resume Next, any runtime error below, such as an index out of range,
        ' continues at the next statement, so the handler keeps filling instead of stopping.
        On Error Resume Next
        ' Randomize seeds Rnd from the system timer, so each click gives a different order in the
        ' random draw and in the draft branch that invents missing seats.
        Randomize()
        ' Count_Players runs before any of the counts below is read.
        Count_Players()
        ' At least two entries are needed to form one table. With fewer, a beep is the only
        ' feedback.
        If Aktive(nx) < 2 Then
            System.Media.SystemSounds.Beep.Play()
            Exit Sub
        End If
        ' no teams
        If FO(nx).Team AndAlso FO(nx).teams < 1 Then
            ' Team mode with no teams has nothing to seat, so it also beeps and leaves.
            System.Media.SystemSounds.Beep.Play()
            Exit Sub
        End If
        ' The wait cursor is set only after both early exits, and it is reset to Default at the
        ' end of the handler.
        Me.Cursor = Cursors.WaitCursor
        ' sc selects the sTable(nx, sc) offset that is added to every table number. For example,
        ' program 3 and kampf 2 give sc = 3. Program 2, kampf 2 and ar 5 give sc = kampf + 1 = 3.
        ' Program 2, kampf 5 and ar 5 give sc = 2.
        If FO(nx).program > FO(nx).kampf Then
            sc = FO(nx).program
        ElseIf FO(nx).kampf < FO(nx).ar Then
            sc = FO(nx).kampf + 1
        Else
            sc = FO(nx).program
        End If
        'determine variable size and create
        If Not FO(nx).Team Then
            ' One table is needed per two entries, rounded up. For example, 7 active players give
            ' 7 \ 2 = 3, plus 1 for the odd player, so 4 tables.
            tisch = Aktive(nx) \ 2
            If Aktive(nx) Mod 2 <> 0 Then tisch += 1
            ' Both arrays are sized from asp(nx), not from the active count, because the random
            ' draw indexes list with values up to asp(nx). ReDim zero-fills them, and a 0 place
            ' means an empty seat.
            ReDim tisch_list(asp(nx) + 1)
            ReDim list(asp(nx) + 1)
        Else
            ' count_teams is called before FO(nx).teams is read to set the team count and the
            ' array sizes.
            Call count_teams()
            tisch = FO(nx).teams
            ReDim tisch_list(FO(nx).teams + 1)
            ReDim list(FO(nx).teams + 1)
        End If

        ' lcnt becomes the starting point of the partner scan below. With CheckBox1 checked, it
        ' counts the indices i1 whose SMA(nx, i1, 3) is positive and whose own Players(i1) (or
        ' Team(i1)) record is not dropped and is enrolled.
        lcnt = 0
        If CheckBox1.CheckState = 1 Then 'further round with fixed seats - all players with Seats 1 to n must be seated there
            If Not FO(nx).Team Then
                For i1 = 1 To asp(nx)
                    If SMA(nx, i1, 3) > 0 AndAlso Players(i1).Drop = 0 AndAlso Players(i1).Enrolled = 1 Then lcnt += 1
                Next i1
            Else
                For i1 = 1 To FO(nx).teams
                    If SMA(nx, i1, 3) > 0 AndAlso Team(i1).Drop = 0 AndAlso Team(i1).enrolled = 1 Then lcnt += 1
                Next i1
            End If 'teams
        End If

        ' cnt walks SMA(nx, ·, 3) from the front, and pos is the next free place in tisch_list,
        ' starting at 1.
        cnt = 0
        pos = 1
        If Not FO(nx).Team Then
            ' Fixed-seat pairing runs only when kampf is positive, CheckBox1 is checked and draft
            ' mode is off. Otherwise one of the ordering modes in the Else part runs.
            If FO(nx).kampf > 0 AndAlso CheckBox1.CheckState = 1 AndAlso Not FO(nx).Draft Then
                Do
                    ' The inner loop moves cnt to the next index whose SMA(nx, cnt, 3) is
                    ' positive. The outer loop repeats this until the player stored there is not
                    ' dropped and is enrolled. Going past asp(nx) leaves both loops, and the If
                    ' below then ends the pairing.
                    Do
                        Do
                            cnt += 1
                            If cnt > asp(nx) Then Exit Do
                        Loop While Not SMA(nx, cnt, 3) > 0

                        If cnt > asp(nx) Then Exit Do
                    Loop While Not (Players(SMA(nx, cnt, 3)).Drop = 0 AndAlso Players(SMA(nx, cnt, 3)).Enrolled = 1)

                    'matte hinzu
                    If cnt > asp(nx) Then
                        Exit Do
                    Else
                        ' The player found here takes the left place of the next table. Zeroing
                        ' its SMA entry keeps the lcnt scan, and cnt later on, from picking the
                        ' same player again.
                        tisch_list(pos) = SMA(nx, cnt, 3)
                        SMA(nx, cnt, 3) = 0
                        pos += 1
                        ' The partner scan always starts beyond both the counted seats and cnt.
                        ' For example, with lcnt = 4 and cnt = 1, entry 1 is paired with the first
                        ' usable entry after index 4. The next pass pairs entry 2 with the next
                        ' usable entry after that.
                        If cnt > lcnt Then lcnt = cnt
                        ' This is the same two-level scan as above, with lcnt as the pointer and
                        ' the same drop and enrolment test.
                        Do
                            Do
                                lcnt += 1
                                If lcnt > asp(nx) Then Exit Do
                            Loop While Not SMA(nx, lcnt, 3) > 0

                            If lcnt > asp(nx) Then Exit Do
                        Loop While Not (Players(SMA(nx, lcnt, 3)).Drop = 0 AndAlso Players(SMA(nx, lcnt, 3)).Enrolled = 1)

                        ' When no partner is left, pos is not advanced. The next player found by
                        ' cnt therefore goes into the right place of this same table.
                        If lcnt <= asp(nx) Then
                            tisch_list(pos) = SMA(nx, lcnt, 3)
                            SMA(nx, lcnt, 3) = 0
                            pos += 1
                        End If
                    End If

                    ' Filling stops once Aktive(nx) places are used. If the cnt scan runs out
                    ' first, the remaining places stay 0.
                    If pos > Aktive(nx) Then Exit Do
                Loop
            Else
                ' With CheckBox2, seating follows the names. The active players go into lbox
                ' unsorted with their player number as item data, and sorting the list then sets
                ' the order, so neighbours in that order share a table.
                If CheckBox2.CheckState = 1 Then
                    With lbox
                        .Items.Clear()
                        .Sorted = False
                        .BeginUpdate()
                        cnt = 0
                        For i1 = 1 To asp(nx)
                            If Players(i1).Drop = 0 AndAlso Players(i1).Enrolled = 1 Then
                                .Items.Add(Players(i1).FullName)
                                ' cnt is the zero-based index of the item just added. SetItemData
                                ' needs it, and it matches the item only because the list is still
                                ' unsorted at this point.
                                VB6.SetItemData(lbox, cnt, i1)
                                cnt += 1
                            End If
                        Next i1

                        ' Sorting is switched on once, after all names are in, and EndUpdate then
                        ' lets the list repaint.
                        .Sorted = True
                        .EndUpdate()
                        pos = 1
                        ' The item data is read back in list order into tisch_list from place 1
                        ' on, two places per table.
                        For i1 = 0 To .Items.Count - 1
                            tisch_list(pos) = VB6.GetItemData(lbox, i1)
                            pos += 1
                        Next i1
                    End With
                ElseIf FO(nx).Draft AndAlso FO(nx).pods > 0 AndAlso FO(nx).podseat > 0 Then
                    With lbox
                        .Items.Clear()
                        .Sorted = False
                        .BeginUpdate()
                        cnt = 0
                        For i = 1 To FO(nx).pods
                            ' Only slots 2 to PodSize - 1 of each pod row are read as player
                            ' numbers. An empty (0) slot is skipped, and so is a dropped player.
                            For ki = 2 To PodSize - 1
                                If Pod(nx, i, ki) > 0 Then
                                    If Players(Pod(nx, i, ki)).Drop = 0 Then
                                        If Players(Pod(nx, i, ki)).DraftSeat > 0 Then
                                            .Items.Add(Players(Pod(nx, i, ki)).DraftSeat.ToString + VB6.Format(i, "000"))
                                            VB6.SetItemData(lbox, cnt, Pod(nx, i, ki))
                                            cnt += 1
                                        Else
                                            ' Without a DraftSeat, a random seat from 1 to Pod(nx,
                                            ' i, 1) is used. Because Rnd is at least 0 and below
                                            ' 1, Int(n * Rnd() + 1) gives 1 to n; for example, n =
                                            ' 8 gives 1 to 8.
                                            .Items.Add(CInt(Int(Pod(nx, i, 1) * Rnd() + 1)).ToString + VB6.Format(i, "000"))
                                            VB6.SetItemData(lbox, cnt, Pod(nx, i, ki))
                                            cnt += 1
                                        End If
                                    End If
                                End If
                            Next ki
                        Next i

                        ' The list is sorted once, after all keys are in, and the item data then
                        ' supplies the player order.
                        .Sorted = True
                        .EndUpdate()
                        pos = 1
                        For i1 = 0 To .Items.Count - 1
                            tisch_list(pos) = VB6.GetItemData(lbox, i1)
                            pos += 1
                        Next i1
                    End With
                ElseIf FO(nx).Draft AndAlso FO(nx).pods > 0 Then
                    'draft mit dem pod reihenfolge  3000+  ordnung - festen sitz addieren
                    With lbox
                        ' Here the key is the slot number ki followed by the pod number, so the
                        ' slot-2 players of every pod come before all slot-3 players. For example,
                        ' slot 2 in pod 3 gives "2003" and slot 3 in pod 1 gives "3001".
                        .Items.Clear()
                        .Sorted = False
                        .BeginUpdate()
                        cnt = 0
                        For i = 1 To FO(nx).pods
                            For ki = 2 To PodSize - 1
                                If Pod(nx, i, ki) > 0 Then
                                    If Players(Pod(nx, i, ki)).Drop = 0 Then
                                        .Items.Add(ki.ToString + VB6.Format(i, "000"))
                                        VB6.SetItemData(lbox, cnt, Pod(nx, i, ki))
                                        cnt += 1
                                    End If
                                End If
                            Next ki
                        Next i

                        .Sorted = True
                        .EndUpdate()
                        pos = 1
                        For i1 = 0 To .Items.Count - 1
                            tisch_list(pos) = VB6.GetItemData(lbox, i1)
                            pos += 1
                        Next i1
                    End With
                Else 'random vergabe
                    ' For the random order, list is first packed with the numbers of the active
                    ' players at places 1, 2, 3 and so on.
                    pos = 1
                    For i1 = 1 To asp(nx)
                        If Players(i1).Drop = 0 AndAlso Players(i1).Enrolled = 1 Then
                            list(pos) = i1
                            pos += 1
                        End If
                    Next i1

                    pos = 1
                    Do
                        Do
                            ' A place from 1 to asp(nx) is drawn until one that still holds a
                            ' player comes up. Places beyond the packed part, and places already
                            ' taken, are 0 and lead to another draw.
                            ps = Int(asp(nx) * Rnd() + 1)
                        Loop While Not list(ps) > 0

                        ' The drawn player fills the next place, so consecutive draws become table
                        ' partners.
                        tisch_list(pos) = list(ps)
                        pos += 1
                        ' Zeroing the drawn place stops a player from being seated twice. The loop
                        ' ends after Aktive(nx) places of tisch_list are filled.
                        list(ps) = 0
                    Loop While pos <= Aktive(nx)
                End If
            End If
        Else

            ' This is the team version of the fixed-seat pairing. It uses the same two pointers,
            ' bounded by the team count tisch and tested against the Team records, and stops at
            ' Taktive(nx) places.
            If FO(nx).kampf > 0 AndAlso CheckBox1.CheckState = 1 Then
                cnt = 0
                ' lcnt restarts at 0 here, so in team mode the partner scan starts right after cnt
                ' instead of after the counted seats.
                lcnt = 0
                Do
                    Do
                        Do
                            cnt += 1
                            If cnt > tisch Then Exit Do
                        Loop While Not SMA(nx, cnt, 3) > 0

                        If cnt > tisch Then Exit Do

                    Loop While Not (Team(SMA(nx, cnt, 3)).Drop = 0 AndAlso Team(SMA(nx, cnt, 3)).enrolled = 1)

                    'matte hinzu
                    If cnt > tisch Then
                        Exit Do
                    Else
                        tisch_list(pos) = SMA(nx, cnt, 3)
                        SMA(nx, cnt, 3) = 0
                        pos += 1
                        If cnt > lcnt Then lcnt = cnt
                        Do
                            Do
                                lcnt += 1
                                If lcnt > tisch Then Exit Do
                            Loop While Not SMA(nx, lcnt, 3) > 0

                            If lcnt > tisch Then Exit Do
                        Loop While Not (Team(SMA(nx, lcnt, 3)).Drop = 0 AndAlso Team(SMA(nx, lcnt, 3)).enrolled = 1)

                        ' Here a missing partner ends the pairing at once, leaving the last table
                        ' with a single team.
                        If lcnt > tisch Then
                            Exit Do
                        Else
                            tisch_list(pos) = SMA(nx, lcnt, 3)
                            SMA(nx, lcnt, 3) = 0
                            pos += 1
                        End If
                    End If
                    ' Team pairing stops once Taktive(nx) places are filled.
                    If pos > Taktive(nx) Then Exit Do
                Loop
            Else
                pos = 1
                For i1 = 1 To FO(nx).teams
                    If Team(i1).Drop = 0 AndAlso Team(i1).enrolled = 1 Then
                        list(pos) = i1
                        pos += 1
                    End If
                Next i1

                pos = 1
                Do
                    Do
                        ' This is the same draw as for players, but the range is tisch (the team
                        ' count), matching list's team-based size.
                        ps = Int(tisch * Rnd() + 1)
                    Loop While Not list(ps) > 0

                    tisch_list(pos) = list(ps)
                    pos += 1
                    list(ps) = 0
                Loop While pos <= Taktive(nx)
            End If
        End If

        ' From here on, cnt is the grid row being written and pos is the place read from
        ' tisch_list.
        cnt = 1
        pos = 1
        With AxMSFlexGrid1
            ' Repainting is off while the cells are written one by one, and it is turned back on
            ' after the fill.
            .Redraw = False
            If Not FO(nx).Team Then
                ' Row 0 is kept for the header, and rows 1 to tisch take one table each.
                .Rows = tisch + 1
                Do
                    ' fill grid
                    ps = tisch_list(pos)
                    If ps = 0 Then
                        pos += 1
                        If pos > UBound(tisch_list) - 1 Then Exit Do
                    Else
                        .Row = cnt
                        .Col = 0
                        ' The table number is the grid row plus the sTable(nx, sc) offset. For
                        ' example, row 3 with an offset of 10 shows 13.
                        .Text = (.Row + sTable(nx, sc)).ToString
                        .Col = 1
                        ' In draft mode with pod seats, the player's Pod value is shown instead of
                        ' the player number.
                        If FO(nx).Draft AndAlso FO(nx).podseat <> 0 Then
                            .Text = Players(ps).Pod.ToString
                        Else
                            .Text = ps.ToString
                        End If

                        .Col = 2
                        ' For the bye marker, when the player's Byes count is at least
                        ' FO(nx).program, the count is shown with "B", or "F" when LV is 4; for
                        ' example, 2 byes with program 2 give "2B". Otherwise a single "B" or "F"
                        ' appears only when Oppon(nx, ps, FO(nx).program).opponent equals ByeNb.
                        If Players(ps).Byes > 0 Then
                            If Players(ps).Byes >= FO(nx).program Then
                                If LV <> 4 Then
                                    .Text = VB6.Format(Players(ps).Byes) & "B"
                                Else
                                    .Text = VB6.Format(Players(ps).Byes) & "F"
                                End If
                            ElseIf FO(nx).program > 0 Then
                                If Oppon(nx, ps, FO(nx).program).opponent = ByeNb Then
                                    If LV <> 4 Then
                                        .Text = "B"
                                    Else
                                        .Text = "F"
                                    End If
                                Else
                                    .Text = ""
                                End If
                            Else
                                .Text = ""
                            End If
                        ElseIf FO(nx).program > 0 Then
                            If Oppon(nx, ps, FO(nx).program).opponent = ByeNb Then
                                If LV <> 4 Then
                                    .Text = "B"
                                Else
                                    .Text = "F"
                                End If
                            Else
                                .Text = ""
                            End If
                        Else
                            .Text = ""
                        End If
                        ' A "P" is appended after any bye marker when both FO(nx).ProFlag and the
                        ' player's own ProFlag are set, for example "2BP".
                        If FO(nx).ProFlag Then If Players(ps).ProFlag = 1 Then .Text = .Text & "P"
                        .Col = 3
                        .Text = Players(ps).FullName

                        pos += 1
                        ' The next place is the right-hand player of the same row, written to
                        ' columns 4 to 6 with the same rules. If that place is 0 or out of range,
                        ' the row keeps only its left player.
                        If pos <= UBound(tisch_list) - 1 Then
                            If tisch_list(pos) = 0 Then
                            Else
                                ps = tisch_list(pos)
                                .Col = 4
                                If FO(nx).Draft AndAlso FO(nx).podseat <> 0 Then
                                    .Text = Players(ps).Pod.ToString
                                Else
                                    .Text = ps.ToString
                                End If

                                .Col = 5
                                If Players(ps).Byes > 0 Then
                                    If Players(ps).Byes >= FO(nx).program Then
                                        If LV <> 4 Then
                                            .Text = VB6.Format(Players(ps).Byes) & "B"
                                        Else
                                            .Text = VB6.Format(Players(ps).Byes) & "F"
                                        End If
                                    ElseIf FO(nx).program > 0 Then
                                        If Oppon(nx, ps, FO(nx).program).opponent = ByeNb Then
                                            If LV <> 4 Then
                                                .Text = "B"
                                            Else
                                                .Text = "F"
                                            End If
                                        Else
                                            .Text = ""
                                        End If
                                    Else
                                        .Text = ""
                                    End If
                                ElseIf FO(nx).program > 0 Then
                                    If Oppon(nx, ps, FO(nx).program).opponent = ByeNb Then
                                        If LV <> 4 Then
                                            .Text = "B"
                                        Else
                                            .Text = "F"
                                        End If
                                    Else
                                        .Text = ""
                                    End If
                                Else
                                    .Text = ""
                                End If
                                If FO(nx).ProFlag Then If Players(ps).ProFlag = 1 Then .Text = .Text & "P"
                                .Col = 6
                                .Text = Players(ps).FullName
                            End If
                        End If
                        ' Each table uses two places of tisch_list and one grid row. For example,
                        ' with 5 players, rows 1 and 2 take places 1 to 4, and row 3 takes place 5
                        ' with an empty right side. Then pos = 7 is greater than 5, which ends the
                        ' loop.
                        cnt += 1
                        pos += 1
                        If pos > Aktive(nx) Then Exit Do
                    End If

                Loop
                ' For fixed seats, the grid is copied into tab, rows are swapped there so that a
                ' player with a FixedSeat lands on that row number, and tab is written back.
                ' Column 0, the table number, is never copied, so the numbers stay with their
                ' rows.
                If FO(nx).FixedSeats Then

                    ' tab is indexed by grid row and column directly, so its row 0 and column 0
                    ' stay unused.
                    ReDim tab(.Rows, .Cols)

                    For sr = 1 To .Rows - 1
                        .Row = sr
                        For sr1 = 1 To .Cols - 1
                            .Col = sr1
                            tab(sr, sr1) = .Text ' fixed
                        Next sr1
                    Next sr

                    ' The rows are visited once from top to bottom, so the row swapped into the
                    ' current position is not tested again.
                    For sr = 1 To .Rows - 1
                        ' The left player's FixedSeat is tested first. The right player in column
                        ' 4 is tested only when the left player has no fixed seat. A seat equal to
                        ' the current row, or not below .Rows, is ignored.
                        If Val(tab(sr, 1)) > 0 Then
                            If Players(Val(tab(sr, 1))).FixedSeat > 0 Then
                                If Players(Val(tab(sr, 1))).FixedSeat <> sr AndAlso Players(Val(tab(sr, 1))).FixedSeat < .Rows Then
                                    ps = Players(Val(tab(sr, 1))).FixedSeat
                                    ' The target row's six cells are saved, the current row is
                                    ' copied over them, and the saved cells go into the current
                                    ' row, swapping columns 1 to 6. For example, if row 1 holds
                                    ' player 7 with FixedSeat 3, rows 1 and 3 trade contents and
                                    ' player 7 appears under row 3's table number.
                                    sr2 = tab(ps, 1)
                                    sr3 = tab(ps, 2)
                                    sr4 = tab(ps, 3)
                                    sr5 = tab(ps, 4)
                                    sr6 = tab(ps, 5)
                                    level = tab(ps, 6)

                                    tab(ps, 1) = tab(sr, 1)
                                    tab(ps, 2) = tab(sr, 2)
                                    tab(ps, 3) = tab(sr, 3)
                                    tab(ps, 4) = tab(sr, 4)
                                    tab(ps, 5) = tab(sr, 5)
                                    tab(ps, 6) = tab(sr, 6)

                                    tab(sr, 1) = sr2
                                    tab(sr, 2) = sr3
                                    tab(sr, 3) = sr4
                                    tab(sr, 4) = sr5
                                    tab(sr, 5) = sr6
                                    tab(sr, 6) = level

                                End If
                            ElseIf Val(tab(sr, 4)) > 0 Then
                                ' This is the same swap, driven by the right-hand player's
                                ' FixedSeat.
                                If Players(Val(tab(sr, 4))).FixedSeat > 0 Then
                                    If Players(Val(tab(sr, 4))).FixedSeat <> sr AndAlso Players(Val(tab(sr, 4))).FixedSeat < .Rows Then
                                        ps = Players(Val(tab(sr, 4))).FixedSeat
                                        sr2 = tab(ps, 1)
                                        sr3 = tab(ps, 2)
                                        sr4 = tab(ps, 3)
                                        sr5 = tab(ps, 4)
                                        sr6 = tab(ps, 5)
                                        level = tab(ps, 6)

                                        tab(ps, 1) = tab(sr, 1)
                                        tab(ps, 2) = tab(sr, 2)
                                        tab(ps, 3) = tab(sr, 3)
                                        tab(ps, 4) = tab(sr, 4)
                                        tab(ps, 5) = tab(sr, 5)
                                        tab(ps, 6) = tab(sr, 6)

                                        tab(sr, 1) = sr2
                                        tab(sr, 2) = sr3
                                        tab(sr, 3) = sr4
                                        tab(sr, 4) = sr5
                                        tab(sr, 5) = sr6
                                        tab(sr, 6) = level

                                    End If
                                End If
                            End If
                        End If
                    Next sr

                    ' Only columns 1 onward are written back, matching what was read into tab.
                    For sr = 1 To .Rows - 1
                        .Row = sr
                        For sr1 = 1 To .Cols - 1
                            .Col = sr1
                            .Text = tab(sr, sr1) ' now fixed
                        Next sr1
                    Next sr
                End If
            Else
                ' The team layouts start from two rows, so the enlarged grid below gets fresh
                ' rows. The second pass of the text layout relies on column 0 being empty in
                ' unwritten rows. DoEvents lets the form process pending messages before the
                ' rebuild.
                .Rows = 2 ' generate new grid for teams
                System.Windows.Forms.Application.DoEvents()
                Call count_teams()
                'determine variable size and create
                If CheckBox5.CheckState = 0 Then
                    ' Default sizing gives one block of team_size rows per two teams, one more
                    ' block for an odd team, plus the header row, and CheckBox4 doubles the total.
                    ' For example, 5 teams of 3 give 2 * 3 + 1 = 7, plus 3 = 10, or 20 with
                    ' CheckBox4.
                    .Rows = (Taktive(nx) \ 2) * FO(nx).team_size + 1
                    If Taktive(nx) Mod 2 <> 0 Then .Rows = .Rows + FO(nx).team_size
                    If CheckBox4.CheckState = 1 Then .Rows = .Rows * 2
                Else
                    ' The CheckBox5 layout gets two rows per team plus the header.
                    .Rows = Taktive(nx) * 2 + 1
                End If
                ' In the text layout, the first loop writes the two teams of each match on the
                ' first row of a team_size-row block. A second loop then fills the member rows
                ' beneath it.
                If CheckBox3.CheckState = 0 AndAlso CheckBox4.CheckState = 0 AndAlso CheckBox5.CheckState = 0 Then
                    'textgrid
                    cnt = 1
                    j = 1
                    ki = 1
                    Do
                        Do
                            ps = 0
                            ' The loop finds the first non-zero place in tisch_list. A dropped
                            ' team found there is cleared and the search repeats, so ps ends as
                            ' the place of a team that is not dropped, or 0 when the list is used
                            ' up.
                            For i = 1 To UBound(tisch_list) - 1
                                If tisch_list(i) > 0 Then ps = i : Exit For
                            Next i

                            If ps > 0 Then
                                pos = tisch_list(ps)
                                If Team(pos).Drop > 0 Then
                                    tisch_list(ps) = 0
                                Else
                                    Exit Do
                                End If
                            Else ' table finished
                                Exit Do
                            End If
                        Loop

                        If ps = 0 Then
                            Exit Do
                        Else
                            .Row = ki
                            ' The first team of a pair goes into columns 0 to 2, and the second
                            ' into columns 5 and 6 of the same row.
                            If cnt = 1 Then
                                .Col = 0
                                .Text = (.Row + sTable(nx, sc)).ToString
                                .Col = 1
                                .Text = pos.ToString
                                .Col = 2
                                .Text = Team(pos).TeamName
                            Else
                                .Col = 5
                                .Text = pos.ToString
                                .Col = 6
                                .Text = Team(pos).TeamName
                            End If

                            ' Clearing the place lets the next search find the following team.
                            tisch_list(ps) = 0
                            cnt += 1
                            ' After two teams, the row jumps by team_size, leaving the member rows
                            ' of this match empty for the second loop. For example, with team_size
                            ' 3 the matches start at rows 1, 4 and 7.
                            If cnt > 2 Then
                                cnt = 1
                                ki += FO(nx).team_size
                                j += 1
                            End If
                        End If

                    Loop
                    ' The second pass goes over all rows. A row with a table number in column 0 is
                    ' a match row and sets j = 2, and each empty row after it is filled from that
                    ' match row according to j.
                    j = 1
                    For sr = 1 To .Rows - 1
                        .Row = sr
                        .Col = 0
                        If Len(.Text) > 0 Then
                            ' The match row itself gets each team's p1 name in columns 3 and 7,
                            ' with "A" in columns 4 and 8 when that player's TeamSeed is positive.
                            j = 2
                            .Col = 1
                            pos = Val(.Text)
                            If IsNumeric(.Text) Then
                                If pos > 0 Then
                                    .Col = 0
                                    .Text = (.Row + sTable(nx, sc)).ToString
                                    .Col = 3

                                    .Text = Players(Team(pos).p1).FullName
                                    If Players(Team(pos).p1).TeamSeed > 0 Then
                                        .Col = 4
                                        .Text = "A"
                                    Else
                                        .Col = 4
                                        .Text = ""
                                    End If
                                Else
                                    .Col = 3
                                    .Text = ""
                                    .Col = 4
                                    .Text = ""
                                End If
                            End If
                            .Col = 5
                            pos = Val(.Text)
                            If pos > 0 Then
                                .Col = 7
                                .Text = Players(Team(pos).p1).FullName
                                If Players(Team(pos).p1).TeamSeed > 0 Then
                                    .Col = 8
                                    .Text = "A"
                                Else
                                    .Col = 8
                                    .Text = ""
                                End If
                            Else
                                .Col = 7
                                .Text = ""
                                .Col = 8
                                .Text = ""
                            End If

                        Else

                            ' j = 2 marks the second row of a match. The team numbers are read
                            ' from the row above, and the p2 names are written with TeamBP text in
                            ' columns 2 and 6 and "B", or "F" when LV is 4, for a seeded p2. j
                            ' then becomes 3 for teams of three and 1 otherwise, so later empty
                            ' rows are filled only when a third member exists.
                            If j = 2 Then
                                If FO(nx).team_size = 3 Then
                                    j = 3
                                Else
                                    j = 1
                                End If
                                .Row = sr - 1
                                .Col = 1
                                pos = Val(.Text)
                                If pos > 0 Then
                                    .Row = sr
                                    .Col = 0
                                    .Text = (.Row + sTable(nx, sc)).ToString
                                    ' TeamBP is called with the team number and its result is read
                                    ' from bptxt. An empty bptxt leaves column 2 as it is.
                                    Call TeamBP(pos)

                                    If Len(bptxt) > 0 Then
                                        .Col = 2
                                        .Text = bptxt
                                    End If

                                    .Col = 3
                                    .Text = Players(Team(pos).p2).FullName
                                    If Players(Team(pos).p2).TeamSeed > 0 Then
                                        .Col = 4
                                        If LV <> 4 Then
                                            .Text = "B"
                                        Else
                                            .Text = "F"
                                        End If
                                    Else
                                        .Col = 4
                                        .Text = ""
                                    End If
                                Else
                                    .Row = sr
                                    .Col = 0
                                    .Text = (.Row + sTable(nx, sc)).ToString
                                    Call TeamBP(pos)
                                    If Len(bptxt) > 0 Then
                                        .Col = 2
                                        .Text = bptxt
                                    End If
                                    .Col = 3
                                    .Text = ""
                                    .Col = 4
                                    .Text = ""
                                End If
                                ' .Row was set to sr just above, so this steps back to the match
                                ' row to read the right-hand team from column 5.
                                .Row -= 1
                                .Col = 5
                                pos = Val(.Text)
                                If pos > 0 Then
                                    .Row = sr
                                    Call TeamBP(pos)
                                    If Len(bptxt) > 0 Then
                                        .Col = 6
                                        .Text = bptxt
                                    End If
                                    .Col = 7
                                    .Text = Players(Team(pos).p2).FullName
                                    If Players(Team(pos).p2).TeamSeed > 0 Then
                                        .Col = 8
                                        If LV <> 4 Then
                                            .Text = "B"
                                        Else
                                            .Text = "F"
                                        End If
                                    Else
                                        .Col = 8
                                        .Text = ""
                                    End If
                                Else
                                    .Col = 7
                                    .Text = ""
                                    .Col = 8
                                    .Text = ""
                                End If
                            Else
                                If j = 3 Then
                                    ' The third row reads the team numbers two rows up and writes
                                    ' the p3 names, with "C" for a seeded player. j stays 3 until
                                    ' the next match row resets it to 2.
                                    .Row = sr - 2
                                    .Col = 1
                                    pos = Val(.Text)
                                    If pos > 0 Then
                                        .Row = sr
                                        .Col = 0
                                        .Text = (.Row + sTable(nx, sc)).ToString
                                        .Col = 3
                                        .Text = Players(Team(pos).p3).FullName
                                        If Players(Team(pos).p3).TeamSeed > 0 Then
                                            .Col = 4
                                            .Text = "C"
                                        Else
                                            .Col = 4
                                            .Text = ""
                                        End If
                                    Else
                                        .Row = sr
                                        .Col = 0
                                        .Text = (.Row + sTable(nx, sc)).ToString
                                        .Col = 3
                                        .Text = ""
                                        .Col = 4
                                        .Text = ""
                                    End If
                                    ' This steps back from sr to the match row to read the
                                    ' right-hand team.
                                    .Row -= 2
                                    .Col = 5
                                    pos = Val(.Text)
                                    If pos > 0 Then
                                        .Row = sr
                                        .Col = 7
                                        .Text = Players(Team(pos).p3).FullName
                                        If Players(Team(pos).p3).TeamSeed > 0 Then
                                            .Col = 8
                                            .Text = "C"
                                        Else
                                            .Col = 8
                                            .Text = ""
                                        End If
                                    Else
                                        .Col = 7
                                        .Text = ""
                                        .Col = 8
                                        .Text = ""
                                    End If
                                End If
                            End If
                        End If
                    Next sr
                ElseIf CheckBox3.CheckState = 1 Then '3 and 4 via screen

                    ' all
                    cnt = 1
                    ' The CheckBox3 layout reads tisch_list two places at a time. The team pos and
                    ' its opponent pos1 (0 when missing or past the end) spread their six players
                    ' over three rows, two players per row.
                    For sr = 1 To UBound(tisch_list) - 1 Step 2
                        If tisch_list(sr) > 0 Then
                            pos = tisch_list(sr)
                        Else
                            pos = 0
                        End If

                        If sr < UBound(tisch_list) - 1 Then
                            If tisch_list(sr + 1) > 0 Then
                                pos1 = tisch_list(sr + 1)
                            Else
                                pos1 = 0
                            End If
                        Else
                            pos1 = 0
                        End If

                        If pos > 0 Then
                            If Team(pos).Drop = 0 Then
                                ' For example, with teams 4 and 9, row 1 shows 4A against 4B, row
                                ' 2 shows 4C against 9A, and row 3 shows 9B against 9C, so cnt
                                ' advances by three per pair.
                                .Row = cnt
                                .Col = 0
                                .Text = (.Row + sTable(nx, sc)).ToString
                                .Col = 1
                                .Text = pos.ToString
                                .Col = 2
                                .Text = Team(pos).TeamName
                                .Col = 3
                                If Team(pos).p1 > 0 Then
                                    .Text = Players(Team(pos).p1).FullName
                                Else
                                    .Text = ""
                                End If
                                .Col = 4
                                .Text = "A"
                                .Col = 5
                                .Text = pos.ToString
                                .Col = 6
                                .Text = Team(pos).TeamName
                                .Col = 7
                                If Team(pos).p2 > 0 Then
                                    .Text = Players(Team(pos).p2).FullName
                                Else
                                    .Text = ""
                                End If
                                .Col = 8
                                If LV <> 4 Then
                                    .Text = "B"
                                Else
                                    .Text = "F"
                                End If
                                cnt += 1

                                .Row = cnt
                                .Col = 0
                                .Text = (.Row + sTable(nx, sc)).ToString
                                .Col = 1
                                .Text = pos.ToString
                                .Col = 2
                                .Text = Team(pos).TeamName
                                .Col = 3
                                If Team(pos).p3 > 0 Then
                                    .Text = Players(Team(pos).p3).FullName
                                Else
                                    .Text = ""
                                End If
                                .Col = 4
                                .Text = "C"
                                ' With no opponent, the right half of the second row is cleared.
                                ' With a dropped opponent, only cnt moves on, so the next pair
                                ' still starts on a new row.
                                If pos1 > 0 Then
                                    If Team(pos1).Drop = 0 Then

                                        .Col = 5
                                        .Text = pos1.ToString
                                        .Col = 6
                                        .Text = Team(pos1).TeamName

                                        .Col = 7
                                        If Team(pos1).p1 > 0 Then
                                            .Text = Players(Team(pos1).p1).FullName
                                        Else
                                            .Text = ""
                                        End If
                                        .Col = 8
                                        .Text = "A"
                                        cnt += 1

                                        .Row = cnt
                                        .Col = 0
                                        .Text = (.Row + sTable(nx, sc)).ToString
                                        .Col = 1
                                        .Text = pos1.ToString
                                        .Col = 2
                                        .Text = Team(pos1).TeamName

                                        .Col = 3
                                        If Team(pos1).p2 > 0 Then
                                            .Text = Players(Team(pos1).p2).FullName
                                        Else
                                            .Text = ""
                                        End If
                                        .Col = 4
                                        If LV <> 4 Then
                                            .Text = "B"
                                        Else
                                            .Text = "F"
                                        End If

                                        .Col = 5
                                        .Text = pos1.ToString
                                        .Col = 6
                                        .Text = Team(pos1).TeamName
                                        .Col = 7
                                        If Team(pos1).p3 > 0 Then
                                            .Text = Players(Team(pos1).p3).FullName
                                        Else
                                            .Text = ""
                                        End If
                                        .Col = 8
                                        .Text = "C"
                                        cnt += 1
                                    Else
                                        cnt += 1
                                    End If
                                Else
                                    .Col = 5
                                    .Text = ""
                                    .Col = 6
                                    .Text = ""
                                    .Col = 7
                                    .Text = ""
                                    .Col = 8
                                    .Text = ""
                                    cnt += 1
                                End If
                            End If
                        End If
                    Next sr

                ElseIf CheckBox4.CheckState = 1 Then '4 via screen
                    ' The CheckBox4 layout gives each team one row per member present: p1 with
                    ' "A", p2 with "B" or "F" plus any TeamBP text, and p3 with "C".
                    cnt = 1
                    For sr = 1 To UBound(tisch_list) - 1

                        If tisch_list(sr) > 0 Then
                            .Row = cnt
                            .Col = 0
                            .Text = (.Row + sTable(nx, sc)).ToString
                            .Col = 1
                            .Text = tisch_list(sr).ToString
                            .Col = 2
                            .Text = Team(tisch_list(sr)).TeamName
                            .Col = 3
                            If Team(tisch_list(sr)).p1 > 0 Then
                                .Text = Players(Team(tisch_list(sr)).p1).FullName
                                .Col = 4
                                .Text = "A"
                                ' cnt moves on only when a member is written, so a missing
                                ' member's row is reused by the next member. Column 0 is rewritten
                                ' for the current row each time.
                                cnt += 1
                                .Row = cnt
                            End If
                            .Col = 0
                            .Text = (.Row + sTable(nx, sc)).ToString
                            Call TeamBP(tisch_list(sr))
                            If Len(bptxt) > 0 Then
                                .Col = 2
                                .Text = bptxt
                            End If
                            .Col = 3
                            If Team(tisch_list(sr)).p2 > 0 Then
                                .Text = Players(Team(tisch_list(sr)).p2).FullName
                                .Col = 4
                                If LV <> 4 Then
                                    .Text = "B"
                                Else
                                    .Text = "F"
                                End If
                                cnt += 1
                                .Row = cnt
                            End If
                            .Col = 0
                            .Text = (.Row + sTable(nx, sc)).ToString
                            .Col = 3
                            If Team(tisch_list(sr)).p3 > 0 Then
                                .Text = Players(Team(tisch_list(sr)).p3).FullName
                                .Col = 4
                                .Text = "C"
                                cnt += 1
                                .Row = cnt
                            End If
                        End If
                    Next sr
                ElseIf CheckBox5.CheckState = 1 Then 'Singleshot ID
                    ' The CheckBox5 layout writes one row per non-zero place in tisch_list,
                    ' holding only the table number, team number and team name.
                    pos = 1
                    cnt = 1
                    For sr = 1 To UBound(tisch_list) - 1

                        If tisch_list(sr) > 0 Then
                            .Row = cnt
                            .Col = 0
                            .Text = (.Row + sTable(nx, sc)).ToString
                            .Col = 1
                            .Text = tisch_list(sr).ToString
                            .Col = 2
                            .Text = Team(tisch_list(sr)).TeamName
                            pos += 2 ' next line
                            cnt += 1
                        End If
                    Next sr

                End If
            End If

            'refresh grid control
            .TopRow = 1
            ' The grid is scrolled to its first data row just before repainting resumes.
            .Redraw = True
        End With
        ' DoEvents lets the repainted grid show before ComputePT runs, which happens only when
        ' FO(nx).kampf is positive.
        System.Windows.Forms.Application.DoEvents()
        If FO(nx).kampf > 0 Then Call ComputePT()

        ' file_dirty is set after every completed fill, in all layouts.
        file_dirty = True
        Me.Cursor = Cursors.Default
        ' Button5 is enabled after every fill, Button3 in every layout except CheckBox5, Button6
        ' only for player seating, and Button9 only when it is visible.
        Button5.Enabled = True
        If CheckBox5.CheckState = 0 Then Button3.Enabled = True
        If Not FO(nx).Team Then Button6.Enabled = True
        If Button9.Visible Then Button9.Enabled = True

    End Sub

End Class
