' Implements the menu command that cuts an event down to a chosen number of players or teams, and
' the command that opens the repair window for draft pairings. The cut checks the round state and
' clears any pairings already generated. It may undo an earlier cut in the same round, reads the
' cut size, ranks the entrants, and marks everyone outside the cut with Status 77 and Drop set to
' the current round. Both handlers work on the event selected by nx through the shared FO,
' Players, Team and Pod arrays, and the cut persists them via SaveFO, SaveTeams and SavePlayers.
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Public Class Daddy
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Status 77 is the marker this handler sets on cut entrants and the only one it reverses when
    ''' undoing a cut, so entrants dropped in other ways are never restored here.
    ''' </summary>
    Private Sub mnuCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCut.Click
        Dim L, M As Integer
        Dim nt, i, j, flnr, ie, AnzCut, myteams, RR, ncv, Twt As Integer
        Dim S As String
        Dim eltty(4), I1 As Integer
        Dim tmp(,) As Integer
        Dim NewID() As Integer
        ' Any runtime error from here on is skipped and execution continues with the next
        ' statement.
        On Error Resume Next
        If nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        ' A cut is accepted only from round 2 on, unless tWorld is set.
        If FO(nx).kampf >= 2 OrElse FO(nx).tWorld Then
        Else
            MsgBox(langL(64, 1), MsgBoxStyle.Information) '"Too soon to cut in round 1!", 
            Exit Sub
        End If
        ' When kampf equals ar the cut is refused before any state is touched.
        If FO(nx).kampf = FO(nx).ar Then
            System.Media.SystemSounds.Beep.Play()
            MsgBox(langL(92, 1), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        SelRange = False
        If Not fStanRange Is Nothing Then
            Goodbye = True
            fStanRange.Close()
            Goodbye = False
        End If
        ' The cut must be ranked on finished rounds, so pairings for the next round have to be
        ' deleted first; Cancel leaves everything unchanged.
        If FO(nx).program > FO(nx).kampf Then ' pairings have already been generated
            System.Media.SystemSounds.Beep.Play()
            S = langL(118, 1)
            If FO(nx).res = FO(nx).program Then
                S = S + langL(119, 1)
            End If
            S = S + vbCrLf + langL(120, 1) + vbCrLf + vbCrLf + langL(121, 1)
            Dim Result As MsgBoxResult = MsgBox(S, MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, langL(122, 1)) '"Pairings have already been generated. Should we delete them?"
            If Result = MsgBoxResult.Ok Then
                DeleteCurrentPairings()
                MsgBox(langL(123, 1), MsgBoxStyle.Information) ' "Pairings have been deleted."
            Else
                Exit Sub
            End If
        End If
        ' The undo path only resets the cut marks; whether or not it is taken, the code then goes
        ' on to ask for a new cut size.
        If FO(nx).lastcut = FO(nx).kampf AndAlso FO(nx).cut > 0 Then
            System.Media.SystemSounds.Beep.Play()
            S = langL(124, 1) + CStr(FO(nx).cut) + langL(125, 1) + vbCrLf + langL(126, 1) ' Es wurde bereits ein Cut auf ";   ;"-Spieler in dieser Runde durchgeführt." Should it be cancelled?
            Dim Result As MsgBoxResult = MsgBox(S, MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, langL(127, 1))
            If Result = MsgBoxResult.Yes Then
                Me.Cursor = Cursors.WaitCursor
                L = FreeFile()
                FileOpen(L, filelog(nx), OpenMode.Append)
                WriteLine(L, TimeStamp(), "Cut canceled after round " + CStr(FO(nx).kampf))
                FileClose(L)
                If Not FO(nx).Team Then
                    For nt = 1 To asp(nx)
                        ' Drop > 0 together with Status 77 selects exactly the entrants this
                        ' command cut earlier.
                        If Players(nt).Drop > 0 AndAlso Players(nt).Status = 77 Then
                            Players(nt).Drop = 0
                            Players(nt).Status = 0
                        End If
                    Next
                Else
                    ' In team events both the team and each of its players carry the cut mark, so
                    ' both are reset.
                    For nt = 1 To FO(nx).teams
                        If Team(nt).Drop > 0 AndAlso Team(nt).Status = 77 Then
                            Team(nt).Drop = 0
                            Team(nt).Status = 0
                            For j = 1 To asp(nx)
                                If Players(j).Team = nt Then
                                    Players(j).Drop = 0
                                    Players(j).Status = 0
                                End If
                            Next
                        End If
                    Next
                End If
                ' Counts, the cut fields and Swiss_Repair are reset and saved so the event looks
                ' as if no cut happened this round.
                Count_Players()
                FO(nx).cut = 0
                FO(nx).lastcut = 0
                FO(nx).Swiss_Repair = False
                SaveFO()
                If FO(nx).Team Then
                    SaveTeams()
                End If
                SavePlayers()
                OpdatStatus()
                Me.Cursor = Cursors.Default
            End If
        End If
RefillAnzhl:
        If Not FO(nx).Team Then
            If FO(nx).Draft = False Then
                S = langL(128, 1) '"Please enter the number of cut players."
            Else
                S = langL(135, 1) '"Cut depending of pod size like in draft, please enter the pod size"
            End If
        Else
            S = langL(944, 1)
        End If ' "Please enter the number of cut teams."
        ' Val on a blank or non-numeric entry, or on a cancelled box, yields 0, which ends the
        ' command without changes.
        AnzCut = CInt(Val(InputBox(S)))
        If AnzCut = 0 Then Exit Sub
        If Not FO(nx).Team Then
            ' The size must lie between 1 and the number of active players (Aktive) or active
            ' teams (Taktive, refreshed by count_teams first); otherwise the prompt repeats.
            If AnzCut < 1 OrElse AnzCut > Aktive(nx) Then
                System.Media.SystemSounds.Beep.Play()
                MsgBox(langL(129, 1), MsgBoxStyle.Exclamation) ' Illegal amount of players.
                GoTo RefillAnzhl
            End If
        Else
            count_teams()
            If AnzCut < 1 OrElse AnzCut > Taktive(nx) Then
                System.Media.SystemSounds.Beep.Play()
                MsgBox(langL(129, 1), MsgBoxStyle.Exclamation) ' Illegal amount of teams.
                GoTo RefillAnzhl
            End If
        End If
        RR = AnzCut
        Me.Cursor = Cursors.WaitCursor
        Goodbye = True
        If Not F2 Is Nothing Then
            F2.Button2.PerformClick()
        End If
        If Not fPlayers Is Nothing Then
            fPlayers.Close()
        End If
        Goodbye = False
        System.Windows.Forms.Application.DoEvents()
        ' A larger cut than the existing one can only widen a cut made this round: that earlier
        ' cut is first undone, and any draft pods are erased. If the existing cut is from an
        ' earlier round, the user is warned and asked again. A cut not larger than the current one
        ' goes straight ahead.
        If FO(nx).cut > 0 AndAlso RR > FO(nx).cut Then
            If FO(nx).lastcut = FO(nx).kampf Then
                ' previous cut had not honored and has been ignored. Throw the previously cut
                ' players out of the game.
                If Not FO(nx).Team Then
                    For nt = 1 To asp(nx)
                        If Players(nt).Drop > 0 AndAlso Players(nt).Status = 77 Then
                            Players(nt).Drop = 0
                            Players(nt).Status = 0
                        End If
                    Next
                Else
                    For nt = 1 To FO(nx).teams
                        If Team(nt).Drop > 0 AndAlso Team(nt).Status = 77 Then
                            Team(nt).Drop = 0
                            Team(nt).Status = 0
                            For j = 1 To asp(nx)
                                If Players(j).Team = nt Then
                                    Players(j).Drop = 0
                                    Players(j).Status = 0
                                End If
                            Next
                        End If
                    Next
                End If
                FO(nx).lastcut = 0
                If FO(nx).Draft AndAlso FO(nx).pods > 0 Then 'erase the pods
                    For nt = 1 To FO(nx).pods
                        ' Pod slots 2 to PodSize - 1 hold player numbers; slot 1 is not a player.
                        For j = 2 To PodSize - 1
                            If Pod(nx, nt, j) > 0 Then
                                Players(Pod(nx, nt, j)).Pod = 0
                            End If
                            Pod(nx, nt, j) = 0
                        Next
                    Next
                    FO(nx).pods = 0
                    MsgBox(langL(862, 1), MsgBoxStyle.Information)
                End If
                SaveFO()
            ElseIf FO(nx).lastcut < FO(nx).kampf Then
                System.Media.SystemSounds.Beep.Play()
                Me.Cursor = Cursors.Default
                ' LV 4 selects a sentence form that needs a trailing phrase after the round
                ' number.
                Select Case LV
                    Case 4
                        S = langL(131, 1) & FO(nx).lastcut & " gemacht haben."
                    Case Else
                        S = langL(131, 1) & FO(nx).lastcut
                End Select
                System.Media.SystemSounds.Beep.Play()
                Dim Result As MsgBoxResult = MsgBox(S, MsgBoxStyle.Exclamation)
                GoTo RefillAnzhl
            End If
        End If
        mpswitch = 1
        Provi = False
        ' Points are recomputed, and start points added when Prolong is set, before any ranking is
        ' read, so the cut uses current totals.
        ComputePT()
        CalcSwitch = False
        If FO(nx).Prolong Then AddStartPoints()
        ' With more than one draft pod and a cut of at least the pod count, Yes cuts by overall
        ' ranking (CutOutOfPods) and OK cuts by rank within pods.
        If FO(nx).Draft AndAlso RR >= FO(nx).pods AndAlso FO(nx).pods > 1 Then
            Me.Cursor = Cursors.Default
            Dim Result As MsgBoxResult = MsgBox(langL(1477, 1), MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
            If Result = MsgBoxResult.Yes Then
                GoTo CutOutOfPods
            End If
            Result = MsgBox(langL(1478, 1), MsgBoxStyle.OkCancel Or MsgBoxStyle.Information)
            If Result = MsgBoxResult.Ok Then
                Me.Cursor = Cursors.WaitCursor
                ' tmp is a working copy of the pods; column 1 is reused as the count of ranked
                ' players, and columns from 2 receive them best first.
                ReDim tmp(FO(nx).pods + 1, PodSize + 1)
                For nt = 1 To FO(nx).pods
                    For j = 1 To PodSize
                        tmp(nt, j) = Pod(nx, nt, j)
                    Next
                Next
                ' The game's first three tiebreakers come from the round's own format if one is
                ' set, else from the event format; zero entries are skipped when building sort
                ' keys.
                If dciFormat(nx, FO(nx).kampf) > 0 Then
                    Gfmtix = FindGameIndex(dciFormat(nx, FO(nx).kampf))
                Else
                    Gfmtix = FindGameIndex(FO(nx).format)
                End If
                If Games(Gfmtix).Tiebreaker1 > 0 Then eltty(1) = Games(Gfmtix).Tiebreaker1
                If Games(Gfmtix).Tiebreaker2 > 0 Then eltty(2) = Games(Gfmtix).Tiebreaker2
                If Games(Gfmtix).Tiebreaker3 > 0 Then eltty(3) = Games(Gfmtix).Tiebreaker3

                lbox = New ListBox
                With lbox
                    For nt = 1 To FO(nx).pods
                        .Items.Clear()
                        .Sorted = False
                        .BeginUpdate()
                        tmp(nt, 1) = 0
                        j = 0
                        ' A player number that also appears later in the same pod is blanked, so
                        ' only its last occurrence is ranked.
                        For ie = 2 To PodSize - 1
                            Dim k As Integer
                            For k = 2 To PodSize - 1
                                If tmp(nt, ie) = tmp(nt, k) AndAlso ie <> k AndAlso tmp(nt, ie) > 0 Then
                                    tmp(nt, ie) = 0
                                End If
                            Next
                            If tmp(nt, ie) > 0 Then
                                flnr = tmp(nt, ie)
                                If flnr <= asp(nx) AndAlso Players(flnr).Drop = 0 AndAlso Players(flnr).Enrolled = 1 AndAlso Players(flnr).Status = 0 Then
                                    ' The sort key is points as three digits, then tiebreaker
                                    ' strings, then 10000 - player number. For example, player 12
                                    ' with 9 points gives "009…09988". Ascending text order
                                    ' therefore puts higher points last, and on full ties the
                                    ' lower player number sorts after the higher one.
                                    S = VB6.Format(Accum1(flnr).Points, "000")
                                    For k = 1 To 3
                                        If eltty(k) > 0 Then S = S + FindTiebreakerValueString(flnr, eltty(k))
                                    Next
                                    S = S + VB6.Format(10000 - flnr, "00000")
                                    .Items.Add(S)
                                    VB6.SetItemData(lbox, j, Pod(nx, nt, ie))
                                    j = j + 1
                                    tmp(nt, ie) = 0
                                End If
                            End If
                        Next ie
                        .Sorted = True
                        .EndUpdate()
                        j = 2
                        ' Reading the sorted list from its end stores each pod best first from
                        ' column 2 and counts entries in tmp(nt, 1).
                        For ie = .Items.Count - 1 To 0 Step -1
                            tmp(nt, j) = VB6.GetItemData(lbox, ie)
                            tmp(nt, 1) += 1
                            j += 1
                        Next ie
                    Next
                End With

                ReDim NewID(RR + 1)
                ' Places are filled round robin: the best of every pod, then every pod's second,
                ' and so on. With 3 pods and RR = 5 the picks are pods 1, 2 and 3 at rank 1, then
                ' pods 1 and 2 at rank 2.
                I1 = 1 : I = 1 : j = 2
                Do
                    If j > PodSize - 1 Then Exit Do
                    If tmp(I, j) > 0 AndAlso Players(tmp(I, j)).Drop = 0 AndAlso Players(tmp(I, j)).Enrolled = 1 AndAlso Players(tmp(I, j)).Status = 0 Then
                        NewID(I1) = tmp(I, j)
                        I1 += 1
                    End If
                    I += 1
                    If I > FO(nx).pods Then
                        I = 1 : j = j + 1
                    End If
                Loop Until I1 > RR
                ' I1 overshoots by one after the loop. If the pods ran out before RR players were
                ' found, the cut shrinks to the number actually picked.
                I1 -= 1
                If j > PodSize - 1 Then RR = I1
                ' Every active player not among the picks is cut at the current round.
                For nt = 1 To asp(nx)
                    If Players(nt).Drop = 0 AndAlso Players(nt).Enrolled = 1 AndAlso Players(nt).Status = 0 Then
                        L = 0
                        For j = 1 To I1
                            If nt = NewID(j) Then L = 1 : Exit For
                        Next j
                        If L = 0 Then
                            Players(nt).Drop = FO(nx).kampf
                            Players(nt).Status = 77
                        End If
                    End If
                Next nt
                FO(nx).cut = RR
                GoTo Avanti
            Else
                Exit Sub
            End If
        End If
CutOutOfPods:
        I = 1
        I1 = 0
        ' cut must be set before the counting loops because they stop when I1 reaches it.
        FO(nx).cut = RR ' wegen Swiss Teams nicht vergessen!
        If Not FO(nx).Team Then
            Do
                If SMA(nx, I, 3) > 0 Then
                    L = SMA(nx, I, 3)
                    If Players(L).Drop = 0 AndAlso Players(L).Enrolled = 1 AndAlso Players(L).Status = 0 Then I1 = I1 + 1
                End If
                I = I + 1
            Loop Until I1 = FO(nx).cut
            For nt = I To asp(nx)
                If SMA(nx, nt, 3) > 0 Then
                    L = SMA(nx, nt, 3)
                    If Players(L).Drop = 0 AndAlso Players(L).Enrolled = 1 AndAlso Players(L).Status = 0 Then
                        Players(L).Drop = FO(nx).kampf
                        Players(L).Status = 77
                    End If
                End If
            Next
        Else
            Do
                If SMA(nx, I, 3) > 0 Then
                    L = SMA(nx, I, 3)
                    If Team(L).Drop = 0 AndAlso Team(L).enrolled = 1 AndAlso Team(L).Status = 0 Then I1 = I1 + 1
                End If
                I = I + 1
            Loop Until I1 = FO(nx).cut
            For nt = I To FO(nx).teams
                If SMA(nx, nt, 3) > 0 Then
                    L = SMA(nx, nt, 3)
                    If Team(L).Drop = 0 AndAlso Team(L).enrolled = 1 AndAlso Team(L).Status = 0 Then
                        ' A team cut before any round is played still gets Drop 1 so that Drop > 0
                        ' holds.
                        If FO(nx).kampf > 0 Then
                            Team(L).Drop = FO(nx).kampf
                        Else
                            Team(L).Drop = 1
                        End If
                        Team(L).Status = 77
                    End If
                End If
            Next
            ' Players inherit their team's cut mark, with Drop set to kampf even when kampf is 0.
            For nt = 1 To FO(nx).teams
                If Team(nt).Status = 77 Then
                    For j = 1 To asp(nx)
                        If Players(j).Team = nt Then
                            Players(j).Drop = FO(nx).kampf
                            Players(j).Status = 77
                        End If
                    Next
                End If
            Next
        End If
Avanti:
        ' lastcut records the round so a later run can tell a same-round cut, which it can
        ' replace, from an earlier one, which it refuses.
        FO(nx).lastcut = FO(nx).kampf
        SaveFO()
        Count_Players()
        L = FreeFile()
        FileOpen(L, filelog(nx), OpenMode.Append)
        WriteLine(L, TimeStamp(), _
                  "Cut with " & FO(nx).cut.ToString & " performed after round " & FO(nx).kampf.ToString)
        FileClose(L)
        ' Prolong events recompute points once more, after the cut entrants have been marked.
        If FO(nx).Prolong Then
            Provi = False
            ComputePT()
            CalcSwitch = False
        End If
        If FO(nx).Team Then SaveTeams()
        SavePlayers()
        SaveFO()
        OpdatStatus()
        Me.Cursor = Cursors.Default
        ' Non-draft events show a confirmation and, when pc is set, open the shared tie options
        ' window. Draft events offer to build new pods through the pod window's Button6.
        If FO(nx).Draft = False Then
            MsgBox(langL(136, 1), MsgBoxStyle.Information)
            If FO(nx).pc Then
                If fTieOptions Is Nothing Then
                    fTieOptions = New frmTieOptions
                    fTieOptions.MdiParent = H1
                End If
                fTieOptions.Show()
            End If
        Else
            If FO(nx).Draft = True Then
                Dim Result As MsgBoxResult = MsgBox(langL(275, 1), MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
                If Result = MsgBoxResult.Yes Then
                    If fMakePods Is Nothing Then
                        fMakePods = New frmMakePods
                        fMakePods.MdiParent = H1
                    End If
                    fMakePods.Show()
                    fMakePods.Focus()
                    fMakePods.Button6.PerformClick()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the repair window only for draft events that are not team events and have pairings,
    ''' reusing a single frmRepairings instance as an MDI child of H1.
    ''' </summary>
    Private Sub mnuRepair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRepair.Click

        If nx = 0 Then MsgBox(langL(1, 1), MsgBoxStyle.Information) : Exit Sub
        If Not (FO(nx).Draft AndAlso Not FO(nx).Team) Then Exit Sub
        ' program below 2 is taken to mean no pairings have been made yet, so there is nothing to
        ' repair.
        If FO(nx).program < 2 Then
            MsgBox(langL(861, 1), MsgBoxStyle.Information) ' Something seems to be wrong, no pairigns have been performed so far
            Exit Sub
        End If
        If fRepairings Is Nothing Then
            fRepairings = New frmRepairings
            fRepairings.MdiParent = H1
        End If
        fRepairings.Show()
    End Sub

End Class
