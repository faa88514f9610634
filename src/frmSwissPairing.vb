Option Strict Off
Option Explicit On
''' <summary>
''' Pairs the next Swiss round, of players or, in a team event, of teams. The entries are taken in
''' the order of the standings (points, then the event's tiebreakers; at random in the first
''' round, by carried points in the first round of a prolonged event). An entry whose awarded byes
''' reach the round gets its bye; an odd count gives the bye to the lowest placed entry that has
''' had none. Each entry then meets the highest placed entry left that it has not met, going back
''' a step where the rest could not be paired so; only when no pairing without a rematch exists
''' are rematches made, and counted. Tables are numbered from the round's starting table and fixed
''' seats are honoured. The round is saved and shown by table.
''' </summary>
Public Class frmSwissPairing
    ' Steps of one search for a pairing without rematches; past it the search gives up.
    Private Const MaxSteps As Integer = 20000
    Private steps As Integer

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim Seats, t, byeE, rematches As Integer
        Dim order, rest As List(Of Integer)
        Dim pairs As New List(Of Integer)

        Button1.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()
        Seats = FO(nx).program + 1
        If FO(nx).kampf > 0 Then
            mpswitch = 1
            SelRange = False
            Provi = False
            ComputePT()
            CalcSwitch = False
        End If
        If FO(nx).Prolong Then AddStartPoints()
        ClearRound(Seats)
        order = Ranking()
        ' The event's rule: four active players, or teams, at least.
        If order.Count < 4 Then
            Me.Cursor = Cursors.Default
            MsgBox(langL(50, 1), MsgBoxStyle.Exclamation)
            Me.Close()
            Exit Sub
        End If
        For Each x As Integer In order.ToArray()
            If EntryByes(x) >= Seats Then
                SetOpp(x, Seats, ByeNb, FO(nx).pover)
                order.Remove(x)
            End If
        Next

        If order.Count Mod 2 = 1 Then
            ' Bye candidates from the bottom up, those who have had no bye first.
            Dim candidates As List(Of Integer) = Enumerable.Reverse(order).OrderBy(Function(x) If(HadBye(x, Seats), 1, 0)).ToList()
            For Each c As Integer In candidates
                rest = order.Where(Function(x) x <> c).ToList()
                pairs.Clear()
                steps = 0
                If PairUp(rest, pairs, Seats) Then byeE = c : Exit For
            Next
            If byeE = 0 Then
                byeE = candidates(0)
                pairs.Clear()
                Greedy(order.Where(Function(x) x <> byeE).ToList(), pairs, Seats, rematches)
            End If
            SetOpp(byeE, Seats, ByeNb, FO(nx).pover)
        Else
            steps = 0
            If Not PairUp(order, pairs, Seats) Then
                pairs.Clear()
                Greedy(order, pairs, Seats, rematches)
            End If
        End If

        For t = 1 To pairs.Count \ 2
            SetTable(Seats, t, pairs(2 * t - 2), pairs(2 * t - 1))
        Next
        If FO(nx).FixedSeats Then FixSeats(Seats, pairs.Count \ 2)
        If FO(nx).Team Then PairBoards(Seats)
        RoundLog("Pairing of round " & Seats & " completed")
        TimeStampPair(nx, Seats) = TimeStamp()
        Afslut_resultater()
        Provi = False
        OpdatStatus()
        If swClientServer AndAlso swServer Then SharedServerUpdate()
        Me.Cursor = Cursors.Default
        If rematches > 0 Then MsgBox(langL(438, 1) & rematches, MsgBoxStyle.Exclamation)
        Me.Close()
        If M1 Is Nothing Then
            M1 = New frmM1
            M1.MdiParent = H1
        End If
        If FO(nx).Team Then M1.TeamPairings(Seats) Else M1.PairingsByTable(Seats)
    End Sub

    ''' <summary>The active entries, best placed first.</summary>
    Private Function Ranking() As List(Of Integer)
        Dim l As New List(Of Integer)
        Dim e As Integer
        If FO(nx).kampf > 0 Then
            For k As Integer = 1 To UBound(SMA, 2)
                e = CInt(SMA(nx, k, 3))
                If e > 0 AndAlso e <= EntryCount() AndAlso EntryActive(e) AndAlso Not l.Contains(e) Then l.Add(e)
            Next
        End If
        Randomize()
        Dim others As List(Of Integer) = Enumerable.Range(1, EntryCount()).Where(Function(x) EntryActive(x) AndAlso Not l.Contains(x)).OrderBy(Function(x) Rnd()).ToList()
        If FO(nx).kampf = 0 AndAlso FO(nx).Prolong Then others = others.OrderByDescending(Function(x) EntryPoints(x, 1)).ToList()
        l.AddRange(others)
        Return l
    End Function

    Private Function HadBye(ByVal e As Integer, ByVal r As Integer) As Boolean
        For q As Integer = 1 To r - 1
            If Opp(e, q) = ByeNb Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Pairs the first entry of rest with the highest placed one it has not met, then the rest
    ''' the same way; when that fails, the next candidate is tried. True when all are paired.
    ''' </summary>
    Private Function PairUp(ByVal rest As List(Of Integer), ByVal pairs As List(Of Integer), ByVal r As Integer) As Boolean
        If rest.Count = 0 Then Return True
        steps += 1
        If steps > MaxSteps Then Return False
        For j As Integer = 1 To rest.Count - 1
            If Not HaveMet(rest(0), rest(j), r) Then
                Dim left As New List(Of Integer)(rest)
                left.RemoveAt(j)
                left.RemoveAt(0)
                pairs.Add(rest(0)) : pairs.Add(rest(j))
                If PairUp(left, pairs, r) Then Return True
                pairs.RemoveRange(pairs.Count - 2, 2)
            End If
        Next
        Return False
    End Function

    ''' <summary>Top down, each with the next one it has not met, else with the next one.</summary>
    Private Sub Greedy(ByVal rest As List(Of Integer), ByVal pairs As List(Of Integer), ByVal r As Integer, ByRef rematches As Integer)
        Dim j As Integer
        Do While rest.Count > 1
            j = 1
            Do While j < rest.Count AndAlso HaveMet(rest(0), rest(j), r)
                j += 1
            Loop
            If j = rest.Count Then j = 1 : rematches += 1
            pairs.Add(rest(0)) : pairs.Add(rest(j))
            rest.RemoveAt(j)
            rest.RemoveAt(0)
        Loop
    End Sub

    ''' <summary>Moves each table with an entry on a fixed seat to that table, where it exists.</summary>
    Private Sub FixSeats(ByVal r As Integer, ByVal n As Integer)
        Dim t, a, b, f As Integer
        For t = 1 To n
            TableEntries(r, t, a, b)
            f = Math.Max(FixedSeat(a), FixedSeat(b))
            If f >= 1 AndAlso f <= n AndAlso f <> t Then
                TableEntries(r, f, a, b)
                If Math.Max(FixedSeat(a), FixedSeat(b)) <> f Then
                    If FO(nx).Team Then
                        Dim m As tmatchesLayout = TMatches(nx, t, r)
                        TMatches(nx, t, r) = TMatches(nx, f, r) : TMatches(nx, f, r) = m
                        TMatches(nx, t, r).match = t : TMatches(nx, f, r).match = f
                    Else
                        Dim m As matchesLayout = Matches(nx, t, r)
                        Matches(nx, t, r) = Matches(nx, f, r) : Matches(nx, f, r) = m
                        Matches(nx, t, r).match = t : Matches(nx, f, r).match = f
                    End If
                End If
            End If
        Next
    End Sub

    Private Function FixedSeat(ByVal e As Integer) As Integer
        If FO(nx).Team Then Return Team(e).FixedSeat
        Return Players(e).FixedSeat
    End Function

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        OpdatStatus()
        Me.Close()
    End Sub

    Private Sub frmSwissPairing_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If Goodbye Then Exit Sub
        Me.Text = menusL(67) & " - " & langL(41, 1) & (FO(nx).program + 1)
        Label1.Text = If(FO(nx).Team, langL(951, 1), langL(338, 1)) & ": " & Enumerable.Range(1, EntryCount()).Count(Function(x) EntryActive(x))
        Button1.Enabled = True
        Button1.Focus()
    End Sub

    Private Sub frmSwissPairing_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fSwissP = Nothing
    End Sub
End Class
