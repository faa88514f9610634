Option Strict Off
Option Explicit On

Partial Public Class frmSideMain2
    Private Sub in_Ldelt()
    End Sub
End Class
