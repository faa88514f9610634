Public Class frmSideCorrPin
End Class
