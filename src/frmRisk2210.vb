Public Class frmRisk2210
End Class
