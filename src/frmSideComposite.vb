Public Class frmSideComposite
End Class
