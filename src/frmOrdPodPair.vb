Public Class frmOrdPodPair
End Class
