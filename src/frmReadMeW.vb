Public Class frmReadMeW
End Class
