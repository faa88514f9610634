Option Strict Off
Option Explicit On

''' <summary>
''' The tournaments of the open side event that have not started (status 0), with their free
''' seats. Activating a row shows that tournament in frmSideMain2.
''' </summary>
Public Class frmSideOpenEv

    Private Sub frmSideOpenEv_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If fSideMain2 IsNot Nothing Then Me.Left = fSideMain2.Left + fSideMain2.Width + 2 : Me.Top = fSideMain2.Top
        With ListView1.Columns
            .Add("No.", 40, HorizontalAlignment.Right)
            .Add("Tournament", 200)
            .Add("Fee", 50, HorizontalAlignment.Right)
            .Add("Free seats", 66, HorizontalAlignment.Right)
        End With
        VisOpenEvents()
    End Sub

    ''' <summary>
    ''' Fills the list again from SEturn; deleted tournaments (format 0) are left out.
    ''' </summary>
    Public Sub VisOpenEvents()
        ListView1.BeginUpdate()
        ListView1.Items.Clear()
        For i As Integer = 1 To ast
            If SEturn(i).status = 0 AndAlso SEturn(i).format > 0 Then
                With ListView1.Items.Add(i.ToString)
                    .SubItems.Add((SEturn(i).type & " " & SEturn(i).FormatName).Trim)
                    .SubItems.Add(SEturn(i).fee.ToString)
                    .SubItems.Add((8 - SEturn(i).players).ToString)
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

    Private Sub frmSideOpenEv_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fOpenEv = Nothing
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub frmSideOpenEv_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then e.Handled = True : Me.Close()
    End Sub
End Class
