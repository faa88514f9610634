' Menu click handlers on the Daddy main form. Each checks nx, FO(nx) and asp(nx) before it opens
' or reuses an MDI child form under H1, or rewrites stored settings. Many handlers follow the same
' steps: they show a langL message and stop when nx is 0 or kampf is too low, close fStanRange
' with Goodbye raised around the Close, set the shared flags Provi, Amateur, SelRange,
' swGroupStand and mpswitch, then call DisplayStandings or show a form. The two Draft-switching
' handlers confirm several times and call DeleteCurrentPairings when program is ahead of kampf.
' They then flip FO(nx).Draft and save through SaveFO and SavePlayers before refreshing status and
' menus.
Option Explicit On 

Imports System.Drawing.Printing
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Data.OleDb
Imports System.Text.UTF8Encoding

Partial Public Class Daddy
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "


#End Region

    'Xmnu_ViewRBT
#Region "View Round By Team"
    ''' <summary>
    ''' Fills fWR.ListBox1 with one entry per round, newest first; an existing fWR is made visible
    ''' again rather than created twice.
    ''' </summary>
    Private Sub mnuViewRBT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewRBT.Click
        Dim jj, KF As Integer
        Dim lb As ListBox

        If nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If FO(nx).kampf < 1 Then
            MsgBox(langL(22, 1), MsgBoxStyle.Information)
            Exit Sub
        End If

        If fWR Is Nothing Then
            fWR = New frmWR()
            fWR.MdiParent = H1
            fWR.Show()
        Else
            fWR.Visible = True
            fWR.Focus()
        End If

        ' KF is the number of entries listed: normally kampf, but when POar is positive it becomes
        ' ar + POKampf, e.g. ar 7 and POKampf 2 give 9 entries.
        KF = FO(nx).kampf
        If FO(nx).POar > 0 Then KF = FO(nx).ar + FO(nx).POKampf

        fWR.ListBox1.Items.Clear()

        lb = fWR.ListBox1
        With lb
            .Items.Clear()
            .BeginUpdate()
            ' With LV 2 the number comes first, padded to two characters by "{0,2}" so 9 and 10
            ' line up (" 9 ..." and "10 ..."); otherwise langL(41,1) is followed directly by the
            ' number.
            Select Case LV
                Case 2
                    ' Counting down puts the highest round at index 0, so KF 3 yields entries 3,
                    ' 2, 1 in that order.
                    For jj = KF - 1 To 0 Step -1
                        .Items.Add(String.Format("{0,2}", (jj + 1).ToString) & " " & langL(41, 1))
                    Next
                Case Else
                    For jj = KF - 1 To 0 Step -1
                        .Items.Add(langL(41, 1) & CStr(jj + 1))
                    Next
            End Select
            .EndUpdate()
            ' Scrolls to the top and selects index 0, the latest round.
            .TopIndex = 0
            .SetSelected(0, True)
        End With

        ' mpswitch records which handler filled the list: 5 here, 77 in mnuStansel_Click, 1 in the
        ' standings handlers.
        mpswitch = 5
    End Sub
#End Region

    'Xmnu_ChangeToSwiss-Draft
#Region "Change to Tournament"
    ''' <summary>
    ''' Turns FO(nx).Draft from True to False; the handler does nothing unless Draft is True and
    ''' Team is False.
    ''' </summary>
    Private Sub mnuChTS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChTS.Click
        Dim j As Integer
        Dim sTmp As String
        Dim vbA As MsgBoxResult
        On Error Resume Next ' NICHT LÖSCHEN!!!! GEGEN Overflow
        If FO(nx).Draft = False Then Exit Sub
        If FO(nx).Team = True Then Exit Sub
        If nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If asp(nx) = 0 Then
            System.Media.SystemSounds.Beep.Play()
            MsgBox(langL(31, 1), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' Refuses once kampf has reached ar, provided at least one round has been played.
        If FO(nx).kampf = FO(nx).ar AndAlso FO(nx).kampf > 0 Then
            System.Media.SystemSounds.Beep.Play()
            MsgBox(langL(261, 1), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' With rounds played the confirmation is OK/Cancel with Cancel as default; with kampf and
        ' program both 0 it is a critical Yes/No. Any other answer than OK or Yes ends the handler
        ' before anything is changed.
        If FO(nx).kampf > 0 Then
            vbA = MsgBox(langL(846, 1), MsgBoxStyle.Question Or MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton2)
            If vbA <> MsgBoxResult.Ok Then Exit Sub
        ElseIf FO(nx).kampf = 0 AndAlso FO(nx).program = 0 Then
            System.Media.SystemSounds.Beep.Play()
            vbA = MsgBox(langL(847, 1), MsgBoxStyle.Question Or MsgBoxStyle.Critical Or MsgBoxStyle.YesNo)
            If vbA <> MsgBoxResult.Yes Then Exit Sub
        End If
        ' When program is ahead of kampf, DeleteCurrentPairings runs before the switch, and the
        ' message then reports kampf+1, e.g. 4 when kampf is 3.
        If FO(nx).program > FO(nx).kampf Then
            vbA = MsgBox(langL(848, 1) & vbCrLf & langL(8, 1), MsgBoxStyle.Question Or MsgBoxStyle.OkCancel)
            If vbA <> MsgBoxResult.Ok Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            DeleteCurrentPairings()
            Me.Cursor = Cursors.Default
            MsgBox(langL(9, 1) & CStr(FO(nx).kampf + 1) & vbCrLf & langL(10, 1), MsgBoxStyle.Information)
        End If
        ' Final confirmation; every step below changes stored data.
        vbA = MsgBox(langL(849, 1) & vbCrLf & vbCrLf & langL(374, 1), MsgBoxStyle.OkCancel Or MsgBoxStyle.Question)
        If vbA <> MsgBoxResult.Ok Then Exit Sub

        'changeing from Draft to Tournament
        Me.Cursor = Cursors.WaitCursor
        SelRange = False
        ' fStanRange is closed before the switch; Goodbye is True only for the duration of the
        ' Close call.
        If Not fStanRange Is Nothing Then
            Goodbye = True
            fStanRange.Close()
            Goodbye = False
        End If
        ' FO is saved before filepod(nx) is deleted, so stored settings already read Draft False
        ' and pods 0 when the pod file goes. File.Delete does not raise for a file that is not
        ' there.
        FO(nx).Draft = False
        FO(nx).pods = 0
        SaveFO()
        File.Delete(filepod(nx))
        ' Status, the pairing menu text and menu enabling are refreshed after the save so they
        ' match the new setting.
        OpdatStatus()
        mnuPair.Text = menusL(67)
        menu_management()
        If FO(nx).Team = True Then
            For j = 1 To asp(nx)
                Players(j).Pod = 0
                Players(j).Team = 0
                Players(j).TeamSeed = 0
            Next j
            SavePlayers()
        End If

        ' fPodPair is closed last, using the same Goodbye bracket.
        If fPodPair IsNot Nothing Then
            Goodbye = True
            fPodPair.Close()
            Goodbye = False
        End If

        Me.Cursor = Cursors.Default
        sTmp = langL(850, 1)
        ' With UserConfig.Multiformat set, langL(2098,1) is appended to the closing message.
        If UserConfig.Multiformat = True Then
            sTmp &= langL(2098, 1)
        End If
        MsgBox(sTmp, MsgBoxStyle.Information)
    End Sub
#End Region

    'Xmnu_ChangeToSwiss_DoubleEliminaion
#Region "Change to Swiss-Double elimination"
    ''' <summary>
    ''' Counterpart of mnuChTS_Click: sets Draft to True and opens fMakePods. Runs only when Draft
    ''' is False, Team is False and FO(nx).pc is True.
    ''' </summary>
    Private Sub mnuChTD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChTD.Click
        Dim j As Integer
        Dim sTmp As String
        Dim vbA As MsgBoxResult
        On Error Resume Next ' NICHT LÖSCHEN!!!! GEGEN Overflow
        If FO(nx).Draft = True Then Exit Sub
        If FO(nx).Team = True Then Exit Sub
        If nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If asp(nx) = 0 Then
            MsgBox(langL(31, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If FO(nx).pc = False Then
            System.Media.SystemSounds.Beep.Play()
            MsgBox(langL(708, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If FO(nx).kampf = FO(nx).ar AndAlso FO(nx).kampf > 0 Then
            System.Media.SystemSounds.Beep.Play()
            MsgBox(langL(261, 1), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If FO(nx).kampf > 0 Then
            vbA = MsgBox(langL(846, 1), MsgBoxStyle.Question Or MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton2)
            If vbA <> MsgBoxResult.Ok Then Exit Sub
        ElseIf FO(nx).kampf = 0 AndAlso FO(nx).program = 0 Then
            System.Media.SystemSounds.Beep.Play()
            ' Same confirmation sequence as mnuChTS_Click, except that the Yes/No and pairing
            ' prompts here default to the second button.
            vbA = MsgBox(langL(847, 1), MsgBoxStyle.Question Or MsgBoxStyle.Critical Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2)
            If vbA <> MsgBoxResult.Yes Then Exit Sub
        End If

        If FO(nx).program > FO(nx).kampf Then
            vbA = MsgBox(langL(848, 1) & vbCrLf & langL(8, 1), MsgBoxStyle.Question Or MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton2)
            If vbA <> MsgBoxResult.Ok Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            DeleteCurrentPairings()
            Me.Cursor = Cursors.Default
            MsgBox(langL(9, 1) & CStr(FO(nx).kampf + 1) & vbCrLf & langL(10, 1), MsgBoxStyle.OkOnly)
        End If
        vbA = MsgBox(langL(849, 1) & vbCrLf & vbCrLf & langL(374, 1), MsgBoxStyle.OkCancel Or MsgBoxStyle.Question)
        If vbA <> MsgBoxResult.Ok Then Exit Sub

        ' With fewer than three rounds played an extra OK/Cancel appears; only Cancel stops here.
        If FO(nx).kampf < 3 Then
            vbA = MsgBox(langL(1992, 1), MsgBoxStyle.OkCancel)
            If vbA = MsgBoxResult.Cancel Then Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        SelRange = False
        If Not fStanRange Is Nothing Then
            Goodbye = True
            fStanRange.Close()
            Goodbye = False
        End If

        ' pods is cleared and Draft set before SaveFO, so fMakePods starts from no pods.
        FO(nx).pods = 0
        FO(nx).Draft = True
        SaveFO()

        ' Each player's Pod and DraftSeat are cleared, and Byes is capped at kampf, e.g. Byes 4
        ' with kampf 2 becomes 2.
        For j = 1 To asp(nx)
            Players(j).Pod = 0
            Players(j).DraftSeat = 0
            If Players(j).Byes > FO(nx).kampf Then
                Players(j).Byes = FO(nx).kampf
            End If
        Next

        SavePlayers()
        OpdatStatus()
        menu_management()

        Me.Cursor = Cursors.Default

        sTmp = langL(917, 1)
        If UserConfig.Multiformat = True Then
            sTmp &= langL(2098, 1)
        End If
        MsgBox(sTmp, MsgBoxStyle.Information)

        ' fSwissP is closed, then a single fMakePods instance is created if needed and shown.
        If Not fSwissP Is Nothing Then
            Goodbye = True
            fSwissP.Close()
            Goodbye = False
        End If

        If fMakePods Is Nothing Then
            fMakePods = New frmMakePods()
            fMakePods.MdiParent = H1
        End If
        fMakePods.Show()
    End Sub
#End Region

    'Xmnu_Progress
#Region "Show Progress"
    ''' <summary>
    ''' Exits silently when RT is 0, after the messages for nx 0 and kampf 0. DoEvents runs between
    ''' creating the new form and showing it, letting queued window messages be handled first.
    ''' </summary>
    Private Sub mnuProgress_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProgress.Click
        If nx = 0 Then
            MsgBox(langL(46, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If FO(nx).kampf = 0 Then
            MsgBox(langL(15, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If FO(nx).RT = 0 Then Exit Sub
        If fProgress Is Nothing Then
            fProgress = New frmProgress()
            fProgress.MdiParent = H1
            Application.DoEvents()
        End If
        fProgress.Show()
    End Sub
#End Region

    'Xmnu_StandingsRange
#Region "Standings fpr selektive range"
    ''' <summary>
    ''' Opens frmStanRange1 for a range of rounds; at least four played rounds are required, with a
    ''' separate message for one to three.
    ''' </summary>
    Private Sub mnuStanRange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStanRange.Click
        If nx = 0 OrElse FO(nx).kampf < 1 Then
            MsgBox(langL(46, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If nx > 0 AndAlso FO(nx).kampf < 4 Then
            MsgBox(langL(746, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        swGroupStand = False
        ' The range's rounds are counted, not those of an earlier round's standings (88).
        mpswitch = 1
        If fStanRange Is Nothing Then
            fStanRange = New frmStanRange1
            fStanRange.MdiParent = H1
        End If
        fStanRange.Show()
    End Sub
#End Region

    'Xmnu_Standpodrange
#Region "Pod Standings between selected ranges"
    ''' <summary>
    ''' When SB_switch is True nothing is shown, although the flags above and below are still reset
    ''' and fStanRange is closed.
    ''' </summary>
    Private Sub mnuStansel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStansel.Click
        swGroupStand = False
        On Error Resume Next ' NICHT LÖSCHEN!!!! GEGEN Overflow
        If nx = 0 OrElse FO(nx).kampf < 1 Then
            MsgBox(langL(46, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        Provi = False
        SelRange = False
        Amateur = False
        If Not fStanRange Is Nothing Then
            Goodbye = True
            fStanRange.Close()
            Goodbye = False
        End If
        If SB_switch = False Then
            ' The round picker is used only when pc is set, Team and Selim are False and at least
            ' two rounds exist; with one round there is nothing to pick, so mnuStandings is
            ' clicked instead.
            If FO(nx).kampf > 1 AndAlso FO(nx).pc AndAlso FO(nx).Team = False AndAlso FO(nx).Selim = False Then
                If fWR Is Nothing Then
                    fWR = New frmWR()
                    fWR.MdiParent = H1
                    fWR.Show()
                Else
                    fWR.Visible = True
                    fWR.Focus()
                End If
                With fWR.ListBox1
                    .Items.Clear()
                    For jj As Integer = FO(nx).kampf - 1 To 0 Step -1
                        .Items.Add(langL(41, 1) & (jj + 1).ToString())
                    Next
                    .SelectedIndex = 0
                End With
                ' Unlike mnuViewRBT_Click, this list ignores POar and LV and always uses the
                ' langL(41,1) prefix.
                mpswitch = 77
            Else
                mnuStandings.PerformClick()
            End If
        End If
    End Sub
#End Region

    'Xmnu_StandProvi
#Region "ProviStandings"
    Private Sub mnuStanProvi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStanProvi.Click
        On Error Resume Next ' NICHT LÖSCHEN!!!! GEGEN Overflow
        ' Refused before any round, when kampf equals ar and when kampf equals program; the
        ' refusal also unticks R1.CheckBox7 if R1 exists.
        If nx = 0 OrElse FO(nx).kampf < 1 OrElse FO(nx).kampf = FO(nx).ar OrElse FO(nx).kampf = FO(nx).program Then
            MsgBox(langL(47, 1), MsgBoxStyle.Information)
            If R1 IsNot Nothing Then
                R1.CheckBox7.Checked = False
            End If
            Exit Sub
        End If
        ' Provi, SelRange, swGroupStand and Amateur are all set before DisplayStandings, so no
        ' flag from an earlier standings view carries over.
        Provi = True
        SelRange = False
        swGroupStand = False
        If Not fStanRange Is Nothing Then
            Goodbye = True
            fStanRange.Close()
            Goodbye = False
        End If
        Amateur = False
        DisplayStandings()
    End Sub
#End Region

    'Xmnu_StandAma
#Region "Amateur standings"
    Private Sub mnuStanAma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStanAma.Click
        On Error Resume Next ' NICHT LÖSCHEN!!!! GEGEN Overflow
        If nx = 0 Then
            MsgBox(langL(46, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        ' With tWorld set these standings open even before kampf reaches 1.
        If FO(nx).kampf < 1 AndAlso Not FO(nx).tWorld Then
            MsgBox(langL(46, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        Amateur = True
        Provi = False
        mpswitch = 1
        SelRange = False
        If Not fStanRange Is Nothing Then
            Goodbye = True
            fStanRange.Close()
            Goodbye = False
        End If
        ' ComputePT runs only while CalcSwitch is set, then clears it, so later views reuse the
        ' result until something sets CalcSwitch again.
        If CalcSwitch = True Then
            ComputePT()
            CalcSwitch = False
        End If
        swGroupStand = False
        DisplayStandings()
    End Sub
#End Region

    'Xmnu_StandAge
#Region "Standings by age group"
    ''' <summary>
    ''' Same steps as mnuStanAma_Click, except that swGroupStand ends True; no other handler here
    ''' sets it to True.
    ''' </summary>
    Private Sub mnuStanAge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStanAge.Click
        On Error Resume Next ' NICHT LÖSCHEN!!!! GEGEN Overflow
        If nx = 0 OrElse FO(nx).kampf < 1 Then
            MsgBox(langL(46, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        ' An event with clans groups its standings by clan, which by Clan numbers first.
        If FO(nx).Clan Then mnuClan_Click(sender, e) : Exit Sub
        Provi = False
        mpswitch = 1
        SelRange = False
        Amateur = False
        If Not fStanRange Is Nothing Then
            Goodbye = True
            fStanRange.Close()
            Goodbye = False
        End If
        If CalcSwitch = True Then
            mpswitch = 1
            ComputePT()
            CalcSwitch = False
        End If
        swGroupStand = True
        DisplayStandings()
    End Sub
#End Region

    'Xmnu_TieOptions
#Region "Tie options"
    ''' <summary>
    ''' Any open fTieOptions is closed first, even when nx is 0, and a new instance is created on
    ''' each click instead of reusing the old one.
    ''' </summary>
    Private Sub mnuTieOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTieOptions.Click
        On Error Resume Next ' NICHT LÖSCHEN!!!! GEGEN Overflow
        If fTieOptions IsNot Nothing Then
            fTieOptions.Close()
        End If
        If nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If FO(nx).pc = False Then
            MsgBox(langL(59, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        fTieOptions = New frmTieOptions
        fTieOptions.MdiParent = H1
        fTieOptions.Show()
    End Sub
#End Region

    'Xmnu_BackUp
#Region "Backup"
    ''' <summary>
    ''' A single frmBackup instance is reused across clicks; nx must be nonzero.
    ''' </summary>
    Private Sub mnuBackUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBackUp.Click
        On Error Resume Next ' NICHT LÖSCHEN!!!! GEGEN Overflow
        If nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If fBackUp Is Nothing Then
            fBackUp = New frmBackup()
            fBackUp.MdiParent = H1
        End If
        fBackUp.Show()
    End Sub
#End Region

    'Xmnu_Judges
#Region "Judges list"
    ''' <summary>
    ''' Offered only when FO(nx).sanct is True; the frmJudges instance is reused.
    ''' </summary>
    Private Sub mnuJudges_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuJudges.Click
        If nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If FO(nx).sanct = False Then
            MsgBox(langL(752, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If fJudges Is Nothing Then
            fJudges = New frmJudges()
            fJudges.MdiParent = H1
        End If

        fJudges.Show()
    End Sub
#End Region

    'Xmnu_LocalPlayers
#Region "Locale Player Directory"
    ''' <summary>
    ''' Unlike the other handlers, this one does not check nx first.
    ''' </summary>
    Private Sub mnuLocalPlayers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLocalPlayers.Click
        If fLocalPlayers2 Is Nothing Then
            fLocalPlayers2 = New frmLocalPlayers2()
            fLocalPlayers2.MdiParent = H1
        End If
        fLocalPlayers2.Show()
    End Sub
#End Region

    'Xmnu_Double elimination
#Region "Double elimination"
    Private Sub mnuDouble_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDouble.Click
        ' Only for DoubleElim settings; once program is above 0, it is refused while R1 exists
        ' with RT 1 or R3 exists with RT 0.
        If FO(nx).DoubleElim = False Then Exit Sub
        If nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If FO(nx).program > 0 Then
            If (FO(nx).RT = 1 AndAlso Not R1 Is Nothing) OrElse (FO(nx).RT = 0 AndAlso Not R3 Is Nothing) Then
                MsgBox(langL(2101, 1), MsgBoxStyle.Information)
                Exit Sub
            End If
        End If
        If fDouble Is Nothing Then
            fDouble = New frmDouble()
            fDouble.MdiParent = H1
        End If
        fDouble.Show()
    End Sub
#End Region

    'MenuProPins
#Region "Player list for Pro-Pins"
    ''' <summary>
    ''' Before ProFlagUpdate runs, every MDI child except H2, fLocalPlayers2, fKlokke and fNM is
    ''' closed, with Goodbye True around the whole loop.
    ''' </summary>
    Private Sub MenuProPins_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuProPins.Click
        Dim tF As Form
        If nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If asp(nx) = 0 Then
            System.Media.SystemSounds.Beep.Play()
            MsgBox(langL(69, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If FO(nx).ProFlag = False Then
            System.Media.SystemSounds.Beep.Play()
            MsgBox(langL(708, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        ' Error suppression starts only after the guards, so it covers the closing loop and
        ' ProFlagUpdate.
        On Error Resume Next ' NICHT LÖSCHEN!!!! GEGEN Overflow
        Goodbye = True
        For Each tF In MdiChildren
            If Not tF Is Nothing Then
                If tF IsNot H2 AndAlso tF IsNot fLocalPlayers2 AndAlso tF IsNot fKlokke AndAlso tF IsNot fNM Then
                    tF.Close()
                End If
            End If
        Next
        Goodbye = False
        ' DoEvents gives pending window messages from the closed forms a chance to run before
        ' ProFlagUpdate.
        Application.DoEvents()
        ProFlagUpdate()
    End Sub
#End Region

End Class
