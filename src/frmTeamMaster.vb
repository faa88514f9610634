Option Strict Off
Option Explicit On

''' <summary>
''' The enrolled teams by name, as the printed Team Master List has them: the team's number, name
''' and country, then its players seat by seat with their DCI numbers.
''' </summary>
Public Class frmTeamMaster

    Private Sub frmTeamMaster_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim teams As New List(Of Integer)
        Me.Left = 10 : Me.Top = 10
        Me.Text = Me.Text & " - " & FO(nx).event_name
        For t As Integer = 1 To FO(nx).teams
            If Team(t).enrolled = 1 Then teams.Add(t)
        Next
        teams.Sort(Function(a, b) String.Compare(Team(a).TeamName, Team(b).TeamName, True))
        For Each t As Integer In teams
            ListView1.Items.Add(New ListViewItem(New String() {t.ToString, Team(t).TeamName, "", Team(t).Country}))
            For Each s As Integer In New Integer() {1, 2, 3}
                Dim p As Integer = Choose(s, Team(t).p1, Team(t).p2, Team(t).p3)
                If s <= FO(nx).team_size AndAlso p > 0 AndAlso p <= asp(nx) Then
                    ListView1.Items.Add(New ListViewItem(New String() {"   " & Chr(64 + s), Players(p).FullName, PINmask(Players(p).Sanct, p).Trim, ""}))
                End If
            Next
        Next
    End Sub

    Private Sub frmTeamMaster_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fTeamMaster = Nothing
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
