Option Strict Off
Option Explicit On

''' <summary>
''' Print > All Winners + X-random players: prints the winners of the completed tournaments, or X
''' players drawn at random from the started ones.
''' </summary>
Public Class frmSideXwinners

    Private Sub frmSideXwinners_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fXwinners = Nothing
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        PrintLJob("Rwinners", 0)
    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        If Val(TextBox1.Text) < 1 Then TextBox1.Focus() : Exit Sub
        PrintLJob("RXrandom", Val(TextBox1.Text))
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub frmSideXwinners_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then e.Handled = True : Me.Close()
    End Sub
End Class
