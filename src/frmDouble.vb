Public Class frmDouble
End Class
