Public Class frmM2
End Class
