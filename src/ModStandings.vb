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

    ''' <summary>
    ''' Shows the pairings by table (frmM1) of the sideboard's round while the sideboard form is
    ''' open, else of the current round.
    ''' </summary>
    Public Sub vis_mp1()
        Dim r As Integer = FO(nx).program
        If fSideBoard IsNot Nothing Then r = fSideBoard.SBround
        If M1 Is Nothing Then
            M1 = New frmM1
            M1.MdiParent = H1
        End If
        M1.PairingsByTable(r)
    End Sub

    Public Sub SwissSkinUpdate()
    End Sub
End Module
