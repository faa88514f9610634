Public Class frmStartingTable
End Class
