Option Strict Off
Option Explicit On

''' <summary>
''' Standings of the open event and their display.
''' </summary>
Module ModStandings

    ''' <summary>
    ''' Shows the standings window (fStandings) of the open event as ComputePT last ranked it, in the
    ''' form the flags ask: Provi (provisional, computed here over the round being entered), mpswitch
    ''' 88 (after an earlier round), SelRange (a range of rounds), Amateur, swGroupStand (by age group
    ''' or clan). A prolonged event's entries carry their start points in, as the print counts them.
    ''' </summary>
    Public Sub DisplayStandings()
        If nx = 0 Then Exit Sub
        If Provi Then
            ' The totals then hold the round being entered: the next standings make them anew.
            mpswitch = 1
            ComputePT()
            CalcSwitch = True
        End If
        If FO(nx).Prolong AndAlso Not SelRange AndAlso mpswitch = 1 Then AddStartPoints()
        If fStandings Is Nothing Then
            fStandings = New frmStandings
            fStandings.MdiParent = H1
        End If
        fStandings.ShowStandings()
    End Sub

    ''' <summary>
    ''' Puts the playoff's entries (selim) at the top of the standings (SMA) in the order the playoff
    ''' gave: the winner of the final, its loser, the winner and loser of an 8-player event's third
    ''' place match, then those who lost in each earlier playoff round, later rounds first; entries
    ''' out in the same round keep their order of the Swiss standings, as do all the others after
    ''' them. ComputePT must have ranked the Swiss rounds first.
    ''' </summary>
    Public Sub FinalStandings()
        Dim size As Integer = selimasp(nx)
        Dim count, m, k, rounds, a, b As Integer
        Dim reached As New Dictionary(Of Integer, Integer)
        If size < 2 Then Exit Sub
        Do While 2 ^ rounds < size
            rounds += 1
        Loop
        ' reached: the playoff rounds an entry won; a final's winner has won them all.
        For k = 1 To rounds
            For m = 1 To size \ (2 ^ (k - 1))
                If selim(nx, m, 3 * k - 1) > 0 AndAlso Not reached.ContainsKey(selim(nx, m, 3 * k - 1)) Then reached(selim(nx, m, 3 * k - 1)) = 0
            Next
            For m = 1 To size \ (2 ^ (k - 1)) - 1 Step 2
                a = selim(nx, m, 3 * k - 1) : b = selim(nx, m + 1, 3 * k - 1)
                If selim(nx, m, 3 * k) > selim(nx, m + 1, 3 * k) AndAlso a > 0 Then reached(a) = k * 2
                If selim(nx, m + 1, 3 * k) > selim(nx, m, 3 * k) AndAlso b > 0 Then reached(b) = k * 2
            Next
        Next
        If size = 8 AndAlso FO(nx).POthird Then
            a = selim(nx, 3, 8) : b = selim(nx, 4, 8)
            If selim(nx, 3, 9) > selim(nx, 4, 9) AndAlso a > 0 Then reached(a) = 5
            If selim(nx, 4, 9) > selim(nx, 3, 9) AndAlso b > 0 Then reached(b) = 5
        End If
        If FO(nx).Team Then count = FO(nx).teams Else count = asp(nx)
        Dim order As New List(Of Integer)
        For m = 1 To count
            order.Add(m)
        Next
        ' A stable sort: the playoff entries by rounds won, everyone else (-1) after them.
        Dim ranked As List(Of Integer) = order.OrderByDescending(Function(i) If(reached.ContainsKey(CInt(SMA(nx, i, 3))), reached(CInt(SMA(nx, i, 3))), -1)).ToList()
        Dim pts(count), ent(count) As Double
        For m = 1 To count
            pts(m) = SMA(nx, ranked(m - 1), 1) : ent(m) = SMA(nx, ranked(m - 1), 3)
        Next
        For m = 1 To count
            SMA(nx, m, 1) = pts(m) : SMA(nx, m, 3) = ent(m)
        Next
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

    ''' <summary>
    ''' A Swiss Skin event's prize money: each player's Prizes become the skins he has won in the
    ''' rounds played, SkinPrize(r, 1) for a match of round r won and SkinPrize(r, 2) for one drawn
    ''' (frmSwissSkinPrizes sets them); a bye wins none.
    ''' </summary>
    Public Sub SwissSkinUpdate()
        Dim p, r, o As Integer
        LoadSkinPrizes()
        For p = 1 To asp(nx)
            Players(p).Prizes = 0
            For r = 1 To FO(nx).kampf
                o = Oppon(nx, p, r).opponent
                If o > 0 AndAlso o <> ByeNb Then
                    If Oppon(nx, p, r).points > Oppon(nx, o, r).points Then
                        Players(p).Prizes += SkinPrize(r, 1)
                    ElseIf Oppon(nx, p, r).points = Oppon(nx, o, r).points Then
                        Players(p).Prizes += SkinPrize(r, 2)
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' The event's skins, SkinPrize(round, 1) for a match won and (round, 2) for one drawn, from its
    ''' file 320 (a line "round, won, drawn" for each round); none without the file.
    ''' </summary>
    Public Sub LoadSkinPrizes()
        Dim f, r As Integer
        ReDim SkinPrize(MaxRounds, 2)
        If Not IO.File.Exists(swissdir & strTourns(nx) & "320.dat") Then Exit Sub
        f = FreeFile()
        FileOpen(f, swissdir & strTourns(nx) & "320.dat", OpenMode.Input)
        Do Until EOF(f)
            Input(f, r)
            Input(f, SkinPrize(r, 1))
            Input(f, SkinPrize(r, 2))
        Loop
        FileClose(f)
    End Sub
End Module
