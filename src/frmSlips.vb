Public Class frmSlips
End Class
