Option Strict Off
Option Explicit On

''' <summary>
''' Every tournament of the open side event with its players, fee, status and judge, the columns
''' of Print > All Tournaments.
''' </summary>
Public Class frmSideAllEv

    Private Sub frmSideAllEv_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The window sits just right of the side event's main window, 2 pixels apart and level
        ' with its top; without that window it keeps its default position.
        If fSideMain2 IsNot Nothing Then Me.Left = fSideMain2.Left + fSideMain2.Width + 2 : Me.Top = fSideMain2.Top
        With ListView1.Columns
            .Add("No.", 40, HorizontalAlignment.Right)
            .Add("Tournament", 170)
            .Add("Players", 54, HorizontalAlignment.Right)
            .Add("Fee", 50, HorizontalAlignment.Right)
            .Add("Status", 80)
            .Add("Judge", 110)
        End With
        ListView1.BeginUpdate()
        ' Tournaments with a format of 0 are skipped, but the No. column keeps the index i, which
        ' ListView1_ItemActivate reads back.
        For i As Integer = 1 To ast
            If SEturn(i).format > 0 Then
                With ListView1.Items.Add(i.ToString)
                    .SubItems.Add((SEturn(i).type & " " & SEturn(i).FormatName).Trim)
                    .SubItems.Add(SEturn(i).players.ToString)
                    .SubItems.Add(SEturn(i).fee.ToString)
                    ' Status 0 and status 1 each have their own text; any other value shares the
                    ' third.
                    Select Case SEturn(i).status
                        Case 0 : .SubItems.Add(langL(1409, 1))
                        Case 1 : .SubItems.Add(langL(863, 1))
                        Case Else : .SubItems.Add(langL(1901, 1))
                    End Select
                    .SubItems.Add(SEturn(i).Judge)
                End With
            End If
        Next
        ListView1.EndUpdate()
    End Sub

    Private Sub ListView1_ItemActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.ItemActivate
        If fSideMain2 Is Nothing OrElse ListView1.SelectedItems.Count = 0 Then Exit Sub
        ' The first column holds the tournament index, which is handed to fSideMain2 as its scroll
        ' bar value; Val turns the text back into a number.
        fSideMain2.VScrollBar1.Value = Val(ListView1.SelectedItems(0).Text)
        fSideMain2.Focus()
    End Sub

    Private Sub frmSideAllEv_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Clears fAllEv, so code that tests it for Nothing treats the list as closed.
        fAllEv = Nothing
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub frmSideAllEv_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Escape closes the list like Button2.
        If e.KeyCode = Keys.Escape Then e.Handled = True : Me.Close()
    End Sub
End Class
