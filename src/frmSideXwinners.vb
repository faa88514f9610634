Public Class frmSideXwinners
End Class
