Public Class frmSideOpenEv
    Public Sub VisOpenEvents()
    End Sub
End Class
