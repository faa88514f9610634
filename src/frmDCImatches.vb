Public Class frmDCImatches
End Class
