Public Class frmPINdb
End Class
