Public Class frmComposite
End Class
