''' <summary>
''' The ReadMe and History window: RichTextBox1 shows the text that its caller sets after Show (a
''' ReadMe chapter of ReadMeL, or the history of HistoryBeta).
''' </summary>
Public Class frmReadMeW

    Private Sub frmReadMeW_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The ReadMe items read ReadMeL right after Show, which runs this first.
        PopulateReadMe()
    End Sub

    Private Sub frmReadMeW_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fReadMe = Nothing
    End Sub
End Class
