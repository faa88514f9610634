Public Class frmDrop
End Class
