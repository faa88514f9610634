Public Class frmSideBtxt
End Class
