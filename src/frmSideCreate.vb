Public Class frmSideCreate
End Class
