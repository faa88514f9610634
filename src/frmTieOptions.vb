Public Class frmTieOptions
End Class
