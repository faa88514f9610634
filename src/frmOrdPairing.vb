Public Class frmOrdPairing
End Class
