''' <summary>
''' The Clean-up button of the tournaments window (only while no event is open): lists the events of
''' the events folder and deletes every file of those ticked, after a confirmation.
''' </summary>
Public Class frmCleanup

    Private Sub frmCleanup_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        fCleanup = Nothing
    End Sub

    Private Sub frmCleanup_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim f As Integer
        Dim v() As String
        Me.Text = H2.Button1.Text.Replace("&", "")
        CheckedListBox1.Items.Clear()
        ' Each event is listed as its ident, date and name from the first line of its 301 file.
        For Each fn As String In IO.Directory.GetFiles(swissdir, "????301.dat")
            f = FreeFile()
            FileOpen(f, fn, OpenMode.Input)
            If EOF(f) Then v = New String() {} Else v = LineInput(f).Split(vbTab)
            FileClose(f)
            If UBound(v) >= 4 Then CheckedListBox1.Items.Add(Mid(IO.Path.GetFileName(fn), 1, 4) & "  " & String.Format("{0,-8}", v(4)) & "  " & v(3))
        Next
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        If CheckedListBox1.CheckedItems.Count = 0 Then Exit Sub
        If MsgBox(langL(2118, 1), MsgBoxStyle.OkCancel Or MsgBoxStyle.Question) <> MsgBoxResult.Ok Then Exit Sub
        For Each it As Object In CheckedListBox1.CheckedItems
            For Each fn As String In IO.Directory.GetFiles(swissdir, Mid(it.ToString, 1, 4) & "*")
                IO.File.Delete(fn)
            Next
        Next
        If H2 IsNot Nothing Then H2.vis_tfiles()
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub frmCleanup_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then e.Handled = True : Me.Close()
    End Sub
End Class
