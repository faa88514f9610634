' Builds plain-text report pages in rbox: a team standings table, a list of grid index values, and
' the page header for a player listing. Each page starts with a header routine that clears rbox
' only on the first page and otherwise appends, then stamps a page number built on the text
' FirstLine leaves in linie. Rows are appended one line at a time into the shared linie buffer.
' Line counters are compared against lpp to decide when StandardFooter and a fresh header are
' needed. Column layout depends on shared flags such as FO(nx), tb, MBCS, SelRange and
' PreRegSwitch, so the headers and rows must read the same settings to stay aligned.
Option Strict Off
Option Explicit On

Imports AxMSFlexGridLib.AxMSFlexGrid
Imports Microsoft.VisualBasic.Compatibility
Imports VB = Microsoft.VisualBasic
Imports System.Math

Partial Module Module4

    ''' <summary>
    ''' Writes the standings page header for page pnr. On page 1 it replaces the whole rbox text,
    ''' and on later pages it appends, so pTStandings must call it with pnr = 1 before any row is
    ''' written.
    ''' </summary>
    Private Sub pTStandingsHeader(ByVal pnr As Integer)

        Dim tsiz As Integer

        With rbox

            If pnr = 1 Then
                .Text = ""
                .Text &= vbCrLf
            Else
                .Text &= vbCrLf
            End If

            FirstLine()

            .Text &= linie & langL(503, 1) & " " & pnr & vbCrLf & vbCrLf

            If Not SelRange Then
                ' When the current round kampf equals ar, the title uses the final-standings text;
                ' otherwise it uses the interim wording. Pro events printed in amateur mode use
                ' text 1672 in both cases.
                If FO(nx).kampf = FO(nx).ar Then
                    linie = Space(15)
                    If FO(nx).ProFlag = 0 OrElse Not Amateur Then
                        linie &= langL(949, 1) & " " & FO(nx).kampf & " " & Now
                    Else
                        linie &= langL(1672, 1) & FO(nx).kampf & " " & Now
                    End If
                Else
                    If FO(nx).ProFlag = 0 OrElse Not Amateur Then
                        linie = Space(15) & langL(780, 1) & " " & langL(610, 1) & FO(nx).kampf & " " & Now
                    Else
                        linie = Space(15) & langL(1672, 1) & FO(nx).kampf & " " & Now
                    End If
                End If
                .Text &= linie & vbCrLf
            Else
                ' With a selected range, the title shows the two bounds typed into fStanRange
                ' instead of the round number.
                .Text &= Space(15) & langL(780, 1) & " " & menusL(53) & langL(1306, 1) & fStanRange.TextBox1.Text & " - " & fStanRange.TextBox2.Text & " " & Now & vbCrLf
            End If
            .Text &= " " & vbCrLf
            ' In multibyte-character mode the English labels are used, likely because padding by
            ' character count would misalign wide glyphs. A rank label longer than 5 characters
            ' also falls back to " Rank" so that the 5-wide rank column holds.
            If Not MBCS Then
                If Len(langL(497, 1)) <= 5 Then
                    linie = String.Format("{0,5}", langL(497, 1))
                Else
                    linie = " Rank"
                End If
            Else
                linie = " Rank"
            End If
            linie = linie & " "
            If Not MBCS Then
                linie = linie & langL(780, 1)
            Else
                linie = linie & "Team"
            End If

            ' SpaceSet pads linie so the points label lands at a fixed position (tsiz 44). The
            ' data rows pad to 34 before a 5-wide points field, so the points columns line up.
            tsiz = 44
            linie = linie & SpaceSet(tsiz, linie & langL(422, 1))
            linie = linie & langL(422, 1)

            ' The tiebreaker header takes two lines: a bracket caption starting at column 46, then
            ' short names right-aligned in fields 6, 9 and 9 wide to sit over the values written
            ' by pTStandings.
            If tb = 1 Then
                tsiz = 46
                linie = linie & SpaceSet(tsiz, linie) & "<----- Tiebreakers ----->"
                .Text &= linie & vbCrLf
                linie = Space(tsiz)
                If Games(Gfmtix).Tiebreaker1 > 0 Then
                    linie = linie & String.Format("{0,6}", FindTiebreakerShort(Games(Gfmtix).Tiebreaker1))
                End If
                If Games(Gfmtix).Tiebreaker2 > 0 Then
                    linie = linie & String.Format("{0,9}", FindTiebreakerShort(Games(Gfmtix).Tiebreaker2))
                End If
                If Games(Gfmtix).Tiebreaker3 > 0 Then
                    linie = linie & String.Format("{0,9}", FindTiebreakerShort(Games(Gfmtix).Tiebreaker3))
                End If
            End If
            .Text &= linie & vbCrLf & vbCrLf

        End With

    End Sub

    ''' <summary>
    ''' Prints the standings in the order stored in SMA(nx, r, …), where index 3 holds the team
    ''' number and index 1 the points. It paginates every lpp rows and then may adjust carried-over
    ''' points for prolonged events.
    ''' </summary>
    Private Sub pTStandings()

        Dim zz As Integer = 0
        Dim r As Integer
        Dim xp As Integer
        Dim pnr As Integer = 1
        Dim snr, hSnr As Integer, hs As Integer

        pTStandingsHeader(1)

        With rbox
            snr = 1
            For r = 1 To FO(nx).teams
                hSnr = SMA(nx, r, 3)
                hs = 0
                ' A team is shown when it is active and enrolled. With idrop = 1, a team with
                ' Status below 99 is also shown; the final-round branch and the later branch test
                ' the same condition.
                If Team(hSnr).Drop = 0 AndAlso Team(hSnr).enrolled = 1 Then
                    hs = 1
                ElseIf FO(nx).kampf = FO(nx).ar AndAlso idrop = 1 Then
                    If Team(hSnr).Status < 99 AndAlso Team(hSnr).enrolled = 1 Then hs = 1
                ElseIf Team(hSnr).Status < 99 AndAlso Team(hSnr).enrolled = 1 AndAlso idrop = 1 Then
                    hs = 1
                End If
                ' In amateur mode for a pro event, teams flagged as pro are removed from the list
                ' entirely.
                If FO(nx).ProFlag AndAlso Amateur Then
                    If Team(hSnr).ProFlag > 0 Then hs = 0
                End If
                If hSnr > 0 AndAlso hs = 1 Then
                    ' This rejects any shown team that does not pass the Status below 99 with
                    ' idrop = 1 test while it has a Drop mark or idrop is set. So a dropped team
                    ' can only appear through that test.
                    If Not (Team(hSnr).Status < 99 AndAlso idrop = 1) Then
                        If Team(hSnr).Drop <> 0 OrElse idrop <> 0 Then
                            GoTo nxt
                        End If
                    End If
                    ' snr counts printed rows, so the rank stays consecutive when hidden teams are
                    ' skipped. r is still used to read the points from SMA.
                    linie = " " & String.Format("{0,3}", snr.ToString) & String.Format("{0,4}", hSnr.ToString) & "  "

                    If Not FO(nx).ProFlag Then
                        linie = linie & String.Format("{0,-28}", Team(hSnr).TeamName)
                    Else
                        ' In a pro event not printed in amateur mode, non-pro teams get their name
                        ' cut to 26 characters plus " *". That keeps the name inside the 28-wide
                        ' field.
                        If Team(hSnr).ProFlag = 0 AndAlso Amateur = False Then
                            linie = linie & String.Format("{0,-28}", Mid(Team(hSnr).TeamName, 1, 26) & " *")
                        Else
                            linie = linie & String.Format("{0,-28}", Team(hSnr).TeamName)
                        End If
                    End If

                    linie = linie & SpaceSet(34, linie)

                    If Team(hSnr).PointLoss = 0 Then

                        linie = linie & String.Format("{0,5}", Int(SMA(nx, r, 1)).ToString)
                    Else
                        ' An asterisk after the points marks a team with a PointLoss, and it takes
                        ' one extra column.
                        linie = linie & String.Format("{0,5}", Int(SMA(nx, r, 1)).ToString) & "*"
                    End If

                    If tb = 1 Then
                        ' Two spaces, or one after the asterisk, keep the tiebreaker values
                        ' aligned whether or not the points carry a mark.
                        If Team(hSnr).PointLoss = 0 Then
                            linie = linie & "  "
                        Else
                            linie = linie & " "
                        End If
                        If Games(Gfmtix).Tiebreaker1 > 0 Then
                            ' Tiebreaker codes below 18 are fractional and go through decimal4.
                            ' Codes from 18 up are integers, right-aligned in 9 columns.
                            If Games(Gfmtix).Tiebreaker1 < 18 Then
                                linie = linie & decimal4(FindTiebreakerValueD(hSnr, Games(Gfmtix).Tiebreaker1))
                            Else
                                linie = linie & String.Format("{0,9}", FindTiebreakerValueI(hSnr, Games(Gfmtix).Tiebreaker1).ToString)
                            End If
                        End If
                        If Games(Gfmtix).Tiebreaker2 > 0 Then
                            If Games(Gfmtix).Tiebreaker2 < 18 Then
                                linie = linie & decimal4(FindTiebreakerValueD(hSnr, Games(Gfmtix).Tiebreaker2))
                            Else
                                linie = linie & String.Format("{0,9}", FindTiebreakerValueI(hSnr, Games(Gfmtix).Tiebreaker2).ToString)
                            End If
                        End If
                        If Games(Gfmtix).Tiebreaker3 > 0 Then
                            If Games(Gfmtix).Tiebreaker3 < 18 Then
                                linie = linie & decimal4(FindTiebreakerValueD(hSnr, Games(Gfmtix).Tiebreaker3))
                            Else
                                linie = linie & String.Format("{0,9}", FindTiebreakerValueI(hSnr, Games(Gfmtix).Tiebreaker3).ToString)
                            End If
                        End If
                    End If

                    .Text &= linie & vbCrLf

                    snr = snr + 1

                    zz = zz + 1

                    ' zz counts rows on the current page. Once it exceeds lpp, the page is closed
                    ' with a footer and the next header is written with the next page number.
                    If lpp < zz Then

                        pnr = pnr + 1

                        StandardFooter()

                        zz = 0

                        pTStandingsHeader(pnr)

                    End If
                End If
nxt:
            Next r

            ' For prolonged events shown in full, a running round recomputes via ComputePT with
            ' mpswitch = 1 and then clears CalcSwitch. Before the first round, each team's Carried
            ' points are taken off both Team and Accum1 and saved, so the subtraction runs every
            ' time this path is printed.
            If FO(nx).Prolong AndAlso Not SelRange Then

                If FO(nx).kampf > 0 Then

                    mpswitch = 1
                    ComputePT()
                    CalcSwitch = False
                Else
                    For xp = 1 To FO(nx).teams

                        Team(xp).Points = Team(xp).Points - Team(xp).Carried
                        Accum1(xp).Points = Accum1(xp).Points - Team(xp).Carried

                    Next xp

                    SaveTeams()

                End If

            End If

        End With

        StandardFooter()

    End Sub

    ''' <summary>
    ''' Prints the column-0 values of R1's grid as a compact list, 16 per line for individual events
    ''' or 8 per line for team events. It then repeats the whole list under a fresh title for as
    ''' long as another full copy fits on the page.
    ''' </summary>
    Private Sub POTlist()

        Dim lz, plpp As Integer, r, anz, lzx, z As Integer
        Dim lzb As Integer

        anz = 1
        FirstLine()

        With rbox

            .Text = vbCrLf & linie & langL(503, 1) & " " & anz.ToString & vbCrLf & vbCrLf

            If Not FO(nx).Team Then
                linie = Space(4) & langL(1692, 1)
            Else
                linie = Space(4) & langL(1842, 1)
            End If
            linie = linie & " " & langL(41, 1) & FO(nx).program & " " & Now
            .Text = .Text & linie & vbCrLf & vbCrLf

        End With

        ' lz counts lines already used on the page. It starts at 5 for the page line, the title
        ' and the blank lines written above.
        lz = 5
        linie = " "

        ' Redraw is switched off while .Row is moved through every row, and it is restored at the
        ' end together with TopRow.
        With R1.AxMSFlexGrid1
            .Redraw = False
            .Col = 0

            Do

                For r = 1 To .Rows - 1

                    .Row = r

                    linie = linie & String.Format("{0,3}", Val(.Text).ToString) & " "  ' Index

                    ' lzx converts the shown index into a position relative to the program's table
                    ' start sTable, which is needed for the TMatches lookup.
                    lzx = Val(.Text) - sTable(nx, FO(nx).program)

                    If FO(nx).Team Then

                        ' For team events, this finds the first match z whose a or b side is the
                        ' p1 of the team sides in TMatches. It appends the board range from z plus
                        ' sTable to the same plus team_size minus 1; for example, z = 3, sTable =
                        ' 10 and team_size = 4 gives "(13-16)". If no match is found, nothing is
                        ' appended.
                        For z = 1 To asp(nx) \ 2

                            If Matches(nx, z, FO(nx).program).match > 0 _
                               AndAlso (Matches(nx, z, FO(nx).program).a = Team(TMatches(nx, lzx, FO(nx).program).a).p1 _
                                OrElse Matches(nx, z, FO(nx).program).b = Team(TMatches(nx, lzx, FO(nx).program).b).p1) Then

                                linie = linie & "(" & VB6.Format(z + sTable(nx, FO(nx).program), "") _
                                        & "-" & VB6.Format(z + sTable(nx, FO(nx).program) + FO(nx).team_size - 1, "") & ") "

                                GoTo tex

                            End If

                        Next z

                    End If
tex:
                    ' plpp counts entries on the current printed line. Dim gives it 0 on the first
                    ' call. Each full line is flushed with a blank line after it, which adds 2 to
                    ' lz.
                    plpp = plpp + 1

                    If Not FO(nx).Team AndAlso plpp = 16 Then

                        rbox.Text &= linie & vbCrLf & vbCrLf

                        lz = lz + 2
                        linie = "  "
                        plpp = 0

                    ElseIf FO(nx).Team AndAlso plpp = 8 Then

                        rbox.Text &= linie & vbCrLf & vbCrLf

                        lz = lz + 2
                        linie = "  "
                        plpp = 0

                    End If

                    ' This stops reading rows once the page is full, even in the middle of a copy.
                    If lz >= lpp Then Exit For   ' reach page bottom

                Next r

                ' linie is reset to two spaces after each flush, so a length above 2 means entries
                ' are still waiting to be written.
                If Len(linie) > 2 Then

                    rbox.Text &= linie & vbCrLf & vbCrLf
                    lz = lz + 2

                End If

                ' lzb is set only after the first copy. It is the line count at that point minus 2
                ' and serves as the height one copy needs.
                If lzb = 0 Then lzb = lz - 2

                ' This stops when fewer than 4 lines remain or another copy would not fit. For
                ' example, with lpp = 60 and the first copy ending at lz = 25, lzb is 23 and 35
                ' lines remain, so a second copy runs. After 3 title lines and the same 20 lines
                ' it ends at 48, and 12 < 23 stops the loop.
                If lz >= (lpp - 4) OrElse lpp - lz < lzb Then

                    Exit Do

                End If

                ' Each repeat gets its own title line, counted as 3 lines.
                rbox.Text &= vbCrLf

                If Not FO(nx).Team Then

                    rbox.Text &= Space(4) & langL(1692, 1)

                Else

                    rbox.Text &= Space(4) & langL(1842, 1)

                End If

                rbox.Text = rbox.Text & " " & langL(41, 1) & FO(nx).program & " "

                rbox.Text &= Now & vbCrLf & vbCrLf

                lz = lz + 3

                linie = "  "
                plpp = 0

            Loop

            .TopRow = 1
            .Redraw = True

        End With

        StandardFooter()

    End Sub

    ''' <summary>
    ''' Writes the header for page pnr of a player listing. The title and column captions depend on
    ''' whether the event is a draft, a single-elimination type (Selim) or a team event, and on the
    ''' mode in PreRegSwitch.
    ''' </summary>
    Private Sub pPlayers1header(ByVal pnr As Integer)

        With rbox

            ' For a draft printed by name range, rbox is cleared only on page 1 of the first range
            ' (prunder = 1). Later ranges keep adding to the same text.
            If FO(nx).Draft AndAlso PreRegSwitch = 1 Then
                If FixNameRange Then
                    If pnr = 1 AndAlso prunder = 1 Then
                        .Text = ""
                        .Text &= vbCrLf
                    Else
                        .Text &= vbCrLf
                    End If
                Else
                    If pnr = 1 Then
                        .Text = ""
                        .Text &= vbCrLf
                    Else
                        .Text &= vbCrLf
                    End If
                End If
            Else
                If pnr = 1 Then
                    .Text = ""
                    .Text &= vbCrLf
                Else
                    ' Non-draft pages after the first are separated by three line breaks instead
                    ' of one.
                    .Text &= vbCrLf & vbCrLf & vbCrLf
                End If
            End If

            FirstLine()

            .Text &= linie & langL(503, 1) & " " & pnr.ToString & vbCrLf & vbCrLf

            If Not FO(nx).Draft Then

                If Not FO(nx).Selim Then

                    If PreRegSwitch = 1 Then

                        If Not H1.AcPl Then

                            .Text &= langL(42, 1) & " " & Now & vbCrLf

                        Else

                            .Text &= langL(310, 1) & FO(nx).program.ToString & " " & Now & vbCrLf

                        End If

                    ElseIf PreRegSwitch = 3 Then

                        .Text = .Text & langL(373, 1) & Now & vbCrLf

                    End If

                Else

                    If PreRegSwitch = 1 Then

                        If H1.AcPl Then

                            ' LV = 2 changes only the order in which the round number and text 515
                            ' follow the player count from lbox.
                            If LV = 2 Then

                                .Text &= lbox.Items.Count & langL(612, 1) & FO(nx).kampf.ToString & langL(515, 1) & " " & Now & vbCrLf

                            Else

                                .Text &= lbox.Items.Count & langL(612, 1) & langL(515, 1) & FO(nx).kampf.ToString & " " & Now & vbCrLf

                            End If

                        Else

                            .Text &= langL(42, 1) & " " & Now & vbCrLf

                        End If

                    ElseIf PreRegSwitch = 3 Then

                        .Text = .Text & langL(373, 1) & Now & vbCrLf

                    End If

                End If

                .Text &= vbCrLf

                If Not FO(nx).Team Then

                    ' Plain individual events use the translated caption 608. Otherwise an English
                    ' caption gets one extra column, and only the first true flag in the order
                    ' Pro, Code, Group, Clan, Seed is used. Clan is reached only when DoubleElim
                    ' is also set, and then it replaces Seed.
                    If Not FO(nx).SwissSpreadCode AndAlso Not FO(nx).AgeGroup AndAlso _
                            Not FO(nx).ProFlag AndAlso Not FO(nx).DoubleElim Then

                        .Text = .Text & langL(608, 1) & vbCrLf

                    Else

                        linie = "Number Name" & Space(33) & "PIN"

                        If FO(nx).ProFlag Then

                            linie = linie & "    Pro"

                        ElseIf FO(nx).SwissSpreadCode Then

                            linie = linie & "   Code"

                        ElseIf FO(nx).AgeGroup Then

                            linie = linie & "  Group"

                        ElseIf FO(nx).Clan Then

                            linie = linie & "   Clan"

                        ElseIf FO(nx).DoubleElim Then

                            linie = linie & "   Seed"

                        End If

                        linie = linie & " Byes Remarks"

                        .Text &= linie & vbCrLf

                    End If

                Else

                    .Text = .Text & langL(1443, 1) & vbCrLf

                End If

            Else

                ' The draft title is indented except when a name range is printed in mode 1.
                If Not FixNameRange OrElse PreRegSwitch <> 1 Then

                    .Text &= Space(4)

                End If

                If PreRegSwitch = 1 Then

                    If Not H1.AcPl Then

                        .Text &= langL(42, 1)

                    Else

                        .Text = .Text & langL(310, 1) & FO(nx).program.ToString

                    End If

                ElseIf PreRegSwitch = 3 Then

                    .Text = .Text & langL(373, 1)

                End If

                ' The pod caption appears when the event defines pods or the first player has a
                ' pod. The pod size is shown only when FO(nx).pods is set.
                If FO(nx).pods > 0 OrElse Players(1).Pod > 0 Then

                    .Text = .Text & langL(1444, 1)

                    If FO(nx).pods > 0 Then

                        .Text = .Text & langL(1445, 1) & Pod(nx, 1, PodSize).ToString

                        If Not FixNameRange Then

                            .Text &= vbCrLf

                        Else

                            If FixNameRange AndAlso PreRegSwitch = 1 Then

                                linie = ", " & prl1 & " - "

                                ' The upper bound prl2 is printed only when its first character
                                ' code is below 90, so an uppercase "M" is shown but "Z" is not.
                                ' prl2 must not be empty here, because Asc raises an error on an
                                ' empty string.
                                If Asc(prl2) < 90 Then

                                    linie = linie & prl2

                                End If

                                .Text &= linie & vbCrLf

                            Else

                                .Text &= vbCrLf

                            End If

                        End If

                    Else

                        .Text &= vbCrLf

                    End If

                Else

                    .Text &= vbCrLf

                End If

                .Text &= vbCrLf

                ' When H1.AcPl is set, the caption gets a "Nr." column, and "Name" is shifted so
                ' the PIN and Ctry columns stay in place.
                If Not H1.AcPl Then

                    .Text &= "Pod Name                                  PIN       Ctry Remarks" & vbCrLf

                Else

                    .Text &= "Pod  Nr. Name                             PIN       Ctry Remarks" & vbCrLf

                End If

            End If

            .Text &= vbCrLf

        End With

    End Sub

End Module
