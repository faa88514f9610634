''' <summary>
''' Edit > Starting Table Number: the number of the first table from a round on. sTable(nx, r) holds
''' the offset that the pairings and slips add to the table numbers of round r, so table 1 prints as
''' sTable + 1.
''' </summary>
Public Class frmStartingTable

    Private Sub frmStartingTable_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        fStartingTable = Nothing
    End Sub

    Private Sub frmStartingTable_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim r As Integer = FO(nx).program
        ' The round to be paired next, or the last one once all are paired.
        If r < FO(nx).ar OrElse r = 0 Then r += 1
        Me.Text = H1.mnuTable.Text
        TextBox1.Text = r.ToString
        TextBox2.Text = (sTable(nx, r) + 1).ToString
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim r As Integer = CInt(Val(TextBox1.Text))
        Dim n As Integer = CInt(Val(TextBox2.Text))
        If r < 1 OrElse r > MaxRounds Then System.Media.SystemSounds.Beep.Play() : TextBox1.Focus() : Exit Sub
        If n < 1 Then System.Media.SystemSounds.Beep.Play() : TextBox2.Focus() : Exit Sub
        For i As Integer = r To MaxRounds
            sTable(nx, i) = n - 1
        Next
        SaveFO()
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub frmStartingTable_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then e.Handled = True : Me.Close()
    End Sub
End Class
