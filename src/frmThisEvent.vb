''' <summary>
''' View > This Event: the current event's code, name, format, dates, officials, rounds, counts and
''' folder.
''' </summary>
Public Class frmThisEvent

    Private Sub frmThisEvent_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' Drops the shared reference so it no longer points at this closed form.
        fThisEvent = Nothing
    End Sub

    ''' <summary>
    ''' Runs on every activation, so the labels are refilled each time the window regains focus.
    ''' </summary>
    Private Sub frmThisEvent_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        ' Skips the refresh while Goodbye is set or nx is 0, leaving the labels as they were.
        If Goodbye OrElse nx = 0 Then Exit Sub
        Count_Players()
        If FO(nx).Team Then count_teams()
        Me.Text = H1.mnuThisEv.Text
        With FO(nx)
            Label21.Text = .ident : Label22.Text = .event_name
            Label23.Text = format_name2(.format) & " (" & .format & ")"
            Label24.Text = .event_date : Label25.Text = .EventEndDate : Label26.Text = .event_sanct
            Label27.Text = .OrganizerName : Label28.Text = .HeadJudgeName
            ' A pin of 0 or less adds nothing after the name.
            If .OrganizerPin > 0 Then Label27.Text &= " " & .OrganizerPin
            If .HeadJudgePin > 0 Then Label28.Text &= " " & .HeadJudgePin
            ' Shows kampf over ar; with kampf 3 and ar 5 the label reads "3 / 5".
            Label29.Text = .kampf & " / " & .ar
            Label30.Text = Aktive(nx) & " / " & Enrolled(nx)
            ' Only team events get a team count; other events show a dash.
            If .Team Then Label31.Text = Taktive(nx) & " / " & .teams Else Label31.Text = "-"
        End With
        Label32.Text = swissdir
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub frmThisEvent_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then e.Handled = True : Me.Close()
    End Sub
End Class
