Public Class frmCollPrint
End Class
