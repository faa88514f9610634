Public Class frmPINdbUpdate
End Class
