' Menu handlers on the main MDI form that check the state of the selected tournament before they
' open or drive a child form. Each reads the shared index nx into per-tournament arrays such as
' FO, asp, Aktive and selimasp, and compares the round counters program, kampf, ar and res to
' decide whether to warn and stop. Child forms are created only when their variable is Nothing,
' given H1 as MDI parent and then shown, so each keeps a single instance. The playoff handler is
' the most involved: it may end the Swiss part by setting ar to kampf, then delete and reset
' existing playoffs. The three team report handlers fill the round list on fWR and set mpswitch to
' a code of their own.
Imports VB = Microsoft.VisualBasic
Partial Public Class Daddy
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Delegates to the pairings item, so results go through the same handler and checks as
    ''' pairings.
    ''' </summary>
    Private Sub mnuCTFresults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCTFresults.Click
        mnuCTFpairings.PerformClick()
    End Sub

    ''' <summary>
    ''' Needs a selected tournament and at least one player before the selection form opens.
    ''' </summary>
    Private Sub mnuSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelect.Click
        If nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If asp(nx) = 0 Then
            MsgBox(langL(31, 1), MsgBoxStyle.Information)   ' no player
            Exit Sub
        End If
        ' The form is created only on the first click; later clicks show the same instance.
        If fSelect Is Nothing Then
            fSelect = New frmSelect
            fSelect.MdiParent = H1
        End If
        fSelect.Show()
    End Sub

    ''' <summary>
    ''' Flow: recompute standings, handle an unpaired 8-player draft directly, refuse when nothing
    ''' is paired, read the selim count when used, then confirm that the Swiss part is over. If no
    ''' selim file exists, the playoff form opens as is. Otherwise the user confirms before existing
    ''' playoffs are deleted and reset.
    ''' </summary>
    Private Sub mnuPlayoffPairing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPlayoffPairing.Click
        Dim r As MsgBoxResult
        Dim iFile As Integer

        ' With Resume Next, any failing step is skipped and the handler goes on to the next line.
        On Error Resume Next

        If nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.Information) ' tournament not selected
            Exit Sub
        End If

        ' test for started
        If FO(nx).program > FO(nx).kampf Then
            MsgBox(langL(895, 1), MsgBoxStyle.Exclamation) ' no show - results not entered
            Exit Sub
        End If
        ' Once any round has results, standings are recomputed with mpswitch 1 and Provi False
        ' before the playoff checks read them.
        If FO(nx).kampf > 0 Then
            mpswitch = 1
            Provi = False
            Call ComputePT()
        End If
        ' A draft event with no pairings and exactly 8 active players skips every later check: the
        ' playoff form opens and its Button6 is pressed.
        If FO(nx).program = 0 AndAlso FO(nx).Draft Then
            Call Count_Players()
            If Aktive(nx) = 8 Then
                If fPlayoff Is Nothing Then
                    fPlayoff = New frmPlayoff
                    fPlayoff.MdiParent = H1
                End If
                fPlayoff.Show()
                ' Lets the new form finish showing before its button click is simulated.
                Application.DoEvents()
                fPlayoff.Button6.PerformClick()
                Exit Sub
            End If
        End If

        ' test for tournament finished
        If FO(nx).kampf < 1 Then
            ' With no results and no selim, the handler stops. The message is withheld only for an
            ' unpaired 8-player draft, which the block above already took.
            If FO(nx).Selim = False Then
                If Aktive(nx) = 8 AndAlso FO(nx).program = 0 Then
                    If FO(nx).Draft = False Then
                        MsgBox(langL(22, 1), MsgBoxStyle.Information)
                    End If
                Else
                    MsgBox(langL(22, 1), MsgBoxStyle.Information)
                End If
                Exit Sub
            End If
        End If

        ' test for Selim
        If FO(nx).Selim Then
            ' Reads the selim count from fileselim(nx) into selimasp(nx). A failure jumps to L13,
            ' which closes the file and resumes at L1, so a missing file leaves selimasp(nx)
            ' unchanged. Events without selim skip the L1 checks.
            On Error GoTo L13
            iFile = FreeFile()
            FileOpen(iFile, fileselim(nx), OpenMode.Input)
            Input(iFile, selimasp(nx))
            FileClose(iFile)
        Else
            GoTo L12
        End If

L1:
        On Error Resume Next
        Count_Players()
        ' When every paired round has results and there are no selim, no playoff and no team,
        ' ending the Swiss part is offered only for 2, 4, 8, 16 or 32 active players. For example,
        ' 16 players prompts, while 12 gives the remove-selims message and stops.
        If FO(nx).kampf = FO(nx).program AndAlso FO(nx).kampf > 0 AndAlso selimasp(nx) = 0 AndAlso FO(nx).POar = 0 AndAlso FO(nx).Team = False Then
            Select Case Aktive(nx)
                Case 2, 4, 8, 16, 32
                    r = MsgBox(langL(1715, 1), MsgBoxStyle.Information Or MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton2)
                    If r = MsgBoxResult.Ok Then
                        ' Setting ar to kampf marks the Swiss rounds as complete at the current
                        ' round, and the change is saved.
                        FO(nx).ar = FO(nx).kampf
                        Call SaveFO()
                    Else
                        Exit Sub
                    End If
                Case Else
                    ' remove selims
                    MsgBox(langL(1621, 1), MsgBoxStyle.Exclamation)
                    Exit Sub
            End Select
        ElseIf FO(nx).kampf = FO(nx).program AndAlso FO(nx).kampf > 0 AndAlso selimasp(nx) = 0 AndAlso FO(nx).Team Then
            count_teams()
            Select Case Taktive(nx)
                Case 2, 4, 8, 16, 32
                    r = MsgBox(langL(1715, 1), MsgBoxStyle.Information Or MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton2)
                    If r = MsgBoxResult.Ok Then
                        FO(nx).ar = FO(nx).kampf
                        Call SaveFO()
                    Else
                        Exit Sub
                    End If
                Case Else
                    ' remove selims
                    MsgBox(langL(1812, 1), MsgBoxStyle.Exclamation)
                    Exit Sub
            End Select
        ElseIf selimasp(nx) = 0 AndAlso FO(nx).POar = 0 Then
            If FO(nx).program > FO(nx).kampf Then MsgBox(langL(1622, 1), MsgBoxStyle.Exclamation) : Exit Sub ' must have final result
        End If

L12:
        ' With fewer result rounds than ar, the user may shorten the event. For example, with ar 7
        ' and kampf 5, Yes sets ar to 5. No asks a second question and stops unless that answer is
        ' Yes.
        If FO(nx).kampf < FO(nx).ar AndAlso FO(nx).kampf > 0 Then
            r = MsgBox(langL(248, 1), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, langL(102, 1)) ' no show - write results first
            If r = MsgBoxResult.Yes Then
                FO(nx).ar = FO(nx).kampf
                Call SaveFO()
            Else
                r = MsgBox(langL(101, 1), MsgBoxStyle.Question + MsgBoxStyle.YesNo, langL(102, 1)) ' enter results, yes/no
                If r = MsgBoxResult.Yes Then
                Else
                    Exit Sub
                End If
            End If
        End If
        ' The range selection is cleared and its standings form closed, with Goodbye True only
        ' during the close.
        SelRange = False
        If fStanRange IsNot Nothing Then
            Goodbye = True : fStanRange.Close() : Goodbye = False
        End If
        ' An existing selim file leads to a confirmation, and OK goes on to delete and reset.
        ' Without the file, the playoff form is just shown.
        If IO.File.Exists(fileselim(nx)) Then
            r = MsgBox(langL(105, 1), MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, langL(106, 1))
            If r = MsgBoxResult.Ok Then
            Else
                Exit Sub
            End If
        Else
            If fPlayoff Is Nothing Then
                fPlayoff = New frmPlayoff
                fPlayoff.MdiParent = H1
            End If
            fPlayoff.Show()
            Exit Sub
        End If

        On Error Resume Next
        ' Existing playoff data is removed before the related forms are closed or reset below
        ' under Goodbye.
        Call DeletePlayoff()

        ' reset playoffs
        Goodbye = True
        If fPlayoff1 IsNot Nothing Then fPlayoff1.Close()
        If R1 IsNot Nothing Then R1.Button2.PerformClick()
        If FO(nx).SwissSkin Then
            If fStandings IsNot Nothing Then
                ' In SwissSkin events, the standings grid is cut to one row before its form
                ' closes.
                fStandings.AxMSFlexGrid1.Rows = 1
                fStandings.Close()
            End If
        End If
        Goodbye = False
        If fPlayoff Is Nothing Then
            fPlayoff = New frmPlayoff
            fPlayoff.MdiParent = H1
        End If
        fPlayoff.Show()
        Exit Sub
' Error target for the selim read. The file is closed only if a handle was taken, and the handler
' resumes at L1.
L13:    ' error selim file
        If iFile > 0 Then FileClose(iFile)
        Resume L1
    End Sub

    ''' <summary>
    ''' Needs a selected tournament that is sanctioned and paired (or selim), and, for team events,
    ''' at least one team.
    ''' </summary>
    Private Sub mnuDCIreport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDCIreport.Click
        If nx = 0 Then MsgBox(langL(1, 1), MsgBoxStyle.Information) : Exit Sub
        If FO(nx).sanct = False Then
            MsgBox(langL(21, 1), MsgBoxStyle.Exclamation) ' only for DCI sanctioned events
            Exit Sub
        End If
        If FO(nx).kampf < 1 AndAlso FO(nx).Selim = False Then
            MsgBox(langL(22, 1), MsgBoxStyle.Information) ' pairings not established
            Exit Sub
        End If
        If FO(nx).Team Then
            If FO(nx).teams < 1 Then
                MsgBox(langL(1034, 1), MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        End If
        If fDCImatches Is Nothing Then
            fDCImatches = New frmDCImatches
            fDCImatches.MdiParent = H1
        End If
        fDCImatches.Show()
    End Sub

    ''' <summary>
    ''' Only for individual draft events; anything else returns at once.
    ''' </summary>
    Private Sub mnuOrdPodPair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOrdPodPair.Click
        If Not (FO(nx).Team = False AndAlso FO(nx).Draft) Then Exit Sub
        Dim a, b, c As Integer

        On Error Resume Next
        ' When every paired round already has results, there is nothing to reorder.
        If FO(nx).kampf = FO(nx).program Then
            MsgBox(langL(855, 1), MsgBoxStyle.Information) ' no ordered pairings
            Exit Sub
        End If
        ' If the current round is paired without full results and res equals program, the result
        ' forms are closed under Goodbye and the matches and opponents saved. The user must then
        ' confirm before the reset goes ahead.
        If FO(nx).program > FO(nx).kampf AndAlso FO(nx).res = FO(nx).program Then
            ' ask if resetting pairings
            goodbye = True
            If R1 IsNot Nothing Then R1.Button2.PerformClick()
            If M1 IsNot Nothing Then M1.Close()
            If M2 IsNot Nothing Then M2.Close()
            goodbye = False
            SaveMatches()
            SaveOpponents()
            Dim r As MsgBoxResult
            r = MsgBox(langL(856, 1), MsgBoxStyle.Information + MsgBoxStyle.OkCancel)
            If r = MsgBoxResult.Cancel Then Exit Sub
        End If
        Dim g As Integer = 0
        If FO(nx).program > 0 Then
            ' Scans the asp\2 tables of the current round. For example, 9 players gives tables 1
            ' to 4. Any match between players of different pods sets g and refuses the pod
            ' pairing.
            For a = 1 To asp(nx) \ 2
                ' compare the two pairings
                If Matches(nx, a, FO(nx).program).match > 0 Then

                    If Matches(nx, a, FO(nx).program).a > 0 AndAlso Matches(nx, a, FO(nx).program).b > 0 Then
                        b = Matches(nx, a, FO(nx).program).a
                        c = Matches(nx, a, FO(nx).program).b
                        If Players(b).Pod <> Players(c).Pod Then
                            g = 1
                            Exit For
                        End If
                    End If
                End If
            Next
            If g = 1 Then
                System.Media.SystemSounds.Beep.Play()
                MsgBox(langL(857, 1), MsgBoxStyle.Exclamation) ' matches broken because of break 
                Exit Sub
            End If
            ' Warns once if a player dropped in the current round, but still opens the form.
            For a = 1 To asp(nx)
                If Players(a).Drop = FO(nx).program Then MsgBox(langL(858, 1), MsgBoxStyle.Information) : Exit For
            Next
        End If
        If fOrdPodPair Is Nothing Then
            fOrdPodPair = New frmOrdPodPair
            fOrdPodPair.MdiParent = H1
        End If
        fOrdPodPair.Show()
    End Sub

    Private Sub mnuOrdPairing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOrdPairing.Click
        ' Team or draft events fall into the empty first branch and nothing happens.
        If Not (FO(nx).Team = False AndAlso FO(nx).Draft = False) Then
        ElseIf nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.Information) 'no tournament selected
        ElseIf asp(nx) = 0 Then
            MsgBox(langL(31, 1), MsgBoxStyle.Information)  ' no player
        ElseIf FO(nx).kampf = FO(nx).ar AndAlso FO(nx).kampf > 0 Then
            MsgBox(langL(4, 1), MsgBoxStyle.Information) 'tournament is finished
        ElseIf FO(nx).Selim AndAlso FO(nx).program = FO(nx).kampf Then
            MsgBox(langL(1719, 1), MsgBoxStyle.Information) 'refuses fixing of selims
        Else
            ' With all paired rounds having results, only an information message is shown, and the
            ' code still saves and opens the form.
            If FO(nx).kampf = FO(nx).program Then
                MsgBox(langL(68, 1), MsgBoxStyle.Information) 'ordered pairings en bloc
            ElseIf FO(nx).program > FO(nx).kampf Then
                ' When results exist for the current paired round, the user must confirm. Yes
                ' shows a delete-results notice and continues.
                If FO(nx).res = FO(nx).program Then
                    Dim txt As String
                    txt = langL(118, 1) & vbCrLf & langL(119, 1).TrimStart
                    txt = txt & vbCrLf & langL(751, 1)
                    Dim r As MsgBoxResult
                    r = MsgBox(txt, MsgBoxStyle.Question + MsgBoxStyle.YesNo)      ' ordered pairings
                    If r = MsgBoxResult.Yes Then
                        MsgBox(langL(323, 1), MsgBoxStyle.Information)  ' delete results
                    Else
                        Exit Sub
                    End If
                End If
            End If
            ' Matches, opponents and players are saved before the ordered pairing form opens.
            SaveMatches()
            SaveOpponents()
            SavePlayers()
            If fOrdPair Is Nothing Then
                fOrdPair = New frmOrdPairing
                fOrdPair.MdiParent = H1
            End If
            fOrdPair.Show()
        End If
    End Sub

    Private Sub mnuOrdTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOrdTable.Click
        Dim s As String
        If nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.Information) ' tournament not selected
            Exit Sub
        End If
        ' test for first round
        If FO(nx).program = 0 Then
            MsgBox(langL(57, 1), MsgBoxStyle.Information) ' too early
            Exit Sub
        End If
        ' And binds tighter than OrElse, so the test is program = kampf, or else kampf = ar with
        ' kampf above 0. The first matching branch picks the message. For example, with program =
        ' kampf = 3, ar 7 and res 2, the ordered-pairing-in-bloc text is shown.
        If FO(nx).program = FO(nx).kampf OrElse FO(nx).kampf = FO(nx).ar AndAlso FO(nx).kampf > 0 Then
            If FO(nx).res = FO(nx).program Then
                s = langL(66, 1) ' provisory
            ElseIf FO(nx).kampf = FO(nx).ar Then
                s = langL(92, 1) ' final results present
            ElseIf FO(nx).program = FO(nx).kampf Then
                s = langL(65, 1) ' ordered pairing in bloc
            End If
            System.Media.SystemSounds.Beep.Play()
            MsgBox(s, MsgBoxStyle.Information)
            Exit Sub
        End If
        If fOrdTable Is Nothing Then
            fOrdTable = New frmOrderedTable
            fOrdTable.MdiParent = H1
        End If
        fOrdTable.Show()
    End Sub

    Private Sub mnuClock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClock.Click
        If fKlokke Is Nothing Then
            fKlokke = New frmKlokke
            fKlokke.MdiParent = H1
        End If
        fKlokke.Show()
    End Sub

    Private Sub mnuPINdb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPINdb.Click
        If fPINdb Is Nothing Then
            fPINdb = New frmPINdb
            fPINdb.MdiParent = H1
        End If
        fPINdb.Show()
    End Sub

    ''' <summary>
    ''' Only team events with a team_size of at least 2 open the team form; otherwise the handler
    ''' returns or beeps.
    ''' </summary>
    Private Sub mnuTeam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTeam.Click
        On Error Resume Next
        If FO(nx).Team = False Then Exit Sub

        If nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.Information) 'no tournament selected
            Exit Sub
        End If
        ' maximum team size ?
        If FO(nx).team_size < 2 Then
            System.Media.SystemSounds.Beep.Play()
            Exit Sub
        End If
        If fTeam Is Nothing Then
            fTeam = New frmTeam
            fTeam.MdiParent = H1
            ' Processes pending messages after the form is created and before it is shown.
            Application.DoEvents()
        End If
        fTeam.Show()
    End Sub

    ''' <summary>
    ''' Team event reports: a Team value of 0 compares as False and exits. fWR is created or brought
    ''' forward, and its list is filled with rounds from newest to oldest.
    ''' </summary>
    Private Sub mnuTPBM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTPBM.Click

        On Error Resume Next

        ' one tournament must be selected, as well as team event
        If FO(nx).Team = 0 Then
            Exit Sub
        ElseIf nx = 0 OrElse FO(nx).program < 1 Then
            MsgBox(langL(40, 1), MsgBoxStyle.Information) ' tournament not started
            Exit Sub
        ElseIf fWR Is Nothing Then
            fWR = New frmWR
            fWR.MdiParent = H1
            fWR.Show()
        Else
            fWR.Visible = True
            fWR.Focus()
        End If
        Application.DoEvents()
        Dim i, round As Integer
        round = FO(nx).program
        ' After playoffs start, playoff rounds are added to the Swiss rounds. For example, ar 6
        ' and POProgram 2 give 8 entries, 8 down to 1.
        If FO(nx).POar > 0 Then round = FO(nx).ar + FO(nx).POProgram
        fWR.ListBox1.Items.Clear()
        With fWR.ListBox1
            ' With LV 2, the round number comes first, padded to two characters, before the label.
            ' Any other LV puts the label first.
            Select Case LV
                Case 2
                    For i = round - 1 To 0 Step -1
                        .Items.Add(String.Format("{0,2}", (i + 1).ToString) & " " & langL(41, 1))
                    Next i
                Case Else
                    For i = round - 1 To 0 Step -1
                        .Items.Add(langL(41, 1) & (i + 1).ToString)
                    Next i
            End Select
            ' Selects the first item, which is the latest round.
            .SetSelected(0, 1)
        End With
        ' mpswitch 3 is set last, after the list is built.
        mpswitch = 3
    End Sub

    ''' <summary>
    ''' Same steps as the handler above; only the mpswitch code differs, set to 4.
    ''' </summary>
    Private Sub mnuTPBT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTPBT.Click

        On Error Resume Next

        ' one tournament must be selected, as well as team event
        If FO(nx).Team = 0 Then
            Exit Sub
        ElseIf nx = 0 OrElse FO(nx).program < 1 Then
            MsgBox(langL(40, 1), MsgBoxStyle.Information) ' tournament not started
            Exit Sub
        ElseIf fWR Is Nothing Then
            fWR = New frmWR
            fWR.MdiParent = H1
            fWR.Show()
        Else
            fWR.Visible = True
            fWR.Focus()
        End If
        Application.DoEvents()
        Dim i, round As Integer
        round = FO(nx).program
        If FO(nx).POar > 0 Then round = FO(nx).ar + FO(nx).POProgram
        fWR.ListBox1.Items.Clear()
        With fWR.ListBox1
            Select Case LV
                Case 2
                    For i = round - 1 To 0 Step -1
                        .Items.Add(String.Format("{0,2}", (i + 1).ToString) & " " & langL(41, 1))
                    Next i
                Case Else
                    For i = round - 1 To 0 Step -1
                        .Items.Add(langL(41, 1) & (i + 1).ToString)
                    Next i
            End Select
            .SetSelected(0, 1)
        End With
        mpswitch = 4
    End Sub

    ''' <summary>
    ''' Same steps again, ending with mpswitch 7.
    ''' </summary>
    Private Sub mnuTDSBT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTDSBT.Click

        On Error Resume Next

        ' one tournament must be selected, as well as team event
        If FO(nx).Team = 0 Then
            Exit Sub
        ElseIf nx = 0 OrElse FO(nx).program < 1 Then
            MsgBox(langL(40, 1), MsgBoxStyle.Information) ' tournament not started
            Exit Sub
        ElseIf fWR Is Nothing Then
            fWR = New frmWR
            fWR.MdiParent = H1
            fWR.Show()
        Else
            fWR.Visible = True
            fWR.Focus()
        End If
        Application.DoEvents()
        Dim i, round As Integer
        round = FO(nx).program
        If FO(nx).POar > 0 Then round = FO(nx).ar + FO(nx).POProgram
        fWR.ListBox1.Items.Clear()
        With fWR.ListBox1
            Select Case LV
                Case 2
                    For i = round - 1 To 0 Step -1
                        .Items.Add(String.Format("{0,2}", (i + 1).ToString) & " " & langL(41, 1))
                    Next i
                Case Else
                    For i = round - 1 To 0 Step -1
                        .Items.Add(langL(41, 1) & (i + 1).ToString)
                    Next i
            End Select
            .SetSelected(0, 1)
        End With
        mpswitch = 7
    End Sub
End Class
