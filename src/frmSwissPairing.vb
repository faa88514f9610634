Public Class frmSwissPairing
End Class
