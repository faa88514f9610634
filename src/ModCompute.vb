' Computes the standings of event nx: points summed per round from the opponent tables, match and
' game counts read from the board tables, percentage tiebreakers with their opponent averages, and
' finally a ranking written into SMA. ComputePT leads the work; when a cut exists and the run is
' neither provisional nor range-selected, it first jumps to montage44 to fill Accum1b over rounds
' 1 to lastcut, then returns to keepcalc for the main pass into Accum1. Dropped entries are
' handled by drop_tie, which rebuilds their values over their own round span in Accum2, unless
' they take the values already kept in Accum1b. Exotic adds further tiebreakers per entry from
' Accum1 values, so CMWP, CGWP and Points must be filled before it runs. TieKey supplies the
' tiebreaker part of the sort key.
Option Strict Off
Option Explicit On
Module ModCompute
    ''' <summary>
    ''' ComputePT's sort key after the points: the tiebreaker strings of Games(Gfmtix), then 10000 -
    ''' k in five digits. AddStartPoints breaks a prolonged event's equal totals by it too.
    ''' </summary>
    Friend Function TieKey(ByVal k As Integer) As String
        Dim key As String = ""
        ' The key appends, in slot order, the string FindTiebreakerValueString gives for entry k
        ' and each tiebreaker code above zero; a slot holding zero adds nothing, so an event with
        ' no tiebreakers gets only the numeric suffix.
        For Each tbk As Integer In {Games(Gfmtix).Tiebreaker1, Games(Gfmtix).Tiebreaker2, Games(Gfmtix).Tiebreaker3}
            If tbk > 0 Then key = key & FindTiebreakerValueString(k, tbk)
        Next
        ' Five digits keep the suffix the same width for every k from 1 to 9999, so keys that
        ' agree up to here compare by the suffix alone; for k = 12 the suffix is "09988".
        Return key & Format$(10000 - k, "00000")
    End Function

    '------------------------------------------------------------------
    'Main Points computation routine. SelRange and Lastcut switches decide
    'on the swiss round range of the routine - first, last or only one.
    'This switches are ignored for final standings computation (SelRange
    'false, lastcut=0)
    'The data for the computation is the scoreboards from 1 to kampf
    'while passive rounds for cut tournament is just the following from lastcut
    'to kampf.
    '------------------------------------------------------------------
    '------------------------------------------------
    Public Sub ComputePT()
        ' Working variables: c2 to c1 is the round range whose points are summed, c3 to c1 the
        ' range whose match results feed the statistics, count the number of rounds selected, and
        ' rtmx1 and rtmx2 the two entries of the board being read.
        Dim r As Integer
        Dim q As Integer
        Dim i As Integer
        Dim k As Integer
        Dim j As Integer
        Dim s As Integer
        Dim sortstring As String
        Dim c1 As Integer
        Dim c2 As Integer
        Dim c3 As Integer
        Dim c4 As Integer
        Dim Gametix As Integer
        ' Statistics over rounds 1 to lastcut, filled only in the montage44 pass; an entry later
        ' takes these values instead of its own when it has Status 77 and its last counted round
        ' equals lastcut. It is allocated only when lastcut > 0 and neither Provi nor SelRange is
        ' set, which are the only cases in which that later branch can be reached.
        Dim Accum1b() As PtTb
        ' Slots 1 to 3 hold the event's tiebreaker codes; a slot left at zero matches no Case in
        ' the selected-scores loop and so adds nothing.
        Dim TBreaker(4) As Integer
        Dim TBreaker2(4) As Integer
        Dim count As Integer
        Dim rtmx1 As Integer
        Dim rtmx2 As Integer
        Dim gamesA As Integer
        Dim gamesB As Integer
        Dim gamesD As Integer
        Dim scr As Integer
        Dim t1 As Integer, t2 As Integer, t3 As Integer
        Dim Minipa As Boolean
        Dim mwin As Integer
        Dim opponindex As Integer
        Dim byeNo As Integer
        Dim pflag As Integer
        Dim r2 As Integer
        Dim r3 As Integer

        ' With On Error Resume Next a runtime error, such as an index beyond an array bound, does
        ' not stop the routine; execution goes on at the next statement, so a bad row can leave
        ' partial totals instead of raising an exception.
        On Error Resume Next
        ' With no round played there is nothing to compute, and SMA keeps its previous contents.
        If FO(nx).kampf < 1 Then Return

        'so2, so3 g!ltig, sollten menu0 gesperrt werden
        'daher immer so2. test, rest abschneiden
        If Not FO(nx).Team And asp(nx) = 0 Then Return
        ' A team event with no teams or no registered players has nothing to rank, so the routine
        ' returns before any array is resized.
        If FO(nx).Team And FO(nx).teams = 0 Then Return
        If FO(nx).Team And asp(nx) = 0 Then Return

        Minipa = False

        'bye player number for later
        byeNo = ByeNb

        ' Only positive codes are copied, so unused slots stay zero; these are the codes of the
        ' event's current format, while the cut pass uses those of Gametix.
        If Games(Gfmtix).Tiebreaker1 > 0 Then TBreaker(1) = Games(Gfmtix).Tiebreaker1
        If Games(Gfmtix).Tiebreaker2 > 0 Then TBreaker(2) = Games(Gfmtix).Tiebreaker2
        If Games(Gfmtix).Tiebreaker3 > 0 Then TBreaker(3) = Games(Gfmtix).Tiebreaker3

        ' Gametix is the game format of the cut round, taken from dciFormat for that round when it
        ' is set and from the event format otherwise. It is assigned only when lastcut > 0, and
        ' every later use of Gametix sits behind a lastcut > 0 test or inside montage44, which is
        ' reached only with lastcut > 0.
        If FO(nx).lastcut > 0 Then
            If dciFormat(nx, FO(nx).lastcut) > 0 Then
                Gametix = FindGameIndex(dciFormat(nx, FO(nx).lastcut))
            Else
                Gametix = FindGameIndex(FO(nx).format)
            End If
        End If

        ' Minipa makes a bye count as one won game instead of two in CGWP.
        If FO(nx).Miniature Or FO(nx).MultiPlayerMagic Then
            Minipa = True
        Else
            Minipa = False
        End If

        ' ReDim without Preserve gives a fresh array with every field zero, which is why all later
        ' sums add to the existing value without resetting it first; one spare slot beyond the
        ' entry count is allocated.
        If Not FO(nx).Team Then
            ReDim Accum1(asp(nx) + 1)
        Else
            ReDim Accum1(FO(nx).teams + 1)
        End If

        'first, set up provisional standings
        If FO(nx).lastcut > 0 Then
            ' When a cut exists and this is a full final computation, the statistics over rounds 1
            ' to lastcut must exist before the main pass, so montage44 fills Accum1b and jumps
            ' back to keepcalc. Accum1 has already been sized above, and montage44 does not touch
            ' it.
            If Not Provi Then
                If Not SelRange Then
                    If Not FO(nx).Team Then
                        ReDim Accum1b(asp(nx) + 1)
                    Else
                        ReDim Accum1b(FO(nx).teams + 1)
                    End If
                    GoTo montage44
                End If
            End If
        End If

keepcalc:
        ' Columns 1 to 3 of SMA are cleared for every possible row, not only for the current
        ' entries, so rows left over from a larger earlier field do not survive.
        If Not FO(nx).Team Then
            For r = 1 To MaxPlayers
                For q = 1 To 3
                    SMA(nx, r, q) = 0
                Next
            Next
        Else
            For r = 1 To MaxTeams
                For q = 1 To 3
                    SMA(nx, r, q) = 0
                Next
            Next
        End If

        ' c2 and c3 default to round 1; only the RTAC cut case below moves c3 past the cut, and
        ' only SelRange moves c2, so outside SelRange points are always summed from round 1.
        c2 = 1
        c3 = 1
        If SelRange Then
            ' Val turns the text into a number and yields 0 for text that does not start with
            ' digits. With rounds 3 to 5 entered, c2 = c3 = 3, c1 = 5 and count = 3; an end value
            ' of 0 skips the points block, which needs c1 > 0.
            c3 = Val(fStanRange.TextBox1.Text)
            c2 = c3
            c1 = Val(fStanRange.TextBox2.Text)
            count = c1 - c3 + 1
        Else
            ' When mpswitch is 88, the last round is kampf minus fWR.sindx, or fSideBoard.SBround
            ' when SB_switch is set, instead of kampf itself.
            If mpswitch <> 88 Then
                c1 = FO(nx).kampf
                count = FO(nx).kampf
            Else
                If Not SB_switch Then
                    c1 = FO(nx).kampf - fWR.sindx
                Else
                    c1 = fSideBoard.SBround
                End If
                count = c1
            End If
            ' For a provisional run, a program value above 1 replaces only the end of the range;
            ' count and the start keep the values computed above.
            If Provi Then
                If FO(nx).program > 1 Then
                    c1 = FO(nx).program
                End If
            End If
            ' With a cut and RTAC set, match statistics start after the cut. Example: kampf 7 and
            ' lastcut 4 give c3 = 5 and count = 3, while points are still summed over rounds 1 to
            ' 7. When the last counted round is not past the cut, c3 falls back to 1.
            If FO(nx).lastcut > 0 Then
                If FO(nx).RTAC Then
                    If mpswitch <> 88 Then
                        c3 = FO(nx).lastcut + 1
                        count = FO(nx).kampf - FO(nx).lastcut
                    Else
                        If Not SB_switch Then
                            If FO(nx).kampf - fWR.sindx > FO(nx).lastcut Then
                                c3 = FO(nx).lastcut + 1
                                count = FO(nx).kampf - fWR.sindx - FO(nx).lastcut
                            Else
                                c3 = 1
                                count = FO(nx).kampf - fWR.sindx
                            End If
                        Else
                            If fSideBoard.SBround > FO(nx).lastcut Then
                                c3 = FO(nx).lastcut + 1
                                count = fSideBoard.SBround - FO(nx).lastcut
                            Else
                                c3 = 1
                                count = FO(nx).kampf - fSideBoard.SBround
                            End If
                        End If
                    End If
                    ' In this branch count is kept at 1 or more, so the percentage section, which
                    ' needs count > 0, still runs when the subtractions above reach zero or below.
                    If count < 1 Then count = 1
                End If
            End If
        End If


        If Not FO(nx).Team Then
            ' scr is the number of entries ranked: players, or teams in a team event. It bounds
            ' the points loops, the bye loop and the sort.
            scr = asp(nx)
        Else
            scr = FO(nx).teams
        End If
        'SAFETY: NO NEW POINTS COMPUTED FROM NX>0 (DCI PASSIVE ROUND)
        If c1 > 0 Then
            If Not FO(nx).Team Then
                ' Points come from the per-round opponent table: entry r gets the points of each
                ' round from c2 to c1. Players(r).Points is overwritten and PointLoss reset, so a
                ' repeated call does not subtract the same penalty twice.
                For r = 1 To scr
                    For q = c2 To c1
                        Accum1(r).Points = Accum1(r).Points + Oppon(nx, r, q).points
                    Next q
                    Players(r).Points = Accum1(r).Points
                    Players(r).PointLoss = 0
                Next r
                ' Each warning with a point loss is applied to its player in turn. A loss larger
                ' than the current total sets the points to 0 rather than going negative, but the
                ' full loss is still added to PointLoss. Example: 6 points and a warning of 9 give
                ' 0 points and PointLoss 9. Accum1 and Players are changed together, so the sort,
                ' which reads Accum1, sees the penalty.
                If UBound(Warning) > 0 Then
                    For i = 1 To UBound(Warning)
                        If Warning(i).PointLoss > 0 Then
                            t1 = i
                            If Warning(t1).PlayerNo > 0 _
                                    AndAlso Warning(t1).PlayerNo <= asp(nx) Then
                                If (Players(Warning(t1).PlayerNo).Points >= Warning(t1).PointLoss) Then
                                    Accum1(Warning(t1).PlayerNo).Points = Accum1(Warning(t1).PlayerNo).Points - Warning(t1).PointLoss
                                    Players(Warning(t1).PlayerNo).Points = Players(Warning(t1).PlayerNo).Points - Warning(t1).PointLoss
                                Else
                                    Accum1(Warning(t1).PlayerNo).Points = 0
                                    Players(Warning(t1).PlayerNo).Points = 0
                                End If
                                Players(Warning(t1).PlayerNo).PointLoss = Players(Warning(t1).PlayerNo).PointLoss + Warning(t1).PointLoss
                            End If
                        End If
                    Next i
                End If
            Else
                ' Team events sum the team opponent table in the same way.
                For r = 1 To scr
                    For q = c2 To c1
                        Accum1(r).Points = Accum1(r).Points + Toppon(nx, r, q).points
                    Next q
                    Team(r).Points = Accum1(r).Points
                    Team(r).PointLoss = 0
                Next r
                ' Warnings name a player; the loss is taken from that player's team when the team
                ' index is valid, with the same floor at zero, and warnings for players without a
                ' valid team change nothing.
                If UBound(Warning) > 0 Then
                    For i = 1 To UBound(Warning)
                        If Warning(i).PointLoss > 0 Then
                            t2 = i
                            If Warning(t2).PlayerNo > 0 _
                                    AndAlso Warning(t2).PlayerNo <= asp(nx) Then
                                If Players(Warning(t2).PlayerNo).Team > 0 _
                                        AndAlso Players(Warning(t2).PlayerNo).Team <= FO(nx).teams Then
                                    If Team(Players(Warning(t2).PlayerNo).Team).Points >= Warning(t2).PointLoss Then
                                        Accum1(Players(Warning(t2).PlayerNo).Team).Points = Accum1(Players(Warning(t2).PlayerNo).Team).Points - Warning(t2).PointLoss
                                        Team(Players(Warning(t2).PlayerNo).Team).Points = Team(Players(Warning(t2).PlayerNo).Team).Points - Warning(t2).PointLoss
                                    Else
                                        Accum1(Players(Warning(t2).PlayerNo).Team).Points = 0
                                        Team(Players(Warning(t2).PlayerNo).Team).Points = 0
                                    End If
                                    Team(Players(Warning(t2).PlayerNo).Team).PointLoss = Team(Players(Warning(t2).PlayerNo).Team).PointLoss + Warning(t2).PointLoss
                                End If
                            End If
                        End If
                    Next i
                End If
            End If

            'Now copy team points to individuals
            If FO(nx).Team Then
                ' Every player gets the total of their team after penalties, so individual lists
                ' show team points; players without a valid team get 0.
                For r = 1 To asp(nx)
                    If Players(r).Team > 0 _
                            AndAlso Players(r).Team <= FO(nx).teams Then
                        Players(r).Points = Team(Players(r).Team).Points
                    Else
                        Players(r).Points = 0
                    End If
                Next r
                SavePlayers()
            End If
        End If

        '------------------------------------------------------------
        'NOW LOOP OVER THE SELECTED MATCHES (ONE OR MULTIPLE)
        'If this is a provisional calculation, then we skip this part
        If Not Provi Then
            ' Boards run from 1 to scr \ 2, so 9 entries read boards 1 to 4. A board counts only
            ' when its match field is positive and both sides are above 0; byes and empty boards
            ' leave mwin at 0 and add nothing.
            For r = 1 To scr \ 2
                For q = c3 To c1
                    If Not FO(nx).Team Then
                        mwin = 0
                        If Matches(nx, r, q).match > 0 Then
                            t1 = nx
                            t2 = r
                            t3 = q
                            rtmx1 = Matches(t1, t2, t3).a
                            rtmx2 = Matches(t1, t2, t3).b
                            If rtmx1 > 0 AndAlso rtmx2 > 0 Then
                                mwin = 1
                                gamesA = Matches(t1, t2, t3).da
                                gamesB = Matches(t1, t2, t3).db
                                ' A drawn-games value of 99 or more is read as no drawn games.
                                If Matches(t1, t2, t3).dd < 99 Then
                                    gamesD = Matches(t1, t2, t3).dd
                                Else
                                    gamesD = 0
                                End If
                            End If
                        End If
                    Else
                        mwin = 0
                        If TMatches(nx, r, q).match > 0 Then
                            t1 = nx
                            t2 = r
                            t3 = q
                            rtmx1 = TMatches(t1, t2, t3).a
                            rtmx2 = TMatches(t1, t2, t3).b
                            If rtmx1 > 0 AndAlso rtmx2 > 0 Then
                                mwin = 1
                                gamesA = TMatches(t1, t2, t3).ma
                                gamesB = TMatches(t1, t2, t3).mb
                                If TMatches(t1, t2, t3).md < 99 Then
                                    gamesD = TMatches(t1, t2, t3).md
                                Else
                                    gamesD = 0
                                End If
                            End If
                        End If
                    End If
                    'we now have a result (or non for a BYE or even unplayed match)
                    'so lets fill the tables Accum1(players).MatchesWon etc
                    If mwin = 1 Then
                        ' Both entries get a match played for every counted board, whatever the
                        ' result type.
                        Accum1(rtmx1).MatchesPlayed = Accum1(rtmx1).MatchesPlayed + 1
                        Accum1(rtmx2).MatchesPlayed = Accum1(rtmx2).MatchesPlayed + 1
                        ' Result type 1 records games. Results count further only when side a has
                        ' fewer than 7 games; otherwise the board adds a played match but no win,
                        ' draw or games. Example: 2-1 with no draws gives a the match win, both
                        ' entries 3 games played, a 2 games won and b 1.
                        If FO(nx).RT = 1 Then
                            If gamesA < 7 Then

                                'add matches won, played, drawn
                                ' standard games:
                                If gamesA > gamesB Then
                                    Accum1(rtmx1).MatchesWon = Accum1(rtmx1).MatchesWon + 1
                                ElseIf gamesB > gamesA Then
                                    Accum1(rtmx2).MatchesWon = Accum1(rtmx2).MatchesWon + 1
                                Else
                                    Accum1(rtmx1).MatchesDrawn = Accum1(rtmx1).MatchesDrawn + 1
                                    Accum1(rtmx2).MatchesDrawn = Accum1(rtmx2).MatchesDrawn + 1
                                End If

                                Accum1(rtmx1).GamesPlayed = Accum1(rtmx1).GamesPlayed + gamesA + gamesB + gamesD
                                Accum1(rtmx2).GamesPlayed = Accum1(rtmx2).GamesPlayed + gamesA + gamesB + gamesD

                                Accum1(rtmx1).GamesWon = Accum1(rtmx1).GamesWon + gamesA
                                Accum1(rtmx2).GamesWon = Accum1(rtmx2).GamesWon + gamesB

                                Accum1(rtmx1).GamesDrawn = Accum1(rtmx1).GamesDrawn + gamesD
                                Accum1(rtmx2).GamesDrawn = Accum1(rtmx2).GamesDrawn + gamesD
                            End If
                        Else
                            ' Any other result type compares the two values only: the higher one
                            ' wins the match, equal values are a draw, and no game counts are
                            ' kept, so CGWP stays zero for these events.
                            If gamesA = gamesB Then
                                Accum1(rtmx1).MatchesDrawn = Accum1(rtmx1).MatchesDrawn + 1
                                Accum1(rtmx2).MatchesDrawn = Accum1(rtmx2).MatchesDrawn + 1
                            Else
                                If gamesA > gamesB Then
                                    Accum1(rtmx1).MatchesWon = Accum1(rtmx1).MatchesWon + 1
                                Else
                                    Accum1(rtmx2).MatchesWon = Accum1(rtmx2).MatchesWon + 1
                                End If
                            End If
                        End If
                    End If
                Next q
            Next r

            'SELECTED SCORES-----------------------------------------------
            For s = 1 To 3
                ' Each of the three tiebreaker slots can ask for one extra per-board sum over
                ' rounds c3 to c1; the sums read the individual Matches table, with da for side a
                ' and db for side b.
                Select Case TBreaker(s)

                    '1.SELECTED SCORES POINTS
                    Case 19
                        ' Each side's own value on the board is added to its VictoryPoints.
                        For r = 1 To asp(nx) \ 2
                            For q = c3 To c1
                                If Matches(nx, r, q).match > 0 Then
                                    t1 = nx
                                    t2 = r
                                    t3 = q
                                    rtmx1 = Matches(t1, t2, t3).a
                                    rtmx2 = Matches(t1, t2, t3).b
                                    If rtmx1 > 0 AndAlso rtmx2 > 0 Then
                                        Accum1(rtmx1).VictoryPoints = Accum1(rtmx1).VictoryPoints + Matches(t1, t2, t3).da
                                        Accum1(rtmx2).VictoryPoints = Accum1(rtmx2).VictoryPoints + Matches(t1, t2, t3).db
                                    End If
                                End If
                            Next q
                        Next r

                        '7.SUMMARY SELECTED SCORES POINTS
                    Case 20
                        ' The same sum as code 19, kept in VictoryPointsSummary instead.
                        For r = 1 To asp(nx) \ 2
                            For q = c3 To c1
                                If Matches(nx, r, q).match > 0 Then
                                    t1 = nx
                                    t2 = r
                                    t3 = q
                                    rtmx1 = Matches(t1, t2, t3).a
                                    rtmx2 = Matches(t1, t2, t3).b
                                    If rtmx1 > 0 AndAlso rtmx2 > 0 Then
                                        Accum1(rtmx1).VictoryPointsSummary = Accum1(rtmx1).VictoryPointsSummary + Matches(t1, t2, t3).da
                                        Accum1(rtmx2).VictoryPointsSummary = Accum1(rtmx2).VictoryPointsSummary + Matches(t1, t2, t3).db
                                    End If
                                End If
                            Next q
                        Next r

                        '12.ROUND SCORE DIFFERENTIAL
                    Case 23
                        ' Each side gets its own value minus the other side's, so a board at 3 to
                        ' 1 adds 2 to a and -2 to b, and the two changes cancel.
                        For r = 1 To asp(nx) \ 2
                            For q = c3 To c1
                                If Matches(nx, r, q).match > 0 Then
                                    t1 = nx
                                    t2 = r
                                    t3 = q
                                    rtmx1 = Matches(t1, t2, t3).a
                                    rtmx2 = Matches(t1, t2, t3).b
                                    If rtmx1 > 0 AndAlso rtmx2 > 0 Then
                                        Accum1(rtmx1).RoundScoreDifferential = Accum1(rtmx1).RoundScoreDifferential + (Matches(t1, t2, t3).da - Matches(t1, t2, t3).db)
                                        Accum1(rtmx2).RoundScoreDifferential = Accum1(rtmx2).RoundScoreDifferential + (Matches(t1, t2, t3).db - Matches(t1, t2, t3).da)
                                    End If
                                End If
                            Next q
                        Next r

                        '13.SUMMARY SCORE DIFFERENTIAL
                    Case 24
                        ' The same differential as code 23, kept in SummaryScoreDifferential.
                        For r = 1 To asp(nx) \ 2
                            For q = c3 To c1
                                If Matches(nx, r, q).match > 0 Then
                                    t1 = nx
                                    t2 = r
                                    t3 = q
                                    rtmx1 = Matches(t1, t2, t3).a
                                    rtmx2 = Matches(t1, t2, t3).b
                                    If rtmx1 > 0 AndAlso rtmx2 > 0 Then
                                        Accum1(rtmx1).SummaryScoreDifferential = Accum1(rtmx1).SummaryScoreDifferential + (Matches(t1, t2, t3).da - Matches(t1, t2, t3).db)
                                        Accum1(rtmx2).SummaryScoreDifferential = Accum1(rtmx2).SummaryScoreDifferential + (Matches(t1, t2, t3).db - Matches(t1, t2, t3).da)
                                    End If
                                End If
                            Next q
                        Next r
                End Select
            Next s

            '------------------------------------------------------------------------
            'OPPONENT SECTION
            'Note: this calc uses Accum1(x).MatchesWon and Accum1(x).matchesPlayed!
            '------------------------------------------------------------------------
        End If 'Provi end

        ' Match and game percentages need the counts gathered above, so they are computed only in
        ' a non-provisional run. Accum1 CMWP and CGWP must be complete for every entry before the
        ' next loop averages them over opponents.
        If count > 0 AndAlso Not Provi Then
            For r = 1 To scr
                ' Byes are the rounds from c3 to c1 whose recorded opponent is the bye number;
                ' each bye counts as a match won.
                opponindex = 0
                If Not FO(nx).Team Then
                    For q = c3 To c1
                        If Oppon(nx, r, q).opponent = byeNo Then _
                                opponindex = opponindex + 1
                    Next q
                Else
                    If FO(nx).Team Then
                        For q = c3 To c1
                            If Toppon(nx, r, q).opponent = byeNo Then _
                                opponindex = opponindex + 1
                        Next q
                    End If
                End If
                Accum1(r).Byes = opponindex
                ' CMWP is (won plus byes) times the win weight tbmw, plus draws times tbmd, as a
                ' percentage of (played plus byes) times tbmw. Example: 3 won, 1 drawn, 5 played,
                ' 1 bye, tbmw 3 and tbmd 1 give (12 + 1) * 100 / 18 = 72.2. With tbmw 0 or no
                ' matches at all it is 0.
                If Accum1(r).MatchesPlayed + opponindex > 0 _
                        AndAlso FO(nx).tbmw > 0 Then
                    Accum1(r).CMWP = ((Accum1(r).MatchesWon + opponindex) * FO(nx).tbmw _
                                    + Accum1(r).MatchesDrawn * FO(nx).tbmd) * 100 / ((Accum1(r).MatchesPlayed + opponindex) * FO(nx).tbmw)
                Else
                    Accum1(r).CMWP = 0
                End If
                ' CGWP is set only for result type 1 with a positive tbdw; a bye counts as two won
                ' games, or one when Minipa is set. Example: 5 games won, 8 played, 1 bye and no
                ' draws give (5 + 2) * 100 / (8 + 2) = 70. Otherwise CGWP keeps its zero from the
                ' ReDim.
                If FO(nx).RT = 1 AndAlso FO(nx).tbdw > 0 Then
                    If Accum1(r).GamesPlayed + opponindex > 0 Then
                        If Not Minipa Then
                            Accum1(r).CGWP = ((Accum1(r).GamesWon + opponindex * 2) * FO(nx).tbdw _
                                            + Accum1(r).GamesDrawn * FO(nx).tbdd) * 100 / ((Accum1(r).GamesPlayed + opponindex * 2) * FO(nx).tbdw)
                        Else
                            Accum1(r).CGWP = ((Accum1(r).GamesWon + opponindex) * FO(nx).tbdw _
                                            + Accum1(r).GamesDrawn * FO(nx).tbdd) * 100 / ((Accum1(r).GamesPlayed + opponindex) * FO(nx).tbdw)
                        End If
                    Else
                        Accum1(r).CGWP = 0
                    End If
                End If
            Next r

            'exclude the byes for the OMWP total - this value isn't accessed by exotic
            For r = 1 To scr
                ' pflag 1 marks an entry whose statistics use the whole selected range: not
                ' dropped, or Status above 77. SelRange sends every entry through that path.
                pflag = 0
                If Not FO(nx).Team Then
                    If Players(r).Drop = 0 OrElse Players(r).Status > 77 Then pflag = 1
                Else
                    If Team(r).Drop = 0 OrElse Team(r).Status > 77 Then pflag = 1
                End If
                If pflag = 1 OrElse SelRange Then
                    opponindex = 0
                    If Not FO(nx).Team Then
                        For q = c3 To c1
                            ' Each real opponent adds its CMWP and CGWP, but never less than
                            ' 100/3, so an opponent at 20 adds 33.33. Rounds whose opponent number
                            ' is byeNo or higher add nothing to the sums.
                            j = Oppon(nx, r, q).opponent
                            If j > 0 Then
                                If j < byeNo Then
                                    'cap at 33.3333% for both OMWP and OGWP:
                                    If Accum1(j).CMWP > 100 / 3 Then
                                        Accum1(r).OMWP = Accum1(r).OMWP + Accum1(j).CMWP
                                    Else
                                        Accum1(r).OMWP = Accum1(r).OMWP + 100 / 3
                                    End If
                                    If Accum1(j).CGWP > 100 / 3 Then
                                        Accum1(r).OGWP = Accum1(r).OGWP + Accum1(j).CGWP
                                    Else
                                        Accum1(r).OGWP = Accum1(r).OGWP + 100 / 3
                                    End If
                                Else
                                    opponindex = opponindex + 1
                                End If
                            End If
                        Next q
                    Else
                        ' Teams average match percentages only; OGWP stays at zero.
                        For q = c3 To c1
                            j = Toppon(nx, r, q).opponent
                            If j > 0 Then
                                If j < byeNo Then
                                    'cap at 33.3333%
                                    If Accum1(j).CMWP > 100 / 3 Then
                                        Accum1(r).OMWP = Accum1(r).OMWP + Accum1(j).CMWP
                                    Else
                                        Accum1(r).OMWP = Accum1(r).OMWP + 100 / 3
                                    End If
                                End If
                            End If
                        Next q
                    End If
                    ' The divisor is matches played, not the number of opponents summed. Example:
                    ' opponents at 60, 20 and 50 over 3 played matches give (60 + 33.33 + 50) / 3
                    ' = 47.8.
                    If Accum1(r).MatchesPlayed > 0 Then
                        Accum1(r).OMWP = Accum1(r).OMWP / Accum1(r).MatchesPlayed
                        Accum1(r).OGWP = Accum1(r).OGWP / Accum1(r).MatchesPlayed
                    Else
                        Accum1(r).OMWP = 0
                        Accum1(r).OGWP = 0
                    End If
                    ' Exotic reads opponents' CMWP and CGWP from Accum1 as they stand at this
                    ' point: the values from the previous loop, or, for entries with a lower index
                    ' that took the drop path, the values already copied in from Accum2 or
                    ' Accum1b.
                    Exotic(c3, c1, Gfmtix, r)
                Else
                    'dropped or cut player: find the round range of the player
                    r3 = c3
                    r2 = c1
                    pflag = 0
                    If Not FO(nx).Team Then
                        ' pflag is reused: here 1 means Status below 77 with a drop round, so the
                        ' range ends at the drop round; Status exactly 77 takes the else branch
                        ' further down.
                        If Players(r).Status < 77 AndAlso Players(r).Drop > 0 Then pflag = 1
                    Else
                        If Team(r).Status < 77 AndAlso Team(r).Drop > 0 Then pflag = 1
                    End If
                    If pflag = 1 Then
                        ' The same rule repeats for each mode and for players or teams: r2 is the
                        ' drop round, or the current last round when the drop is at or after it.
                        ' With a cut and RTAC set, r3 is lastcut + 1 when the drop is after the
                        ' cut and 1 otherwise, and r2 is then the drop round. Example: lastcut 4,
                        ' RTAC and drop 6 give rounds 5 to 6; drop 3 gives rounds 1 to 3.
                        If mpswitch = 88 Then
                            If Not SB_switch Then
                                If Not FO(nx).Team Then
                                    If Players(r).Drop < FO(nx).kampf - fWR.sindx Then
                                        If FO(nx).lastcut = 0 Then
                                            r2 = Players(r).Drop
                                        ElseIf Not FO(nx).RTAC Then
                                            r2 = Players(r).Drop
                                        ElseIf Players(r).Drop > FO(nx).lastcut Then
                                            r2 = Players(r).Drop
                                            r3 = FO(nx).lastcut + 1
                                        Else
                                            r2 = Players(r).Drop
                                            r3 = 1
                                        End If
                                    Else
                                        If FO(nx).lastcut = 0 Then
                                            r2 = FO(nx).kampf - fWR.sindx
                                        ElseIf Not FO(nx).RTAC Then
                                            r2 = FO(nx).kampf - fWR.sindx
                                        ElseIf Players(r).Drop > FO(nx).lastcut Then
                                            r2 = Players(r).Drop
                                            r3 = FO(nx).lastcut + 1
                                        Else
                                            r2 = Players(r).Drop
                                            r3 = 1
                                        End If
                                    End If
                                Else
                                    If Team(r).Drop < FO(nx).kampf - fWR.sindx Then
                                        If FO(nx).lastcut = 0 Then
                                            r2 = Team(r).Drop
                                        ElseIf Not FO(nx).RTAC Then
                                            r2 = Team(r).Drop
                                        ElseIf Team(r).Drop > FO(nx).lastcut Then
                                            r2 = Team(r).Drop
                                            r3 = FO(nx).lastcut + 1
                                        Else
                                            r2 = Team(r).Drop
                                            r3 = 1
                                        End If
                                    Else
                                        If FO(nx).lastcut = 0 Then
                                            r2 = FO(nx).kampf - fWR.sindx
                                        ElseIf Not FO(nx).RTAC Then
                                            r2 = FO(nx).kampf - fWR.sindx
                                        ElseIf Team(r).Drop > FO(nx).lastcut Then
                                            r2 = Team(r).Drop
                                            r3 = FO(nx).lastcut + 1
                                        Else
                                            r2 = Team(r).Drop
                                            r3 = 1
                                        End If
                                    End If
                                End If
                            Else
                                If Not FO(nx).Team Then
                                    If Players(r).Drop < fSideBoard.SBround Then
                                        If FO(nx).lastcut = 0 Then
                                            r2 = Players(r).Drop
                                        ElseIf Not FO(nx).RTAC Then
                                            r2 = Players(r).Drop
                                        ElseIf Players(r).Drop > FO(nx).lastcut Then
                                            r2 = Players(r).Drop
                                            r3 = FO(nx).lastcut + 1
                                        Else
                                            r2 = Players(r).Drop
                                            r3 = 1
                                        End If
                                    Else
                                        If FO(nx).lastcut = 0 Then
                                            r2 = fSideBoard.SBround
                                        ElseIf Not FO(nx).RTAC Then
                                            r2 = fSideBoard.SBround
                                        ElseIf Players(r).Drop > FO(nx).lastcut Then
                                            r2 = Players(r).Drop
                                            r3 = FO(nx).lastcut + 1
                                        Else
                                            r2 = Players(r).Drop
                                            r3 = 1
                                        End If
                                    End If
                                Else
                                    If Team(r).Drop < fSideBoard.SBround Then
                                        If FO(nx).lastcut = 0 Then
                                            r2 = Team(r).Drop
                                        ElseIf Not FO(nx).RTAC Then
                                            r2 = Team(r).Drop
                                        ElseIf Team(r).Drop > FO(nx).lastcut Then
                                            r2 = Team(r).Drop
                                            r3 = FO(nx).lastcut + 1
                                        Else
                                            r2 = Team(r).Drop
                                            r3 = 1
                                        End If
                                    Else
                                        If FO(nx).lastcut = 0 Then
                                            r2 = fSideBoard.SBround
                                        ElseIf Not FO(nx).RTAC Then
                                            r2 = fSideBoard.SBround
                                        ElseIf Team(r).Drop > FO(nx).lastcut Then
                                            r2 = Team(r).Drop
                                            r3 = FO(nx).lastcut + 1
                                        Else
                                            r2 = Team(r).Drop
                                            r3 = 1
                                        End If
                                    End If
                                End If
                            End If
                        Else
                            ' Outside mpswitch 88 there is no current-round limit, so r2 is always
                            ' the drop round and only r3 depends on the cut.
                            If Not FO(nx).Team Then
                                If FO(nx).lastcut = 0 Then
                                    r2 = Players(r).Drop
                                ElseIf Not FO(nx).RTAC Then
                                    r2 = Players(r).Drop
                                ElseIf Players(r).Drop > FO(nx).lastcut Then
                                    r2 = Players(r).Drop
                                    r3 = FO(nx).lastcut + 1
                                Else
                                    r2 = Players(r).Drop
                                    r3 = 1
                                End If
                            Else
                                If FO(nx).lastcut = 0 Then
                                    r2 = Team(r).Drop
                                ElseIf Not FO(nx).RTAC Then
                                    r2 = Team(r).Drop
                                ElseIf Team(r).Drop > FO(nx).lastcut Then
                                    r2 = Team(r).Drop
                                    r3 = FO(nx).lastcut + 1
                                Else
                                    r2 = Team(r).Drop
                                    r3 = 1
                                End If
                            End If
                        End If
                        ' r2 is kept between 1 and the drop round.
                        If Not FO(nx).Team Then
                            If r2 < 1 Then
                                r2 = 1
                            ElseIf r2 > Players(r).Drop Then
                                r2 = Players(r).Drop
                            End If
                        Else
                            If r2 < 1 Then
                                r2 = 1
                            ElseIf r2 > Team(r).Drop Then
                                r2 = Team(r).Drop
                            End If
                        End If
                    Else
                        ' For Status 77 with a drop: outside mpswitch 88 the range ends at
                        ' lastcut; in mpswitch 88 mode it ends at the current last round, but
                        ' never past the drop round. r3 stays c3 here.
                        If mpswitch = 88 Then
                            If Not SB_switch Then
                                If Not FO(nx).Team Then
                                    r2 = FO(nx).kampf - fWR.sindx
                                    If r2 > Players(r).Drop Then r2 = Players(r).Drop
                                Else
                                    r2 = FO(nx).kampf - fWR.sindx
                                    If r2 > Team(r).Drop Then r2 = Team(r).Drop
                                End If
                            Else
                                If Not FO(nx).Team Then
                                    r2 = fSideBoard.SBround
                                    If r2 > Players(r).Drop Then r2 = Players(r).Drop
                                Else
                                    r2 = fSideBoard.SBround
                                    If r2 > Team(r).Drop Then r2 = Team(r).Drop
                                End If
                            End If
                        Else
                            If Not FO(nx).Team Then
                                If Players(r).Status = 77 Then
                                    r2 = FO(nx).lastcut
                                Else
                                    r2 = Players(r).Drop
                                End If
                            Else
                                If Team(r).Status = 77 Then
                                    r2 = FO(nx).lastcut
                                Else
                                    r2 = Team(r).Drop
                                End If
                            End If
                        End If
                    End If

                    ' When the range of a Status 77 entry ends exactly at the cut, the values from
                    ' the montage44 pass over rounds 1 to lastcut are used, and Exotic runs over
                    ' the same rounds with the cut round's format. Points are not replaced.
                    If Not FO(nx).Team Then
                        If FO(nx).lastcut > 0 AndAlso Players(r).Status = 77 _
                                AndAlso r2 = FO(nx).lastcut Then
                            Accum1(r).CMWP = Accum1b(r).CMWP
                            Accum1(r).CGWP = Accum1b(r).CGWP
                            Accum1(r).OMWP = Accum1b(r).OMWP
                            Accum1(r).OGWP = Accum1b(r).OGWP
                            Accum1(r).VictoryPoints = Accum1b(r).VictoryPoints
                            Accum1(r).VictoryPointsSummary = Accum1b(r).VictoryPointsSummary 'NE
                            Accum1(r).RoundScoreDifferential = Accum1b(r).RoundScoreDifferential 'NE
                            Accum1(r).SummaryScoreDifferential = Accum1b(r).SummaryScoreDifferential 'NE
                            Exotic(1, FO(nx).lastcut, Gametix, r)
                        Else
                            ' Otherwise drop_tie rebuilds the statistics over r3 to r2 for this
                            ' entry and its opponents in Accum2, and only this entry's values are
                            ' copied back; Exotic then uses the event's current format.
                            If Players(r).Status < 99 Then
                                drop_tie(r3, r2, r)
                                Accum1(r).CMWP = Accum2(r).CMWP
                                Accum1(r).CGWP = Accum2(r).CGWP
                                Accum1(r).OMWP = Accum2(r).OMWP
                                Accum1(r).OGWP = Accum2(r).OGWP
                                Accum1(r).VictoryPoints = Accum2(r).VictoryPoints
                                Accum1(r).VictoryPointsSummary = Accum2(r).VictoryPointsSummary
                                Accum1(r).RoundScoreDifferential = Accum2(r).RoundScoreDifferential
                                Accum1(r).SummaryScoreDifferential = Accum2(r).SummaryScoreDifferential
                                Exotic(r3, r2, Gfmtix, r)
                            End If
                        End If
                    Else
                        ' Teams copy only the four percentages.
                        If FO(nx).lastcut > 0 AndAlso Team(r).Status = 77 _
                                AndAlso r2 = FO(nx).lastcut Then
                            Accum1(r).CMWP = Accum1b(r).CMWP
                            Accum1(r).CGWP = Accum1b(r).CGWP
                            Accum1(r).OMWP = Accum1b(r).OMWP
                            Accum1(r).OGWP = Accum1b(r).OGWP
                            Exotic(1, FO(nx).lastcut, Gametix, r)
                        Else
                            If Team(r).Status < 99 Then
                                drop_tie(r3, r2, r)
                                Accum1(r).CMWP = Accum2(r).CMWP
                                Accum1(r).CGWP = Accum2(r).CGWP
                                Accum1(r).OMWP = Accum2(r).OMWP
                                Accum1(r).OGWP = Accum2(r).OGWP
                                Exotic(r3, r2, Gfmtix, r)
                            End If
                        End If
                    End If
                End If
            Next r
        End If 'provi again

        'NEW:SORT AND FILL SMA TABLE------------------------------
        With H1.AxMSFlexGrid1
            .Redraw = False
            .Clear()
            .Rows = 1
            .Cols = 2
            For r = 1 To scr
                ' The sort key is points in three digits, then each tiebreaker string, then 10000
                ' - r in five digits. String order matches numeric order only while points stay
                ' within 0..999 and r stays below 10000.
                ' Example: 9 points for entry 12 gives "009" + tiebreakers + "09988", with 12
                ' after the tab in column 1. On full ties the lower entry number gets the larger
                ' suffix and ranks higher.
                sortstring = Format$(Accum1(r).Points, "000") & TieKey(r) & vbTab & r.ToString
                .AddItem(sortstring)
            Next r
            ' Selecting rows 1 to the last in column 0 before setting Sort makes the grid sort
            ' every data row by the key column, as text without regard to case, in ascending
            ' order.
            .Row = 1
            .Col = 0
            .RowSel = .Rows - 1
            .ColSel = 0
            .Sort = MSFlexGridLib.SortSettings.flexSortStringNoCaseAscending
            ' SMA rows of the current entries are cleared in columns 1 to 4 before the ranking is
            ' written.
            For r = 1 To scr 'initialize
                For q = 1 To 4
                    SMA(nx, r, q) = 0
                Next q
            Next r
            c3 = 1
            .Col = 1
            ' Reading from the last row up turns the ascending sort into a ranking, so the largest
            ' key becomes rank 1. For each rank, SMA column 1 gets the points and column 3 the
            ' entry number read from grid column 1; columns 2 and 4 stay zero here.
            For r = .Rows - 1 To 1 Step -1
                .Row = r
                k = Val(.Text)
                SMA(nx, c3, 1) = Accum1(k).Points
                SMA(nx, c3, 3) = k
                c3 = c3 + 1
            Next r
            .Redraw = True
        End With

        ' Accum2 is shrunk to drop the per-entry copies from drop_tie, and Accum1b likewise when a
        ' cut exists; Accum1 keeps its values.
        ReDim Accum2(2) 'garbage collector, real ones deleted below
        If FO(nx).lastcut > 0 Then ReDim Accum1b(2)
        ' For individual events flagged tWorld, WorldsTeamTotalIndiv runs after the ranking is
        ' written.
        If Not FO(nx).Team And FO(nx).tWorld Then Call WorldsTeamTotalIndiv()
        ' Exit Sub stops the routine before the montage44 block below, which is entered only by
        ' the GoTo near the top.
        Exit Sub

' The cut pass repeats the match, selected-score and percentage steps for rounds 1 to lastcut into
' Accum1b, using the weights and result type of the cut round's format Gametix instead of the
' event's FO values, then returns to keepcalc for the normal pass.
montage44:
        If Not FO(nx).Team Then
            scr = asp(nx)
        Else
            scr = FO(nx).teams
        End If

        c4 = 1   'SECOND CALCULATION

        ' Boards and results are read as in the main pass; only the round range and the target
        ' array differ.
        For r = 1 To scr \ 2
            For q = c4 To FO(nx).lastcut
                If Not FO(nx).Team Then
                    mwin = 0
                    If Matches(nx, r, q).match > 0 Then
                        t1 = nx
                        t2 = r
                        t3 = q
                        rtmx1 = Matches(t1, t2, t3).a
                        rtmx2 = Matches(t1, t2, t3).b
                        If rtmx1 > 0 AndAlso rtmx2 > 0 Then
                            mwin = 1
                            gamesA = Matches(t1, t2, t3).da
                            gamesB = Matches(t1, t2, t3).db
                            ' As in the main pass, a drawn-games value of 99 or more counts as
                            ' none.
                            If Matches(t1, t2, t3).dd < 99 Then
                                gamesD = Matches(t1, t2, t3).dd
                            Else
                                gamesD = 0
                            End If
                        End If
                    End If
                Else
                    mwin = 0
                    If TMatches(nx, r, q).match > 0 Then
                        t1 = nx
                        t2 = r
                        t3 = q
                        rtmx1 = TMatches(t1, t2, t3).a
                        rtmx2 = TMatches(t1, t2, t3).b
                        If rtmx1 > 0 AndAlso rtmx2 > 0 Then
                            mwin = 1
                            gamesA = TMatches(t1, t2, t3).ma
                            gamesB = TMatches(t1, t2, t3).mb
                            If TMatches(t1, t2, t3).md < 99 Then
                                gamesD = TMatches(t1, t2, t3).md
                            Else
                                gamesD = 0
                            End If
                        End If
                    End If
                End If
                'we now have a result (or non for a BYE or even unplayed match)
                'so lets fill the tables Accum1b(players).MatchesWon etc
                If mwin = 1 Then
                    Accum1b(rtmx1).MatchesPlayed = Accum1b(rtmx1).MatchesPlayed + 1
                    Accum1b(rtmx2).MatchesPlayed = Accum1b(rtmx2).MatchesPlayed + 1
                    ' The cut format's ResultType replaces FO(nx).RT here, with the same rule that
                    ' results where side a has 7 or more games add only a played match.
                    If Games(Gametix).ResultType = 1 Then
                        If gamesA < 7 Then
                            ' standard games:
                            If gamesA > gamesB Then
                                Accum1b(rtmx1).MatchesWon = Accum1b(rtmx1).MatchesWon + 1
                            ElseIf gamesB > gamesA Then
                                Accum1b(rtmx2).MatchesWon = Accum1b(rtmx2).MatchesWon + 1
                            Else
                                Accum1b(rtmx1).MatchesDrawn = Accum1b(rtmx1).MatchesDrawn + 1
                                Accum1b(rtmx2).MatchesDrawn = Accum1b(rtmx2).MatchesDrawn + 1
                            End If
                            Accum1b(rtmx1).GamesPlayed = Accum1b(rtmx1).GamesPlayed + gamesA + gamesB + gamesD
                            Accum1b(rtmx2).GamesPlayed = Accum1b(rtmx2).GamesPlayed + gamesA + gamesB + gamesD

                            Accum1b(rtmx1).GamesWon = Accum1b(rtmx1).GamesWon + gamesA
                            Accum1b(rtmx2).GamesWon = Accum1b(rtmx2).GamesWon + gamesB

                            Accum1b(rtmx1).GamesDrawn = Accum1b(rtmx1).GamesDrawn + gamesD
                            Accum1b(rtmx2).GamesDrawn = Accum1b(rtmx2).GamesDrawn + gamesD
                            'done
                        End If
                    Else
                        'best out of 1
                        If gamesA = gamesB Then
                            Accum1b(rtmx1).MatchesDrawn = Accum1b(rtmx1).MatchesDrawn + 1
                            Accum1b(rtmx2).MatchesDrawn = Accum1b(rtmx2).MatchesDrawn + 1
                        Else
                            If gamesA > gamesB Then
                                Accum1b(rtmx1).MatchesWon = Accum1b(rtmx1).MatchesWon + 1
                            Else
                                Accum1b(rtmx2).MatchesWon = Accum1b(rtmx2).MatchesWon + 1
                            End If
                        End If
                    End If
                End If
            Next q
        Next r

        ' Tiebreaker codes also come from the cut format, so the extra sums over the cut rounds
        ' follow that format's choice.
        If Games(Gametix).Tiebreaker1 > 0 Then TBreaker2(1) = Games(Gametix).Tiebreaker1
        If Games(Gametix).Tiebreaker2 > 0 Then TBreaker2(2) = Games(Gametix).Tiebreaker2
        If Games(Gametix).Tiebreaker3 > 0 Then TBreaker2(3) = Games(Gametix).Tiebreaker3

        'SELECTED SCORES-----------------------------------------------
        For s = 1 To 3
            Select Case TBreaker2(s)

                '1.SELECTED SCORES POINTS
                Case 19
                    For r = 1 To scr \ 2
                        For q = c4 To FO(nx).lastcut
                            If Matches(nx, r, q).match > 0 Then
                                t1 = nx
                                t2 = r
                                t3 = q
                                rtmx1 = Matches(t1, t2, t3).a
                                rtmx2 = Matches(t1, t2, t3).b
                                If rtmx1 > 0 AndAlso rtmx2 > 0 Then
                                    Accum1b(rtmx1).VictoryPoints = Accum1b(rtmx1).VictoryPoints + Matches(t1, t2, t3).da
                                    Accum1b(rtmx2).VictoryPoints = Accum1b(rtmx2).VictoryPoints + Matches(t1, t2, t3).db
                                End If
                            End If
                        Next q
                    Next r

                    '7.SUMMARY SELECTED SCORES POINTS
                Case 20
                    For r = 1 To scr \ 2
                        For q = c4 To FO(nx).lastcut
                            If Matches(nx, r, q).match > 0 Then
                                t1 = nx
                                t2 = r
                                t3 = q
                                rtmx1 = Matches(t1, t2, t3).a
                                rtmx2 = Matches(t1, t2, t3).b
                                If rtmx1 > 0 AndAlso rtmx2 > 0 Then
                                    Accum1b(rtmx1).VictoryPointsSummary = Accum1b(rtmx1).VictoryPointsSummary + Matches(t1, t2, t3).da
                                    Accum1b(rtmx2).VictoryPointsSummary = Accum1b(rtmx2).VictoryPointsSummary + Matches(t1, t2, t3).db
                                End If
                            End If
                        Next q
                    Next r

                    '12.ROUND SCORE DIFFERENTIAL
                Case 23
                    For r = 1 To scr \ 2
                        For q = c4 To FO(nx).lastcut
                            If Matches(nx, r, q).match > 0 Then
                                t1 = nx
                                t2 = r
                                t3 = q
                                rtmx1 = Matches(t1, t2, t3).a
                                rtmx2 = Matches(t1, t2, t3).b
                                If rtmx1 > 0 AndAlso rtmx2 > 0 Then
                                    Accum1b(rtmx1).RoundScoreDifferential = Accum1b(rtmx1).RoundScoreDifferential + (Matches(t1, t2, t3).da - Matches(t1, t2, t3).db)
                                    Accum1b(rtmx2).RoundScoreDifferential = Accum1b(rtmx2).RoundScoreDifferential + (Matches(t1, t2, t3).db - Matches(t1, t2, t3).da)
                                End If
                            End If
                        Next q
                    Next r

                    '13.SUMMARY SCORE DIFFERENTIAL
                Case 24
                    For r = 1 To scr \ 2
                        For q = c4 To FO(nx).lastcut
                            If Matches(nx, r, q).match > 0 Then
                                t1 = nx
                                t2 = r
                                t3 = q
                                rtmx1 = Matches(t1, t2, t3).a
                                rtmx2 = Matches(t1, t2, t3).b
                                If rtmx1 > 0 AndAlso rtmx2 > 0 Then
                                    Accum1b(rtmx1).SummaryScoreDifferential = Accum1b(rtmx1).SummaryScoreDifferential + (Matches(t1, t2, t3).da - Matches(t1, t2, t3).db)
                                    Accum1b(rtmx2).SummaryScoreDifferential = Accum1b(rtmx2).SummaryScoreDifferential + (Matches(t1, t2, t3).db - Matches(t1, t2, t3).da)
                                End If
                            End If
                        Next q
                    Next r
            End Select
        Next s

        'OPPONENT SECTION
        'Note: this calc uses Accum1b(x).MatchesWon and Accum1b(x).matchesPlayed!
        For r = 1 To scr
            ' Byes in rounds 1 to lastcut count as won matches, as in the main pass.
            opponindex = 0
            If Not FO(nx).Team Then
                For q = c4 To FO(nx).lastcut
                    If Oppon(nx, r, q).opponent = byeNo Then _
                            opponindex = opponindex + 1
                Next q
            Else
                If FO(nx).Team Then
                    For q = c4 To FO(nx).lastcut
                        If Toppon(nx, r, q).opponent = byeNo Then _
                            opponindex = opponindex + 1
                    Next q
                End If
            End If
            Accum1b(r).Byes = opponindex
            ' Weights come from the cut format's TBMatchWinPoints and TBMatchDrawPoints; the
            ' formula is the same as for CMWP in the main pass.
            If Accum1b(r).MatchesPlayed + opponindex > 0 _
                    AndAlso Games(Gametix).TBMatchWinPoints > 0 Then
                Accum1b(r).CMWP = ((Accum1b(r).MatchesWon + opponindex) * Games(Gametix).TBMatchWinPoints _
                                + Accum1b(r).MatchesDrawn * Games(Gametix).TBMatchDrawPoints) * 100 / ((Accum1b(r).MatchesPlayed + opponindex) * Games(Gametix).TBMatchWinPoints)
            Else
                Accum1b(r).CMWP = 0
            End If
            ' A bye counts as two games when the cut format's WinnerMaxGames is above 1, and as
            ' one game otherwise, the same rule drop_tie uses to set Minipa.
            If Games(Gametix).ResultType = 1 AndAlso Games(Gametix).TBGameWinPoints > 0 Then
                If Accum1b(r).GamesPlayed + opponindex > 0 Then
                    If Games(Gametix).WinnerMaxGames > 1 Then
                        Accum1b(r).CGWP = ((Accum1b(r).GamesWon + opponindex * 2) * Games(Gametix).TBGameWinPoints _
                                        + Accum1b(r).GamesDrawn * Games(Gametix).TBGameDrawPoints) * 100 / ((Accum1b(r).GamesPlayed + opponindex * 2) * Games(Gametix).TBGameWinPoints)
                    Else
                        Accum1b(r).CGWP = ((Accum1b(r).GamesWon + opponindex) * Games(Gametix).TBGameWinPoints _
                                        + Accum1b(r).GamesDrawn * Games(Gametix).TBGameDrawPoints) * 100 / ((Accum1b(r).GamesPlayed + opponindex) * Games(Gametix).TBGameWinPoints)
                    End If
                Else
                    Accum1b(r).CGWP = 0
                End If
            End If
        Next r
        ' This loop starts only after every CMWP and CGWP over the cut rounds exists, because each
        ' entry's average reads its opponents' values; the 100/3 floor is the same as in the main
        ' pass.
        For r = 1 To scr
            If Not FO(nx).Team Then
                For q = c4 To FO(nx).lastcut
                    j = Oppon(nx, r, q).opponent
                    If j > 0 Then
                        If j < byeNo Then
                            If Accum1b(j).CMWP > 100 / 3 Then
                                Accum1b(r).OMWP = Accum1b(r).OMWP + Accum1b(j).CMWP
                            Else
                                Accum1b(r).OMWP = Accum1b(r).OMWP + 100 / 3
                            End If
                            If Accum1b(j).CGWP > 100 / 3 Then
                                Accum1b(r).OGWP = Accum1b(r).OGWP + Accum1b(j).CGWP
                            Else
                                Accum1b(r).OGWP = Accum1b(r).OGWP + 100 / 3
                            End If
                        End If
                    End If
                Next q
            Else
                For q = c4 To FO(nx).lastcut
                    j = Toppon(nx, r, q).opponent
                    If j > 0 Then
                        If j < byeNo Then
                            If Accum1b(j).CMWP > 100 / 3 Then
                                Accum1b(r).OMWP = Accum1b(r).OMWP + Accum1b(j).CMWP
                            Else
                                Accum1b(r).OMWP = Accum1b(r).OMWP + 100 / 3
                            End If
                        End If
                    End If
                Next q
            End If
            ' The divisor is the number of matches played before the cut; an entry without such
            ' matches gets 0 for both averages.
            If Accum1b(r).MatchesPlayed > 0 Then
                Accum1b(r).OMWP = Accum1b(r).OMWP / Accum1b(r).MatchesPlayed
                Accum1b(r).OGWP = Accum1b(r).OGWP / Accum1b(r).MatchesPlayed
            Else
                Accum1b(r).OMWP = 0
                Accum1b(r).OGWP = 0
            End If
        Next r


        ' Back to keepcalc for the main pass; Accum1b now holds the cut-round values used for
        ' Status 77 entries.
        GoTo keepcalc

    End Sub

    ''' <summary>
    ''' Fills Accum2 with statistics over rounds tbsr2 to r2, but only for entry ix and the entries
    ''' it met in those rounds; ComputePT copies back the values of ix alone. Accum2 is reallocated
    ''' on each call, so nothing from a previous entry remains.
    ''' </summary>
    Private Sub drop_tie(ByVal tbsr2 As Integer, ByVal r2 As Integer, ByVal ix As Integer)
        '------------------------------------------------------------------------
        '    PURPOSE: work sub to calculate tiebreakers for drop and cut players
        '------------------------------------------------------------------------

        Dim d As Integer
        Dim inx As Integer
        Dim i As Integer
        Dim k As Integer
        Dim r As Integer
        Dim q As Integer
        Dim s As Integer
        Dim t As Integer
        Dim j As Integer
        Dim t1 As Integer, t2 As Integer, t3 As Integer
        Dim playerA As Integer, playerB As Integer
        Dim c2 As Integer, c3 As Integer, c4 As Integer, c5 As Integer, c6 As Integer
        Dim vic As Integer
        Dim opp2 As Boolean
        Dim byecount As Integer
        Dim byeNo As Integer
        Dim tieflg() As Integer
        Dim Gametix As Integer
        Dim Minipa As Boolean
        Dim TBreaker(4) As Integer

        Minipa = False

        'bye player number for later
        byeNo = ByeNb

        If Not FO(nx).Team Then
            inx = asp(nx)
        Else
            inx = FO(nx).teams
        End If

        ' There is one slot per entry plus a spare, all zero. Entries outside the set computed
        ' below keep CMWP 0, and because the opponent averages floor each value at 100/3, such an
        ' opponent of an opponent counts as 33.33.
        ReDim Accum2(inx + 1)
        ' The format is the one of the last round r2, falling back to the event format; its
        ' WinnerMaxGames decides Minipa and its codes decide the extra sums.
        If dciFormat(nx, r2) > 0 Then
            Gametix = FindGameIndex(dciFormat(nx, r2))
        Else
            Gametix = FindGameIndex(FO(nx).format)
        End If
        'Set up info about how many sets to win etc
        If Games(Gametix).WinnerMaxGames < 2 Then Minipa = True Else Minipa = False

        If Games(Gametix).Tiebreaker1 > 0 Then TBreaker(1) = Games(Gametix).Tiebreaker1
        If Games(Gametix).Tiebreaker2 > 0 Then TBreaker(2) = Games(Gametix).Tiebreaker2
        If Games(Gametix).Tiebreaker3 > 0 Then TBreaker(3) = Games(Gametix).Tiebreaker3

        'SELECTED SCORES-----------------------------------------------
        For s = 1 To 3
            Select Case TBreaker(s)

                '1.SELECTED SCORES POINTS
                Case 19
                    ' The extra sums cover every board in the range, not only the boards of ix,
                    ' since only the value of ix is copied back.
                    For r = 1 To inx \ 2
                        For q = tbsr2 To r2
                            If Matches(nx, r, q).match > 0 Then
                                t1 = nx
                                t2 = r
                                t3 = q
                                playerA = Matches(t1, t2, t3).a
                                playerB = Matches(t1, t2, t3).b
                                If playerA > 0 AndAlso playerB > 0 Then
                                    Accum2(playerA).VictoryPoints = Accum2(playerA).VictoryPoints + Matches(t1, t2, t3).da
                                    Accum2(playerB).VictoryPoints = Accum2(playerB).VictoryPoints + Matches(t1, t2, t3).db
                                End If
                            End If
                        Next q
                    Next r

                    '7.SUMMARY SELECTED SCORES POINTS
                Case 20
                    For r = 1 To asp(nx) \ 2
                        For q = tbsr2 To r2
                            If Matches(nx, r, q).match > 0 Then
                                t1 = nx
                                t2 = r
                                t3 = q
                                playerA = Matches(t1, t2, t3).a
                                playerB = Matches(t1, t2, t3).b
                                If playerA > 0 AndAlso playerB > 0 Then
                                    Accum2(playerA).VictoryPointsSummary = Accum2(playerA).VictoryPointsSummary + Matches(t1, t2, t3).da
                                    Accum2(playerB).VictoryPointsSummary = Accum2(playerB).VictoryPointsSummary + Matches(t1, t2, t3).db
                                End If
                            End If
                        Next q
                    Next r

                    '12.ROUND SCORE DIFFERENTIAL
                Case 23
                    For r = 1 To asp(nx) \ 2
                        For q = tbsr2 To r2
                            If Matches(nx, r, q).match > 0 Then
                                t1 = nx
                                t2 = r
                                t3 = q
                                playerA = Matches(t1, t2, t3).a
                                playerB = Matches(t1, t2, t3).b
                                If playerA > 0 AndAlso playerB > 0 Then
                                    Accum2(playerA).RoundScoreDifferential = Accum2(playerA).RoundScoreDifferential + (Matches(t1, t2, t3).da - Matches(t1, t2, t3).db)
                                    Accum2(playerB).RoundScoreDifferential = Accum2(playerB).RoundScoreDifferential + (Matches(t1, t2, t3).db - Matches(t1, t2, t3).da)
                                End If
                            End If
                        Next q
                    Next r

                    '13.SUMMARY SCORE DIFFERENTIAL
                Case 24
                    For r = 1 To asp(nx) \ 2
                        For q = tbsr2 To r2
                            If Matches(nx, r, q).match > 0 Then
                                t1 = nx
                                t2 = r
                                t3 = q
                                playerA = Matches(t1, t2, t3).a
                                playerB = Matches(t1, t2, t3).b
                                If playerA > 0 AndAlso playerB > 0 Then
                                    Accum2(playerA).SummaryScoreDifferential = Accum2(playerA).SummaryScoreDifferential + (Matches(t1, t2, t3).da - Matches(t1, t2, t3).db)
                                    Accum2(playerB).SummaryScoreDifferential = Accum2(playerB).SummaryScoreDifferential + (Matches(t1, t2, t3).db - Matches(t1, t2, t3).da)
                                End If
                            End If
                        Next q
                    Next r
            End Select
        Next s

        ' tieflg lists the opponents of ix in the range, in round order from index 1; opponent
        ' numbers from byeNo upward are left out. Its r2 + 1 slots hold at least one opponent per
        ' round, and unused slots stay zero, which never equals a board side because only sides
        ' above 0 are tested.
        ReDim tieflg(r2 + 1)  'opponents of player ix
        'preset tieflg array
        k = 1
        If Not FO(nx).Team Then
            For d = tbsr2 To r2
                If Oppon(nx, ix, d).opponent < byeNo Then
                    tieflg(k) = Oppon(nx, ix, d).opponent
                    k = k + 1
                End If
            Next d
        Else
            For d = tbsr2 To r2
                If Toppon(nx, ix, d).opponent < byeNo Then
                    tieflg(k) = Toppon(nx, ix, d).opponent
                    k = k + 1
                End If
            Next d
        End If
        ' A board counts when one side is ix or one of its opponents, so each opponent gets all of
        ' its own matches in the range, not only the one against ix; both sides' counts grow.
        For r = 1 To inx \ 2  'once for each half the number of players
            For d = tbsr2 To r2 'loop over matches to find win and loss
                If Not FO(nx).Team Then
                    vic = 0
                    If Matches(nx, r, d).match > 0 Then
                        c2 = Matches(nx, r, d).a
                        c3 = Matches(nx, r, d).b
                        If c2 > 0 AndAlso c3 > 0 Then
                            'does the match involve player ix?
                            If ix = c2 OrElse ix = c3 Then
                                vic = 1
                            Else
                                'the following section checks if the match involved a tied player
                                For t = 1 To r2
                                    If c2 = tieflg(t) Then
                                        vic = 1
                                        GoTo skipex1
                                    ElseIf c3 = tieflg(t) Then
                                        vic = 1
                                        GoTo skipex1
                                    End If
                                Next t
                            End If
skipex1:
                            If vic = 1 Then
                                c4 = Matches(nx, r, d).da
                                c5 = Matches(nx, r, d).db
                                If Matches(nx, r, d).dd < 99 Then
                                    c6 = Matches(nx, r, d).dd
                                Else
                                    c6 = 0
                                End If
                            End If
                        End If
                    End If
                Else
                    vic = 0
                    If TMatches(nx, r, d).match > 0 Then
                        c2 = TMatches(nx, r, d).a
                        c3 = TMatches(nx, r, d).b
                        ' For teams the three result values are read before the involvement test,
                        ' which scans the same tieflg slots as the individual case.
                        If c2 > 0 AndAlso c3 > 0 Then
                            c4 = TMatches(nx, r, d).ma
                            c5 = TMatches(nx, r, d).mb
                            If TMatches(nx, r, d).md < 99 Then
                                c6 = TMatches(nx, r, d).md
                            Else
                                c6 = 0
                            End If
                            'does the match involve a tied player?
                            If c2 = ix OrElse c3 = ix Then
                                vic = 1
                            Else
                                For t = 1 To UBound(tieflg) - 1
                                    If c2 = tieflg(t) OrElse c3 = tieflg(t) Then
                                        vic = 1
                                        GoTo skipex1t
                                    End If
                                Next t
                            End If
skipex1t:
                        End If
                    End If
                End If
                ' Result type 1 counts games as in ComputePT, with the same limit of under 7 for
                ' side a; result type 3 compares the two values only; any other type adds only the
                ' played match.
                If vic = 1 Then
                    ' if yes, add both players matches played, won and drawn.
                    Accum2(c2).MatchesPlayed = Accum2(c2).MatchesPlayed + 1
                    Accum2(c3).MatchesPlayed = Accum2(c3).MatchesPlayed + 1
                    If FO(nx).RT = 1 Then
                        If c4 < 7 Then
                            If c4 > c5 Then
                                Accum2(c2).MatchesWon = Accum2(c2).MatchesWon + 1
                            Else
                                If c5 > c4 Then
                                    Accum2(c3).MatchesWon = Accum2(c3).MatchesWon + 1
                                Else
                                    Accum2(c2).MatchesDrawn = Accum2(c2).MatchesDrawn + 1
                                    Accum2(c3).MatchesDrawn = Accum2(c3).MatchesDrawn + 1
                                End If
                            End If

                            Accum2(c2).GamesPlayed = Accum2(c2).GamesPlayed + c4 + c5 + c6
                            Accum2(c3).GamesPlayed = Accum2(c3).GamesPlayed + c4 + c5 + c6

                            ' same for games won and drawn
                            Accum2(c2).GamesWon = Accum2(c2).GamesWon + c4
                            Accum2(c3).GamesWon = Accum2(c3).GamesWon + c5
                            Accum2(c2).GamesDrawn = Accum2(c2).GamesDrawn + c6
                            Accum2(c3).GamesDrawn = Accum2(c3).GamesDrawn + c6
                        End If
                    ElseIf FO(nx).RT = 3 Then
                        If c4 = c5 Then
                            Accum2(c2).MatchesDrawn = Accum2(c2).MatchesDrawn + 1
                            Accum2(c3).MatchesDrawn = Accum2(c3).MatchesDrawn + 1
                        Else
                            If c4 > c5 Then
                                Accum2(c2).MatchesWon = Accum2(c2).MatchesWon + 1
                            Else
                                Accum2(c3).MatchesWon = Accum2(c3).MatchesWon + 1
                            End If
                            ' end matches won
                        End If
                    End If
                End If
            Next d
        Next r
        '---------------------------------------------------------------
        'NOW COMPUTE THE PROVISIONAL CMWP, CGWP and OMWP vales for player ix
        '---------------------------------------------------------------
        For d = 1 To inx
            opp2 = False
            If d = ix Then
                opp2 = True
            Else
                For t = 1 To r2
                    If d = tieflg(t) Then
                        opp2 = True
                        GoTo skipex2
                    End If
                Next t
            End If
skipex2:
            If opp2 = True Then
                byecount = 0
                If Not FO(nx).Team Then
                    For k = tbsr2 To r2
                        If Oppon(nx, d, k).opponent = byeNo Then _
                                byecount = byecount + 1
                    Next k
                Else
                    For k = tbsr2 To r2
                        If Toppon(nx, d, k).opponent = byeNo Then _
                                byecount = byecount + 1
                    Next k
                End If
                Accum2(d).Byes = byecount
                ' The weights and the result type are the event's FO values, not those of the
                ' round format; only Minipa and the tiebreaker codes come from Gametix.
                If Accum2(d).MatchesPlayed + byecount > 0 _
                        AndAlso FO(nx).tbmw > 0 Then
                    Accum2(d).CMWP = ((Accum2(d).MatchesWon + byecount) * FO(nx).tbmw + Accum2(d).MatchesDrawn * FO(nx).tbmd) * 100 / ((Accum2(d).MatchesPlayed + byecount) * FO(nx).tbmw)
                Else
                    Accum2(d).CMWP = 0
                End If
                If FO(nx).RT = 1 AndAlso FO(nx).tbdw > 0 Then
                    If Accum2(d).GamesPlayed + byecount > 0 Then
                        If Not Minipa Then
                            Accum2(d).CGWP = ((Accum2(d).GamesWon + byecount * 2) * FO(nx).tbdw _
                                + Accum2(d).GamesDrawn * FO(nx).tbdd) * 100 / ((Accum2(d).GamesPlayed + byecount * 2) * FO(nx).tbdw)
                        Else
                            Accum2(d).CGWP = ((Accum2(d).GamesWon + byecount) * FO(nx).tbdw _
                                + Accum2(d).GamesDrawn * FO(nx).tbdd) * 100 / ((Accum2(d).GamesPlayed + byecount) * FO(nx).tbdw)
                        End If
                    Else
                        Accum2(d).CGWP = 0
                    End If
                End If
            End If
        Next d

        'NOW COMPLETES OMWP and OGWP CALCULATION:
        For d = 1 To inx
            opp2 = False
            If d = ix Then
                opp2 = True
            Else
                For t = 1 To UBound(tieflg) - 1
                    If d = tieflg(t) Then
                        opp2 = True
                        GoTo skipex3
                    End If
                Next t
            End If
skipex3:
            If opp2 = True Then
                If Not FO(nx).Team Then
                    For i = tbsr2 To r2
                        j = Oppon(nx, d, i).opponent
                        If j > 0 Then
                            If j < byeNo Then
                                If Accum2(j).CMWP > 100 / 3 Then
                                    Accum2(d).OMWP = Accum2(d).OMWP + Accum2(j).CMWP
                                Else
                                    Accum2(d).OMWP = Accum2(d).OMWP + 100 / 3
                                End If
                                If Accum2(j).CGWP > 100 / 3 Then
                                    Accum2(d).OGWP = Accum2(d).OGWP + Accum2(j).CGWP
                                Else
                                    Accum2(d).OGWP = Accum2(d).OGWP + 100 / 3
                                End If
                            End If
                        End If
                    Next i
                Else
                    For i = tbsr2 To r2
                        j = Toppon(nx, d, i).opponent
                        ' Teams skip only the bye number itself and average match percentages
                        ' only.
                        If j <> byeNo AndAlso j > 0 Then
                            If Accum2(j).CMWP > 100 / 3 Then
                                Accum2(d).OMWP = Accum2(d).OMWP + Accum2(j).CMWP
                            Else
                                Accum2(d).OMWP = Accum2(d).OMWP + 100 / 3
                            End If
                        End If
                    Next i
                End If
                ' Members of the set without a played match in the range get 0 for both averages.
                If Accum2(d).MatchesPlayed > 0 Then
                    Accum2(d).OMWP = Accum2(d).OMWP / Accum2(d).MatchesPlayed
                    Accum2(d).OGWP = Accum2(d).OGWP / Accum2(d).MatchesPlayed
                Else
                    Accum2(d).OMWP = 0
                    Accum2(d).OGWP = 0
                End If
            End If
        Next d

    End Sub

    ''' <summary>
    ''' Adds tiebreakers for entry ix over rounds tbsr4 to r4, each only when one of the format's
    ''' three codes asks for it or UserConfig.Tester is set. It reads CMWP, CGWP and Points from
    ''' Accum1 and the per-round Oppon or Toppon tables, and writes only fields of Accum1(ix).
    ''' </summary>
    Private Sub Exotic(ByVal tbsr4 As Integer, ByVal r4 As Integer, ByVal Gfmtix4 As Integer, ByVal ix As Integer)

        'computes the exotic tiebreakers of player ix for the rounds tbsr4 to r4
        'ACCORDING TO DCI OPPONENTS (rule 2.9.2)
        Dim ok As Boolean = False
        Dim y5 As Integer
        Dim e1, e2, g1, g2 As Integer
        Dim y2, y4 As Integer
        Dim m2 As Integer
        Dim rx As Integer

        ok = False

        ' y4 is the number of entries; every part below skips opponent numbers outside 1 to y4,
        ' such as 0.
        If Not FO(nx).Team Then
            y4 = asp(nx)
        Else
            y4 = FO(nx).teams
        End If

        ' Codes 14 and 15 share one computation of OOMWP and OOGWP.
        If Games(Gfmtix4).Tiebreaker1 = 14 OrElse
        Games(Gfmtix4).Tiebreaker2 = 14 OrElse
        Games(Gfmtix4).Tiebreaker3 = 14 OrElse
        Games(Gfmtix4).Tiebreaker1 = 15 OrElse
        Games(Gfmtix4).Tiebreaker2 = 15 OrElse
        Games(Gfmtix4).Tiebreaker3 = 15 OrElse
        UserConfig.Tester Then

            '-----------------------------------------------------------------
            'include the tie break on your own tie break (rule 2.9.2 iii b)
            'part 1: opponents win %=====================================
            '-----------------------------------------------------------------
            If Not FO(nx).Team Then
                Accum1(ix).OOMWP = 0
                Accum1(ix).OOGWP = 0
                m2 = 0
                ' For each opponent of ix in the range, every valid opponent of that opponent in
                ' the same range is added, ix included, each floored at 100/3; m2 counts these
                ' pairs. Example: two opponents who each met three valid entries give m2 = 6, and
                ' both sums are divided by 6.
                For g1 = tbsr4 To r4
                    e1 = Oppon(nx, ix, g1).opponent
                    If e1 <= 0 OrElse e1 > y4 _
                            Then GoTo skiptfx
                    y2 = e1
                    For g2 = tbsr4 To r4
                        e2 = Oppon(nx, y2, g2).opponent
                        If e2 <= 0 OrElse e2 > y4 _
                                Then GoTo skiptfx2
                        m2 = m2 + 1
                        If (Accum1(Oppon(nx, y2, g2).opponent).CMWP > 100 / 3) Then
                            Accum1(ix).OOMWP = Accum1(ix).OOMWP + Accum1(Oppon(nx, y2, g2).opponent).CMWP
                        Else
                            Accum1(ix).OOMWP = Accum1(ix).OOMWP + 100 / 3
                        End If
                        If (Accum1(Oppon(nx, y2, g2).opponent).CGWP > 100 / 3) Then
                            Accum1(ix).OOGWP = Accum1(ix).OOGWP + Accum1(Oppon(nx, y2, g2).opponent).CGWP
                        Else
                            Accum1(ix).OOGWP = Accum1(ix).OOGWP + 100 / 3
                        End If
skiptfx2:
                    Next g2
skiptfx:
                Next g1
                If m2 > 0 Then
                    Accum1(ix).OOMWP = Accum1(ix).OOMWP / m2
                    Accum1(ix).OOGWP = Accum1(ix).OOGWP / m2
                Else
                    Accum1(ix).OOMWP = 0  'prevent division by 0!
                    Accum1(ix).OOGWP = 0
                End If
            Else
                'same for teams
                Accum1(ix).OOMWP = 0
                ' Teams compute only OOMWP; OOGWP stays 0.
                Accum1(ix).OOGWP = 0
                m2 = 0
                For g1 = tbsr4 To r4
                    e1 = Toppon(nx, ix, g1).opponent
                    If e1 <= 0 OrElse e1 > y4 _
                            Then GoTo skiptft
                    y2 = e1
                    For g2 = tbsr4 To r4
                        e2 = Toppon(nx, y2, g2).opponent
                        If e2 <= 0 OrElse e2 > y4 _
                                Then GoTo skiptft2
                        m2 = m2 + 1
                        If (Accum1(Toppon(nx, y2, g2).opponent).CMWP > 100 / 3) Then
                            Accum1(ix).OOMWP = Accum1(ix).OOMWP + Accum1(Toppon(nx, y2, g2).opponent).CMWP
                        Else
                            Accum1(ix).OOMWP = Accum1(ix).OOMWP + 100 / 3
                        End If
skiptft2:
                    Next g2
skiptft:
                Next g1
                If m2 > 0 Then
                    Accum1(ix).OOMWP = Accum1(ix).OOMWP / m2
                Else
                    Accum1(ix).OOMWP = 0  'prevent division by 0!
                End If
            End If
        End If

        ' Code 16 gives DOMWP.
        If Games(Gfmtix4).Tiebreaker1 = 16 OrElse
        Games(Gfmtix4).Tiebreaker2 = 16 OrElse
        Games(Gfmtix4).Tiebreaker3 = 16 OrElse
        UserConfig.Tester Then

            'finally the difference between ix and oppos:
            '2. direct opponents win percentage==========================
            '(same with points dif. instead of wins)
            '-----------------------------------------------------------
            If Not FO(nx).Team Then
                rx = 0 'number of matches played individuals!
                Accum1(ix).DOMWP = 0 'diff opponents winning %
                ' Only rounds that ix won on the round points of the opponent table count: the
                ' opponent's CMWP, floored at 100/3, is averaged over those wins. Example: wins
                ' against opponents at 70 and 25 give (70 + 33.33) / 2 = 51.7; with no win the
                ' value is 0.
                For g1 = tbsr4 To r4
                    e1 = Oppon(nx, ix, g1).opponent
                    If e1 > 0 AndAlso e1 <= y4 _
                            Then
                        If Oppon(nx, ix, g1).points > _
                                Oppon(nx, e1, g1).points _
                                Then
                            rx = rx + 1
                            If (Accum1(Oppon(nx, ix, g1).opponent).CMWP > 100 / 3) Then
                                Accum1(ix).DOMWP = Accum1(ix).DOMWP + Accum1(Oppon(nx, ix, g1).opponent).CMWP
                            Else
                                Accum1(ix).DOMWP = Accum1(ix).DOMWP + 100 / 3
                            End If
                        End If
                    End If
                Next g1
                If rx > 0 Then
                    Accum1(ix).DOMWP = Accum1(ix).DOMWP / rx
                Else
                    Accum1(ix).DOMWP = 0
                End If
            Else
                rx = 0 'number of matches played
                Accum1(ix).DOMWP = 0
                For g1 = tbsr4 To r4
                    e1 = Toppon(nx, ix, g1).opponent
                    If e1 > 0 AndAlso e1 <= y4 Then
                        If Toppon(nx, ix, g1).points > Toppon(nx, e1, g1).points _
                                Then
                            rx = rx + 1
                            If (Accum1(Toppon(nx, ix, g1).opponent).CMWP > 100 / 3) Then
                                Accum1(ix).DOMWP = Accum1(ix).DOMWP + Accum1(Toppon(nx, ix, g1).opponent).CMWP
                            Else
                                Accum1(ix).DOMWP = Accum1(ix).DOMWP + 100 / 3
                            End If
                        End If
                    End If
                Next g1
                If rx > 0 Then
                    Accum1(ix).DOMWP = Accum1(ix).DOMWP / rx
                Else
                    Accum1(ix).DOMWP = 0
                End If
            End If
        End If

        ' Code 17 gives DCMWP.
        If Games(Gfmtix4).Tiebreaker1 = 17 OrElse
                Games(Gfmtix4).Tiebreaker2 = 17 OrElse
                Games(Gfmtix4).Tiebreaker3 = 17 OrElse
        UserConfig.Tester Then
            '------------------------------------------------------
            '3. direct conceded match percentage (>=2 opps point):
            '------------------------------------------------------
            If Not FO(nx).Team Then
                rx = 0
                Accum1(ix).DCMWP = 0
                ' Only opponents with the same total Points as ix count. A round won on round
                ' points adds tbmw, a drawn round adds tbmd and a loss adds nothing; the sum over
                ' the rx such opponents is divided by rx * tbmw. Example: tbmw 3 with one win and
                ' one loss gives 3 / 6 = 0.5, stored as 50.
                For g1 = tbsr4 To r4
                    e1 = Oppon(nx, ix, g1).opponent
                    If e1 > 0 AndAlso e1 <= y4 _
                            Then
                        If Accum1(Oppon(nx, ix, g1).opponent).Points = _
                                Accum1(ix).Points _
                                Then
                            rx = rx + 1
                            If Oppon(nx, ix, g1).points > _
                                    Oppon(nx, e1, g1).points _
                              Then
                                Accum1(ix).DCMWP = Accum1(ix).DCMWP + FO(nx).tbmw
                            ElseIf Oppon(nx, ix, g1).points = _
                                    Oppon(nx, e1, g1).points _
                              Then
                                Accum1(ix).DCMWP = Accum1(ix).DCMWP + FO(nx).tbmd
                            End If
                        End If
                    End If
                Next g1
                ' Below one third the value becomes 100/3, and with no tied opponent or tbmw 0 it
                ' is also 100/3, so DCMWP is never below 33.33.
                If rx > 0 AndAlso FO(nx).tbmw > 0 Then
                    Accum1(ix).DCMWP = Accum1(ix).DCMWP / (rx * FO(nx).tbmw)
                    If Accum1(ix).DCMWP < 1 / 3 Then
                        Accum1(ix).DCMWP = 100 / 3
                    Else
                        Accum1(ix).DCMWP = Accum1(ix).DCMWP * 100
                    End If
                Else
                    Accum1(ix).DCMWP = 100 / 3
                End If
            Else
                rx = 0
                Accum1(ix).DCMWP = 0
                For g1 = tbsr4 To r4
                    e1 = Toppon(nx, ix, g1).opponent
                    If e1 > 0 AndAlso e1 <= y4 _
                            Then
                        If Accum1(Toppon(nx, ix, g1).opponent).Points = _
                                Accum1(ix).Points _
                                Then
                            rx = rx + 1
                            If Toppon(nx, ix, g1).points > _
                                    Toppon(nx, e1, g1).points _
                                    Then
                                Accum1(ix).DCMWP = Accum1(ix).DCMWP + FO(nx).tbmw
                            ElseIf Toppon(nx, ix, g1).points = _
                                    Toppon(nx, e1, g1).points _
                                    Then
                                Accum1(ix).DCMWP = Accum1(ix).DCMWP + FO(nx).tbmd
                            End If
                        End If
                    End If
                Next g1
                If rx > 0 AndAlso FO(nx).tbmw > 0 Then
                    Accum1(ix).DCMWP = Accum1(ix).DCMWP / (rx * FO(nx).tbmw)
                    If Accum1(ix).DCMWP < 1 / 3 Then
                        Accum1(ix).DCMWP = 100 / 3
                    Else
                        Accum1(ix).DCMWP = Accum1(ix).DCMWP * 100
                    End If
                Else
                    Accum1(ix).DCMWP = 100 / 3
                End If
            End If
        End If

        ' Code 18 gives DCS, which is 1 or 0.
        If Games(Gfmtix4).Tiebreaker1 = 18 OrElse
        Games(Gfmtix4).Tiebreaker2 = 18 OrElse
        Games(Gfmtix4).Tiebreaker3 = 18 OrElse
        UserConfig.Tester Then
            '------------------------------------------------------
            '4. Draw strength: (very expensive algorithm)
            '------------------------------------------------------
            If Not FO(nx).Team Then
                'first the loop stuff - check for same points total:
                rx = 1
                ' DCS stays 1 only if ix met and beat, on round points from tbsr4 to r4, every
                ' other entry with the same total Points. The first tied entry that ix did not
                ' meet, or met and did not beat, sets it to 0 and ends the search; with no other
                ' entry on the same points DCS is 1.
                Accum1(ix).DCS = 0
                y5 = y4
                For e1 = 1 To y5
                    If Accum1(e1).Points = Accum1(ix).Points _
                            Then
                        If e1 <> ix Then
                            ok = False
                            'now, check to see if this opponent will beat
                            'player ix
                            For g1 = tbsr4 To r4
                                ' If ix met e1 more than once, any round not won sets rx to 0 and
                                ' leaves this inner loop; ok records that the two met at all.
                                If Oppon(nx, ix, g1).opponent = e1 Then
                                    ok = True
                                    ' THIS IF IS THE SO4 FIX FOR TEST
                                    If Oppon(nx, ix, g1).points <= _
                                           Oppon(nx, e1, g1).points Then
                                        rx = 0
                                        Exit For
                                    End If
                                End If
                            Next g1
                            ' A tied entry that ix never met also gives 0.
                            If rx = 0 OrElse ok = False _
                                    Then
                                'no additional check for dropped player
                                rx = 0
                                Exit For
                            End If
                        End If
                    End If
                Next e1
                Accum1(ix).DCS = rx
            Else
                ' Teams follow the same rule, using the team opponent table.
                rx = 1
                Accum1(ix).DCS = 0
                y5 = y4
                For e1 = 1 To y5
                    If Accum1(e1).Points = Accum1(ix).Points _
                            Then
                        If e1 <> ix Then
                            ok = False
                            'now, check to see if this opponent will beat
                            'player ix
                            For g1 = tbsr4 To r4
                                If Toppon(nx, ix, g1).opponent = e1 Then
                                    ok = True
                                    ' THIS IF IS THE SO4 FIX FOR TEST
                                    If Toppon(nx, ix, g1).points <= _
                                           Toppon(nx, e1, g1).points Then
                                        rx = 0
                                        Exit For
                                    End If
                                End If
                            Next g1
                            If rx = 0 OrElse ok = False _
                                    Then
                                'no additional check for dropped player
                                rx = 0
                                Exit For
                            End If
                        End If
                    End If
                Next e1
                Accum1(ix).DCS = rx
            End If
        End If

    End Sub

End Module
