' Handles part of the team form's events: stepping a letter in TextBox5 by mouse button, toggling
' a 0/1 field, opening the name lookup window, two text boxes that rerun Button10, and Button6,
' which dissolves incomplete teams, lets the user lower the team count, then closes gaps in the
' team list. All of them work on the shared arrays FO(nx), Team, Players and asp(nx). Button6
' releases players by zeroing their Team and TeamSeed before it clears or shifts team slots. It
' saves players, teams and FO before refreshing the lists.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.Drawing.Printing
Imports TALNOZO.DCIR_Library
Imports System.Security.Cryptography

Imports TALNOZO.DCIR_Library.DBA
Imports System.Data.SqlClient
Imports System.Data.OleDb

Partial Public Class frmTeam
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Left click steps the letter forward from A up to the letter at position team_size, and right
    ''' click steps it back, both wrapping around; e.g. with team_size 3 the letters are A, B, C, so
    ''' left on C gives A and right on A gives C. An empty box starts at A on a left click and at
    ''' the last letter on a right click.
    ''' </summary>
    Private Sub TextBox5_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs)
        Dim x As Integer
        On Error Resume Next
        If e.Button = MouseButtons.Left Then
            If TextBox5.Text <> "" Then
                ' Asc reads only the first character, so a longer text is handled by its first
                ' letter.
                x = Asc(TextBox5.Text)
                ' 64 + team_size is the code of the last allowed letter (65 is A), so any earlier
                ' letter advances and the last one, or anything past it, wraps to A.
                If x < 64 + FO(nx).team_size Then
                    TextBox5.Text = Chr(x + 1)
                Else
                    TextBox5.Text = "A"
                End If
            Else
                TextBox5.Text = "A"
            End If
        ElseIf e.Button = MouseButtons.Right Then
            If TextBox5.Text <> "" Then
                x = Asc(TextBox5.Text)
                ' Only letters after A step back; A or any lower code wraps to the last allowed
                ' letter.
                If x > 65 Then
                    TextBox5.Text = Chr(x - 1)
                Else
                    TextBox5.Text = Chr(FO(nx).team_size + 64)
                End If
            Else
                TextBox5.Text = Chr(FO(nx).team_size + 64)
            End If
        End If
    End Sub

    Private Sub Button22_Click(sender As Object, e As System.EventArgs) Handles Button22.Click
        ' A database name shorter than two characters stops here with a message, and TeamLUN is
        ' cleared.
        If Len(koord.pin_dbname) < 2 Then
            MsgBox(langL(1970, 1), MsgBoxStyle.Information)
            TeamLUN = False
            Exit Sub
        End If
        TeamNewLUN = False
        ' These flags are set before the lookup form is created or focused.
        TeamLUN = True

        FraList = False
        If fTeamN Is Nothing = False Then
            ' Goodbye is True only for the length of the Close call and is reset right after.
            Goodbye = True
            fTeamN.Close()
            Goodbye = False
        End If
        ' Only one lookup form is kept: it is created as an MDI child of H1 the first time, and
        ' later restored to normal size and focused.
        If fLookUpName Is Nothing Then
            fLookUpName = New frmLookUpName
            fLookUpName.MdiParent = H1
            fLookUpName.Show()
        Else
            If fLookUpName.WindowState <> FormWindowState.Normal Then fLookUpName.WindowState = FormWindowState.Normal
            fLookUpName.Focus()
        End If

    End Sub

    Private Sub Button22_MouseHover(sender As Object, e As System.EventArgs) Handles Button22.MouseHover
        ToolTip1.SetToolTip(Button22, langL(1971, 1))
    End Sub

    Private Sub TextBox17_Click(sender As System.Object, e As System.EventArgs)
        If FO(nx).ProFlag = True Then
            ' With ProFlag set, each click toggles the value: "0" becomes "1", while "1" becomes 2
            ' and is reset to "0". Without ProFlag, clicks do nothing.
            TextBox17.Text = (Val(TextBox17.Text) + 1).ToString
            If Val(TextBox17.Text) > 1 Then TextBox17.Text = "0"
        End If
    End Sub


    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        Dim A, B, I, x, z As Integer, m As Integer
        Dim Reply As MsgBoxResult
        Dim TP As Boolean
        On Error Resume Next
        ' team_size 0 stops at once; only sizes 2 and 3 pass the loop below, and any other size
        ' beeps and exits before anything is saved.
        If FO(nx).team_size = 0 Then
            MsgBox(langL(966, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        A = FO(nx).program
        ' TP is asked for only when program is 0, Pteams(nx) is positive and ListBox3 holds items;
        ' choosing OK makes the loop also treat teams with enrolled = 0.
        If (A = 0) Then
            A = Pteams(nx)
            If (A > 0) Then
                A = IIf(ListBox3.Items.Count > 0, 1, 0)
                If (A) Then
                    Reply = MsgBox(langL(1732, 1), MsgBoxStyle.OkCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2)
                    If (Reply = MsgBoxResult.Ok) Then
                        TP = True
                    End If
                End If
            End If
        End If
        z = 0
        ' Fewer than two teams, or no players (asp below 1), ends the method unless TP was
        ' confirmed; with TP it carries on.
        If (FO(nx).teams < 2) Then
            Media.SystemSounds.Beep.Play()
            MsgBox(langL(1071, 1), MsgBoxStyle.Information Or MsgBoxStyle.OkOnly)
            If Not TP Then Exit Sub
            z = 1
        End If
        If asp(nx) < 1 Then
            Media.SystemSounds.Beep.Play()
            MsgBox(langL(31, 1), MsgBoxStyle.Information)
            If TP = False Then Exit Sub
            z = 1
            GoTo aftercheck
        End If
aftercheck:
        ' z is reset here, so the values set above do not carry into the loop, where it flags that
        ' the current team is incomplete.
        z = 0
        ' Teams are scanned last to first; a team is dissolved when it lacks a member for its
        ' size, e.g. size 3 with p1=4, p2=7, p3=0 is incomplete.
        For B = FO(nx).teams To 1 Step -1
            A = IIf(Team(B).enrolled = 1 Or (Team(B).enrolled = 0 And TP = True), 1, 0)

            If (A) Then
                Select Case FO(nx).team_size
                    Case 2
                        A = IIf(Team(B).p1 <> 0 And Team(B).p2 <> 0, 0, 1)
                        If A Then
                            z = 1
                            ' Player indexes are checked against 1..asp(nx) before use, so a zero
                            ' or out-of-range index is skipped rather than used to index Players.
                            A = IIf((Team(B).p1 > 0 And Team(B).p1 <= asp(nx)), 1, 0)
                            If (A) Then
                                Players(Team(B).p1).Team = 0
                                Players(Team(B).p1).TeamSeed = 0
                            End If
                            A = IIf((Team(B).p2 > 0 And Team(B).p2 <= asp(nx)), 1, 0)
                            If (A) Then
                                Players(Team(B).p2).Team = 0
                                Players(Team(B).p2).TeamSeed = 0
                            End If
                        End If
                    Case 3
                        A = IIf(Team(B).p1 <> 0 And Team(B).p2 <> 0, IIf(Team(B).p3 = 0, 1, 0), 1)
                        If A Then
                            z = 1
                            A = IIf((Team(B).p1 > 0 And Team(B).p1 <= asp(nx)), 1, 0)
                            If (A) Then
                                Players(Team(B).p1).Team = 0
                                Players(Team(B).p1).TeamSeed = 0
                            End If
                            A = IIf((Team(B).p2 > 0 And Team(B).p2 <= asp(nx)), 1, 0)
                            If (A) Then
                                Players(Team(B).p2).Team = 0
                                Players(Team(B).p2).TeamSeed = 0
                            End If
                            A = IIf((Team(B).p3 > 0 And Team(B).p3 <= asp(nx)), 1, 0)
                            If (A) Then
                                Players(Team(B).p3).Team = 0
                                Players(Team(B).p3).TeamSeed = 0
                            End If
                        End If
                    Case Else
                        Media.SystemSounds.Beep.Play()
                        Exit Sub
                End Select

                ' The team slot stays in place with its members, points, byes and ProFlag zeroed;
                ' p1 = 0 marks it for removal in the compaction step below.
                If z = 1 Then
                    x = B
                    Team(x).p1 = 0
                    Team(x).p2 = 0
                    Team(x).p3 = 0
                    Team(x).p4 = 0
                    Team(x).p5 = 0
                    Team(x).Points = 0
                    Team(x).Byes = 0
                    Team(x).ProFlag = 0
                    z = 0
                End If
            End If
        Next B
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()
        ' Saving and refreshing lists 1 and 2 happen before the count prompt, so the dissolved
        ' teams are stored even if the user then cancels.
        SavePlayers()
        SaveTeams()
        fyld_list1()
        fyld_list2()
        Me.Cursor = Cursors.Default
reinput:
        ' Val of a cancelled or empty input is 0, which ends the method; any count outside
        ' 1..teams asks again.
        A = Val(InputBox(langL(942, 1), , FO(nx).teams.ToString))
        If (A = 0) Then Exit Sub
        m = IIf((A < 1 Or A > FO(nx).teams), 1, 0)
        If (m) Then GoTo reinput
        z = A

        ' Lowering the count releases the p1..p3 players of every team above the new count, then
        ' cuts FO(nx).teams to it; e.g. 10 teams and input 8 releases the players of teams 9 and
        ' 10.
        If (z + 1 <= FO(nx).teams) Then
            For I = z + 1 To FO(nx).teams
                    x = I
                    A = IIf((Team(x).p1 > 0 And Team(x).p1 <= asp(nx)), 1, 0)
                    If (A) Then
                        Players(Team(x).p1).Team = 0
                        Players(Team(x).p1).TeamSeed = 0
                    End If
                    A = IIf((Team(x).p2 > 0 And Team(x).p2 <= asp(nx)), 1, 0)
                    If (A) Then
                        Players(Team(x).p2).Team = 0
                        Players(Team(x).p2).TeamSeed = 0
                    End If
                    A = IIf((Team(x).p3 > 0 And Team(x).p3 <= asp(nx)), 1, 0)
                    If (A) Then
                        Players(Team(x).p3).Team = 0
                        Players(Team(x).p3).TeamSeed = 0
                    End If
            Next I

            FO(nx).teams = z
        End If
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()

reinput1:
        z = 0
        ' The first team with p1 = 0 is removed by moving each later team down one slot. Each move
        ' copies the fields, clears the source slot and repoints that team's players' Team to the
        ' new index, and the count then drops by one.
        For I = 1 To FO(nx).teams
            If Team(I).p1 = 0 Then
                If (I < FO(nx).teams) Then
                    For B = I To FO(nx).teams
                        z = 1
                        Team(B).enrolled = Team(B + 1).enrolled
                        Team(B).Status = Team(B + 1).Status
                        Team(B).Drop = Team(B + 1).Drop
                        Team(B).Carried = Team(B + 1).Carried
                        Team(B).City = Team(B + 1).City
                        Team(B).Address = Team(B + 1).Address
                        Team(B).Country = Team(B + 1).Country
                        Team(B).Drop = Team(B + 1).Drop
                        Team(B).TeamName = Team(B + 1).TeamName
                        Team(B).p1 = Team(B + 1).p1
                        Team(B).p2 = Team(B + 1).p2
                        Team(B).p3 = Team(B + 1).p3
                        Team(B).p4 = Team(B + 1).p4
                        Team(B).p5 = Team(B + 1).p5
                        ' Points and FixedSeat are copied with each moved team.
                        Team(B).Points = Team(B + 1).Points
                        Team(B).PointLoss = Team(B + 1).PointLoss
                        Team(B).Byes = Team(B + 1).Byes
                        Team(B).FixedSeat = Team(B + 1).FixedSeat
                        Team(B).State = Team(B + 1).State
                        Team(B).Rating1 = Team(B + 1).Rating1
                        Team(B).Rating2 = Team(B + 1).Rating2
                        Team(B + 1).enrolled = 0
                        Team(B + 1).City = ""
                        Team(B + 1).Address = ""
                        Team(B + 1).Country = ""
                        Team(B + 1).Drop = 0
                        Team(B + 1).TeamName = ""
                        Team(B + 1).p1 = 0
                        Team(B + 1).p2 = 0
                        Team(B + 1).p3 = 0
                        Team(B + 1).p4 = 0
                        Team(B + 1).p5 = 0
                        Team(B + 1).Points = 0
                        Team(B + 1).Byes = 0
                        Team(B + 1).FixedSeat = 0
                        Team(B + 1).State = ""
                        If (Team(B).p1 > 0) Then
                            Players(Team(B).p1).Team = B
                        End If
                        If (Team(B).p2 > 0) Then
                            Players(Team(B).p2).Team = B
                        End If
                        If (Team(B).p3 > 0) Then
                            Players(Team(B).p3).Team = B
                        End If
                    Next B
                    FO(nx).teams = FO(nx).teams - 1
                Else
                    FO(nx).teams = FO(nx).teams - 1
                End If
                If (z = 1) Then GoTo reinput1
            End If
        Next I
        ' Players, FO and teams are saved only after compaction; then lists 1 to 3, the scroll bar
        ' and the status are refreshed.
        Call SavePlayers()
        Call SaveFO()
        Call SaveTeams()

        fyld_list1()
        fyld_list2()
        fyld_list3()
        ' The scroll bar's maximum and position both follow the new team count, so it lands on the
        ' last team.
        VScrollBar1.Maximum = FO(nx).teams
        VScrollBar1.Value = FO(nx).teams
        If (fPlayers Is Nothing = False) Then fPlayers.Close()
        Call OpdatStatus()
        Me.Focus()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub TextBox14_TextChanged(sender As System.Object, e As System.EventArgs)
        ' Button10's handler runs with sofarP already reset to 0.
        sofarP = 0
        Button10.PerformClick()
    End Sub

    Private Sub TextBox15_TextChanged(sender As System.Object, e As System.EventArgs)
        ' Same as TextBox14, but the counter reset is sofarT.
        sofarT = 0
        Button10.PerformClick()
    End Sub

    Private Sub TextBox14_Click(sender As System.Object, e As System.EventArgs)
        ' Clicking either of TextBox14 and TextBox15 empties the other, so at most one of the pair
        ' keeps text after a click.
        TextBox15.Text = ""
        TextBox14.Focus()
    End Sub

    Private Sub TextBox15_Click(sender As System.Object, e As System.EventArgs)
        TextBox14.Text = ""
        TextBox15.Focus()
    End Sub

End Class
