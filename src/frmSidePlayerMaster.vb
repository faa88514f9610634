Public Class frmSidePlayerMaster
End Class
