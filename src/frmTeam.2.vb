' Runs the team-entry window: it sets the window up, enrolls the team picked in ListBox3, and
' saves and tidies up when the window closes. Load sizes the form, decides UseRatings, translates
' captions through langL and seeds the scroll bar and team fields from FO(nx). Button11_Click
' finds its team through the remembered row index husk. It checks country, member completeness,
' duplicate Sanct values, organizers and PINs, then marks the team and its members enrolled, saves
' players, teams and FO, and refills the lists. FormClosing asks for confirmation when ListBox2
' still has items or an enrolled team lacks a member, then saves and closes the helper windows
' while Goodbye is raised.
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class frmTeam
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When True, most failure exits of Button11_Click also raise AlleFejl, so one flag shows
    ''' whether any enrollment attempt stopped early.
    ''' </summary>
    Private alle As Boolean
    ''' <summary>
    ''' Raised by Button11_Click's failure exits while alle is True. The opening guard (program
    ''' ahead of kampf, or ListBox3 empty) only beeps and does not raise it.
    ''' </summary>
    Private AlleFejl As Boolean
    ''' <summary>
    ''' Button11_Click goes on only when this equals 3. Any other value ends the click with the
    ''' langL(52) message.
    ''' </summary>
    Private side As Int32
    ''' <summary>
    ''' Row index in ListBox3 that Button11_Click reads the team from, instead of the current
    ''' selection. Load sets it to -1 so no row is remembered at start.
    ''' </summary>
    Private husk As Int32

    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Button21 As System.Windows.Forms.Button
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents VScrollBar1 As System.Windows.Forms.VScrollBar
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Button18 As System.Windows.Forms.Button
    Friend WithEvents Button19 As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Button22 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button

    ''' <summary>
    ''' Decides whether the window may close and, if so, saves teams and players and closes the
    ''' helper windows. Setting e.Cancel keeps the window open.
    ''' </summary>
    Private Sub frmTeam_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)

        Dim answer As Microsoft.VisualBasic.MsgBoxResult
        Dim f As Int32
        Dim Incomplete As Int32

        ' TeamLUN is cleared before any check, so it ends up False even when the close is
        ' cancelled below.
        TeamLUN = False

        ' While Goodbye is raised the handler does nothing. The close path below raises it around
        ' closing other windows, so this check stops the same logic from running again.
        If Goodbye Then
            Exit Sub
        End If

        ' Any statement that throws from here on is skipped and the next one runs, so a failing
        ' save or missing control does not stop the close sequence.
        On Error Resume Next

        Button3.PerformClick()

        ' Early team save, done only when program is 0 and both ListBox3 and Pteams(nx) have
        ' entries. The save at the end may run SaveTeams a second time.
        If (FO(nx).program = 0) AndAlso (ListBox3.Items.Count > 0) AndAlso (Pteams(nx) > 0) Then
            SaveTeams()
        End If

        ' With items left in ListBox2 the user must confirm. Cancel is the default button, so
        ' pressing Enter keeps the window open.
        If (ListBox2.Items.Count > 0) Then
            answer = MsgBox(langL(905, 1), MsgBoxStyle.OkCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2)
            If answer <> MsgBoxResult.Ok Then
                e.Cancel = True
                answer = MsgBoxResult.Cancel
            End If
            If e.Cancel Then
                Exit Sub
            End If
        Else
            ' The completeness scan runs only when ListBox2 is empty, and only when there are
            ' teams and asp(nx) is above zero.
            Incomplete = 0
            If (FO(nx).teams > 0) AndAlso (asp(nx) > 0) Then
                ' An enrolled, non-dropped team is incomplete if any member slot it needs is 0: p1
                ' and p2 for size 2, plus p3 for size 3.
                For f = 1 To FO(nx).teams
                    Select Case FO(nx).team_size
                        Case 2
                            If (Team(f).Drop = 0) AndAlso (Team(f).enrolled = 1) Then
                                If Team(f).p1 = 0 OrElse Team(f).p2 = 0 Then
                                    Incomplete = 1
                                End If
                            End If

                        Case 3
                            If (Team(f).Drop = 0) AndAlso (Team(f).enrolled = 1) Then
                                If Team(f).p1 = 0 OrElse Team(f).p2 = 0 OrElse Team(f).p3 = 0 Then
                                    Incomplete = 1
                                End If
                            End If

                        ' Any other team size gets no check, just one beep per team. For example,
                        ' 4 teams of size 4 give 4 beeps.
                        Case Else
                            System.Media.SystemSounds.Beep.Play()
                    End Select

                    ' Stops at the first incomplete team, because one is enough to trigger the
                    ' warning.
                    If Incomplete = 1 Then
                        Exit For
                    End If
                Next

                If Incomplete = 1 Then
                    answer = MsgBox(langL(723, 1), MsgBoxStyle.OkCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2)
                    If answer <> MsgBoxResult.Ok Then
                        e.Cancel = True
                        answer = MsgBoxResult.Cancel
                        Exit Sub
                    End If
                End If

                ' OpdatStatus runs only after the scan, whether no team was incomplete or the user
                ' accepted the warning with OK.
                OpdatStatus()
            End If
        End If

        If Not e.Cancel Then
            Me.Cursor = Cursors.WaitCursor
            ' DoEvents lets the wait cursor show before the saves, which may take a moment.
            System.Windows.Forms.Application.DoEvents()

            ' Teams are saved when either FO(nx).teams or Pteams(nx) is non-zero. Players are
            ' saved only when asp(nx) is above zero.
            If (FO(nx).teams > 0) OrElse (Pteams(nx) > 0) Then
                SaveTeams()
            End If

            If asp(nx) > 0 Then SavePlayers()

            ' Goodbye stays raised only while the helper windows close, then drops back so later
            ' closes are handled normally.
            Goodbye = True

            If Not fInfo Is Nothing Then fInfo.Close()
            If Not fTeamN Is Nothing Then fTeamN.Close()
            If Not fLookUpName Is Nothing Then fLookUpName.Close()

            Goodbye = False
        End If

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Places the window at the top-left and sizes it by program. It sets the ratings flag,
    ''' translates captions and seeds the team fields before the user starts.
    ''' </summary>
    Private Sub frmTeam_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

        On Error Resume Next

        Me.Top = 5
        Me.Left = 5

        ' Program 0 gets the wider 774 layout. Any other program gets 590, and the matching
        ' GroupBox5 width is set below.
        If FO(nx).program = 0 Then
            Me.Width = 774
        Else
            Me.Width = 590
        End If

        ' If F2 exists, its Button2 click runs with Goodbye raised, then Goodbye is dropped again.
        If Not F2 Is Nothing Then
            Goodbye = True
            F2.Button2.PerformClick()
            Goodbye = False
        End If

        ' Ratings are used when the format has them or the user config turns them on, but never
        ' when tWorld is set.
        If (RatingsActive(FO(nx).format) OrElse UserConfig.UseRatings) AndAlso Not FO(nx).tWorld Then
            UseRatings = True
        Else
            UseRatings = False
        End If

        TextBox1.MaxLength = 10

        Label10.Text = langL(627, 1)
        Label15.Text = langL(51, 1)
        Label22.Text = langL(367, 1)
        Label17.Text = langL(342, 1)
        ' The bye field is hidden for tWorld events, for events without sanct, or when
        ' TeamAwardedByes is off. The TeamAwardedByes check below also resets it to "0".
        If FO(nx).tWorld OrElse Not FO(nx).sanct OrElse Not UserConfig.TeamAwardedByes Then
            Label17.Visible = False
            TextBox13.Visible = False
        End If

        ' Program above 0 hides Button2, Button11 and Button16 and colours Button3 green, so team
        ' enrollment through Button11 is not offered there.
        If FO(nx).program > 0 Then
            GroupBox5.Width = 248
            Button3.BackColor = Color.Green
            Button3.ForeColor = SystemColors.ControlLightLight
            Button2.Visible = False
            Button11.Visible = False
            Button16.Visible = False
        Else
            GroupBox5.Width = 384
            Button3.BackColor = SystemColors.Control
            Button3.ForeColor = SystemColors.ControlText
        End If

        ' The form is shown before the captions are translated, and DoEvents repaints it, so the
        ' window appears before the langL lookups finish.
        Me.Show()

        Me.Text = langL(794, 1)
        System.Windows.Forms.Application.DoEvents()

        ' Captions are replaced only when LV is above 1. Otherwise the designer texts stay.
        If LV > 1 Then

            GroupBox1.Text = langL(638, 1)
            GroupBox2.Text = langL(1980, 1)
            GroupBox3.Text = langL(1979, 1)
            GroupBox4.Text = langL(1981, 1)
            GroupBox5.Text = langL(1983, 1)
            GroupBox6.Text = langL(1982, 1)

            Button1.Text = langL(517, 1)
            Button2.Text = langL(1906, 1)
            Button3.Text = langL(655, 1)
            Button4.Text = langL(927, 1)
            Button5.Text = langL(668, 1)
            Button6.Text = langL(793, 1)
            Button8.Text = langL(1013, 1)
            Button10.Text = langL(569, 1)
            Button11.Text = langL(1299, 1)
            Button12.Text = langL(1303, 1)
            Button13.Text = langL(1452, 1)
            Button15.Text = langL(1453, 1)
            Button16.Text = langL(1454, 1)
            Button17.Text = langL(1455, 1)
            Button18.Text = langL(780, 1)
            Button19.Text = langL(1273, 1)
            Button21.Text = langL(1201, 1)
            Button22.Text = langL(887, 1)
            RadioButton1.Text = langL(786, 1)
            RadioButton2.Text = langL(926, 1)
            CheckBox1.Text = langL(685, 1)
            CheckBox2.Text = langL(951, 1).Trim
            Label1.Text = langL(44, 1)
            Label2.Text = langL(979, 1)
            Label3.Text = langL(980, 1)
            Label4.Text = langL(780, 1)
            Label5.Text = langL(1273, 1)
            Label9.Text = langL(614, 1)
            Label11.Text = langL(722, 1)
            Label12.Text = langL(780, 1)
            Label13.Text = langL(1172, 1)
            Label14.Text = langL(157, 1)
            Label18.Text = langL(157, 1)
            Label19.Text = langL(780, 1)
            Label20.Text = langL(1408, 1)
            Label23.Text = langL(1663, 1)

            System.Windows.Forms.Application.DoEvents()

        End If

        ' The coordinator's country code, if at least two characters long, becomes the default in
        ' TextBox16. Button11_Click falls back to it when a team's country is not valid.
        If Len(koord.CountryCode) > 1 Then TextBox16.Text = koord.CountryCode

        If Not UserConfig.TeamAwardedByes Then
            TextBox13.Text = "0"
            TextBox13.Visible = False
            Label17.Visible = False
        End If

        If FO(nx).ProFlag Then
            TextBox17.Visible = True
            Label23.Visible = True
        Else
            TextBox17.Visible = False
            Label23.Visible = False
        End If

        ' The scroll bar ranges over the team count. With no teams it still gets a maximum of 1,
        ' and TextBox11 shows "0" instead of "1".
        If FO(nx).teams > 0 Then
            VScrollBar1.Maximum = FO(nx).teams
            TextBox11.Text = "1"
        Else
            VScrollBar1.Maximum = 1
            TextBox11.Text = "0"
        End If

        If FO(nx).teams > 0 Then
            TextBox4.Text = VScrollBar1.Value.ToString
            TextBox5.Text = "A"
        Else
            TextBox4.Text = ""
            TextBox5.Text = "A"
        End If

        ListBox1.SelectedIndex = -1
        ' Nothing is remembered for Button11_Click until a row is chosen.
        husk = -1
        Me.Focus()

    End Sub

    ''' <summary>
    ''' F1 is sent to Button8's click handler and marked handled so no other key processing follows.
    ''' </summary>
    Private Sub frmTeam_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        If e.KeyCode = Keys.F1 Then
            e.Handled = True
            Button8.PerformClick()
        End If

    End Sub

    ''' <summary>
    ''' Checking the box clears the entry fields for a new entry. Unchecking resets the number field
    ''' and scrolls back to 0.
    ''' </summary>
    Private Sub CheckBox1_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        On Error Resume Next

        If CheckBox1.CheckState = CheckState.Checked Then
            blank_tekst()
            TextBox4.Text = ""
            TextBox5.Text = ""
            TextBox11.Text = ""
            ' The number field gets one past asp(nx). For example, asp(nx) = 12 gives "13".
            TextBox12.Text = (asp(nx) + 1).ToString
            TextBox1.Focus()
        Else
            TextBox12.Text = "0"
            VScrollBar1.Value = 0
        End If

    End Sub

    ''' <summary>
    ''' Refills ListBox1 on each click, using whatever the fyld_list1 filter reads from CheckBox2.
    ''' </summary>
    Private Sub CheckBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.Click
        fyld_list1()
    End Sub

    ''' <summary>
    ''' Shows the country list in a single frmInfo window under H1, creating it only when none
    ''' exists yet.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        On Error Resume Next

        ' The list is built only when it is empty or one character long, so later clicks reuse it.
        If Len(CountryList) < 2 Then
            SetCountryCodes()
        End If

        If fInfo Is Nothing Then
            fInfo = New frmInfo
            fInfo.MdiParent = H1
        End If

        fInfo.Show()
        fInfo.TextBox1.Text = CountryList
        System.Windows.Forms.Application.DoEvents()
        fInfo.Focus()

    End Sub

    ''' <summary>
    ''' Searches by TextBox14 through find_spiller first. TextBox15 and find_team are used only when
    ''' TextBox14 is empty.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        On Error Resume Next

        If Len(TextBox14.Text) > 0 Then
            find_spiller()
            TextBox14.Focus()
        ElseIf Len(TextBox15.Text) > 0 Then
            find_team()
            TextBox15.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Enrolls the team stored at row husk of ListBox3. Each check that fails ends the click before
    ''' anything is changed, and nothing is saved until all checks pass.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click

        On Error Resume Next

        ' Nothing is possible while FO(nx).program is ahead of FO(nx).kampf or ListBox3 is empty.
        If (FO(nx).program > FO(nx).kampf) OrElse (ListBox3.Items.Count = 0) Then
            System.Media.SystemSounds.Beep.Play()
            Exit Sub
        End If

        Dim cIndex As String
        Dim tIndex As Int32
        Dim error_message As String

        Dim f As Int32 = 0

        ' f = 1 means not usable, with a message. f = 2 means nothing selected, with a silent
        ' exit. A row is not usable if it starts with a space, has item data 0, or TextBox6 holds
        ' fewer than two characters.
        If side <> 3 Then
            f = 1
        Else
            If ListBox3.SelectedItems.Count = 0 Then
                f = 2
            ElseIf Mid(ListBox3.GetItemText(ListBox3.Items(husk)), 1, 1) = " " Then
                f = 1
            ElseIf GetItemData(ListBox3, husk) = 0 Then
                f = 1
            ElseIf Len(TextBox6.Text) < 2 Then
                f = 1
            End If
        End If

        If f = 1 Then
            If alle Then AlleFejl = True
            MsgBox(langL(52, 1), MsgBoxStyle.Information)
            Exit Sub
        ElseIf f = 2 Then
            If alle Then AlleFejl = True
            Exit Sub
        End If

        ' The team's country is checked first. If it is invalid, the TextBox16 default is copied
        ' in uppercase to the team and to TextBox10. With no default the click stops and focus
        ' goes to TextBox10.
        cIndex = Team(GetItemData(ListBox3, husk)).Country.Trim

        If Not ValidCountry(cIndex) Then
            If Len(TextBox16.Text) > 0 Then
                Team(GetItemData(ListBox3, husk)).Country = TextBox16.Text.Trim.ToUpper
                TextBox10.Text = TextBox16.Text.Trim.ToUpper
            Else
                System.Media.SystemSounds.Beep.Play()
                If alle Then AlleFejl = True
                MsgBox(langL(137, 1), MsgBoxStyle.Information)
                TextBox10.Focus()
                Exit Sub
            End If
        End If

        tIndex = GetItemData(ListBox3, husk)

        If tIndex = 0 Then
            If alle Then AlleFejl = True
            System.Media.SystemSounds.Beep.Play()
            Exit Sub
        End If

        f = 0

        ' f = 1 marks a missing member. f = 2 marks two members with the same Sanct, except when
        ' the shared value is 1. For example, 5 and 5 gives f = 2, while 1 and 1 passes.
        If (Team(tIndex).p1 = 0) OrElse (Team(tIndex).p2 = 0) Then
            f = 1
        ElseIf Players(Team(tIndex).p1).Sanct = Players(Team(tIndex).p2).Sanct AndAlso Players(Team(tIndex).p1).Sanct <> 1 Then
            f = 2
        End If

        ' The organizer check runs before the f result is reported, so a failing TjekOrganizers
        ' ends the click silently even when a duplicate message would follow.
        With Team(tIndex)
            If (.p1 > 0) AndAlso (.p2 > 0) Then
                If Not TjekOrganizers(Players(.p1).Sanct) Then
                    If alle Then AlleFejl = True
                    Exit Sub
                End If
                If Not TjekOrganizers(Players(.p2).Sanct) Then
                    If alle Then AlleFejl = True
                    Exit Sub
                End If
            End If
        End With

        ' Only when p1 and p2 passed is p3 checked for presence and against both. Otherwise the p3
        ' organizer check is skipped too.
        If (FO(nx).team_size = 3) AndAlso (f = 0) Then
            With Team(tIndex)
                If .p3 = 0 Then
                    f = 1
                ElseIf Players(.p1).Sanct = Players(.p3).Sanct AndAlso Players(.p1).Sanct <> 1 Then
                    f = 2
                ElseIf Players(.p2).Sanct = Players(.p3).Sanct AndAlso Players(.p2).Sanct <> 1 Then
                    f = 2
                End If

                If .p3 > 0 Then
                    If Not TjekOrganizers(Players(.p3).Sanct) Then
                        If alle Then AlleFejl = True
                        Exit Sub
                    End If
                End If
            End With
        End If

        ' langL(362) reports a missing member and langL(361) a shared Sanct value.
        If f = 1 Then
            error_message = langL(362, 1)
        ElseIf f = 2 Then
            error_message = langL(361, 1)
        Else
            f = 0
        End If

        If f > 0 Then
            If alle Then AlleFejl = True
            System.Media.SystemSounds.Beep.Play()
            MsgBox(error_message, MsgBoxStyle.Information)
            Exit Sub
        End If


        ' if Team still seems in good order then...


        With Team(tIndex)


            '      Check validity of PIN


            If Len(Players(.p1).Sanct.ToString) = 10 Then
                ' A Sanct that prints as exactly 10 digits must pass ValidPin. Any other length is
                ' accepted only if the value is exactly 1. For example, 1234567 is rejected with
                ' its number in the message.
                If Not ValidPin(Players(.p1).Sanct) Then
                    If alle Then AlleFejl = True
                    MsgBox(langL(44, 1) & " " & Players(.p1).Sanct & langL(439, 1), MsgBoxStyle.Information)
                    Exit Sub
                End If
            ElseIf Players(.p1).Sanct <> 1 Then
                If alle Then AlleFejl = True
                MsgBox(langL(44, 1) & " " & Players(.p1).Sanct & langL(439, 1), MsgBoxStyle.Information)
                Exit Sub
            End If

            If Len(Players(.p2).Sanct.ToString) = 10 Then
                If Not ValidPin(Players(.p2).Sanct) Then
                    If alle Then AlleFejl = True
                    MsgBox(langL(44, 1) & " " & Players(.p2).Sanct & langL(439, 1), MsgBoxStyle.Information)
                    Exit Sub
                End If
            ElseIf Players(.p2).Sanct <> 1 Then
                If alle Then AlleFejl = True
                MsgBox(langL(44, 1) & " " & Players(.p2).Sanct & langL(439, 1), MsgBoxStyle.Information)
                Exit Sub
            End If

            If FO(nx).team_size = 3 Then
                If Len(Players(.p3).Sanct.ToString) = 10 Then
                    If Not ValidPin(Players(.p3).Sanct) Then
                        If alle Then AlleFejl = True
                        MsgBox(langL(44, 1) & " " & Players(.p3).Sanct & langL(439, 1), MsgBoxStyle.Information)
                        Exit Sub
                    End If
                ElseIf Players(.p3).Sanct <> 1 Then
                    If alle Then AlleFejl = True
                    MsgBox(langL(44, 1) & " " & Players(.p3).Sanct & langL(439, 1), MsgBoxStyle.Information)
                    Exit Sub
                End If
            End If

            ' With players on record, each member's Sanct and own player index go to
            ' LonelyPinExcl. Any result above zero ends the click silently.
            If asp(nx) > 0 Then
                If LonelyPinExcl(Players(.p1).Sanct, .p1) > 0 Then
                    If alle Then AlleFejl = True
                    Exit Sub
                End If

                If LonelyPinExcl(Players(.p2).Sanct, .p2) > 0 Then
                    If alle Then AlleFejl = True
                    Exit Sub
                End If

                If FO(nx).team_size = 3 Then
                    If LonelyPinExcl(Players(.p3).Sanct, .p3) > 0 Then
                        If alle Then AlleFejl = True
                        Exit Sub
                    End If
                End If
            End If

        End With


        '***  Now ready to enroll selected team  ***


        Me.Cursor = Cursors.WaitCursor

        ' The team is marked enrolled, not dropped, with status 0.
        Team(tIndex).enrolled = 1
        Team(tIndex).Drop = 0

        Team(tIndex).Status = 0

        ' Asterisks are removed from the name before trimming, so "Smith *" becomes "Smith".
        Team(tIndex).TeamName = Team(tIndex).TeamName.Replace("*", "")
        Team(tIndex).TeamName = Team(tIndex).TeamName.Trim

        ' count_teams runs before the scroll bar maximum is read, so the new team is counted in
        ' the range.
        count_teams()
        VScrollBar1.Maximum = FO(nx).teams

        With Team(tIndex)
            If .p1 > 0 Then
                Players(.p1).Enrolled = 1
                Players(.p1).Status = 0
                Players(.p1).Drop = 0
            End If
            If .p2 > 0 Then
                Players(.p2).Enrolled = 1
                Players(.p2).Status = 0
                Players(.p2).Drop = 0
            End If
            ' The third member is updated only for teams larger than two.
            If FO(nx).team_size > 2 Then
                If .p3 > 0 Then
                    Players(.p3).Enrolled = 1
                    Players(.p3).Status = 0
                    Players(.p3).Drop = 0
                End If
            End If
        End With

        ' Players, teams and FO are written right away, so the enrollment is stored before the
        ' lists refresh.
        SavePlayers()
        SaveTeams()
        SaveFO()

        fyld_list1()
        With ListBox1
            ' The loop decrements before testing, so the search starts at the second-to-last row.
            ' For example, with 5 rows it checks 3, then 2, and so on, until it finds a row that
            ' does not start with a space. That row is then scrolled to and selected.
            tIndex = ListBox1.Items.Count - 1
            Do
                tIndex -= 1
            Loop While Mid(.GetItemText(.Items(tIndex)), 1, 1) = " "
            .TopIndex = tIndex
            .SetSelected(tIndex, True)
        End With

        fyld_list3()

        ' The search boxes are cleared so the next Button10 search starts empty.
        TextBox14.Text = ""
        TextBox15.Text = ""
        Count_Players()

        Me.Cursor = Cursors.Default

    End Sub

End Class
