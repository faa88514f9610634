Option Strict Off
Option Explicit On

''' <summary>
''' The penalties of the event (Warning), kept in its file filewarn(nx).
''' </summary>
Module ModPenalties

    ''' <summary>
    ''' Writes every penalty still given (PlayerNo above 0), one a line, its fields tab-separated in
    ''' the order the structure declares them, as LoadPlayers reads them back.
    ''' </summary>
    Public Sub SavePenalties()
        Dim f As Integer = FreeFile()
        FileOpen(f, filewarn(nx), OpenMode.Output)
        For i As Integer = 1 To UBound(Warning)
            With Warning(i)
                If .PlayerNo > 0 Then
                    PrintLine(f, String.Join(vbTab, New String() {.PlayerNo, .Round, .InfractionCode, .Infraction, .PenaltyCode, _
                        .Penalty, .PointLoss, .JudgePIN, .JudgeName, .Comment}))
                End If
            End With
        Next
        FileClose(f)
    End Sub
End Module
