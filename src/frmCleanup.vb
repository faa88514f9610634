Public Class frmCleanup
End Class
