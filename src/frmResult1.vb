Public Class frmResult1
End Class
