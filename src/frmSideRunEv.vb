Public Class frmSideRunEv
End Class
