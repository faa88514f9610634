Public Class frmM1
End Class
