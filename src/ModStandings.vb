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

    ''' <summary>
    ''' The national team standings of an individual tWorld event: the active players with one
    ''' national code (ScCode) make a team. WorldsMatrix(m, 1) holds the code, (m, 2) the team's
    ''' points (its players' points added), (m, 3) to (m, 5) the event's tiebreakers as the mean of
    ''' its players' values, printed as the players' are, and (m, 6) the team's number (teams
    ''' numbered in the order their first player comes); rows run best team first, by points and
    ''' then the tiebreakers. WorldsTeamCount is the number of teams.
    ''' </summary>
    Public Sub WorldsTeamTotalIndiv()
        Dim codes As New List(Of String)
        Dim tb() As Integer = {Games(Gfmtix).Tiebreaker1, Games(Gfmtix).Tiebreaker2, Games(Gfmtix).Tiebreaker3}
        For p As Integer = 1 To asp(nx)
            If Players(p).Enrolled = 1 AndAlso Players(p).Status < 99 AndAlso Len(Trim(Players(p).ScCode)) > 0 AndAlso Not codes.Contains(Players(p).ScCode) Then codes.Add(Players(p).ScCode)
        Next
        Dim teams = codes.Select(Function(c, i) New With {.Code = c, .No = i + 1,
            .Members = Enumerable.Range(1, asp(nx)).Where(Function(p) Players(p).ScCode = c AndAlso Players(p).Enrolled = 1 AndAlso Players(p).Status < 99).ToList()}) _
            .Select(Function(t) New With {t.Code, t.No, .Points = t.Members.Sum(Function(p) Players(p).Points),
                .Tb = tb.Select(Function(k) If(k <= 0, 0.0, t.Members.Average(Function(p) If(k < 18, FindTiebreakerValueD(p, k), CDbl(FindTiebreakerValueI(p, k)))))).ToArray()}) _
            .OrderByDescending(Function(t) t.Points).ThenByDescending(Function(t) t.Tb(0)).ThenByDescending(Function(t) t.Tb(1)).ThenByDescending(Function(t) t.Tb(2)).ToList()
        WorldsTeamCount = teams.Count
        ReDim WorldsMatrix(WorldsTeamCount, 6)
        For m As Integer = 1 To WorldsTeamCount
            WorldsMatrix(m, 1) = teams(m - 1).Code
            WorldsMatrix(m, 2) = CStr(teams(m - 1).Points)
            For k As Integer = 0 To 2
                If tb(k) > 0 AndAlso tb(k) < 18 Then
                    WorldsMatrix(m, 3 + k) = decimal4(teams(m - 1).Tb(k))
                ElseIf tb(k) > 0 Then
                    WorldsMatrix(m, 3 + k) = CStr(CInt(teams(m - 1).Tb(k)))
                Else
                    WorldsMatrix(m, 3 + k) = ""
                End If
            Next
            WorldsMatrix(m, 6) = CStr(teams(m - 1).No)
        Next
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
