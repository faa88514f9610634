Option Strict Off
Option Explicit On

''' <summary>
''' How many tournaments of the open side event each judge (SEturn.Judge) has waiting, running
''' and completed.
''' </summary>
Public Class frmSideJudgeLoad

    Private Sub frmSideJudgeLoad_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim row As ListViewItem
        Dim col As Integer
        If fSideMain2 IsNot Nothing Then Me.Left = fSideMain2.Left + fSideMain2.Width + 2 : Me.Top = fSideMain2.Top
        With ListView1.Columns
            .Add("Judge", 190)
            .Add("Waiting", 66, HorizontalAlignment.Right)
            .Add("Running", 66, HorizontalAlignment.Right)
            .Add("Completed", 70, HorizontalAlignment.Right)
        End With
        ListView1.BeginUpdate()
        For i As Integer = 1 To ast
            If SEturn(i).format > 0 Then
                row = Nothing
                For Each r As ListViewItem In ListView1.Items
                    If r.Text = SEturn(i).Judge Then row = r : Exit For
                Next
                If row Is Nothing Then
                    row = ListView1.Items.Add(SEturn(i).Judge)
                    row.SubItems.Add("0") : row.SubItems.Add("0") : row.SubItems.Add("0")
                End If
                col = Math.Min(SEturn(i).status, 2) + 1
                row.SubItems(col).Text = (Val(row.SubItems(col).Text) + 1).ToString
            End If
        Next
        ListView1.Sorting = SortOrder.Ascending
        ListView1.EndUpdate()
    End Sub

    Private Sub frmSideJudgeLoad_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fJudgeLoad = Nothing
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub frmSideJudgeLoad_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then e.Handled = True : Me.Close()
    End Sub
End Class
