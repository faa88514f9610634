Public Class frmOrdPairingT
End Class
