Public Class frmSideSummary
End Class
