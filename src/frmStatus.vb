Public Class frmStatus
End Class
