Option Strict Off
Option Explicit On

''' <summary>
''' The event's files on disk (FO, players, teams, matches, opponents, pods, prizes) and the counters kept from them.
''' </summary>
Module ModFiles

    Public Sub first()
    End Sub

    Public Sub ResetEverything()
    End Sub

    Public Sub LoadFO()
    End Sub

    Public Sub SaveFO()
    End Sub

    Public Sub LoadPlayers()
    End Sub

    Public Sub SavePlayers()
    End Sub

    Public Sub LoadTeams()
    End Sub

    Public Sub SaveTeams()
    End Sub

    Public Sub LoadMatches()
    End Sub

    Public Sub SaveMatches()
    End Sub

    Public Sub LoadOpponents()
    End Sub

    Public Sub SaveOpponents()
    End Sub

    Public Sub LoadPods()
    End Sub

    Public Sub SavePods()
    End Sub

    Public Sub LoadEventPrizes()
    End Sub

    Public Sub Count_Players()
    End Sub

    Public Sub count_teams()
    End Sub

    Public Sub OpdatStatus()
    End Sub

    Public Sub SetCountryCodes()
    End Sub
End Module
