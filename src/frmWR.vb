Public Class frmWR
    Public sindx As Integer
End Class
