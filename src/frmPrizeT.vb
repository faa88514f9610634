Public Class frmPrizeT
    Public PType As Integer
End Class
