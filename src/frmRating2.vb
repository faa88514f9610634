Public Class frmRating2
End Class
