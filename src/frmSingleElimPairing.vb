Public Class frmSingleElimPairing
End Class
