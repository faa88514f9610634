Public Class frmPlayerImport
End Class
