Public Class frmThisEvent
End Class
