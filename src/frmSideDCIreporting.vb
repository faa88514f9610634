Public Class frmSideDCIreporting
End Class
