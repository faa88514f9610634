''' <summary>
''' The current event's status window, filled by OpdatStatus.
''' </summary>
Public Class frmStatus
    Private Sub frmStatus_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        fStatus = Nothing
    End Sub
End Class
