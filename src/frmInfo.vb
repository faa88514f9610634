''' <summary>
''' The information window that many forms fill through TextBox1, place beside themselves and show.
''' </summary>
Public Class frmInfo

    Private Sub frmInfo_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        fInfo = Nothing
    End Sub

    Private Sub frmInfo_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.Text = AppLongName
        If LV > 1 Then Button1.Text = langL(652, 1)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub frmInfo_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then e.Handled = True : Me.Close()
    End Sub
End Class
