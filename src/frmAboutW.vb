Public Class frmAboutW
End Class
