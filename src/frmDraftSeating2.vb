Public Class frmDraftSeating2
End Class
