Option Strict Off
Option Explicit On

''' <summary>
''' View > Event Summary: the text that Print > Event Summary prints.
''' </summary>
Public Class frmSideSummary

    Private Sub frmSideSummary_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If fSideMain2 IsNot Nothing Then Me.Left = fSideMain2.Left + fSideMain2.Width + 2 : Me.Top = fSideMain2.Top
        TextBox1.Text = SummaryText().Replace(Chr(12), "")
        TextBox1.SelectionStart = 0
    End Sub

    Private Sub frmSideSummary_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fSideSummary = Nothing
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        H1.mnuPsummary.PerformClick()
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub frmSideSummary_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then e.Handled = True : Me.Close()
    End Sub
End Class
