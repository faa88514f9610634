Option Strict Off
Option Explicit On

Partial Public Class frmSeatAll
    ''' <summary>Set when sending an e-mail alert fails: the rest of the batch is not sent.</summary>
    Private abort2 As Boolean

    Private Sub MakeEmail(ByVal nc As Integer, ByVal nword As String)
    End Sub
End Class
