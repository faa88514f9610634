Public Class frmTeamMaster
End Class
