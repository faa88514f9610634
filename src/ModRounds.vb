Option Strict Off
Option Explicit On

''' <summary>
''' Rounds: start points, deleting the current pairings and ending a round's result entry, and
''' what the pairing, result and round forms share: an entry is a player, or a team in a team
''' event (FO(nx).Team); a table is a match slot of Matches, or of TMatches in a team event.
''' </summary>
Module ModRounds

    ''' <summary>
    ''' Counts the points that the entries of a prolonged event carried from its earlier day
    ''' (Carried) into the standings: SMA column 1 becomes points plus carried points and SMA is
    ''' ranked again on that total, ties keeping the order ComputePT gave them. ProlongedInclude
    ''' tells the lists that the standings now hold the carried points.
    ''' </summary>
    Public Sub AddStartPoints()
        Dim ranked As New List(Of Integer)
        Dim r As Integer
        If nx = 0 OrElse Not FO(nx).Prolong Then Exit Sub
        For r = 1 To UBound(SMA, 2)
            If SMA(nx, r, 3) > 0 Then ranked.Add(CInt(SMA(nx, r, 3)))
        Next
        ranked = ranked.OrderByDescending(Function(k) StartTotal(k)).ThenByDescending(Function(k) TieKey(k), StringComparer.CurrentCultureIgnoreCase).ToList()
        For r = 1 To ranked.Count
            SMA(nx, r, 1) = StartTotal(ranked(r - 1))
            SMA(nx, r, 3) = ranked(r - 1)
        Next
        ProlongedInclude(nx) = True
    End Sub

    ''' <summary>The standing points ComputePT gave an entry, with the points it carried.</summary>
    Private Function StartTotal(ByVal k As Integer) As Integer
        If FO(nx).Team Then Return Team(k).Points + Team(k).Carried
        Return Players(k).Points + Players(k).Carried
    End Function

    ''' <summary>
    ''' Deletes the pairings of the current round (program), with any results entered for it, so
    ''' that the round can be paired anew; program, res and kampf go back to the round before.
    ''' </summary>
    Public Sub DeleteCurrentPairings()
        Dim r, i As Integer
        If nx = 0 OrElse FO(nx).program < 1 Then Exit Sub
        r = FO(nx).program
        ClearRound(r)
        TimeStampPair(nx, r) = ""
        FO(nx).program = r - 1
        If FO(nx).res > r - 1 Then FO(nx).res = r - 1
        If FO(nx).kampf > r - 1 Then FO(nx).kampf = r - 1
        CalcSwitch = True
        RoundLog("Pairings of round " & r & " deleted")
        SaveFO()
        SaveMatches()
        SaveOpponents()
    End Sub

    ''' <summary>
    ''' Ends result entry for the rounds paired so far: program becomes the last round that holds
    ''' a pairing or a bye, res the last round with a result, and kampf the last round up to which
    ''' every table has its result (a bye needs none). Rounds past ar are playoff rounds: their
    ''' results go into the bracket and POKampf (PlayoffResults). The counters and the round files are saved.
    ''' </summary>
    Public Sub Afslut_resultater()
        Dim r, last, program, res, kampf As Integer
        If nx = 0 Then Exit Sub
        last = MaxRounds
        If FO(nx).ar > 0 AndAlso FO(nx).ar < MaxRounds Then last = FO(nx).ar
        For r = 1 To last
            If RoundPaired(r) Then program = r
        Next
        For r = 1 To program
            If RoundHasResult(r) Then res = r
        Next
        For r = 1 To program
            If OpenTables(r).Count > 0 Then Exit For
            kampf = r
        Next
        If kampf <> FO(nx).kampf Then CalcSwitch = True
        FO(nx).program = program
        FO(nx).res = res
        FO(nx).kampf = kampf
        PlayoffResults()
        SaveFO()
        SaveMatches()
        SaveOpponents()
    End Sub

    ''' <summary>Appends a line to the event's log, as the pairing forms do.</summary>
    Friend Sub RoundLog(ByVal text As String)
        Dim f As Integer = FreeFile()
        Try
            FileOpen(f, filelog(nx), OpenMode.Append)
            WriteLine(f, TimeStamp(), text)
        Catch
        End Try
        FileClose(f)
    End Sub

    ' ---- entries ----

    Friend Function EntryCount() As Integer
        If FO(nx).Team Then Return FO(nx).teams
        Return asp(nx)
    End Function

    Friend Function EntryName(ByVal e As Integer) As String
        If FO(nx).Team Then Return Team(e).TeamName
        Return Players(e).FullName
    End Function

    ''' <summary>Enrolled, not dropped and with status 0: the entries a round is paired for.</summary>
    Friend Function EntryActive(ByVal e As Integer) As Boolean
        If FO(nx).Team Then Return Team(e).enrolled = 1 AndAlso Team(e).Drop = 0 AndAlso Team(e).Status = 0
        Return Players(e).Enrolled = 1 AndAlso Players(e).Drop = 0 AndAlso Players(e).Status = 0
    End Function

    ''' <summary>Number of awarded byes: the entry has a bye in every round up to it.</summary>
    Friend Function EntryByes(ByVal e As Integer) As Integer
        If FO(nx).Team Then Return Team(e).Byes
        Return Players(e).Byes
    End Function

    Friend Function Opp(ByVal e As Integer, ByVal r As Integer) As Integer
        If FO(nx).Team Then Return Toppon(nx, e, r).opponent
        Return Oppon(nx, e, r).opponent
    End Function

    Friend Sub SetOpp(ByVal e As Integer, ByVal r As Integer, ByVal o As Integer, ByVal points As Integer)
        If FO(nx).Team Then
            Toppon(nx, e, r).opponent = o : Toppon(nx, e, r).points = points
        Else
            Oppon(nx, e, r).opponent = o : Oppon(nx, e, r).points = points
        End If
    End Sub

    ''' <summary>Points of an entry before round r, with those carried into a prolonged event.</summary>
    Friend Function EntryPoints(ByVal e As Integer, ByVal r As Integer) As Integer
        Dim q, p As Integer
        For q = 1 To Math.Min(r - 1, MaxRounds)
            If FO(nx).Team Then p += Toppon(nx, e, q).points Else p += Oppon(nx, e, q).points
        Next
        If FO(nx).Prolong Then
            If FO(nx).Team Then p += Team(e).Carried Else p += Players(e).Carried
        End If
        Return p
    End Function

    Friend Function RoundPoints(ByVal e As Integer, ByVal r As Integer) As Integer
        If FO(nx).Team Then Return Toppon(nx, e, r).points
        Return Oppon(nx, e, r).points
    End Function

    ''' <summary>True when the two entries have met in a round before round r.</summary>
    Friend Function HaveMet(ByVal e As Integer, ByVal f As Integer, ByVal r As Integer) As Boolean
        For q As Integer = 1 To r - 1
            If Opp(e, q) = f Then Return True
        Next
        Return False
    End Function

    ' ---- tables ----

    Friend Function TableCount() As Integer
        If FO(nx).Team Then Return UBound(TMatches, 2)
        Return UBound(Matches, 2)
    End Function

    ''' <summary>The two entries at table slot t of round r; False when no match stands there.</summary>
    Friend Function TableEntries(ByVal r As Integer, ByVal t As Integer, ByRef a As Integer, ByRef b As Integer) As Boolean
        If FO(nx).Team Then
            a = TMatches(nx, t, r).a : b = TMatches(nx, t, r).b
            Return TMatches(nx, t, r).match > 0 AndAlso a > 0 AndAlso b > 0
        End If
        a = Matches(nx, t, r).a : b = Matches(nx, t, r).b
        Return Matches(nx, t, r).match > 0 AndAlso a > 0 AndAlso b > 0
    End Function

    ''' <summary>The table number players see: the slot after the round's starting table offset.</summary>
    Friend Function TableNo(ByVal r As Integer, ByVal t As Integer) As Integer
        Return t + sTable(nx, r)
    End Function

    ''' <summary>Pairs a and b at table slot t of round r, with no result.</summary>
    Friend Sub SetTable(ByVal r As Integer, ByVal t As Integer, ByVal a As Integer, ByVal b As Integer)
        If FO(nx).Team Then
            TMatches(nx, t, r) = New tmatchesLayout With {.match = t, .a = a, .b = b}
        Else
            Matches(nx, t, r) = New matchesLayout With {.match = t, .a = a, .b = b}
        End If
        SetOpp(a, r, b, 0)
        SetOpp(b, r, a, 0)
    End Sub

    ''' <summary>Empties round r: its tables, opponents, byes and results.</summary>
    Friend Sub ClearRound(ByVal r As Integer)
        Dim i As Integer
        For i = 0 To UBound(Matches, 2) : Matches(nx, i, r) = Nothing : Next
        For i = 0 To UBound(Oppon, 2) : Oppon(nx, i, r) = Nothing : Next
        For i = 0 To UBound(TMatches, 2) : TMatches(nx, i, r) = Nothing : Next
        For i = 0 To UBound(Toppon, 2) : Toppon(nx, i, r) = Nothing : Next
    End Sub

    ''' <summary>
    ''' The boards of a team round: each team match seats the players of seat 1 to team_size of
    ''' one team against the same seat of the other, on consecutive individual tables, and the
    ''' players of a team with a bye have a bye.
    ''' </summary>
    Friend Sub PairBoards(ByVal r As Integer)
        Dim t, k, n, a, b, e As Integer
        For t = 0 To UBound(Matches, 2) : Matches(nx, t, r) = Nothing : Next
        For t = 0 To UBound(Oppon, 2) : Oppon(nx, t, r) = Nothing : Next
        For t = 1 To UBound(TMatches, 2)
            If TableEntries(r, t, a, b) Then
                For k = 1 To FO(nx).team_size
                    Dim pa As Integer = SeatPlayer(a, k), pb As Integer = SeatPlayer(b, k)
                    If pa > 0 AndAlso pb > 0 AndAlso n < UBound(Matches, 2) Then
                        n += 1
                        Matches(nx, n, r) = New matchesLayout With {.match = n, .a = pa, .b = pb}
                        Oppon(nx, pa, r).opponent = pb
                        Oppon(nx, pb, r).opponent = pa
                    End If
                Next
            End If
        Next
        For e = 1 To FO(nx).teams
            If Toppon(nx, e, r).opponent = ByeNb Then
                For k = 1 To FO(nx).team_size
                    a = SeatPlayer(e, k)
                    If a > 0 Then Oppon(nx, a, r).opponent = ByeNb : Oppon(nx, a, r).points = FO(nx).pover
                Next
            End If
        Next
    End Sub

    Private Function SeatPlayer(ByVal team As Integer, ByVal seat As Integer) As Integer
        For p As Integer = 1 To asp(nx)
            If Players(p).Team = team AndAlso Players(p).TeamSeed = seat AndAlso Players(p).Enrolled = 1 AndAlso Players(p).Drop = 0 Then Return p
        Next
        Return 0
    End Function

    Friend Function RoundPaired(ByVal r As Integer) As Boolean
        Dim a, b As Integer
        For t As Integer = 1 To TableCount()
            If TableEntries(r, t, a, b) Then Return True
        Next
        For e As Integer = 1 To EntryCount()
            If Opp(e, r) <> 0 Then Return True
        Next
        Return False
    End Function

    Friend Function HasResult(ByVal r As Integer, ByVal t As Integer) As Boolean
        If FO(nx).Team Then Return TMatches(nx, t, r).ma <> 0 OrElse TMatches(nx, t, r).mb <> 0 OrElse TMatches(nx, t, r).md <> 0
        Return Matches(nx, t, r).da <> 0 OrElse Matches(nx, t, r).db <> 0 OrElse Matches(nx, t, r).dd <> 0
    End Function

    Private Function RoundHasResult(ByVal r As Integer) As Boolean
        Dim a, b As Integer
        For t As Integer = 1 To TableCount()
            If TableEntries(r, t, a, b) AndAlso HasResult(r, t) Then Return True
        Next
        Return False
    End Function

    ''' <summary>The table slots of round r that still wait for their result.</summary>
    Friend Function OpenTables(ByVal r As Integer) As List(Of Integer)
        Dim a, b As Integer
        Dim l As New List(Of Integer)
        For t As Integer = 1 To TableCount()
            If TableEntries(r, t, a, b) AndAlso Not HasResult(r, t) Then l.Add(t)
        Next
        Return l
    End Function

    ''' <summary>
    ''' Stores the result of table slot t of round r: games (or scores, or boards in a team event)
    ''' won by side a and by side b, and drawn, with the points each side gets for it. Games,
    ''' team boards and victory points (RT 1 and 3) give the match points of a win, draw or loss;
    ''' any other result type gives each side its score as points. Returns False, storing nothing,
    ''' when the figures do not add up to a result.
    ''' </summary>
    Friend Function StoreResult(ByVal r As Integer, ByVal t As Integer, ByVal ga As Integer, ByVal gb As Integer, ByVal gd As Integer) As Boolean
        Dim a, b, w, pa, pb, fmt As Integer
        If Not TableEntries(r, t, a, b) Then Return False
        If ga < 0 OrElse gb < 0 OrElse gd < 0 OrElse ga + gb + gd = 0 Then Return False
        If FO(nx).Team Then
            If ga + gb + gd > FO(nx).team_size Then Return False
        ElseIf FO(nx).RT = 1 Then
            fmt = dciFormat(nx, r)
            If fmt = 0 Then fmt = FO(nx).format
            w = Games(FindGameIndex(fmt)).WinnerMaxGames
            If w > 0 AndAlso (ga > w OrElse gb > w OrElse (ga = w AndAlso gb = w)) Then Return False
        End If
        If FO(nx).Team OrElse FO(nx).RT = 1 OrElse FO(nx).RT = 3 Then
            If ga > gb Then
                pa = FO(nx).pmwon : pb = FO(nx).pmlost
            ElseIf gb > ga Then
                pa = FO(nx).pmlost : pb = FO(nx).pmwon
            Else
                pa = FO(nx).pmdrawn : pb = FO(nx).pmdrawn
            End If
        Else
            pa = ga : pb = gb
        End If
        If FO(nx).Team Then
            TMatches(nx, t, r).ma = ga : TMatches(nx, t, r).mb = gb : TMatches(nx, t, r).md = gd
        Else
            Matches(nx, t, r).da = ga : Matches(nx, t, r).db = gb : Matches(nx, t, r).dd = gd
        End If
        SetOpp(a, r, b, pa)
        SetOpp(b, r, a, pb)
        CalcSwitch = True
        Return True
    End Function

    ''' <summary>The result of a table as seen from side a (or side b): "2-1-0", or "13-7" for scores.</summary>
    Friend Function ResultText(ByVal r As Integer, ByVal t As Integer, ByVal sideA As Boolean) As String
        Dim x, y, d As Integer
        If Not HasResult(r, t) Then Return ""
        If FO(nx).Team Then
            x = TMatches(nx, t, r).ma : y = TMatches(nx, t, r).mb : d = TMatches(nx, t, r).md
        Else
            x = Matches(nx, t, r).da : y = Matches(nx, t, r).db : d = Matches(nx, t, r).dd
        End If
        If Not sideA Then Dim z As Integer = x : x = y : y = z
        If FO(nx).RT <> 1 AndAlso Not FO(nx).Team Then Return x & "-" & y
        Return x & "-" & y & "-" & d
    End Function

    ''' <summary>The bye text of the lists: an awarded bye when the entry's awarded byes reach round r.</summary>
    Friend Function ByeText(ByVal e As Integer, ByVal r As Integer) As String
        If EntryByes(e) >= r Then Return "** AWARDED BYE **"
        Return "** BYE **"
    End Function

    ''' <summary>A grid emptied and given its header row, column texts and widths (twips).</summary>
    Friend Sub GridSetup(ByVal grid As AxMSFlexGridLib.AxMSFlexGrid, ByVal heads() As String, ByVal widths() As Integer)
        With grid
            .Redraw = False
            .Clear()
            .Rows = 1
            .Cols = heads.Length
            .FixedRows = 1
            .FixedCols = 0
            .Row = 0
            For c As Integer = 0 To heads.Length - 1
                .Col = c
                .Text = heads(c)
                .set_ColWidth(c, widths(c))
            Next
        End With
    End Sub
End Module
