Public Class frmRepairings
End Class
