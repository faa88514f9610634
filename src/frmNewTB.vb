''' <summary>
''' Declares the form frmNewTB; this declaration itself adds no members or handlers.
''' </summary>
Public Class frmNewTB
End Class
