Option Strict Off
Option Explicit On

''' <summary>
''' Draft pods.
''' </summary>
Module ModPods

    Public Sub SortPods()
    End Sub
End Module
