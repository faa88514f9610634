Public Class frmCellPhone3
End Class
