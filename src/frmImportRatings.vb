Public Class frmImportRatings
End Class
