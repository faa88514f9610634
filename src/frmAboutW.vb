''' <summary>
''' About: the program's name and version, and the coordinator this copy is set up for.
''' </summary>
Public Class frmAboutW

    Private Sub frmAboutW_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = H1.mnuAbout.Text
        Label1.Text = AppLongName
        Label2.Text = koord.Name & vbCrLf & koord.City
        Button1.Text = langL(652, 1)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub frmAboutW_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fAboutW = Nothing
    End Sub
End Class
