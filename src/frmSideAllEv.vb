Public Class frmSideAllEv
End Class
