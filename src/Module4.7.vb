' Writes a standings report as plain text into rbox and splits it into pages of lpp rows.
' pStandings picks one of three layouts: per-group tables when swGroupStand is set, a single
' ranked list, or a worlds team table. It calls pStandingsHeader at the start of each page and
' StandardFooter at the end of each page. Ranking order comes from SMA(nx, m, 3), which holds the
' player index for position m, and SMA(nx, m, 1) holds that position's points. The header reads
' the module-level v that the group loop sets, so v has to be set before a group header is built.
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Drawing.Printing
Partial Module Module4

    '#############################################################################


    Private Sub pStandingsHeader(ByVal pnr As Integer, ByVal ClanCode As String)
        ' Builds one page header: a page label with pnr, a title line for the round or group, and
        ' then the column headings; r is the column that the padding should reach.
        Dim r As Integer

        With rbox
            ' Page 1 clears any earlier report text, so each report starts fresh; later pages keep
            ' the text and start on a new line.
            If pnr = 1 Then
                .Text = ""
                .Text = .Text & vbCrLf
            Else
                .Text = .Text & vbCrLf
            End If
            FirstLine()
            ' The page label and pnr are appended after whatever linie holds once FirstLine
            ' returns, followed by a blank line.
            .Text = .Text & linie & langL(503, 1) & " " & pnr & vbCrLf & vbCrLf
            If Not SelRange Then
                ' There are two title layouts, one for when FO(nx).kampf equals FO(nx).ar and one
                ' for other cases; they use different text keys for the same situations.
                If FO(nx).kampf = FO(nx).ar Then
                    linie = Space(9)
                    If Not swGroupStand Then
                        If Not Amateur Then

                            ' With mpswitch = 88 the number shown is kampf minus wrindx, so kampf
                            ' 7 and wrindx 2 print 5.
                            If mpswitch <> 88 Then
                                linie = linie & langL(609, 1) & FO(nx).kampf.ToString
                            Else
                                linie = linie & langL(610, 1) & (FO(nx).kampf - wrindx).ToString
                            End If

                        Else

                            ' In amateur mode a title is written only when FO(nx).ProFlag is set;
                            ' otherwise linie stays as nine spaces.
                            If FO(nx).ProFlag And Amateur Then
                                linie = linie & langL(1672, 1) & FO(nx).kampf.ToString
                            End If

                        End If
                    Else
                        ' In group tables v - 1 is the group number, because pStandings counts
                        ' non-clan groups in slot AgeGroup + 1; for example v = 3 prints group 2.
                        If FO(nx).AgeGroup And Not FO(nx).JSS Then
                            linie = linie & langL(1568, 1) & CStr(v - 1) & langL(515, 1) & FO(nx).kampf.ToString
                        ElseIf FO(nx).JSS Then
                            linie = linie & langL(1568, 1)
                            ' Values of v - 1 from 0 to 3 map to the codes JS4 down to JS1 in
                            ' reverse order, and any other value prints "Unknown Group".
                            Select Case v - 1
                                Case 0
                                    linie = linie & FindCountry("JS4")
                                Case 1
                                    linie = linie & FindCountry("JS3")
                                Case 2
                                    linie = linie & FindCountry("JS2")
                                Case 3
                                    linie = linie & FindCountry("JS1")
                                Case Else
                                    linie = linie & "Unknown Group"
                            End Select
                            linie = linie & langL(515, 1) & FO(nx).kampf.ToString
                        ElseIf FO(nx).Clan Then
                            ' ClanCode appears only in the clan titles, which are reached only
                            ' when neither AgeGroup nor JSS is set; non-clan callers pass "N".
                            linie = linie & langL(1768, 1) & ClanCode & "-" & langL(515, 1) & FO(nx).kampf.ToString
                        End If
                    End If
                    ' Prolong adds an extra label after the round number; otherwise a single
                    ' trailing space is added.
                    If FO(nx).Prolong Then
                        linie = linie & ", " & langL(1604, 1)
                    Else
                        linie = linie & " "
                    End If

                Else
                    linie = Space(9)
                    If Not swGroupStand Then
                        ' Unlike the first layout, both non-amateur runs and amateur runs without
                        ' ProFlag get the langL(610) title here.
                        If Not (FO(nx).ProFlag And Amateur) Then
                            If Not mpswitch = 88 Then
                                linie = linie & langL(610, 1) & FO(nx).kampf.ToString
                            Else
                                linie = linie & langL(610, 1) & (FO(nx).kampf - wrindx).ToString
                            End If
                        ElseIf FO(nx).ProFlag And Amateur Then
                            linie = linie & langL(1672, 1) & FO(nx).kampf.ToString
                        End If
                    Else
                        If Not FO(nx).JSS Then
                            If Not FO(nx).Clan Then
                                linie = linie & langL(1569, 1) & CStr(v - 1) & langL(515, 1) & FO(nx).kampf.ToString
                            Else
                                linie = linie & langL(1767, 1) & ClanCode & "-" & langL(515, 1) & FO(nx).kampf.ToString
                            End If
                        Else
                            linie = linie & "Standings for "
                            Select Case v - 1
                                Case 0
                                    linie = linie & FindCountry("JS4")
                                Case 1
                                    linie = linie & FindCountry("JS3")
                                Case 2
                                    linie = linie & FindCountry("JS2")
                                Case 3
                                    linie = linie & FindCountry("JS1")
                                Case Else
                                    linie = linie & "Unknown Group"
                            End Select
                            linie = linie & langL(515, 1) & FO(nx).kampf.ToString
                        End If

                    End If
                    ' SelRange is already False at this point, so the suffix depends only on
                    ' Prolong and mpswitch = 1; both inner branches add one space.
                    If FO(nx).Prolong And Not SelRange And mpswitch = 1 Then
                        linie = linie & ", " & langL(1604, 1)
                    Else
                        If FO(nx).JSS And swGroupStand Then
                            linie = linie & " "
                        Else
                            linie = linie & " "
                        End If
                    End If

                End If

                .Text = .Text & linie & vbCrLf
            Else
                ' In range mode the title is a fixed menu text plus the from and to values taken
                ' from fStanRange.
                .Text = .Text & Space(9) & menusL(53) & langL(1306, 1) & fStanRange.TextBox1.Text & " - " & fStanRange.TextBox2.Text & vbCrLf
            End If
            .Text = .Text & vbCrLf


            ' The rank heading is the translated word right-aligned in five columns when it fits;
            ' otherwise, and always under MBCS, it is the literal " Rank".
            If Not MBCS Then
                If Len(langL(497, 1)) <= 5 Then
                    linie = String.Format("{0,5}", langL(497, 1))
                Else
                    linie = " Rank"
                End If

            Else
                linie = " Rank"
            End If


            ' A number heading longer than four characters is cut to its first four, then
            ' right-aligned in five columns to match the four-digit number and space in each row.
            If FO(nx).Play_Num Then
                If Len(langL(33, 1)) <= 4 Then
                    linie = linie & String.Format("{0,5}", langL(33, 1)) & " "
                Else
                    linie = linie & String.Format("{0,5}", Mid(langL(33, 1), 1, 4)) & " "
                End If

            Else
                linie = linie & " "
            End If
            If Not MBCS Then
                linie = linie & langL(34, 1)
            Else
                linie = linie & "Name"

            End If
            ' The points label is placed at column 41, or 46 when the number column is shown;
            ' SpaceSet receives the line with the label already appended, so the label's width
            ' counts in the padding.
            r = 41
            If FO(nx).Play_Num Then
                r = r + 5
            End If

            linie = linie & SpaceSet(r, linie & langL(422, 1)) & langL(422, 1)
            ' With tb = 1 a tiebreaker banner is added at column 43 (48 with numbers), and a
            ' second line lists the short name of each tiebreaker slot whose code is above zero,
            ' in widths 6, 9 and 9.
            If tb = 1 Then
                r = 43
                If FO(nx).Play_Num Then
                    r = r + 5
                End If
                linie = linie & SpaceSet(r, linie)
                linie = linie & "<----- Tiebreakers ----->"
                .Text = .Text & linie & vbCrLf
                linie = Space(r)

                If (Games(Gfmtix).Tiebreaker1 > 0) Then
                    linie = linie & String.Format("{0,6}", FindTiebreakerShort((Games(Gfmtix).Tiebreaker1)))
                End If

                If (Games(Gfmtix).Tiebreaker2 > 0) Then
                    linie = linie & String.Format("{0,9}", FindTiebreakerShort((Games(Gfmtix).Tiebreaker2)))
                End If

                If (Games(Gfmtix).Tiebreaker3 > 0) Then
                    linie = linie & String.Format("{0,9}", FindTiebreakerShort((Games(Gfmtix).Tiebreaker3)))
                End If

            End If
            ' When tb is not 1 this writes the plain heading line; otherwise it writes the
            ' tiebreaker names line. Either way a blank line follows.
            .Text = .Text & linie & vbCrLf & vbCrLf
        End With
    End Sub


    '#############################################################################
    Public Sub pStandings()
        ' n is a player index, m a ranking position, k a group number or rank, cc and ctr are row
        ' counters, and crp is the page number.
        Dim n, m, k, cc, ctr, crp As Integer
        Dim sw As Boolean
        Dim sok As String
        Dim ar() As Integer
        ' Any runtime error jumps to ft, which reports it and then still runs the closing
        ' recompute.
        On Error GoTo ft
        ' Without group standings, the single list or worlds table is printed from L2.
        If Not swGroupStand Then
            GoTo L2
        End If

        ' ar counts enrolled players per group; non-clan groups are shifted by one, so AgeGroup 0
        ' lands in slot 1, while clan groups use AgeGroup as it is.
        ReDim ar(200)
        If Not FO(nx).Clan Then
            For n = 1 To asp(nx)
                If Players(n).Enrolled = 1 Then
                    ar(Players(n).AgeGroup + 1) = ar(Players(n).AgeGroup + 1) + 1
                End If
            Next
        Else
            For n = 1 To asp(nx)
                If Players(n).Enrolled = 1 Then
                    ar(Players(n).AgeGroup) = ar(Players(n).AgeGroup) + 1
                End If
            Next

        End If
        ' crp is a running page number across all groups, so page numbers carry on from one group
        ' to the next.
        crp = 1
        ' v is shared with pStandingsHeader, which prints it as the group; slots with a zero count
        ' print nothing.
        For v = 1 To UBound(ar)
            If ar(v) > 0 Then
                cc = 0

                If Not FO(nx).Clan Then
                    pStandingsHeader(crp, "N")
                Else
                    ' For clans the header text comes from the first player in the group whose
                    ' Status is not 99; a group with no such player is skipped entirely, with no
                    ' footer and no page number used.
                    sw = False
                    sok = ""
                    For k = 1 To asp(nx)
                        If Players(k).AgeGroup = v Then
                            If Players(k).Status <> 99 Then
                                sw = True
                                sok = Players(k).Clan
                                Exit For
                            End If
                        End If
                    Next
                    If sw Then
                        pStandingsHeader(crp, sok)
                    Else
                        GoTo lex
                    End If


                End If
                ctr = 1
                ' new jss 
                If Not FO(nx).Clan Then
                    ' k removes the +1 shift so it matches Players(n).AgeGroup; for example slot v
                    ' = 1 selects AgeGroup 0.
                    k = v - 1
                Else
                    k = v
                End If
                ' sfarsit jss

                For m = 1 To asp(nx)
                    ' Walking SMA in ranking order and filtering by group keeps each group's rows
                    ' in overall ranking order; entries of zero are skipped.
                    If SMA(nx, m, 3) > 0 Then
                        n = CInt(SMA(nx, m, 3))
                        If Players(n).AgeGroup = k Then
                            sw = False
                            ' Players still in play are listed, and dropped players appear only
                            ' when idrop = 1, they are enrolled, and their Status is below 99.
                            If Players(n).Drop = 0 And Players(n).Enrolled = 1 Then
                                sw = True
                            Else
                                If Players(n).Status < 99 And Players(n).Enrolled = 1 And idrop = 1 Then
                                    sw = True
                                End If
                            End If

                            If sw Then
                                ' ctr is the rank within the group and restarts at 1 for each
                                ' group.
                                linie = " " & String.Format("{0,4}", ctr.ToString) & " "
                                If FO(nx).Play_Num Then
                                    linie = linie & String.Format("{0,4}", n.ToString) & " "
                                End If
                                ' In ProFlag events, players whose own ProFlag is 0 in a
                                ' non-amateur run get a star after their name, which is cut to 26
                                ' characters, or to 20 characters plus the three-letter country
                                ' code when PlayerCountryCode is set.
                                If FO(nx).ProFlag = False Then
                                    linie = linie & EditPlayerCountryName(n, 22)
                                Else
                                    If Players(n).ProFlag = 0 And Not Amateur Then


                                        If FO(nx).PlayerCountryCode = False Then
                                            linie = linie & Mid(Players(n).FullName, 1, 26) & " *"
                                        Else

                                            linie = linie & Mid(Players(n).FullName, 1, 20) & " * [" & Find3Letter(Players(n).CountryCode) & "]"
                                        End If
                                    Else
                                        linie = linie & EditPlayerCountryName(n, 22)
                                    End If


                                End If

                                ' The points column starts at 34, or at 39 when the five-wide
                                ' number column is present.
                                If FO(nx).Play_Num = False Then
                                    linie = linie & SpaceSet(34, linie)
                                Else
                                    linie = linie & SpaceSet(39, linie)
                                End If

                                ' Points are truncated to an integer, and a player with PointLoss
                                ' gets a trailing "*"; the gap after it then shrinks from two
                                ' spaces to one so the tiebreaker columns stay aligned.
                                If Players(n).PointLoss = 0 Then
                                    linie = linie & String.Format("{0,5}", Int(SMA(nx, m, 1)).ToString)
                                Else
                                    linie = linie & String.Format("{0,5}", Int(SMA(nx, m, 1)).ToString) & "*"
                                End If
                                If tb = 1 Then
                                    If Players(n).PointLoss = 0 Then
                                        linie = linie & "  "
                                    Else
                                        linie = linie & " "
                                    End If
                                    ' Tiebreaker codes below 18 are shown as decimals through
                                    ' decimal4, codes of 18 and above as integers in nine columns,
                                    ' and a code of 0 leaves that slot out.
                                    If (Games(Gfmtix).Tiebreaker1 > 0) Then
                                        If (Games(Gfmtix).Tiebreaker1 < 18) Then
                                            linie = linie & decimal4(FindTiebreakerValueD(n, Games(Gfmtix).Tiebreaker1))
                                        Else
                                            linie = linie & String.Format("{0,9}", FindTiebreakerValueI(n, Games(Gfmtix).Tiebreaker1).ToString)
                                        End If
                                    End If

                                    If (Games(Gfmtix).Tiebreaker2 > 0) Then
                                        If (Games(Gfmtix).Tiebreaker2 < 18) Then
                                            linie = linie & decimal4(FindTiebreakerValueD(n, Games(Gfmtix).Tiebreaker2))
                                        Else
                                            linie = linie & String.Format("{0,9}", FindTiebreakerValueI(n, Games(Gfmtix).Tiebreaker2).ToString)
                                        End If
                                    End If

                                    If (Games(Gfmtix).Tiebreaker3 > 0) Then
                                        If (Games(Gfmtix).Tiebreaker3 < 18) Then
                                            linie = linie & decimal4(FindTiebreakerValueD(n, Games(Gfmtix).Tiebreaker3))
                                        Else
                                            linie = linie & String.Format("{0,9}", FindTiebreakerValueI(n, Games(Gfmtix).Tiebreaker3).ToString)
                                        End If
                                    End If

                                End If

                                rbox.Text = rbox.Text & linie & vbCrLf
                                ctr = ctr + 1
                                cc = cc + 1
                                ' cc counts the rows on the current page, and a new page starts
                                ' once cc exceeds lpp, so lpp = 50 puts 51 rows before the footer
                                ' and a fresh header.
                                If lpp < cc Then
                                    crp = crp + 1
                                    StandardFooter()
                                    cc = 0
                                    If Not FO(nx).Clan Then
                                        pStandingsHeader(crp, "N")
                                    Else
                                        ' The continuation page repeats the same clan text sok in
                                        ' its header.
                                        pStandingsHeader(crp, sok)
                                    End If
                                End If
                            End If
                        End If

                    End If
                Next
                ' Each group ends with its own footer, and the next group starts on the next page
                ' number.
                StandardFooter()
                crp = crp + 1
lex:
            End If
        Next

        ' After group standings with Prolong set, the mode flags are reset and ComputePT runs
        ' again, without the SelRange and mpswitch check that the single list applies.
        If FO(nx).Prolong Then
            mpswitch = 1 : SelRange = False : ComputePT() : CalcSwitch = False
        End If
        Exit Sub
L2:
        ' For the single list, k is the displayed rank, ctr counts rows on the page, and crp is
        ' the page number.
        pStandingsHeader(1, "N")

        With rbox

            ctr = 0
            k = 1
            crp = 1
            ' For a worlds event the player list prints only when wsw = 1; otherwise the team
            ' table below is printed.
            If FO(nx).tWorld = False Or (FO(nx).tWorld = True And wsw = 1) Then

                For m = 1 To asp(nx)

                    If SMA(nx, m, 3) > 0 Then
                        n = CInt(SMA(nx, m, 3))
                        sw = False

                        ' Active players need a Status below 101, while dropped players need idrop
                        ' = 1, enrollment and a Status below 99, whether or not kampf equals ar.
                        If Players(n).Drop = 0 And Players(n).Enrolled = 1 And Players(n).Status < 101 Then
                            sw = True
                        Else
                            If FO(nx).kampf = FO(nx).ar And idrop = 1 Then
                                If Players(n).Status < 99 And Players(n).Enrolled = 1 And Players(n).Status < 101 Then
                                    sw = True
                                End If
                            Else
                                If Players(n).Status < 99 And Players(n).Enrolled = 1 And idrop = 1 And Players(n).Status < 101 Then
                                    sw = True
                                End If
                            End If

                        End If
                        ' In amateur mode of a ProFlag event, players with ProFlag above zero are
                        ' left out; because k grows only for printed rows, the ranks stay without
                        ' gaps.
                        If FO(nx).ProFlag Then
                            If Amateur Then
                                If Players(n).ProFlag > 0 Then
                                    sw = False
                                End If
                            End If
                        End If
                        If sw = True Then
                            linie = " " & String.Format("{0,4}", k.ToString) & " "


                            If FO(nx).Play_Num Then
                                linie = linie & String.Format("{0,4}", n.ToString) & " "
                            End If
                            If FO(nx).ProFlag = False Then
                                linie = linie & EditPlayerCountryName(n, 22)
                            Else
                                If Players(n).ProFlag = 0 And Not Amateur Then


                                    If FO(nx).PlayerCountryCode = False Then
                                        linie = linie & Mid(Players(n).FullName, 1, 26) & " *"
                                    Else

                                        linie = linie & Mid(Players(n).FullName, 1, 20) & " * [" & Find3Letter(Players(n).CountryCode) & "]"
                                    End If
                                Else
                                    linie = linie & EditPlayerCountryName(n, 22)
                                End If

                            End If

                            If FO(nx).Play_Num = False Then
                                linie = linie & SpaceSet(34, linie)
                            Else
                                linie = linie & SpaceSet(39, linie)
                            End If

                            If Players(n).PointLoss = 0 Then
                                linie = linie & String.Format("{0,5}", Int(SMA(nx, m, 1)).ToString)
                            Else
                                linie = linie & String.Format("{0,5}", Int(SMA(nx, m, 1)).ToString) & "*"
                            End If
                            If tb = 1 Then

                                If Players(n).PointLoss = 0 Then
                                    linie = linie & "  "
                                Else
                                    linie = linie & " "
                                End If
                                If (Games(Gfmtix).Tiebreaker1 > 0) Then

                                    If (Games(Gfmtix).Tiebreaker1 < 18) Then
                                        linie = linie & decimal4(FindTiebreakerValueD(n, Games(Gfmtix).Tiebreaker1))
                                    Else

                                        linie = linie & String.Format("{0,9}", FindTiebreakerValueI(n, Games(Gfmtix).Tiebreaker1).ToString)

                                    End If

                                End If
                                If (Games(Gfmtix).Tiebreaker2 > 0) Then

                                    If (Games(Gfmtix).Tiebreaker2 < 18) Then
                                        linie = linie & decimal4(FindTiebreakerValueD(n, Games(Gfmtix).Tiebreaker2))
                                    Else

                                        linie = linie & String.Format("{0,9}", FindTiebreakerValueI(n, Games(Gfmtix).Tiebreaker2).ToString)

                                    End If

                                End If
                                If (Games(Gfmtix).Tiebreaker3 > 0) Then
                                    If (Games(Gfmtix).Tiebreaker3 < 18) Then
                                        linie = linie & decimal4(FindTiebreakerValueD(n, Games(Gfmtix).Tiebreaker3))
                                    Else
                                        linie = linie & String.Format("{0,9}", FindTiebreakerValueI(n, Games(Gfmtix).Tiebreaker3).ToString)
                                    End If

                                End If

                                ' The Prizes column is added only when tiebreakers are shown, for
                                ' SwissSkin events, and never when mpswitch is 88.
                                If FO(nx).SwissSkin Then
                                    If Not mpswitch = 88 Then
                                        linie = linie & String.Format("{0,6}", Players(n).Prizes.ToString)
                                    End If

                                End If
                            End If

                            .Text = .Text & linie & vbCrLf
                            k = k + 1
                            ctr = ctr + 1
                            ' This uses the same page-break rule as the group tables, giving lpp +
                            ' 1 rows per page.
                            If lpp < ctr Then
                                crp = crp + 1
                                StandardFooter()
                                ctr = 0
                                pStandingsHeader(crp, "N")
                            End If
                        End If
                    End If
                Next

            Else

                'worlds standings  

                For m = 1 To WorldsTeamCount


                    ' Team rows come from WorldsMatrix, with column 6 as the team number, column 1
                    ' as the country, column 2 as whole-number points, and columns 3 to 5 in
                    ' nine-wide fields; ranks follow the matrix order.
                    linie = " " & String.Format("{0,3}", k.ToString) & "  "
                    If FO(nx).Play_Num Then
                        linie = linie & String.Format("{0,3}", CStr(WorldsMatrix(m, 6))) & " "
                    End If
                    linie = linie & FindWorldsCountry(WorldsMatrix(m, 1))
                    If FO(nx).Play_Num Then
                        ' Points start at column 42 when numbers are shown and at 38 otherwise.
                        linie = linie & SpaceSet(42, linie)

                    Else
                        linie = linie & SpaceSet(38, linie)

                    End If

                    linie = linie & String.Format("{0,3}", CInt(Int(Val(WorldsMatrix(m, 2)))).ToString)
                    linie = linie & String.Format("{0,9}", WorldsMatrix(m, 3))
                    linie = linie & String.Format("{0,9}", WorldsMatrix(m, 4))
                    linie = linie & String.Format("{0,9}", WorldsMatrix(m, 5))

                    .Text = .Text & linie & vbCrLf
                    k = k + 1
                    ctr = ctr + 1
                    If lpp < ctr Then
                        crp = crp + 1
                        StandardFooter()
                        ctr = 0
                        pStandingsHeader(crp, "N")
                    End If

                Next

            End If

            ' The recompute runs only for a full, non-range Prolong report with mpswitch = 1, and
            ' a closing footer follows.
            If FO(nx).Prolong And Not SelRange And mpswitch = 1 Then

                CalcSwitch = False : ComputePT()
            End If
            StandardFooter()
            ' Resetting wsw means the next call for a worlds event prints the team table unless
            ' wsw is set to 1 again.
            wsw = 0
            Exit Sub
        End With
' Errors are shown in a message box unless CollectedPrint is set, and Resume L1 clears the error
' state before the same cleanup as the normal exit.
ft:
        If CollectedPrint = False Then
            MsgBox(Err.Description, vbExclamation)
        End If
        Resume L1
L1:
        If FO(nx).Prolong And Not SelRange And mpswitch = 1 Then
            ComputePT() : CalcSwitch = False
        End If
        wsw = 0
        Exit Sub
    End Sub
    '#############################################################################












    '#############################################################################

End Module
