Option Strict Off
Option Explicit On

''' <summary>
''' Standings of the open event and their display.
''' </summary>
Module ModStandings

    Public Sub DisplayStandings()
    End Sub

    Public Sub FinalStandings()
    End Sub

    Public Sub WorldsTeamTotalIndiv()
    End Sub

    Public Sub vis_mp1()
    End Sub

    Public Sub SwissSkinUpdate()
    End Sub
End Module
