' Builds a plain-text tournament summary for the current event `nx` and shows it in `TextBox1`. On
' load the form shows itself, sets its caption and calls `DanReport`. `DanReport` assembles the
' whole report in an off-screen multiline TextBox and copies it to the visible box once at the
' end. The sections appear in a fixed order: header and officials, playoff results, standings,
' cut, byes, dropouts, DQs, counts, the log file and the notepad file. It reads the shared globals
' `FO`, `Players`, `Team`, `SMA`, `Oppon`, `Toppon`, `selim` and `Games`, and resets `mpswitch`,
' `SelRange` and `CalcSwitch` before standings are computed.
Imports Microsoft.VisualBasic.Compatibility

Public Class frmTsummary

    Private Sub DanReport()
        'Danish Variant
        Dim nonProCount, proCount As Integer
        Dim i, j, jj As Integer
        Dim va As Integer
        ' `cpt` is a set of reused counters: `cpt(1)` is the printed rank, `cpt(2)` the row being
        ' read from `SMA`, `cpt(3)` the next ListBox index, and `cpt(5)` the maximum number of
        ' standings rows. Index 0 and index 4 are never used.
        Dim cpt(5) As Integer
        Dim ds As Integer
        Dim x1 As Long
        Dim s4 As String
        ' This ListBox is never placed on the form; it only serves to sort the elimination
        ' standings by a string key while carrying each player index as item data.
        Dim lb As New ListBox
        Dim s5 As String
        Dim wh As Integer
        ' `t1` accumulates the report text. `MaxLength` in WinForms limits typed input only, so
        ' text appended in code is not cut at 32767.
        Dim t1 As New TextBox
        Dim f3 As New Font("Courier New", 9, FontStyle.Regular)
        Me.Cursor = Cursors.WaitCursor
        fTsummary.Show()
        With t1
            .Multiline = True
            .MaxLength = 32767
            .Font = f3
            .Text = ""
        End With
        System.Windows.Forms.Application.DoEvents()
        wh = 0
        ' These globals are reset before standings are read. `ComputePT` runs only when
        ' `CalcSwitch` is set, and the flag is then cleared.
        mpswitch = 1
        SelRange = False
        If CalcSwitch Then ComputePT() : CalcSwitch = False
        If FO(nx).Prolong Then AddStartPoints()
        t1.Text = vbCrLf
        ' A sanctioned event puts the sanction id after the title; otherwise the title gets a
        ' wider left indent instead.
        If FO(nx).sanct Then
            t1.Text &= Space$(2) & langL(555, 1) & langL(506, 1) & Space$(1) & FO(nx).event_sanct & Space$(1) & Now()
        Else
            t1.Text &= Space$(7) & langL(555, 1) & Space$(1) & Now()
        End If
        t1.Text &= vbCrLf & vbCrLf & FO(nx).event_name & vbCrLf & vbCrLf
        If FO(nx).sanct Then
            t1.Text &= langL(109, 1) & ":" & vbCrLf
            t1.Text &= langL(526, 1) & FO(nx).OrganizerName
            If FO(nx).HeadJudgePin > 0 Then t1.Text &= vbCrLf & langL(524, 1) & FO(nx).HeadJudgeName
            If FO(nx).SKpin > 0 Then t1.Text &= vbCrLf & "  Tournament Manager " & FO(nx).SKname
            ' The judge file holds pairs of a number and a name. A name is printed only when its
            ' number is above 0 and the name is longer than one character. The else branch still
            ' reads the name so that the reads stay aligned on pairs. An exception on a record is
            ' swallowed and reading continues.
            If System.IO.File.Exists(filejudge(nx)) Then
                i = FreeFile()
                FileOpen(i, filejudge(nx), OpenMode.Input)
                While Not EOF(i)
                    Try
                        Input(i, x1)
                        If x1 > 0 Then
                            Input(i, s5)
                            If Len(s5) > 1 Then t1.Text &= vbCrLf & langL(525, 1) & s5
                        Else
                            Input(i, s5)
                        End If
                    Catch ex As Exception
                    End Try
                End While
                FileClose(i)
            End If
            t1.Text &= vbCrLf
        End If
        If FO(nx).pc Then s5 = Space$(11) Else s5 = Space$(15)
        If Not FO(nx).Selim And Not FO(nx).DoubleElim Then
            t1.Text &= vbCrLf & langL(527, 1) & FO(nx).kampf & vbCrLf
        Else
            t1.Text &= vbCrLf & langL(1068, 1) & FO(nx).kampf & vbCrLf
        End If
        'Write prizes
        If FO(nx).POar = 0 Then t1.Text &= vbCrLf
        ' The playoff section is printed only when `POar`, `POKampf` and `selimasp(nx)` are all
        ' positive.
        If FO(nx).POar > 0 AndAlso FO(nx).POKampf > 0 AndAlso selimasp(nx) > 0 Then
            'rounds determination
            t1.Text &= langL(1285, 1) & FO(nx).POKampf & vbCrLf & vbCrLf
            Call FinalStandings()
            ' `wh` is the `selim` column checked for a result, chosen by bracket size. For
            ' example, an 8-player playoff checks `selim(nx,1,9)` and `selim(nx,2,9)`. If neither
            ' is above 0, a message is printed and the `GoTo` skips the ranked playoff list.
            Select Case selimasp(nx)
                Case 2 : wh = 3
                Case 4 : wh = 6
                Case 8 : wh = 9
                Case 16 : wh = 12
                Case Else : wh = 15
            End Select
            If selim(nx, 1, wh) > 0 Or selim(nx, 2, wh) > 0 Then
                t1.Text &= langL(528, 1) & vbCrLf
                If Not mbcs Then t1.Text &= StrDup(Len(langL(528, 1)), "=") & vbCrLf
            Else
                t1.Text &= langL(531, 1) & vbCrLf & vbCrLf
                GoTo DanRep
            End If
            t1.Text &= vbCrLf
            ' The ranked list walks `SMA(nx, j, 3)`, which holds a player or team index per row
            ' after `FinalStandings`. Skipped rows do not consume a rank. Printing stops once
            ' `cpt(1)` exceeds `selimasp`; with 8 that is after rank 8.
            cpt(1) = 1
            If Not FO(nx).Team Then
                For j = 1 To asp(nx)
                    If SMA(nx, j, 3) > 0 Then
                        jj = SMA(nx, j, 3)
                        If Players(jj).Status < 99 AndAlso Players(jj).Enrolled = 1 Then
                            If Not FO(nx).PlayerCountryCode Then
                                s5 = cpt(1).ToString.PadLeft(2) & " " & Players(jj).FullName
                                If Not FO(nx).SwissSkin Then
                                    t1.Text &= s5 & vbCrLf
                                Else
                                    ' In skin mode the prize is appended after `SpaceSet(32, s5)`.
                                    ' The country-code variant below uses 35, since the name
                                    ' carries a bracketed code.
                                    t1.Text &= s5 & SpaceSet(32, s5) & " US$" & Players(jj).Prizes & vbCrLf
                                End If
                            Else
                                s5 = cpt(1).ToString.PadLeft(2) & " " & Players(jj).FullName & " [" & Find3Letter(Players(jj).CountryCode) & "]"
                                If Not FO(nx).SwissSkin Then
                                    t1.Text &= s5 & vbCrLf
                                Else
                                    t1.Text &= s5 & SpaceSet(35, s5) & " US$" & Players(jj).Prizes & vbCrLf
                                End If
                            End If
                            cpt(1) = cpt(1) + 1
                            If cpt(1) > selimasp(nx) Then Exit For
                        End If
                    End If
                Next j
            Else
                For j = 1 To FO(nx).teams
                    If SMA(nx, j, 3) > 0 Then
                        jj = SMA(nx, j, 3)
                        If Team(jj).Status < 99 AndAlso Team(jj).enrolled = 1 AndAlso Team(jj).Status <> 101 Then
                            t1.Text &= cpt(1).ToString.PadLeft(2) & " " & Team(jj).TeamName & vbCrLf
                            cpt(1) = cpt(1) + 1
                            If cpt(1) > selimasp(nx) Then Exit For
                        End If
                    End If
                Next j
            End If
            ' The same global reset as at the start is repeated after `FinalStandings`, before the
            ' standings are recomputed at `DanRep`.
            mpswitch = 1
            SelRange = False
            If FO(nx).Prolong Then AddStartPoints()
            t1.Text &= vbCrLf
            If Not FO(nx).Team Then
                If selimasp(nx) > 2 Then
                    t1.Text &= langL(534, 1) & selimasp(nx) & langL(535, 1) & vbCrLf
                Else
                    t1.Text &= langL(1586, 1) & vbCrLf
                End If
            Else
                If selimasp(nx) > 2 Then
                    t1.Text &= langL(534, 1) & selimasp(nx) & Space$(1) & langL(785, 1) & vbCrLf
                Else
                    t1.Text &= langL(1586, 1) & vbCrLf
                End If
            End If
            t1.Text &= vbCrLf
        End If
' Reached by falling through or by the `GoTo` above. `ComputePT` runs here regardless of
' `CalcSwitch`.
DanRep:
        'print swiss tables
        ComputePT() : CalcSwitch = False
        If FO(nx).PrizeSupportRequired Then
            ' The prize list needs an upper bound above 1 and a first prize with a pin. The loop
            ' starts at 1, so index 0 is not read, and only prizes with a pin above 0 are printed.
            If UBound(EvPrizes) > 1 Then
                If EvPrizes(1).pin > 0 Then
                    s4 = "Prizes awarded:"
                    If Not mbcs Then s4 &= vbCrLf & StrDup(s4.Length, "=") & vbCrLf Else s4 &= vbCrLf
                    t1.Text &= s4
                    For i = 1 To UBound(EvPrizes)
                        If EvPrizes(i).pin > 0 Then
                            t1.Text &= vbCrLf & EvPrizes(i).PrizeName & " " & PINmask(EvPrizes(i).pin, EvPrizes(i).pnr) _
                            & " " & Players(EvPrizes(i).pnr).FullName
                        End If
                    Next i
                    t1.Text &= vbCrLf & vbCrLf
                End If
            End If
        End If
        ' One of three headings is chosen: one while `kampf` is below `ar` and the event is not
        ' manual, one for elimination formats, and another otherwise. Each is underlined with "="
        ' to its length unless `mbcs` is set.
        If FO(nx).kampf < FO(nx).ar AndAlso Not FO(nx).Manual Then
            t1.Text &= langL(536, 1) & vbCrLf
            If Not mbcs Then t1.Text &= StrDup(Len(langL(536, 1)), "=") & vbCrLf
        Else
            If FO(nx).Selim OrElse FO(nx).DoubleElim Then
                t1.Text &= langL(1529, 1) & ":" & vbCrLf
                If Not mbcs Then t1.Text &= StrDup(Len(langL(1529, 1)) + 1, "=") & vbCrLf & vbCrLf
            Else
                t1.Text &= langL(537, 1) & vbCrLf
                If Not mbcs Then t1.Text &= StrDup(Len(langL(537, 1)), "=") & vbCrLf
            End If
        End If
        ' `j` indexes `Games` for the current round's format: the per-round `dciFormat` when it is
        ' set, otherwise the event format.
        If dciFormat(nx, FO(nx).kampf) > 0 Then
            j = FindGameIndex(dciFormat(nx, FO(nx).kampf))
        Else
            j = FindGameIndex(FO(nx).format)
        End If
        If Games(j).Tiebreaker1 > 0 Then cpt(1) = Games(j).Tiebreaker1
        If Games(j).Tiebreaker2 > 0 Then cpt(2) = Games(j).Tiebreaker2
        If Games(j).Tiebreaker3 > 0 Then cpt(3) = Games(j).Tiebreaker3
        t1.Text &= vbCrLf
        If Not FO(nx).Selim And Not FO(nx).DoubleElim Then _
        t1.Text &= "Rank                            Points    Tie 1    Tie 2    Tie 3" & vbCrLf & vbCrLf _
        Else t1.Text &= "Rank                            Drop" & vbCrLf & vbCrLf
        cpt(1) = 1 : cpt(2) = 1
        ' `cpt(5)` caps the standings rows. It is 8 with no playoff, or the playoff size when that
        ' exceeds 8. For example, `selimasp` 16 gives 16 rows and 4 gives 8.
        If FO(nx).POar = 0 Then cpt(5) = 8 Else If selimasp(nx) > 8 Then cpt(5) = selimasp(nx) Else cpt(5) = 8
        If Not FO(nx).Team Then
            If Not FO(nx).Selim And Not FO(nx).DoubleElim Then
                ' The loop reads `SMA` rows via `cpt(2)` but numbers ranks via `cpt(1)`, so empty,
                ' withdrawn (status 99 or more) or unenrolled rows get no rank. It ends when
                ' `cpt(5)` rows are printed or `asp(nx)` rows are read. The test is at the bottom,
                ' so row 1 is always read.
                Do
                    If SMA(nx, cpt(2), 3) > 0 Then
                        jj = SMA(nx, cpt(2), 3)
                        If Players(jj).Status < 99 AndAlso Players(jj).Enrolled = 1 Then
                            ' Column layout: rank in 2 characters, player number in 5, then the
                            ' name cut or padded to 23 (17 plus the country code when codes are
                            ' shown), then points in 5.
                            s5 = cpt(1).ToString.PadLeft(2) : s5 &= jj.ToString.PadLeft(5) & Space$(1)
                            If Not FO(nx).PlayerCountryCode Then _
                            s5 &= Mid(Players(jj).FullName, 1, 23).PadRight(23) Else _
                            s5 &= (Mid(Players(jj).FullName, 1, 17) & " [" & Find3Letter(Players(jj).CountryCode) & "]").PadRight(23)
                            s5 &= SMA(nx, cpt(2), 1).ToString.PadLeft(5)
                            s5 &= "  "
                            ' Tiebreaker codes below 18 are fetched as decimals and formatted by
                            ' `decimal4`. Codes of 18 and above are fetched as integers
                            ' right-aligned in 9. A code of 0 prints nothing. The same applies to
                            ' the second and third tiebreaker.
                            If Games(Gfmtix).Tiebreaker1 > 0 Then
                                If Games(Gfmtix).Tiebreaker1 < 18 Then
                                    s5 &= decimal4(FindTiebreakerValueD(jj, Games(Gfmtix).Tiebreaker1))
                                Else : s5 &= FindTiebreakerValueI(jj, Games(Gfmtix).Tiebreaker1).ToString.PadLeft(9)
                                End If
                            End If
                            If Games(Gfmtix).Tiebreaker2 > 0 Then
                                If Games(Gfmtix).Tiebreaker2 < 18 Then
                                    s5 &= decimal4(FindTiebreakerValueD(jj, Games(Gfmtix).Tiebreaker2))
                                Else : s5 &= FindTiebreakerValueI(jj, Games(Gfmtix).Tiebreaker2).ToString.PadLeft(9)
                                End If
                            End If
                            If Games(Gfmtix).Tiebreaker3 > 0 Then
                                If Games(Gfmtix).Tiebreaker3 < 18 Then
                                    s5 &= decimal4(FindTiebreakerValueD(jj, Games(Gfmtix).Tiebreaker3))
                                Else : s5 &= FindTiebreakerValueI(jj, Games(Gfmtix).Tiebreaker3).ToString.PadLeft(9)
                                End If
                            End If
                            If FO(nx).SwissSkin Then
                                ' The prize column appears only in skin mode and when `mpswitch`
                                ' is not 88.
                                If mpswitch <> 88 Then s5 &= Players(jj).Prizes.ToString.PadLeft(6)
                            End If
                            t1.Text &= s5 & vbCrLf
                            cpt(1) = cpt(1) + 1
                        End If
                    End If
                    cpt(2) = cpt(2) + 1
                Loop While cpt(1) <= cpt(5) AndAlso cpt(2) <= asp(nx)
            Else
                ' Elimination standings are sorted by a string key: the drop round as two digits,
                ' or "50" for players still in, followed by the `DoubleBracket` value in double
                ' elimination. `Sorted` stays False while adding, so each item lands at index
                ' `cpt(3)` where its player index is stored.
                lb.Items.Clear()
                lb.Sorted = False
                lb.BeginUpdate()
                cpt(3) = 0
                For i = 1 To asp(nx)
                    If Players(i).Enrolled = 1 AndAlso Players(i).Status < 99 Then
                        If Players(i).Drop > 0 Then
                            s5 = VB6.Format(Players(i).drop, "00")
                        Else
                            s5 = "50"
                        End If
                        If FO(nx).doubleElim Then s5 &= Players(i).DoubleBracket.ToString
                        lb.Items.Add(s5)
                        VB6.SetItemData(lb, cpt(3), i)
                        cpt(3) = cpt(3) + 1
                    End If
                Next i
                lb.Sorted = True
                lb.EndUpdate()
                If lb.Items.Count > 0 Then
                    ' The ascending sort is read backwards, so the highest key prints first. For
                    ' example, keys "50", "05" and "03" print the active player, then the round-5
                    ' drop, then the round-3 drop. At most `cpt(5)` lines are printed.
                    For i = lb.Items.Count - 1 To 0 Step -1
                        wh = VB6.GetItemData(lb, i)
                        s5 = cpt(1).ToString.PadLeft(2) & " "
                        If Not FO(nx).PlayerCountryCode Then s5 &= Players(wh).FullName.PadRight(28) Else _
                        s5 &= (Mid(Players(wh).FullName, 1, 22) & " [" & Find3Letter(Players(wh).CountryCode) & "]").PadRight(28)
                        s5 &= Players(wh).Drop.ToString.PadLeft(4)
                        t1.Text &= s5 & vbCrLf
                        cpt(1) = cpt(1) + 1
                        If cpt(1) > cpt(5) Then Exit For
                    Next i
                End If
            End If
        Else
            ' Team rows are filtered on `Drop` = 0 and enrolment rather than status. Team numbers
            ' take 4 columns instead of 5, and a `Byes` column is appended only when it is above
            ' 0.
            Do  ' teams
                If SMA(nx, cpt(2), 3) > 0 Then
                    jj = SMA(nx, cpt(2), 3)
                    If Team(jj).Drop = 0 AndAlso Team(jj).enrolled = 1 Then
                        s5 = cpt(1).ToString.PadLeft(2) : s5 &= jj.ToString.PadLeft(4) & Space$(2) & Mid(Team(jj).TeamName, 1, 23).PadRight(23) & SMA(nx, cpt(2), 1).ToString.PadLeft(5)
                        If Games(Gfmtix).Tiebreaker1 > 0 Then
                            If Games(Gfmtix).Tiebreaker1 < 18 Then
                                s5 &= "  " & decimal4(FindTiebreakerValueD(jj, Games(Gfmtix).Tiebreaker1))
                            Else : s5 &= "  " & FindTiebreakerValueI(jj, Games(Gfmtix).Tiebreaker1).ToString.PadLeft(9)
                            End If
                        End If
                        If Games(Gfmtix).Tiebreaker2 > 0 Then
                            If Games(Gfmtix).Tiebreaker2 < 18 Then
                                s5 &= decimal4(FindTiebreakerValueD(jj, Games(Gfmtix).Tiebreaker2))
                            Else : s5 &= FindTiebreakerValueI(jj, Games(Gfmtix).Tiebreaker2).ToString.PadLeft(9)
                            End If
                        End If
                        If Games(Gfmtix).Tiebreaker3 > 0 Then
                            If Games(Gfmtix).Tiebreaker3 < 18 Then
                                s5 &= decimal4(FindTiebreakerValueD(jj, Games(Gfmtix).Tiebreaker3))
                            Else : s5 &= FindTiebreakerValueI(jj, Games(Gfmtix).Tiebreaker3).ToString.PadLeft(9)
                            End If
                        End If
                        If Team(SMA(nx, cpt(2), 3)).Byes > 0 Then s5 &= Team(SMA(nx, cpt(2), 3)).Byes.ToString.PadLeft(5)
                        t1.Text &= s5 & vbCrLf
                        cpt(1) = cpt(1) + 1
                    End If
                End If
                cpt(2) = cpt(2) + 1
            Loop While cpt(1) <= cpt(5) AndAlso cpt(2) <= FO(nx).teams
        End If
        t1.Text &= vbCrLf
        ' The cut line needs both `cut` and `lastcut` above 0. The players or teams wording
        ' follows `FO(nx).Team`, and `RTAC` adds one more line.
        If FO(nx).cut > 0 AndAlso FO(nx).lastcut > 0 Then
            s5 = langL(548, 1) & FO(nx).cut
            If Not FO(nx).Team Then s5 &= langL(535, 1) Else s5 &= langL(499, 1)
            s5 &= langL(549, 1).ToLower & FO(nx).lastcut
            t1.Text &= s5 & vbCrLf
            If FO(nx).RTAC Then t1.Text &= langL(992, 1) & vbCrLf
        End If
        t1.Text &= " " & vbCrLf
        'print BYEs
        t1.Text &= langL(35, 1) & ":" & vbCrLf
        If Not mbcs Then t1.Text &= StrDup(Len(langL(35, 1)) + 1, "=") & vbCrLf & vbCrLf
        wh = 0
        If Not FO(nx).Team Then
            ' Byes are listed round by round for every entry whose opponent in that round is
            ' `ByeNb`. `LV` = 2 puts the round number before the label, otherwise after it. The
            ' note is added when the entry's `Byes` count is at least the round number. `wh`
            ' counts the lines so that an empty section prints `langL(341)`.
            For i = 1 To FO(nx).kampf
                For j = 1 To asp(nx)
                    If Oppon(nx, j, i).opponent = ByeNb Then
                        va = LV
                        If va = 2 Then
                            s5 = i.ToString.PadLeft(2) & Space$(1) & langL(41, 1)
                        Else : s5 = langL(41, 1) & i.ToString.PadLeft(3)
                        End If
                        If Not FO(nx).PlayerCountryCode Then
                            s5 &= ": " & j.ToString.PadLeft(4) & " " & Players(j).FullName
                        Else
                            s5 &= ": " & j.ToString.PadLeft(4) & " " & Players(j).FullName & " [" & Find3Letter(Players(j).CountryCode) & "]"
                        End If
                        If Players(j).Byes >= i Then s5 &= " (" & langL(736, 1) & ")"
                        t1.Text &= s5 & vbCrLf
                        wh = wh + 1
                    End If
                Next j
            Next i
        Else
            For i = 1 To FO(nx).kampf
                For j = 1 To FO(nx).teams
                    If Toppon(nx, j, i).opponent = ByeNb Then
                        va = LV
                        If va = 2 Then
                            s5 = i.ToString.PadLeft(2) & Space$(1) & langL(41, 1)
                        Else : s5 = langL(41, 1) & i.ToString.PadLeft(3)
                        End If
                        s5 &= ": " & j.ToString.PadLeft(3) & " " & Team(j).TeamName
                        If Team(j).Byes >= i Then s5 &= " (" & langL(736, 1) & ")"
                        t1.Text &= s5 & vbCrLf
                        wh = wh + 1
                    End If
                Next j
            Next i
        End If
        If wh = 0 Then t1.Text &= langL(341, 1) & vbCrLf
        t1.Text &= vbCrLf

        'print DROPOUTs
        t1.Text &= Microsoft.VisualBasic.Right(langL(206, 1), Len(langL(206, 1)) - 1) & vbCrLf
        If Not mbcs Then t1.Text &= StrDup(Len(langL(206, 1)) - 1, "=") & vbCrLf & vbCrLf
        wh = 0
        If Not FO(nx).Team Then
            ' The round is the outer loop, so dropouts come out grouped by round and then by
            ' player number.
            For i = 1 To FO(nx).kampf
                For j = 1 To asp(nx)
                    If Players(j).Drop = i Then
                        If Not FO(nx).PlayerCountryCode Then
                            t1.Text &= langL(549, 1) & i.ToString.PadLeft(2) & ": " & j.ToString.PadLeft(4) & " " & Players(j).FullName & vbCrLf
                        Else : t1.Text &= langL(549, 1) & i.ToString.PadLeft(2) & ": " & j.ToString.PadLeft(4) & " " & Players(j).FullName & " [" & Find3Letter(Players(j).CountryCode) & "]" & vbCrLf
                        End If
                        wh = wh + 1
                    End If
                Next j
            Next i
        Else
            For i = 1 To FO(nx).kampf
                For j = 1 To FO(nx).teams
                    If Team(j).Drop = i Then
                        t1.Text &= langL(549, 1) & i.ToString.PadLeft(2) & ": " & j.ToString.PadLeft(3) & " " & Team(j).TeamName & vbCrLf
                        wh = wh + 1
                    End If
                Next j
            Next i
        End If
        If wh = 0 Then t1.Text &= langL(341, 1) & vbCrLf
        t1.Text &= vbCrLf

        'print DQs
        wh = 0
        t1.Text &= "DQs:" & vbCrLf
        t1.Text &= "====" & vbCrLf & vbCrLf
        If Not FO(nx).Team Then
            For i = 1 To asp(nx)
                ' A disqualification is recognised by a status of exactly 101.
                If Players(i).Status = 101 Then
                    If Not FO(nx).PlayerCountryCode Then
                        t1.Text &= i.ToString & " " & Players(i).FullName & vbCrLf
                    Else : t1.Text &= i.ToString & " " & Players(i).FullName & " [" & Find3Letter(Players(i).CountryCode) & "]" & vbCrLf
                    End If
                    wh = wh + 1
                End If
            Next i
        Else
            For j = 1 To FO(nx).teams
                If Team(j).Status = 101 Then t1.Text &= j.ToString & " " & Team(j).TeamName & vbCrLf : wh = wh + 1
            Next j
        End If
        If wh = 0 Then t1.Text &= langL(341, 1) & vbCrLf
        t1.Text &= vbCrLf

        If Not FO(nx).Team Then
            t1.Text &= langL(550, 1) & vbCrLf
            If Not mbcs Then t1.Text &= StrDup(Len(langL(550, 1)), "=") & vbCrLf
        Else
            t1.Text &= langL(1343, 1) & ":" & vbCrLf
            If Not mbcs Then t1.Text &= StrDup(Len(langL(1343, 1)) + 1, "=") & vbCrLf
        End If
        t1.Text &= vbCrLf
        If Not FO(nx).Team Then
            t1.Text &= Enrolled(nx).ToString.PadLeft(4) & " " & langL(551, 1) & vbCrLf
            t1.Text &= FO(nx).canceled.ToString.PadLeft(4) & " " & langL(552, 1) & vbCrLf
            t1.Text &= FO(nx).dropouts.ToString.PadLeft(4) & " " & langL(553, 1) & vbCrLf
            If Not FO(nx).Selim And Not FO(nx).DoubleElim Then _
            t1.Text &= Aktive(nx).ToString.PadLeft(4) & " " & langL(554, 1) & vbCrLf
            ' `proCount` and `nonProCount` start at 0 as Integer locals and are only filled when
            ' the event's `ProFlag` is on. They count only enrolled entries with status below 99.
            If FO(nx).ProFlag Then
                For i = 1 To asp(nx)
                    If Players(i).Status < 99 AndAlso Players(i).Enrolled = 1 Then
                        If Players(i).ProFlag = 0 Then _
                        nonProCount += 1 Else proCount += 1
                    End If
                Next i
                t1.Text &= proCount.ToString.PadLeft(4) & " " & langL(1101, 1) & vbCrLf
                t1.Text &= nonProCount.ToString.PadLeft(4) & " " & langL(1102, 1) & vbCrLf
            End If
        Else
            t1.Text &= FO(nx).teams.ToString.PadLeft(3) & " " & langL(551, 1) & vbCrLf
            wh = 0
            For i = 1 To FO(nx).teams
                ' Team counts are derived here: canceled means status exactly 99 and enrolled;
                ' dropouts means status below 99, enrolled and a `drop` above 0.
                If Team(i).Status = 99 AndAlso Team(i).enrolled = 1 Then wh += 1
            Next i
            t1.Text &= wh.ToString.PadLeft(3) & " " & langL(552, 1) & vbCrLf
            wh = 0
            For i = 1 To FO(nx).teams
                If Team(i).Status < 99 AndAlso Team(i).drop > 0 AndAlso Team(i).enrolled = 1 Then wh += 1
            Next i
            t1.Text &= wh.ToString.PadLeft(3) & " " & langL(553, 1) & vbCrLf
            ' `count_teams` runs before `Taktive(nx)` is read on the next line.
            count_teams()
            t1.Text &= Taktive(nx).ToString.PadLeft(3) & " " & langL(554, 1) & vbCrLf
        End If
        t1.Text &= vbCrLf
        ' Log entries are read in pairs. In the first field every "T" becomes a space and the last
        ' character is cut, so "12T34Z" prints as "12 34"; the second field follows on the same
        ' line. Any exception, including `Mid` rejecting an empty first field, ends reading the
        ' whole file.
        If System.IO.File.Exists(filelog(nx)) Then
            i = FreeFile()
            FileOpen(i, filelog(nx), OpenMode.Input)
            t1.Text &= langL(208, 1).Trim & vbCrLf
            If Not mbcs Then t1.Text &= StrDup(Len(langL(208, 1).Trim), "=") & vbCrLf & vbCrLf
            Try
                Do While Not EOF(i)
                    Input(i, s5)
                    s5 = Mid(Replace(s5, "T", " "), 1, Len(s5) - 1)
                    t1.Text &= s5
                    Input(i, s5)
                    t1.Text &= Space$(1) & s5 & vbCrLf
                Loop
            Catch ex As Exception
            End Try
            FileClose(i)
        End If
        t1.Text &= vbCrLf
        ' Each field read by `Input` goes on its own line. `Input` splits on commas, so a comma in
        ' the notepad text starts a new line in the report.
        If System.IO.File.Exists(fileNotePad(nx)) Then
            ds = FreeFile()
            FileOpen(ds, fileNotePad(nx), OpenMode.Input)
            Try
                Do While Not EOF(ds)
                    Input(ds, s5)
                    t1.Text &= s5 & vbCrLf
                Loop
            Catch ex As Exception
            End Try
            FileClose(ds)
        End If
        Me.Cursor = Cursors.Default
        ' The visible box is filled once, after the whole report is built.
        TextBox1.Text = t1.Text
        System.Windows.Forms.Application.DoEvents()
        t1 = Nothing
    End Sub

    Private Sub frmTsummary_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Clears the global reference to this form once it has closed.
        fTsummary = Nothing
    End Sub

    Private Sub frmTsummary_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' When `Goodbye` is set the text is left as is; otherwise the report text is cleared on
        ' close.
        If Goodbye Then Exit Sub
        TextBox1.Text = ""
    End Sub

    Private Sub frmTsummary_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The form is shown and messages are pumped before the long `DanReport` run, so the window
        ' and caption appear first.
        Me.Show()
        Me.Text = menusL(63)
        System.Windows.Forms.Application.DoEvents()
        DanReport()
    End Sub

    Private Sub frmTsummary_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape closes the form; `Handled` stops the key from being processed further.
        If e.KeyCode = Keys.Escape Then e.Handled = True : Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub frmTsummary_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Layout is adjusted only in the Normal state, with fixed margins: the text box is 24
        ' narrower and 80 shorter than the form, and the button sits 64 above its bottom.
        ' Minimized and maximized sizes are ignored.
        If Me.WindowState = FormWindowState.Normal Then
            TextBox1.Width = Me.Width - 24
            TextBox1.Height = Me.Height - 80
            Button1.Top = Me.Height - 64
        End If
    End Sub

End Class
