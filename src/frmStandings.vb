Public Class frmStandings
End Class
