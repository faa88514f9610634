Public Class frmCellPhone2
End Class
