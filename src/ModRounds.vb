Option Strict Off
Option Explicit On

''' <summary>
''' Rounds: start points, deleting the current pairings and ending a round's result entry.
''' </summary>
Module ModRounds

    Public Sub AddStartPoints()
    End Sub

    Public Sub DeleteCurrentPairings()
    End Sub

    Public Sub Afslut_resultater()
    End Sub
End Module
