Imports Microsoft.VisualBasic.Compatibility.VB6

''' <summary>
''' Edit > Prize Registration, first step: the prize table of the event is chosen from those of
''' Prizes.txt (FTprizes, one table for each Type, named by its FamilyName). OK keeps its Type in
''' PType and opens the prize registration (frmPrizes), which reads PType and closes this window.
''' </summary>
Public Class frmPrizeT
    Public PType As Integer

    Private Sub frmPrizeT_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i, n As Integer
        Dim seen As New List(Of Integer)
        Me.Text = menusL(146)
        Label1.Text = langL(2180, 1)
        Button2.Text = langL(652, 1)
        ListBox1.Items.Clear()
        For i = 1 To UBound(FTprizes)
            If FTprizes(i).Type > 0 AndAlso Not seen.Contains(FTprizes(i).Type) Then
                seen.Add(FTprizes(i).Type)
                ListBox1.Items.Add(FTprizes(i).FamilyName)
                SetItemData(ListBox1, n, FTprizes(i).Type)
                n += 1
            End If
        Next
        If n > 0 Then ListBox1.SelectedIndex = 0
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If ListBox1.SelectedIndex < 0 Then
            MsgBox(langL(1464, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        PType = GetItemData(ListBox1, ListBox1.SelectedIndex)
        If fPrizes Is Nothing Then
            fPrizes = New frmPrizes
            fPrizes.MdiParent = H1
        End If
        fPrizes.Show()
    End Sub

    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        Button1.PerformClick()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub frmPrizeT_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fPrizeT = Nothing
    End Sub
End Class
