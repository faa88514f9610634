Option Strict Off
Option Explicit On

''' <summary>
''' Playoff brackets.
''' </summary>
Module ModPlayoff

    Public Sub DeletePlayoff()
    End Sub

    Public Sub pPrintBracketslist()
    End Sub
End Module
