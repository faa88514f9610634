''' <summary>
''' File > Tournament Setup: the current event's name, dates, sanctioning number, place, organizer,
''' head judge and number of rounds, which the DCI report checks send the user back to. Button1
''' saves them, Button2 closes without saving.
''' </summary>
Public Class frmSetup

    Private Sub frmSetup_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        fSetup = Nothing
    End Sub

    Private Sub frmSetup_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.Text = H1.mnuSetup.Text
        With FO(nx)
            TextBox1.Text = .event_name : TextBox2.Text = .event_date : TextBox3.Text = .EventEndDate
            TextBox4.Text = .event_sanct : CheckBox1.Checked = .sanct
            TextBox5.Text = .address1 : TextBox6.Text = .address2 : TextBox7.Text = .city
            TextBox8.Text = .region : TextBox9.Text = .Zip : TextBox10.Text = .country_code
            TextBox11.Text = .OrganizerName : TextBox13.Text = .HeadJudgeName : TextBox15.Text = .ar.ToString
            If .OrganizerPin > 0 Then TextBox12.Text = .OrganizerPin.ToString
            If .HeadJudgePin > 0 Then TextBox14.Text = .HeadJudgePin.ToString
        End With
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim rounds As Integer = CInt(Val(TextBox15.Text))
        If Not frmCreateA.EventFieldsOK(TextBox1, TextBox2, TextBox3) Then Exit Sub
        ' Rounds already played cannot be taken away.
        If rounds < FO(nx).kampf OrElse rounds > UserConfig.MaxRounds OrElse (rounds = 0 AndAlso Not FO(nx).ZeroRoundEvent) Then
            System.Media.SystemSounds.Beep.Play() : TextBox15.Focus() : Exit Sub
        End If
        For Each t As TextBox In New TextBox() {TextBox12, TextBox14}
            If Len(t.Text.Trim) > 0 AndAlso Not ValidPin(CLng(Val(t.Text))) Then
                MsgBox(langL(1043, 1), MsgBoxStyle.Exclamation) : t.Focus() : Exit Sub
            End If
        Next
        TextBox10.Text = TextBox10.Text.Trim.ToUpper
        If Len(TextBox10.Text) > 0 AndAlso Not ValidCountry(TextBox10.Text) Then
            MsgBox(langL(108, 1), MsgBoxStyle.Exclamation) : TextBox10.Focus() : Exit Sub
        End If
        With FO(nx)
            .event_name = TextBox1.Text : .event_date = TextBox2.Text : .EventEndDate = TextBox3.Text
            .event_sanct = TextBox4.Text.Trim : .sanct = CheckBox1.Checked
            If Len(.event_sanct) = 0 Then .event_sanct = "1"
            .address1 = TextBox5.Text : .address2 = TextBox6.Text : .city = TextBox7.Text
            .region = TextBox8.Text : .Zip = TextBox9.Text : .country_code = TextBox10.Text
            .OrganizerName = TextBox11.Text.Trim : .OrganizerPin = CLng(Val(TextBox12.Text))
            .HeadJudgeName = TextBox13.Text.Trim : .HeadJudgePin = CLng(Val(TextBox14.Text))
            .ar = rounds
        End With
        SaveFO()
        H1.Text = FO(nx).ident & " " & FO(nx).event_name & " - " & AppLongName
        OpdatStatusBar()
        OpdatStatus()
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub frmSetup_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then e.Handled = True : Me.Close()
    End Sub
End Class
