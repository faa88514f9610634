Option Strict Off
Option Explicit On

''' <summary>
''' The running tournaments (status 1) with their judges and starting times. Activating a row
''' shows that tournament in frmSideMain2.
''' </summary>
Public Class frmSideRunEv

    Private Sub frmSideRunEv_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If fSideMain2 IsNot Nothing Then Me.Left = fSideMain2.Left + fSideMain2.Width + 2 : Me.Top = fSideMain2.Top + 250
        With ListView1.Columns
            .Add("No.", 40, HorizontalAlignment.Right)
            .Add("Tournament", 150)
            .Add("Judge", 110)
            .Add("Started", 90)
        End With
        ListView1.BeginUpdate()
        For i As Integer = 1 To ast
            If SEturn(i).status = 1 Then
                With ListView1.Items.Add(i.ToString)
                    .SubItems.Add((SEturn(i).type & " " & SEturn(i).FormatName).Trim)
                    .SubItems.Add(SEturn(i).Judge)
                    .SubItems.Add(Format(SEturn(i).StartingTime, "HH:mm"))
                End With
            End If
        Next
        ListView1.EndUpdate()
    End Sub

    Private Sub ListView1_ItemActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.ItemActivate
        If fSideMain2 Is Nothing OrElse ListView1.SelectedItems.Count = 0 Then Exit Sub
        fSideMain2.VScrollBar1.Value = Val(ListView1.SelectedItems(0).Text)
        fSideMain2.Focus()
    End Sub

    Private Sub frmSideRunEv_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fRunEv = Nothing
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub frmSideRunEv_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then e.Handled = True : Me.Close()
    End Sub
End Class
