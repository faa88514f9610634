' Builds a printed pairing list for round r of section nx and appends it, page by page, to
' rbox.Text. A hidden list box, lbox, serves as a sort buffer. Each paired player and each bye
' player gets a fixed-width key line, with the player id kept as item data. Once the list is
' sorted, every line is rebuilt from its key. With FixNameRange on, the list is printed once per
' name range, keeping only players whose initial is in that range. Pages are bounded by lpp, with
' StandardFooter closing each page and M2DocHeader opening the next.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module Module4
    ''' <summary>
    ''' Reads and changes shared state: prunder, prl1 and prl2 are set here, and lbox is filled and
    ''' then cleared. M2DocHeader, StandardFooter and SpaceSet format the pages and pad the lines.
    ''' mpswitch = 10 switches to a layout keyed on Sanct instead of the name, and that layout
    ''' ignores name ranges.
    ''' </summary>
    Private Sub M2DocList()
        ' j is the index of the next lbox item while lines are added; the print loop later reuses
        ' it to hold a bye player's id. i counts boards at first, then serves as the index of the
        ' sorted item.
        Dim j, i As Integer, PID, OPID As Integer
        Dim range As String()
        Dim s As String
        Dim lbl As String = ""
        Dim idnb As Integer
        Dim x As Integer
        Dim lineind As Boolean
        Dim lprg As Integer
        Dim lineprg As Integer

        ' With no ranges defined, range splitting is turned off, so the routine runs a single pass
        ' over everyone.
        If FixNameRange AndAlso nRanges = 0 Then
            FixNameRange = False
        End If
        ' prunder selects which of nrange1 to nrange6 is printed in the current pass. It starts at
        ' the first range.
        If FixNameRange Then
            prunder = 1
        End If
        ' lprg is the page number passed to M2DocHeader, and lineprg counts the lines written on
        ' the current page.
        lprg = 1
        lineprg = 0
        Do
            ' Each pass copies the letters of the current range into range. Only slots 1 to
            ' UBound-1 are filled and read, so slot 0 and the last slot stay unused.
            If FixNameRange AndAlso Not mpswitch = 10 Then
                Select Case prunder
                    Case 1
                        ReDim range(UBound(nrange1))
                        For x = 1 To UBound(range) - 1
                            range(x) = nrange1(x)
                        Next x
                    Case 2
                        ReDim range(UBound(nrange2))
                        For x = 1 To UBound(range) - 1
                            range(x) = nrange2(x)
                        Next x
                    Case 3
                        ReDim range(UBound(nrange3))
                        For x = 1 To UBound(range) - 1
                            range(x) = nrange3(x)
                        Next x
                    Case 4
                        ReDim range(UBound(nrange4))
                        For x = 1 To UBound(range) - 1
                            range(x) = nrange4(x)
                        Next x
                    Case 5
                        ReDim range(UBound(nrange5))
                        For x = 1 To UBound(range) - 1
                            range(x) = nrange5(x)
                        Next x
                    Case 6
                        ReDim range(UBound(nrange6))
                        For x = 1 To UBound(range) - 1
                            range(x) = nrange6(x)
                        Next x
                End Select
                ' The first and last letters of the range go into prl1 and prl2, where the header
                ' can read them.
                prl1 = range(1)
                prl2 = range(UBound(range) - 1)
                M2DocHeader(1)
            Else
                M2DocHeader(1)
            End If

            ' Both counters restart for each pass, because lbox is rebuilt from scratch every
            ' time.
            j = 0
            i = 1
            With lbox
                .Items.Clear()
                ' Sorting is turned off while items are added, so each new item takes index j and
                ' SetItemData attaches the id to the right line. Sorting is turned back on after
                ' all items are in.
                .Sorted = False
                .BeginUpdate()

                ' Loops over the boards, two players per board. i advances on every board, even a
                ' skipped one, so i + sTable(nx, r) stays the true board number. For example,
                ' board 3 with a table offset of 10 prints 13.
                For x = 1 To asp(nx) \ 2
                    ' A board is listed only when it holds a match and both player ids are set.
                    If Matches(nx, x, r).match > 0 AndAlso Matches(nx, x, r).a > 0 AndAlso Matches(nx, x, r).b > 0 Then
                        PID = Matches(nx, x, r).a
                        ' When mpswitch = 22, the first player's TeamSeed picks which board
                        ' supplies the opponent. For example, seed 1 on board 5 takes b from board
                        ' 7, seed 3 takes b from board 3, and any other seed keeps its own board.
                        If mpswitch = 22 Then
                            Select Case Players(Matches(nx, x, r).a).TeamSeed
                                Case 1
                                    OPID = Matches(nx, x + 2, r).b
                                Case 2
                                    OPID = Matches(nx, x, r).b
                                Case 3
                                    OPID = Matches(nx, x - 2, r).b
                                Case Else
                                    OPID = Matches(nx, x, r).b
                            End Select
                        Else
                            OPID = Matches(nx, x, r).b
                        End If
                        ' Without range splitting, or in Sanct mode, every player is listed.
                        ' Otherwise the line is kept only if the upper-cased first letter of the
                        ' name equals one of the range entries.
                        lineind = False
                        If Not FixNameRange OrElse mpswitch = 10 Then
                            lineind = True
                        Else
                            lbl = Mid(Players(PID).FullName, 1, 1).ToUpper
                            For v = 1 To UBound(range) - 1
                                ' The comparison is case-sensitive because ignoreCase is False, so
                                ' only an upper-case range letter can match the upper-cased
                                ' initial.
                                If String.Compare(lbl, range(v), False) = 0 Then
                                    lineind = True
                                    Exit For
                                End If
                            Next v
                        End If
                        If lineind Then
                            If Not mpswitch = 10 Then
                                ' The key line puts the name, cut or padded to 28 characters, in
                                ' columns 1 to 28. The board number follows in 29 to 32 and the
                                ' opponent id in 33 to 36. For example, board 5 against player 12
                                ' adds "   5  12". The print loop relies on these exact columns.
                                s = Mid(Players(PID).FullName, 1, 28)
                                If Len(s) < 28 Then s = s & SpaceSet(28, s)
                                s = s & String.Format("{0,4}", (i + sTable(nx, r)).ToString) & String.Format("{0,4}", (OPID).ToString)
                            Else
                                ' In Sanct mode the key line puts Sanct right-aligned in columns 1
                                ' to 10, the board in 11 to 14 and the opponent id in 15 to 18.
                                ' Sorting then follows Sanct instead of the name.
                                s = String.Format("{0,10}", (Players(PID).Sanct).ToString) & String.Format("{0,4}", (i + sTable(nx, r)).ToString) & String.Format("{0,4}", (OPID).ToString)
                            End If
                            .Items.Add(s)
                            ' The player id is stored as item data, because the print loop takes
                            ' the id from here and not from the text.
                            VB6.SetItemData(lbox, j, PID)
                            j += 1
                        End If
                        ' The opponent gets a mirrored line built the same way, with the first
                        ' player as its opponent, so each pairing appears once under each name.
                        lineind = False
                        If Not FixNameRange OrElse mpswitch = 10 Then
                            lineind = True
                        Else
                            lbl = UCase(Mid(Players(OPID).FullName, 1, 1))
                            For v = 1 To UBound(range) - 1
                                If String.Compare(lbl, range(v), False) = 0 Then
                                    lineind = True
                                    Exit For
                                End If
                            Next v
                        End If
                        If lineind Then
                            If Not mpswitch = 10 Then
                                s = Mid(Players(OPID).FullName, 1, 28)
                                If Len(s) < 28 Then s = s & SpaceSet(28, s)
                                s = s & String.Format("{0,4}", (i + sTable(nx, r)).ToString) & String.Format("{0,4}", (PID).ToString)
                            Else
                                s = String.Format("{0,10}", (Players(OPID).Sanct).ToString) & String.Format("{0,4}", (i + sTable(nx, r)).ToString) & String.Format("{0,4}", (PID).ToString)
                            End If
                            .Items.Add(s)
                            VB6.SetItemData(lbox, j, OPID)
                            j += 1
                        End If
                        i = i + 1
                    Else
                        i = i + 1
                    End If
                Next x


                ' Any player whose round-r opponent is ByeNb gets a bye line. The board column
                ' holds the player id x, but it is never printed, because bye rows show " --- "
                ' there.
                For x = 1 To asp(nx)
                    If Oppon(nx, x, r).opponent = ByeNb Then
                        lineind = False
                        If Not FixNameRange OrElse mpswitch = 10 Then
                            lineind = True
                        Else
                            lbl = UCase$(Mid$(Players(x).FullName, 1, 1))
                            For v = 1 To UBound(range) - 1
                                If String.Compare(lbl, range(v), False) = 0 Then
                                    lineind = True
                                    Exit For
                                End If
                            Next v
                        End If
                        If lineind Then
                            If Not mpswitch = 10 Then
                                s = Mid$(Players(x).FullName, 1, 28)
                                If Len(s) < 28 Then s = s & SpaceSet(28, s)
                                s = s & String.Format("{0,4}", (x).ToString) & String.Format("{0,4}", (ByeNb).ToString)
                            Else
                                s = String.Format("{0,10}", (Players(x).Sanct).ToString) & String.Format("{0,4}", (x).ToString) & String.Format("{0,4}", (ByeNb).ToString)
                            End If
                            .Items.Add(s)
                            VB6.SetItemData(lbox, j, x)
                            j = j + 1
                        End If
                    End If
                Next x

                ' In team events, the members of each team that is still in (not dropped and
                ' enrolled) are also listed against ByeNb. This applies only when the team's Byes
                ' count is at least r.
                If FO(nx).Team Then
                    For x = 1 To FO(nx).teams
                        If Team(x).Drop = 0 And Team(x).enrolled = 1 And Team(x).Byes > 0 Then
                            ' For example, with Byes = 2, the team's members are listed in rounds
                            ' 1 and 2 but not in round 3.
                            If Team(x).Byes >= r Then
                                If Team(x).p1 > 0 Then
                                    If Not mpswitch = 10 Then
                                        If Not FixNameRange Then
                                            s = Mid(Players(Team(x).p1).FullName, 1, 28)
                                            If Len(s) < 28 Then s = s & SpaceSet(28, s)
                                            s = s & String.Format("{0,4}", (Team(x).p1).ToString) & String.Format("{0,4}", (ByeNb).ToString)
                                            .Items.Add(s)
                                            VB6.SetItemData(lbox, j, (Team(x).p1))
                                            j += 1
                                        Else
                                            lineind = False
                                            lbl = UCase$(Mid$(Players(Team(x).p1).FullName, 1, 1))
                                            For v = 1 To UBound(range) - 1
                                                If String.Compare(lbl, range(v), False) = 0 Then
                                                    lineind = True
                                                    Exit For
                                                End If
                                            Next v
                                            If lineind Then
                                                s = Mid(Players(Team(x).p1).FullName, 1, 28)
                                                If Len(s) < 28 Then s = s & SpaceSet(28, s)
                                                s = s & String.Format("{0,4}", (Team(x).p1).ToString) & String.Format("{0,4}", (ByeNb).ToString)
                                                .Items.Add(s)
                                                VB6.SetItemData(lbox, j, (Team(x).p1))
                                                j += 1
                                            End If
                                        End If
                                    Else
                                        s = String.Format("{0,10}", (Players(Team(x).p1).Sanct).ToString)
                                        s = s & String.Format("{0,4}", (Team(x).p1).ToString) & String.Format("{0,4}", (ByeNb).ToString)
                                        .Items.Add(s)
                                        VB6.SetItemData(lbox, j, (Team(x).p1))
                                        j += 1
                                    End If
                                End If
                                ' The third member is checked only inside this block, so p3 is
                                ' listed only when p2 is set and the section's team_size is 3.
                                If Team(x).p2 > 0 Then
                                    If Team(x).p2 > 0 Then
                                        If Not mpswitch = 10 Then
                                            If Not FixNameRange Then
                                                s = Mid(Players(Team(x).p2).FullName, 1, 28)
                                                If Len(s) < 28 Then s = s & SpaceSet(28, s)
                                                s = s & String.Format("{0,4}", (Team(x).p2).ToString) & String.Format("{0,4}", (ByeNb).ToString)
                                                .Items.Add(s)
                                                VB6.SetItemData(lbox, j, (Team(x).p2))
                                                j += 1
                                            Else
                                                lineind = False
                                                lbl = UCase$(Mid$(Players(Team(x).p2).FullName, 1, 1))
                                                For v = 1 To UBound(range) - 1
                                                    If String.Compare(lbl, range(v), False) = 0 Then
                                                        lineind = True
                                                        Exit For
                                                    End If
                                                Next v
                                                If lineind Then
                                                    s = Mid(Players(Team(x).p2).FullName, 1, 28)
                                                    If Len(s) < 28 Then s = s & SpaceSet(28, s)
                                                    s = s & String.Format("{0,4}", (Team(x).p2).ToString) & String.Format("{0,4}", (ByeNb).ToString)
                                                    .Items.Add(s)
                                                    VB6.SetItemData(lbox, j, (Team(x).p2))
                                                    j += 1
                                                End If
                                            End If
                                        Else
                                            s = String.Format("{0,10}", (Players(Team(x).p2).Sanct).ToString)
                                            s = s & String.Format("{0,4}", (Team(x).p2).ToString) & String.Format("{0,4}", (ByeNb).ToString)
                                            .Items.Add(s)
                                            VB6.SetItemData(lbox, j, (Team(x).p2))
                                            j += 1
                                        End If
                                    End If

                                    If FO(nx).team_size = 3 Then
                                        If Team(x).p3 > 0 Then
                                            If Not mpswitch = 10 Then
                                                If Not FixNameRange Then
                                                    s = Mid(Players(Team(x).p3).FullName, 1, 28)
                                                    If Len(s) < 28 Then s = s & SpaceSet(28, s)
                                                    s = s & String.Format("{0,4}", (Team(x).p3).ToString) & String.Format("{0,4}", (ByeNb).ToString)
                                                    .Items.Add(s)
                                                    VB6.SetItemData(lbox, j, (Team(x).p3))
                                                    j += 1
                                                Else
                                                    lineind = False
                                                    lbl = UCase$(Mid$(Players(Team(x).p3).FullName, 1, 1))
                                                    For v = 1 To UBound(range) - 1
                                                        If String.Compare(lbl, range(v), False) = 0 Then
                                                            lineind = True
                                                            Exit For
                                                        End If
                                                    Next v
                                                    If lineind Then
                                                        s = Mid(Players(Team(x).p3).FullName, 1, 28)
                                                        If Len(s) < 28 Then s = s & SpaceSet(28, s)
                                                        s = s & String.Format("{0,4}", (Team(x).p3).ToString) & String.Format("{0,4}", (ByeNb).ToString)
                                                        .Items.Add(s)
                                                        VB6.SetItemData(lbox, j, (Team(x).p3))
                                                        j += 1
                                                    End If
                                                End If
                                            Else
                                                s = String.Format("{0,10}", (Players(Team(x).p3).Sanct).ToString) & String.Format("{0,4}", (Team(x).p3).ToString) & String.Format("{0,4}", (ByeNb).ToString)
                                                .Items.Add(s)
                                                VB6.SetItemData(lbox, j, (Team(x).p3))
                                                j += 1
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next x
                End If
                ' Turning Sorted on orders the key lines alphabetically, by name or by Sanct. Each
                ' line is then printed once, in sorted order.
                .Sorted = True
                .EndUpdate()
            End With
            ' Nothing is printed when the pass produced no lines. The ElseIf below decides whether
            ' the routine goes on.
            If lbox.Items.Count > 0 Then
                Try
                    With lbox
                        For i = 0 To .Items.Count - 1
                            ' The id comes back from item data. Lines whose id is not positive are
                            ' skipped and do not count toward the page.
                            PID = VB6.GetItemData(lbox, i)
                            If PID > 0 Then
                                If Not mpswitch = 10 Then
                                    ' idnb is the column where the opponent id starts in the key
                                    ' line: 33 after the 28-character name and the board, or 15
                                    ' after the 10-character Sanct and the board.
                                    idnb = 33
                                Else
                                    idnb = 15
                                End If
                                ' Val reads the 4-character opponent field as a number. If it
                                ' equals ByeNb, the row is a bye.
                                If Not Val(Mid(.GetItemText(.Items(i)), idnb, 4)) = ByeNb Then
                                    If Not mpswitch = 10 Then
                                        ' The board field sits just before the opponent field, at
                                        ' column 29. It is printed first, followed by two spaces.
                                        s = String.Format("{0,4}", Mid(.GetItemText(.Items(i)), idnb - 4, 4)) & "  "
                                    Else
                                        ' In Sanct mode the line starts with the PINmask text
                                        ' minus its first character. The board is added after it,
                                        ' from column 11.
                                        s = Mid(PINmask(Players(PID).Sanct, PID), 2) & " "
                                    End If
                                Else
                                    If Not mpswitch = 10 Then
                                        ' Bye rows show dashes in place of a board number.
                                        s = " ---  "
                                    Else
                                        s = Mid(PINmask(Players(PID).Sanct, PID), 2) & " "
                                    End If
                                End If
                                If Not mpswitch = 10 Then
                                    x = 35
                                    ' The name field holds up to 26 characters. With country codes
                                    ' on, it holds 20 characters plus the three-letter code in
                                    ' brackets. With player numbers on, it holds 22 characters
                                    ' plus "#" and the id. Country code wins if both options are
                                    ' set.
                                    If FO(nx).Play_Num = False And FO(nx).PlayerCountryCode = False Then
                                        s = s & Mid(Players(PID).FullName, 1, 26)
                                    Else
                                        If FO(nx).PlayerCountryCode Then
                                            s = s & Mid(Players(PID).FullName, 1, 20) & " [" & Find3Letter(Players(PID).CountryCode) & "]"
                                        Else
                                            s = s & Mid(Players(PID).FullName, 1, 22) & " #" & VB6.Format(PID)
                                        End If
                                    End If
                                    ' SpaceSet pads the line to column x, which is 35 here and 47
                                    ' in Sanct mode, so the score column lines up.
                                    s = s & SpaceSet(x, s)
                                    ' A score is shown only when kampf is above zero and Selim is
                                    ' off. Otherwise three blanks keep the columns aligned.
                                    If FO(nx).kampf > 0 AndAlso Not FO(nx).Selim Then
                                        ' Carried points are added only when Prolong is on and
                                        ' ProlongedInclude(nx) is true. For example, 3 points plus
                                        ' 1 carried prints "  4".
                                        If FO(nx).Prolong = False OrElse ProlongedInclude(nx) = False Then
                                            If FO(nx).DoubleElim = False Then
                                                If FO(nx).Team = False Then
                                                    s = s & String.Format("{0,3}", (Players(PID).Points).ToString)
                                                Else
                                                    s = s & String.Format("{0,3}", (Team(Players(PID).Team).Points).ToString)
                                                End If
                                            Else
                                                s = s & String.Format("{0,3}", (Players(PID).DoubleSeed).ToString)
                                            End If
                                        Else
                                            s = s & String.Format("{0,3}", (Players(PID).Points + Players(PID).Carried).ToString)
                                        End If
                                    Else
                                        ' Three blanks stand in for the missing score, so later
                                        ' padding still reaches the same columns.
                                        s = s & "   "
                                    End If
                                Else
                                    ' Sanct mode reads its own fields here: the opponent starts at
                                    ' column 15 and the board at column 11.
                                    If Not Val(Mid(.GetItemText(.Items(i)), 15, 4)) = ByeNb Then
                                        s = s & String.Format("{0,4}", Mid(.GetItemText(.Items(i)), 11, 4)) & "  "
                                    Else
                                        s = s & " ---  "
                                    End If
                                    x = 47
                                    If FO(nx).Play_Num = False And FO(nx).PlayerCountryCode = False Then
                                        s = s & Mid(Players(PID).FullName, 1, 26)
                                    Else
                                        If FO(nx).PlayerCountryCode Then
                                            s = s & Mid(Players(PID).FullName, 1, 20) & " [" & Find3Letter(Players(PID).CountryCode) & "]"
                                        Else
                                            s = s & Mid(Players(PID).FullName, 1, 22) & " #" & VB6.Format(PID)
                                        End If
                                    End If
                                    s = s & SpaceSet(x, s)
                                    If FO(nx).kampf > 0 AndAlso Not FO(nx).Selim Then
                                        If FO(nx).Prolong = False OrElse ProlongedInclude(nx) = False Then
                                            If FO(nx).DoubleElim = False Then
                                                If FO(nx).Team = False Then
                                                    s = s & String.Format("{0,3}", (Players(PID).Points).ToString)
                                                Else
                                                    s = s & String.Format("{0,3}", (Team(Players(PID).Team).Points).ToString)
                                                End If
                                            Else
                                                s = s & String.Format("{0,3}", (Players(PID).DoubleSeed).ToString)
                                            End If
                                        Else
                                            s = s & String.Format("{0,3}", (Players(PID).Points + Players(PID).Carried).ToString)
                                        End If
                                    Else
                                        s = s & "   "
                                    End If
                                End If
                                ' The line is padded again, to column 39 or 52, where the
                                ' opponent's name or the bye text begins.
                                If Not mpswitch = 10 Then
                                    x = 39
                                    idnb = 33
                                Else
                                    x = 52
                                    idnb = 15
                                End If
                                s = s & SpaceSet(x, s)
                                ' Bye rows print a bye label in place of an opponent's name.
                                If Val(Mid(.GetItemText(.Items(i)), idnb, 4)) = ByeNb Then
                                    ' The player id is read again from item data. This overwrites
                                    ' j, which is free by now because adding items is finished.
                                    j = VB6.GetItemData(lbox, i)
                                    If j > 0 Then
                                        If Not FO(nx).Team Then
                                            ' A Byes count below r gives a plain bye. Otherwise
                                            ' the bye counts as awarded. For example, Byes = 2
                                            ' prints BYE in round 3 but AWARDED BYE in round 2.
                                            If Players(j).Byes < r Then
                                                ' LV selects the wording. LV 2 uses the langL text
                                                ' alone, LV 4 wraps it in asterisks, and any other
                                                ' value uses the English text.
                                                Select Case LV
                                                    Case 2
                                                        s = s & langL(577, 1)
                                                    Case 4
                                                        s = s & "***  " & langL(577, 1) & "  ***"
                                                    Case Else
                                                        s = s & "***  BYE  ***"
                                                End Select
                                            Else
                                                Select Case LV
                                                    Case 2
                                                        s = s & langL(23, 1)
                                                    Case 4
                                                        s = s & "* " & langL(23, 1) & " *"
                                                    Case Else
                                                        s = s & "** AWARDED BYE **"
                                                End Select
                                            End If
                                        Else
                                            ' In team events, the team's Byes count decides
                                            ' between the plain and the awarded label. A player
                                            ' with no team gets no label.
                                            If Players(j).Team > 0 Then
                                                If Team(Players(j).Team).Byes < r Then
                                                    Select Case LV
                                                        Case 2
                                                            s = s & langL(577, 1)
                                                        Case 4
                                                            s = s & "***  " & langL(577, 1) & "  ***"
                                                        Case Else
                                                            s = s & "***  BYE  ***"
                                                    End Select
                                                Else
                                                    Select Case LV
                                                        Case 2
                                                            s = s & langL(23, 1)
                                                        Case 4
                                                            s = s & "* " & langL(23, 1) & " *"
                                                        Case Else
                                                            s = s & "** AWARDED BYE **"
                                                    End Select
                                                End If
                                            End If
                                        End If
                                    End If
                                Else
                                    ' For a paired row, the opponent id is read back from the key
                                    ' line and up to 20 characters of the opponent's name are
                                    ' added.
                                    OPID = CInt(Val(Mid(.GetItemText(.Items(i)), idnb, 4)))
                                    If OPID > 0 Then
                                        s = s & Mid(Players(OPID).FullName, 1, 20)
                                        If Not mpswitch = 10 Then
                                            If FO(nx).kampf > 0 AndAlso Not FO(nx).Selim Then
                                                ' In the name layout only, the opponent's score is
                                                ' padded to column 65 and printed 4 wide. It shows
                                                ' points, or DoubleSeed in double elimination.
                                                s = s & SpaceSet(65, s)
                                                If FO(nx).DoubleElim = False Then
                                                    If FO(nx).Team = False Then
                                                        s = s & String.Format("{0,4}", (Players(OPID).Points).ToString)
                                                    Else
                                                        s = s & String.Format("{0,4}", (Team(Players(OPID).Team).Points).ToString)
                                                    End If
                                                Else
                                                    s = s & String.Format("{0,4}", (Players(OPID).DoubleSeed))
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                                ' Each finished line is appended to the report text with a line
                                ' break.
                                With rbox
                                    .Text = .Text + s + vbCrLf
                                End With
                                lineprg = lineprg + 1
                                ' When the line count passes lpp, the page is closed with a
                                ' footer. The page number goes up and a new header starts the next
                                ' page.
                                If lpp < lineprg Then
                                    lprg = lprg + 1
                                    StandardFooter()
                                    lineprg = 0
                                    M2DocHeader(lprg)
                                End If
                            End If
                        Next i
                    End With
                Catch ex As Exception
                    ' On any error, the message shows the key line at the failing index and the
                    ' last ids used. The rest of the list for this pass is dropped, but the pass
                    ' still ends with its footer.
                    MsgBox(lbox.GetItemText(lbox.Items(i)) & " " & PID.ToString & " " & OPID.ToString)
                End Try
            ElseIf Not FixNameRange OrElse mpswitch = 10 Then
                ' An empty list of a single pass ends the routine at once: no footer, no alert
                ' window, and lbox is not cleared. An empty name range gets its page, and the
                ' later ranges follow.
                Exit Sub
            End If
            ' A single pass, without ranges or in Sanct mode, ends here after its footer.
            If Not FixNameRange OrElse mpswitch = 10 Then
                StandardFooter()
                Exit Do
            End If
            ' After the last range has been printed, the report ends with a final footer.
            If prunder >= nRanges Then
                StandardFooter()
                Exit Do
            End If
            ' Before the next range, the footer closes the page, and page and line counts restart.
            ' Each range is therefore numbered from page 1 under a fresh header.
            StandardFooter()
            lprg = 1
            lineprg = 0
            prunder = prunder + 1
        Loop
        ' The sort buffer is emptied once the report is written.
        lbox.Items.Clear()
        ' The alert window opens only if phone or email alerts are on and the section is
        ' sanctioned with an event_sanct longer than 10 characters. The run must also not be a
        ' collected print, and mpswitch must be 21 or 10.
        If (FO(nx).CellPhoneAlert OrElse FO(nx).CellEmailAlert) AndAlso FO(nx).sanct AndAlso Len(FO(nx).event_sanct) > 10 AndAlso Not CollectedPrint Then
            If mpswitch = 21 OrElse mpswitch = 10 Then
                ' A single frmCellPhone is kept in fCellPhone and reused. It is created once, as
                ' an MDI child of H1, then shown.
                If fCellPhone Is Nothing Then
                    fCellPhone = New frmCellPhone
                    fCellPhone.MdiParent = H1
                End If
                fCellPhone.Show()
            End If
        End If
    End Sub
End Module
