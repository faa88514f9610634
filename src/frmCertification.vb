''' <summary>
''' File > DCI Certification (shown when the user file turns certification on): the organizer
''' certifies the current event with his name and DCI number, which WOTCcertification then prints
''' at the foot of its printouts. An empty name takes the certification away.
''' </summary>
Public Class frmCertification

    Private Sub frmCertification_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        fCertification = Nothing
    End Sub

    Private Sub frmCertification_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.Text = H1.mnuCertify.Text
        TextBox1.Text = FO(nx).OrganizerName
        If FO(nx).OrganizerPin > 0 Then TextBox2.Text = FO(nx).OrganizerPin.ToString
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        TextBox1.Text = TextBox1.Text.Trim
        If Len(TextBox1.Text) = 0 Then
            FO(nx).certification = ""
        ElseIf Not ValidPin(CLng(Val(TextBox2.Text))) Then
            MsgBox(langL(1043, 1), MsgBoxStyle.Exclamation) : TextBox2.Focus() : Exit Sub
        Else
            FO(nx).certification = langL(2119, 1) & " " & TextBox1.Text & " (" & CLng(Val(TextBox2.Text)) & ") " & FO(nx).event_sanct & " " & Mid(TimeStamp(), 1, 10)
        End If
        SaveFO()
        WOTCcertification()
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub frmCertification_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then e.Handled = True : Me.Close()
    End Sub
End Class
