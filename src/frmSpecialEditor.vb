Public Class frmSpecialEditor
End Class
