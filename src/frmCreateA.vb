Public Class frmCreateA
End Class
