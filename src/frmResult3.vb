Public Class frmResult3
End Class
