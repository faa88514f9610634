Public Class frmTeamN
End Class
