' Builds two paged text reports of the pairings for round r of entry nx in rbox, each followed by
' StandardFooter. M3DocList lists matches in board order and then the bye lines. M4DocList lists
' every paired team twice, once from each side, plus byes, all sorted by team name through lbox.
' Each list opens with its own header routine at page 1, which clears rbox. When the line counter
' passes lpp, the list writes a footer and the header for the next page, so the two routines share
' r, nx, lpp, linie and rbox.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Module Module4

    ''' <summary>
    ''' Writes one page header for the board-order list. The round caption and the legend line below
    ''' it are chosen from how r compares with FO(nx).program and FO(nx).kampf.
    ''' </summary>
    Private Sub M3DocHeader(ByVal pnr As Integer)
        With rbox
            ' Page 1 empties rbox so each list starts a fresh document. Later pages append to what
            ' the previous page left.
            If pnr = 1 Then
                .Text = ""
                .Text = .Text & vbNewLine
            Else
                .Text = .Text & vbNewLine
            End If
            ' The page label is appended to whatever linie holds after FirstLine returns.
            FirstLine()
            .Text = .Text & linie & langL(503, 1) & " " & pnr.ToString & vbCrLf & vbCrLf
            ' There are three cases. The first is r being the last programmed round after round 1,
            ' with kampf below program. The second is kampf at or beyond r, which adds langL(468)
            ' and uses 9 leading spaces instead of 10. All other rounds fall to the third case.
            If r = FO(nx).program And r > 1 And FO(nx).kampf < FO(nx).program Then
                linie = Space(10) & langL(546, 1) & r.ToString & " " & Now & vbCrLf & vbCrLf
                linie = linie & langL(950, 1) & vbCrLf
            ElseIf FO(nx).kampf >= r Then
                linie = Space(9) & langL(546, 1) & r.ToString & langL(468, 1) & " " & Now & vbCrLf & vbCrLf
                linie = linie & langL(377, 1) & vbCrLf
            Else
                linie = Space(10) & langL(546, 1) & r.ToString & " " & Now & vbCrLf & vbCrLf
                linie = linie & langL(998, 1) & vbCrLf
            End If
            linie = linie & vbCrLf
            .Text = .Text & linie
        End With
    End Sub
    ''' <summary>
    ''' Writes the board list for round r, then one line per team whose opponent is ByeNb, breaking
    ''' pages by line count. Any runtime error jumps to err_Renamed, which skips the closing footer.
    ''' </summary>
    Private Sub M3DocList()
        'Generelt
        Dim b, a, j, i, l, sidenummer As Integer
        Call M3DocHeader(1)
        sidenummer = 1
        l = 0
        On Error GoTo err_Renamed
        b = 1
        ' The loop covers teams \ 2 boards. For example, 15 teams give 7 boards. The counter a
        ' only bounds the loop, and b carries the printed board number.
        For a = 1 To FO(nx).teams \ 2
            ' Boards without a match or with either side at 0 print nothing. b still advances, so
            ' later boards keep their own numbers.
            If TMatches(nx, b, r).match > 0 And TMatches(nx, b, r).a > 0 And TMatches(nx, b, r).b > 0 Then
                i = TMatches(nx, b, r).a
                j = TMatches(nx, b, r).b
                ' The columns are the board number right-aligned in 3, the first name left-aligned
                ' in 26 with a 4-wide country code, then the second name and its code.
                linie = String.Format("{0,3}", b.ToString) & "   " & String.Format("{0,-26}", Team(i).TeamName) & String.Format("{0,4}", Find3Letter(Team(i).Country)) & " " & String.Format("{0,-26}", Team(j).TeamName) & String.Format("{0,4}", Find3Letter(Team(j).Country))
                ' Scores follow one of three rules. In the last programmed round, outside tWorld,
                ' running totals appear, including Carried when Prolong and ProlongedInclude both
                ' hold. With tWorld, the last round shows totals plus Carried and other rounds
                ' show per-round points from Toppon. Otherwise Toppon points appear only once
                ' kampf is above 0.
                If FO(nx).program > FO(nx).kampf And r = FO(nx).program And r > 1 And Not FO(nx).tWorld Then
                    If Not (FO(nx).Prolong And ProlongedInclude(nx)) Then
                        linie = linie & String.Format("{0,3}", Team(i).Points.ToString) & "-" & VB6.Format(Team(j).Points)
                    Else
                        linie = linie & String.Format("{0,3}", (Team(i).Points + Team(i).Carried).ToString) & "-" & VB6.Format(Team(j).Points + Team(j).Carried)
                    End If
                ElseIf FO(nx).tWorld Then
                    If FO(nx).program > FO(nx).kampf And r = FO(nx).program Then
                        linie = linie & String.Format("{0,3}", (Team(i).Points + Team(i).Carried).ToString) & "-" & VB6.Format(Team(j).Points + Team(j).Carried)
                    Else
                        linie = linie & String.Format("{0,3}", Toppon(nx, i, r).points.ToString) & "-" & VB6.Format(Toppon(nx, j, r).points)
                    End If
                ElseIf FO(nx).kampf > 0 Then
                    linie = linie & String.Format("{0,3}", Toppon(nx, i, r).points.ToString) & "-" & VB6.Format(Toppon(nx, j, r).points)
                End If

                With rbox
                    .Text = .Text & linie & vbNewLine
                End With
                l = l + 1
            End If
            b = b + 1
            ' The check runs after every board, including skipped ones. A page breaks only when l
            ' exceeds lpp, so a page holds lpp + 1 lines.
            If lpp < l Then
                sidenummer = sidenummer + 1
                Call StandardFooter()
                l = 0
                Call M3DocHeader(sidenummer)
            End If
        Next a
        With rbox
            .Text = .Text & vbNewLine
        End With
        ' The blank separator counts toward the page's line total.
        l = l + 1
        For a = 1 To FO(nx).teams
            If Toppon(nx, a, r).opponent = ByeNb Then
                linie = Space(6) & String.Format("{0,-26}", Team(a).TeamName) & String.Format("{0,4}", Find3Letter(Team(a).Country))
                ' A team whose Byes count is below r gets the plain bye text, and any other team
                ' gets the awarded-bye text. LV picks the translated wording, either bare or
                ' starred, with English text for every other LV value.
                If Team(a).Byes < r Then
                    Select Case LV
                        Case 2
                            linie = linie & " " & langL(577, 1)
                        Case 4
                            linie = linie & " * " & langL(577, 1) & " *"
                        Case Else
                            linie = linie & " ** BYE **"
                    End Select
                Else
                    Select Case LV
                        Case 2
                            linie = linie & " " & langL(23, 1)
                        Case 4
                            linie = linie & " * " & langL(23, 1) & " *"
                        Case Else
                            linie = linie & " ** AWARDED BYE **"
                    End Select
                End If
                ' When kampf is 0 and Prolong is off, no score is shown. The final Else here is
                ' reached only when kampf is negative and Prolong is off.
                If FO(nx).kampf = 0 And Not FO(nx).Prolong Then
                    With rbox
                        .Text = .Text & linie & vbNewLine
                    End With
                ElseIf FO(nx).kampf > 0 Or FO(nx).Prolong Then
                    ' The score is appended after whatever SpaceSet returns for width 67 and the
                    ' current line.
                    linie = linie & SpaceSet((67), linie)
                    If Not FO(nx).tWorld Then
                        If Not ((FO(nx).Prolong) And ProlongedInclude(nx)) Then
                            linie = linie & String.Format("{0,4}", Team(a).Points.ToString)
                            With rbox
                                .Text = .Text & linie & vbNewLine
                            End With
                        Else
                            linie = linie & String.Format("{0,4}", (Team(a).Points + Team(a).Carried).ToString)
                            With rbox
                                .Text = .Text & linie & vbNewLine
                            End With
                        End If
                    Else
                        linie = linie & String.Format("{0,4}", (Team(a).Points + Team(a).Carried).ToString)
                        With rbox
                            .Text = .Text & linie & vbNewLine
                        End With
                    End If
                Else
                    With rbox
                        .Text = .Text & linie & vbNewLine
                    End With
                End If
                l = l + 1
                If lpp < l Then
                    sidenummer = sidenummer + 1
                    Call StandardFooter()
                    l = 0
                    Call M3DocHeader(sidenummer)
                End If
            End If
        Next a
        ' This footer closes the last page. The error path never reaches it.
        Call StandardFooter()
        Exit Sub
err_Renamed:
        ' The error message is suppressed while CollectedPrint is True, so a batch print is not
        ' interrupted.
        If CollectedPrint = False Then
            MsgBox(Err.Description, MsgBoxStyle.Exclamation)
        End If
    End Sub
    ''' <summary>
    ''' Writes one page header for the alphabetical list. The round caption always uses langL(1706).
    ''' langL(186) is added for the last programmed round or under tWorld. langL(187) is added
    ''' unless kampf is below r with program not 1, and in that case no legend appears.
    ''' </summary>
    Private Sub M4DocHeader(ByVal pnr As Integer)
        With rbox
            If pnr = 1 Then
                .Text = ""
                .Text = .Text & vbNewLine
            Else
                .Text = .Text & vbNewLine
            End If
            FirstLine()
            .Text = .Text & linie & langL(503, 1) & " " & pnr.ToString & vbCrLf & vbCrLf
            linie = Space(10) & langL(1706, 1) & r.ToString & " " & Now & vbCrLf & vbCrLf
            If (r = FO(nx).program And r > 1 And FO(nx).program > FO(nx).kampf) Or FO(nx).tWorld Then
                linie = linie & langL(186, 1)
            ElseIf Not (FO(nx).kampf < r And FO(nx).program <> 1) Then
                linie = linie & langL(187, 1)
            End If
            .Text = .Text & linie & vbNewLine & vbNewLine
        End With
    End Sub
    ''' <summary>
    ''' Builds the alphabetical list. lbox acts as a sort buffer of fixed-width strings, which are
    ''' read back and expanded into report lines in rbox.
    ''' </summary>
    Private Sub M4DocList()
        'Generelt
        Dim b, e, c, d, j, sidenummer As Integer, element As String
        Call M4DocHeader(1)
        j = 0
        sidenummer = 1
        ' b holds the bye marker. It is stored in the opponent column of bye entries and compared
        ' against it when printing.
        b = ByeNb
        On Error GoTo err_Renamed
        c = 1
        With lbox
            .Items.Clear()
            .Sorted = False
            .BeginUpdate()
            ' The test comes after the body, so board 1 is examined even when teams \ 2 is 0.
            Do
                If TMatches(nx, c, r).match > 0 And TMatches(nx, c, r).a > 0 And TMatches(nx, c, r).b > 0 Then
                    d = TMatches(nx, c, r).a
                    e = TMatches(nx, c, r).b
                    ' Names are cut or padded to exactly 28 characters. This keeps the own number
                    ' at characters 29–32, the opponent at 33–36 and the board at 37–40.
                    element = Mid(Team(d).TeamName, 1, 28)
                    If Len(element) < 28 Then
                        element = element & Space(28 - Len(element))
                    End If
                    ' For example, team 7 meeting team 12 on board 3 yields the 28-character name
                    ' followed by "   7  12   3". The mirrored entry holds team 12's name and "
                    ' 12   7   3".
                    element = element & String.Format("{0,4}", d.ToString) & String.Format("{0,4}", e.ToString) & String.Format("{0,4}", c.ToString)
                    .Items.Add(element)
                    element = Mid(Team(e).TeamName, 1, 28)
                    If Len(element) < 28 Then
                        element = element & Space(28 - Len(element))
                    End If
                    element = element & String.Format("{0,4}", e.ToString) & String.Format("{0,4}", d.ToString) & String.Format("{0,4}", c.ToString)
                    .Items.Add(element)
                End If
                c = c + 1
                If c > FO(nx).teams \ 2 Then
                    Exit Do
                End If
            Loop
            ' Byes are listed only for teams up to asp(nx) that have Drop 0 and enrolled 1. Their
            ' entries carry no board column.
            For c = 1 To asp(nx)
                If Toppon(nx, c, r).opponent = b Then
                    If Team(c).Drop = 0 And Team(c).enrolled = 1 Then
                        element = Mid(Team(c).TeamName, 1, 28)
                        If Len(element) < 28 Then
                            element = element & Space(28 - Len(element))
                        End If
                        element = element & String.Format("{0,4}", c.ToString) & String.Format("{0,4}", b.ToString)
                        .Items.Add(element)
                    End If
                End If
            Next c
            ' Sorting happens once, after all entries are in, and orders them by the leading name.
            ' Equal names are then ordered by the number columns.
            .Sorted = True
            .EndUpdate()
            For c = 0 To .Items.Count - 1
                ' Val ignores the leading padding, so "   7" reads as 7. An entry with either
                ' number 0 is skipped and does not count toward the page.
                d = Val(Mid(.Items.Item(c).ToString, 29, 4))
                e = Val(Mid(.Items.Item(c).ToString, 33, 4))
                If d > 0 And e > 0 Then
                    ' The 5-space indent is dropped when a points column is printed. That happens
                    ' in the last programmed round after round 1 with program above kampf, or
                    ' under tWorld.
                    If r = FO(nx).program And r > 1 And FO(nx).program > FO(nx).kampf Then
                        element = ""
                    ElseIf FO(nx).tWorld Then
                        element = ""
                    Else
                        element = Space(5)
                    End If
                    element = element & String.Format("{0,-28}", Team(d).TeamName)
                    If r = FO(nx).program And r > 1 And FO(nx).program > FO(nx).kampf Then
                        If Not ((FO(nx).Prolong) And ProlongedInclude(nx)) Then
                            element = element & String.Format("{0,4}", Team(d).Points.ToString)
                        Else
                            element = element & String.Format("{0,4}", (Team(d).Points + Team(d).Carried).ToString)
                        End If
                        element = element & " "
                    ElseIf FO(nx).tWorld Then
                        If Not ((FO(nx).Prolong) And ProlongedInclude(nx)) Then
                            element = element & String.Format("{0,4}", Team(d).Points.ToString)
                        Else
                            element = element & String.Format("{0,4}", (Team(d).Points + Team(d).Carried).ToString)
                        End If
                        element = element & " "
                    End If
                    element = element & " "
                    ' A bye entry prints only its bye text, with no board number, opponent or
                    ' opponent score.
                    If e = b Then
                        If Team(d).Byes < r Then
                            Select Case LV
                                Case 2
                                    element = element & Space((6)) & langL(577, 1)
                                Case 4
                                    element = element & Space((6)) & "* " & langL(577, 1) & " *"
                                Case Else
                                    element = element & Space((5)) & " * Bye *"
                            End Select
                        Else
                            Select Case LV
                                Case 2
                                    element = element & Space((6)) & langL(23, 1)
                                Case 4
                                    element = element & Space((6)) & "* " & langL(23, 1) & " *"
                                Case Else
                                    element = element & Space((5)) & " * Awarded Bye *"
                            End Select
                        End If
                    Else
                        ' The last four characters of a paired entry are its board column. For
                        ' example, "   3" gives board 3.
                        element = element & String.Format("{0,4}", Val(Right(.Items.Item(c).ToString, 4).ToString))
                        element = element & "  " & String.Format("{0,-28}", Team(e).TeamName)
                        If r = FO(nx).program And r > 1 And FO(nx).program > FO(nx).kampf Then
                            If Not ((FO(nx).Prolong) And ProlongedInclude(nx)) Then
                                element = element & String.Format("{0,4}", Team(e).Points.ToString)
                            Else
                                element = element & String.Format("{0,4}", (Team(e).Points + Team(e).Carried).ToString)
                            End If
                        ElseIf FO(nx).tWorld Then
                            If Not ((FO(nx).Prolong) And ProlongedInclude(nx)) Then
                                element = element & String.Format("{0,4}", Team(e).Points.ToString)
                            Else
                                element = element & String.Format("{0,4}", (Team(e).Points + Team(e).Carried).ToString)
                            End If
                        End If
                    End If
                    With rbox
                        .Text = .Text & element & vbNewLine
                    End With
                    j = j + 1
                    ' This uses the same page-break rule as the board list: a footer and the next
                    ' page header follow once j passes lpp.
                    If lpp < j Then
                        sidenummer = sidenummer + 1
                        Call StandardFooter()
                        j = 0
                        Call M4DocHeader(sidenummer)
                    End If
                End If
            Next c
        End With
        Call StandardFooter()
        Exit Sub
err_Renamed:
        If CollectedPrint = False Then
            MsgBox(Err.Description, MsgBoxStyle.Exclamation)
        End If
    End Sub
End Module
