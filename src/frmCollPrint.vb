''' <summary>
''' Print > Collected Printouts: the ticked prints of the current round go to the printer in one
''' go, without their dialogs and questions (CollectedPrint): the standings, with dropped players
''' (CheckBox5) and tiebreakers (CheckBox6) as ticked, then the pairings by table and by player (by
''' match and by team in a team event) and the active players or teams.
''' </summary>
Public Class frmCollPrint

    Private Sub frmCollPrint_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = H1.mnuCollPrint.Text
        If FO(nx).Team Then
            CheckBox1.Text = H1.mnupTPBM.Text
            CheckBox2.Text = H1.mnupTPBT.Text
            CheckBox4.Text = H1.mnupActTeams.Text
        Else
            CheckBox1.Text = H1.mnupPBT.Text
            CheckBox2.Text = H1.mnupPBP.Text
            CheckBox4.Text = H1.pmnuPlayers.Text & " - " & H1.pmnuAct.Text
        End If
        CheckBox3.Text = H1.mnupStandings.Text
        CheckBox5.Text = langL(327, 1)
        CheckBox6.Text = H1.MenuItem17.Text
        Button1.Text = langL(665, 1)
        Button2.Text = langL(652, 1)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Cursor = Cursors.WaitCursor
        CollectedPrint = True
        Try
            If CheckBox3.Checked Then H1.mnupStandings.PerformClick()
            If CheckBox1.Checked Then
                mpswitch = If(FO(nx).Team, 31, 11)
                PrintJob(If(FO(nx).Team, "M3Doc", "M1Doc"))
            End If
            If CheckBox2.Checked Then
                mpswitch = If(FO(nx).Team, 41, 21)
                PrintJob(If(FO(nx).Team, "M4Doc", "M2Doc"))
            End If
            If CheckBox4.Checked Then
                If FO(nx).Team Then H1.mnupActTeams.PerformClick() Else H1.pmnuAct.PerformClick()
            End If
        Finally
            CollectedPrint = False
            Me.Cursor = Cursors.Default
        End Try
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub frmCollPrint_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fCollPrint = Nothing
    End Sub
End Class
