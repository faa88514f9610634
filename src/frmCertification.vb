Public Class frmCertification
End Class
