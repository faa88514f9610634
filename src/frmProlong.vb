''' <summary>
''' Starts a continuation of the current event under a new four-letter identifier, copying its
''' players, and optionally its teams, into new data files. Activated picks an identifier that no
''' existing 301 file uses and stores it in nyident. Load, the check box and the radio buttons keep
''' the dialog's choices consistent, and skriv_label rewrites the explanation text each time.
''' Button1 checks the name and sanction, writes the 302 player file and the 307 team file, and
''' copies the 310 file. It then resets the round fields of FO(nx), saves them under the new
''' identifier and reloads the old event. When CheckBox1 is checked, teams are built from each
''' player's ScCode instead of copied.
''' </summary>
Public Class frmProlong
    Private Const charTab As String = vbTab
    ''' <summary>
    ''' Set in Activated, it prefixes every file that Button1 writes and becomes FO(nx).ident when
    ''' the new event is saved.
    ''' </summary>
    Private nyident As String
    ''' <summary>
    ''' Load and CheckBox1_CheckedChanged both call this, so the label and text boxes always follow
    ''' the check box state.
    ''' </summary>
    Private Sub skriv_label()
        Dim s As String = langL(1469, 1)
        If FO(nx).Draft = True Then s &= vbCrLf & langL(547, 1)
        If FO(nx).Team = True Then s &= vbCrLf & langL(747, 1)
        If CheckBox1.CheckState = CheckState.Checked Then
            TextBox1.Text = "Magic Worlds " & Format(Now, "yyyy") & " Team Play"
            TextBox2.Text = ""
            RadioButton2.Checked = True
            ' Plain assignment, not appending, so the draft and team notes built above are dropped
            ' in team-play mode.
            s = "Magic Worlds Championship, change to team play format. National teams will be created according to the Spread Code registered for each player. Players will be seeded in player number order by country. Total player points will be carried as team points, tiebreakers are reset."
        End If
        Me.Label1.Text = s
        ' This is the only combination in which CheckBox1 is visible, so focus goes to the
        ' sanction box only for that kind of event.
        If FO(nx).tWorld And Not FO(nx).Team Then
            TextBox2.Focus()
        End If
    End Sub

    Private Sub frmProlong_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        fProlong = Nothing
    End Sub

    Private Sub frmProlong_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' With Resume Next, a failing lookup or setter is skipped and that control keeps its
        ' designer text.
        On Error Resume Next
        Me.Height = 320
        Me.Width = 360
        Me.Show()
        If LV > 1 Then
            Me.Text = menusL(13)
            GroupBox1.Text = langL(1517, 1)
            Label3.Text = langL(745, 1)
            Label4.Text = langL(174, 1)
            Label5.Text = langL(1164, 1)
            RadioButton1.Text = langL(768, 1)
            RadioButton2.Text = langL(485, 1).Trim
            Button1.Text = langL(663, 1)
            Button2.Text = langL(652, 1)
        End If
        ' For events that are not tWorld, the default radio choice mirrors whether the current
        ' event already plays teams; tWorld events are set further down.
        If Not FO(nx).tWorld Then
            If FO(nx).Team Then
                GroupBox1.Text = langL(1517, 1)
                RadioButton2.Checked = True
            Else
                RadioButton1.Checked = True
            End If
        End If
        CheckBox1.Checked = False
        If FO(nx).tWorld = True And FO(nx).Team = False Then
        Else
            CheckBox1.Visible = False
        End If
        ' For a tWorld event that is not a team event, team play is preselected and individual
        ' play cannot be chosen. Checking the box raises CheckedChanged, which already calls
        ' skriv_label once before the call below.
        If FO(nx).tWorld = True And FO(nx).Team = False Then
            CheckBox1.CheckState = CheckState.Checked
            RadioButton2.Checked = True
            RadioButton1.Enabled = False
        End If

        skriv_label()
    End Sub


    ''' <summary>
    ''' Unchecking clears both text boxes. Checking is undone at once when SwissSpreadCode is on and
    ''' the event is not tWorld; that undo raises this handler again, which then takes the unchecked
    ''' branch.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.CheckState = CheckState.Unchecked Then
            TextBox1.Text = ""
            TextBox2.Text = ""
        ElseIf FO(nx).SwissSpreadCode = True And FO(nx).tWorld = False Then
            CheckBox1.Checked = False
        End If
        skriv_label()
    End Sub

    Private Sub Button2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button2.Click
        Close()
    End Sub

    ''' <summary>
    ''' Runs on every activation, so the identifier is rolled again whenever the form regains focus.
    ''' Each letter is Chr(Int(26 * Rnd() + 65)), giving codes 65 to 90 (A to Z). For example,
    ''' "QKBT" is kept only if swissdir &amp; "QKBT301.dat" does not exist.
    ''' </summary>
    Private Sub frmProlong_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        Dim i As Integer
        Dim tfn As String

        If Goodbye Then Exit Sub
        On Error Resume Next
        Randomize()
        Do
            tfn = Chr(Int((26 * Rnd()) + 65))
            For i = 1 To 3
                tfn = tfn & Chr(Int((26 * Rnd()) + 65))
            Next
        Loop While System.IO.File.Exists(swissdir & tfn & "301.dat") = True
        nyident = tfn
        Label2.Text = nyident
    End Sub

    ''' <summary>
    ''' Individual play cannot stay selected for a team event (a message explains why) or in
    ''' team-play mode; in both cases the selection is pushed back to RadioButton2.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked Then
            If FO(nx).Team Then
                MsgBox(langL(1214, 1), MsgBoxStyle.Information)
                RadioButton2.Checked = True
            ElseIf CheckBox1.CheckState = CheckState.Checked Then
                RadioButton2.Checked = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Validates input, writes the new files, resets FO(nx) for the new event, saves it under
    ''' nyident, restores the old event and reports the counts.
    ''' </summary>
    Private Sub Button1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button1.Click
        Dim hh, kk, ll, nn As Integer
        On Error Resume Next
        TextBox1.Text = TextBox1.Text.Trim
        ' The event name must be at least three characters after trimming.
        If Len(TextBox1.Text) < 3 Then
            TextBox1.Focus()
            Exit Sub
        End If
        TextBox2.Text = TextBox2.Text.Trim
        ' The sanction must be empty or have a Val of exactly 1. "1" passes, while "2" or "abc"
        ' (Val 0) beep. An empty entry is stored as "1" further down.
        If Val(TextBox2.Text) <> 1 And Len(TextBox2.Text) <> 0 Then
            System.Media.SystemSounds.Beep.Play()
            TextBox2.Focus()
            Exit Sub
        End If
        Cursor = Cursors.WaitCursor
        ' From here on, errors jump to FEL, which restores the cursor and shows Err.Description.
        On Error GoTo FEL
        Dim i, p, fcp, pnr, enr, ScorecardNo As Integer
        Dim stemp As String
        ' Points are recomputed first when CalcSwitch is set, so the totals carried below are
        ' current.
        If CalcSwitch Then ComputePT() : CalcSwitch = False
        If CheckBox1.CheckState = CheckState.Unchecked Then

            ' ll numbers the written rows from 1 with no gaps, so skipped players leave no holes.
            ' kk counts the rows for the final message.
            ll = 1
            ' This value fills the second column of every row: 0 when RadioButton1 is chosen,
            ' otherwise 1.
            If RadioButton1.Checked Then enr = 0 Else enr = 1
            p = FreeFile()
            FileOpen(p, swissdir & nyident & "302.dat", OpenMode.Output)
            For i = 1 To asp(nx)
                pnr = i
                ' Only players with Status under 99 and Enrolled = 1 are written. Their Points
                ' move into Carried and are zeroed before the row is built, so a player on 9
                ' points is written with Points 0 and Carried 9.
                If Players(pnr).Status < 99 AndAlso Players(pnr).Enrolled = 1 Then
                    Players(pnr).Carried = Players(pnr).Points
                    Players(pnr).Points = 0
                    ' Tab-separated, one player per line. The fourteenth field is always written
                    ' as 0.
                    stemp = ll & charTab & enr & charTab & Players(pnr).Status & charTab & Players(pnr).Drop & charTab & Players(pnr).FirstName & charTab & Players(pnr).LastName & charTab & Players(pnr).FullName & charTab & Players(pnr).CountryCode & charTab & Players(pnr).Sanct & charTab & Players(pnr).JOEnumber & charTab & Players(pnr).FixedSeat & charTab & Players(pnr).Points & charTab & Players(pnr).Carried & charTab & 0 & charTab & Players(pnr).ProFlag & charTab & Players(pnr).Team & charTab & Players(pnr).TeamSeed & charTab & Players(pnr).DraftSeat & charTab & Players(pnr).Pod _
                    & charTab & Players(pnr).AgeGroup & charTab & Players(pnr).ScCode & charTab & Players(pnr).PointLoss & charTab & Players(pnr).Rating2 & charTab & Players(pnr).DoubleSeed & charTab & Players(pnr).DoubleBracket & charTab & Players(pnr).Risk2210Units & charTab & Players(pnr).Rating1 & charTab & Players(pnr).Prizes & charTab & Players(pnr).PreRegByes & charTab & Players(pnr).SkinLoss _
                    & charTab & Players(pnr).Clan & charTab & Players(pnr).Field3 & charTab & Players(pnr).Field4
                    PrintLine(p, stemp)
                    kk = kk + 1
                    ll += 1
                End If
            Next
            FileClose(p)

            ll = 1
            ' A team file is written only for events that already play teams, using the same
            ' filter and carry rule. nn counts the teams written.
            If FO(nx).Team Then
                p = FreeFile()
                FileOpen(p, swissdir & nyident & "307.dat", OpenMode.Output)
                For i = 1 To FO(nx).teams
                    fcp = i
                    If Team(fcp).Status < 99 AndAlso Team(fcp).enrolled = 1 Then
                        With Team(fcp)
                            .Carried = .Points
                            .Points = 0
                        End With
                        ' The eleventh field is written as 0; Points is already zero and Carried
                        ' holds the old total.
                        stemp = ll & charTab & Team(fcp).enrolled & charTab & Team(fcp).Status & charTab & Team(fcp).Drop & charTab & Team(fcp).TeamName & charTab & Team(fcp).City & charTab & Team(fcp).Address & charTab & Team(fcp).State & charTab & Team(fcp).Country & charTab & Team(fcp).ProFlag & charTab & 0 & charTab & Team(fcp).FixedSeat & charTab & Team(fcp).Points & charTab & Team(fcp).Carried & charTab & Team(fcp).p1 & charTab & Team(fcp).p2 & charTab & Team(fcp).p3 & charTab & Team(fcp).p4 & charTab & Team(fcp).p5 & charTab & Team(fcp).PointLoss & charTab & Team(fcp).Rating1 & charTab & Team(fcp).Rating2 & charTab & Team(fcp).PreRegByes
                        PrintLine(p, stemp)
                        nn = nn + 1
                        ll += 1
                    End If
                Next
                FileClose(p)
            End If

        Else

            ' skapa team
            If CheckBox1.CheckState = CheckState.Checked Then
                ' Team building continues past any error; the FEL handler is restored before the
                ' player file is written.
                On Error Resume Next
                Dim t(,) As String
                Dim f As Integer
                Dim cc As String
                ' Each row i (1 to 249) is one team. Column 1 holds the code, 2 the member count,
                ' 3 the summed points, and 4 to 6 the first, second and third member numbers.
                ReDim t(250, 7)
                ComputePT()
                hh = 0
                For fcp = 1 To asp(nx)
                    pnr = fcp
                    ' Only players with Status 0, Enrolled = 1 and a ScCode longer than one
                    ' character can join a team; everyone else gets Team and TeamSeed 0.
                    If Players(pnr).Status = 0 And Len(Players(pnr).ScCode) > 1 AndAlso Players(pnr).Enrolled = 1 Then
                        i = 0
                        ' Scans rows from 1 and stops at the first empty row or the first row
                        ' whose code starts with the player's ScCode, ignoring case. For example,
                        ' player "us" matches row "USA", because Mid("USA", 1, 2) is "US".
                        Do
                            i = i + 1
                            If i > 249 Then Exit Do
                            If Len(t(i, 1)) < 2 Then Exit Do
                        Loop While InStr(1, Mid(t(i, 1), 1, Len(Players(pnr).ScCode)), Players(pnr).ScCode, CompareMethod.Text) = 0
                        If i <= 249 AndAlso InStr(1, Mid(t(i, 1), 1, Len(Players(pnr).ScCode)), Players(pnr).ScCode, CompareMethod.Text) <> 0 Then
                            ' A matching team with fewer than three members takes the player; at
                            ' three, later players with that code get no team.
                            If Val(t(i, 2)) < 3 Then
                                Select Case Val(t(i, 2))
                                    Case 1, 2
                                        ' With one member, f is 5; with two, f is 6. The new
                                        ' member's TeamSeed becomes the updated count.
                                        f = 4 + Val(t(i, 2))
                                        t(i, f) = pnr.ToString
                                        t(i, 3) = (Val(t(i, 3)) + Players(pnr).Points).ToString
                                        t(i, 2) = (Val(t(i, 2)) + 1).ToString
                                        Players(pnr).TeamSeed = Val(t(i, 2))
                                        Players(pnr).Team = i
                                        If Players(pnr).TeamSeed = 2 Then
                                            t(i, 6) = pnr.ToString
                                        Else
                                            t(i, 7) = pnr.ToString
                                        End If
                                        hh = hh + 1
                                    Case Else
                                        Players(pnr).Team = 0
                                        Players(pnr).TeamSeed = 0
                                End Select
                            Else
                                Players(pnr).Team = 0
                                Players(pnr).TeamSeed = 0
                            End If
                        Else
                            ' No row matched, so i is the first empty row. The player starts a new
                            ' team there as seed 1 with their points as its total.
                            If i <= 249 AndAlso Len(Players(pnr).ScCode) > 1 Then
                                t(i, 4) = pnr.ToString
                                t(i, 3) = Players(pnr).Points.ToString
                                t(i, 2) = "1"
                                t(i, 1) = Players(pnr).ScCode
                                Players(pnr).Team = i
                                Players(pnr).TeamSeed = 1
                                hh = hh + 1
                            End If
                        End If
                    Else
                        Players(pnr).Team = 0
                        Players(pnr).TeamSeed = 0
                    End If
                Next fcp
                nn = 0
                ' New teams always take the first empty row, so the filled rows are 1 to nn
                ' without gaps.
                For fcp = 1 To 249
                    If Len(t(fcp, 1)) > 1 Then nn = nn + 1
                Next fcp
                pnr = FreeFile()
                FileOpen(pnr, swissdir & nyident & "307.dat", OpenMode.Output)
                For fcp = 1 To nn
                    ' The team's name (field 5) and country (field 9) are looked up from its code.
                    cc = FindWorldsCountry(t(fcp, 1))
                    Dim nac As String = FindWorldsCountryShort(t(fcp, 1))
                    System.Diagnostics.Debug.WriteLine(t(fcp, 1))
                    ' The team's summed points go in the Carried position (field 14) and Points
                    ' stays 0. Members 1 to 3 fill fields 15 to 17; all other fields are blank or
                    ' 0.
                    stemp = fcp & charTab & 1 & charTab & 0 & charTab & 0 & charTab & cc & charTab & " " & charTab & " " & charTab & " " & charTab & nac & charTab & 0 & charTab & 0 & charTab & 0 & charTab & 0 & charTab & CInt(Val(t(fcp, 3))) & charTab & CInt(Val(t(fcp, 4))) & charTab & CInt(Val(t(fcp, 5))) & charTab & CInt(Val(t(fcp, 6))) & charTab & 0 _
                    & charTab & 0 & charTab & 0 & charTab & 0 _
                    & charTab & 0 & charTab & 0
                    PrintLine(pnr, stemp)
                Next fcp
                FileClose(pnr)

                ' fixa untzs
                On Error GoTo FEL
                pnr = FreeFile()
                FileOpen(pnr, swissdir & nyident & "302.dat", OpenMode.Output)
                ll = 1
                ' Every player is written here, not only team members. Anyone without a team is
                ' marked not enrolled with Status 99. Points are written unchanged and the Pod
                ' field as 0.
                For fcp = 1 To asp(nx)
                    ScorecardNo = fcp
                    If Players(ScorecardNo).Team = 0 Then
                        Players(ScorecardNo).Enrolled = 0
                        Players(ScorecardNo).Status = 99
                        Players(ScorecardNo).Drop = 0
                    End If
                    stemp = ll & charTab & Players(ScorecardNo).Enrolled & charTab & Players(ScorecardNo).Status & charTab & Players(ScorecardNo).Drop & charTab & Players(ScorecardNo).FirstName & charTab & Players(ScorecardNo).LastName & charTab & Players(ScorecardNo).FullName & charTab & Players(ScorecardNo).CountryCode & charTab & Players(ScorecardNo).Sanct & charTab & Players(ScorecardNo).JOEnumber & charTab & Players(ScorecardNo).FixedSeat & charTab & Players(ScorecardNo).Points & charTab & Players(ScorecardNo).Carried & charTab & 0 & charTab & Players(ScorecardNo).ProFlag & charTab & Players(ScorecardNo).Team & charTab & Players(ScorecardNo).TeamSeed & charTab & Players(ScorecardNo).DraftSeat & charTab & 0 & charTab & Players(ScorecardNo).AgeGroup & _
                    charTab & Players(ScorecardNo).ScCode & charTab & Players(ScorecardNo).PointLoss _
                    & charTab & Players(ScorecardNo).Rating2 & charTab & Players(ScorecardNo).DoubleSeed & charTab & Players(ScorecardNo).DoubleBracket & charTab & Players(ScorecardNo).Risk2210Units & charTab & Players(ScorecardNo).Rating1 & charTab & Players(ScorecardNo).Prizes & charTab & Players(ScorecardNo).PreRegByes & charTab & Players(ScorecardNo).SkinLoss & charTab _
                    & Players(ScorecardNo).Clan & charTab & Players(ScorecardNo).Field3 & charTab & Players(ScorecardNo).Field4
                    PrintLine(pnr, stemp)
                    ll += 1
                Next fcp
                FileClose(pnr)
            End If


        End If
        ' The 310 file is copied to the new identifier when it exists, overwriting any earlier
        ' copy.
        If System.IO.File.Exists(filejudge(nx)) Then System.IO.File.Copy(filejudge(nx), swissdir & nyident & "310.dat", True)

        Dim oldident As String
        ' The current identifier is kept so the open event can be restored after the new one is
        ' saved.
        oldident = FO(nx).ident
        With FO(nx)
            .ident = nyident
            If Len(TextBox2.Text) > 0 Then
                .event_sanct = TextBox2.Text
            Else
                .event_sanct = "1"
            End If
            .Prolong = True
            .event_name = TextBox1.Text
            .MultiFormat = False
        End With

        ' These round and cut fields start the new event from scratch, with ar at 8 unless
        ' team-play mode changes it below.
        FO(nx).cut = 0
        FO(nx).canceled = 0
        FO(nx).dropouts = 0
        FO(nx).JOE = 1
        FO(nx).RTAC = False
        FO(nx).pods = 0
        FO(nx).ar = 8
        FO(nx).kampf = 0
        FO(nx).program = 0
        FO(nx).POar = 0
        FO(nx).POKampf = 0
        FO(nx).POProgram = 0
        ' Team-play mode replaces the event settings with a fixed team configuration whose team
        ' count is the nn built above.
        If CheckBox1.CheckState = CheckState.Checked Then
            FO(nx).ar = 4
            FO(nx).format = 37
            FO(nx).Team = True
            FO(nx).team_size = 3
            FO(nx).teams = nn
            FO(nx).Draft = False
            FO(nx).pmwon = 9
            FO(nx).pmdrawn = 3
            FO(nx).pover = 9
            FO(nx).SwissSpreadCode = False
            FO(nx).Play_Num = False
            FO(nx).MultiFormat = False
            FO(nx).AutoSBfiles = True
            FO(nx).podmod = False
            FO(nx).podseat = 0
            FO(nx).AdjudicatedScoring = False
            FO(nx).cut = 0
            FO(nx).SwissSpreadCode = False
            FO(nx).Swiss_Repair = False
            FO(nx).Clan = False
            FO(nx).FixedSeats = False
            FO(nx).HidePlayNum = False
            FO(nx).PrizeSupportRequired = False
            FO(nx).Miniature = False
            FO(nx).BoardGame = False
            ' Sets dciFormat entries 1 to ar + 5; with ar = 4 that is entries 1 to 9.
            For i = 1 To (FO(nx).ar + 5)
                dciFormat(nx, i) = 37
            Next i
        End If
        ' Clears one sTable entry per round, 1 to ar.
        For i = 1 To FO(nx).ar
            sTable(nx, i) = 0
        Next i


        ' lagra fil

        strTourns(nx) = nyident
        first()
        SaveFO()
        strTourns(nx) = oldident
        first()
        LoadFO()
        LoadPlayers()


        Cursor = Cursors.Default
        ' The count reported is kk copied players for individual play or an unchecked box,
        ' otherwise hh team members.
        Dim fm As String = langL(195, 1) & nyident & langL(572, 1)
        If RadioButton1.Checked Or CheckBox1.CheckState = CheckState.Unchecked Then
            fm = fm & kk & langL(1467, 1)
        Else
            fm = fm & hh & langL(749, 1)
        End If
        ' The team count is added for events that already played teams; the last line differs
        ' between copying and team-play mode.
        If FO(nx).Team = True And FO(nx).tWorld = False Then fm = fm & vbCrLf & nn & langL(750, 1)
        If CheckBox1.CheckState = CheckState.Unchecked Then
            fm = fm & vbCrLf & langL(753, 1)
        Else
            fm = fm & vbCrLf & nn & langL(754, 1)
        End If
        ' H2 is created if needed, then shown, refreshed through vis_tfiles and hidden again
        ' before the message appears.
        If H2 Is Nothing Then
            H2 = New frmTournaments
            H2.MdiParent = H1
        End If
        With H2
            .Show()
            .vis_tfiles()
            .Hide()
        End With
        MsgBox(fm, MsgBoxStyle.Information)
        ' Closing goes through Button2's handler, which raises FormClosed and clears fProlong.
        Button2.PerformClick()

        Exit Sub
' Only failures after the On Error GoTo FEL lines reach here; no further files are written after
' the error.
FEL:
        Cursor = Cursors.Default
        System.Media.SystemSounds.Beep.Play()
        MsgBox(Err.Description, MsgBoxStyle.Exclamation)
    End Sub

    Private Sub frmProlong_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Click
        Me.Focus()
    End Sub

    Private Sub frmProlong_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape closes the dialog without writing anything.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            eventArgs.Handled = True
            Me.Close()
        End If
    End Sub

End Class
