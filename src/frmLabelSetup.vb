Public Class frmLabelSetup
End Class
