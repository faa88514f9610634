''' <summary>
''' The alert provider's upload account (Perform > Cell Phone Provider, and whenever an upload finds
''' it missing): its FTP gateway server, user name and password, kept for this run of the program in
''' txtServer, txtUserName and txtPassword.
''' </summary>
Public Class frmCellPhone3

    Private Sub frmCellPhone3_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fCellPhone3 = Nothing
    End Sub

    Private Sub frmCellPhone3_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        TextBox1.Text = txtServer
        TextBox2.Text = txtUserName
        TextBox3.Text = txtPassword
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        txtServer = TextBox1.Text.Trim
        txtUserName = TextBox2.Text.Trim
        txtPassword = TextBox3.Text
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
