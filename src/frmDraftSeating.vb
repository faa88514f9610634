Public Class frmDraftSeating
End Class
