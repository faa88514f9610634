Option Strict Off
Option Explicit On
''' <summary>
''' A double elimination event. Players(p).DoubleBracket is 1 in the winners' bracket (no loss), 2
''' in the losers' bracket (one loss) and 3 when out (two losses: dropped in that round, Status 1);
''' it is worked out again from the results of the rounds played before each pairing. Each round
''' pairs the winners' bracket and the losers' bracket apart; the first round folds the players by
''' their DoubleSeed (unseeded ones at random after them), later rounds pair neighbours in the order
''' of the tables they played at. When one player is left in each bracket they meet; a loss there
''' sends the winners' bracket player to the losers' bracket, and they meet again. An odd player
''' has a bye. The last player left is the winner.
''' </summary>
Public Class frmDouble

    ''' <summary>Pairs the next round (Perform > Pairing).</summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim r, t As Integer
        If FO(nx).kampf < FO(nx).program Then
            MsgBox(langL(895, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        r = FO(nx).program + 1
        SetBrackets(r)
        Dim alive As List(Of Integer) = Enumerable.Range(1, asp(nx)).Where(Function(p) EntryActive(p)).ToList()
        If alive.Count < 2 Then
            SavePlayers()
            Count_Players()
            OpdatStatus()
            ShowBrackets()
            If alive.Count = 1 AndAlso r > 1 Then
                MsgBox(Trim(langL(581, 1)) & vbCrLf & Players(alive(0)).FullName, MsgBoxStyle.Information)
            Else
                MsgBox(langL(1808, 1), MsgBoxStyle.Information)
            End If
            Exit Sub
        End If
        Dim w As List(Of Integer) = alive.Where(Function(p) Players(p).DoubleBracket = 1).ToList()
        Dim l As List(Of Integer) = alive.Where(Function(p) Players(p).DoubleBracket = 2).ToList()
        If w.Count = 1 AndAlso l.Count = 1 Then w.AddRange(l) : l.Clear()
        ClearRound(r)
        If FO(nx).ar < r Then FO(nx).ar = r
        t = PairGroup(r, w, 0)
        PairGroup(r, l, t)
        RoundLog("Pairing of round " & r & " completed")
        TimeStampPair(nx, r) = TimeStamp()
        SavePlayers()
        Afslut_resultater()
        Count_Players()
        OpdatStatus()
        ShowBrackets()
        If M1 Is Nothing Then
            M1 = New frmM1
            M1.MdiParent = H1
        End If
        M1.PairingsByTable(r)
    End Sub

    ''' <summary>Brackets from the losses of the rounds before round r.</summary>
    Private Sub SetBrackets(ByVal r As Integer)
        Dim p, q, o, losses As Integer
        For p = 1 To asp(nx)
            If Players(p).Enrolled <> 1 Then Continue For
            losses = 0
            For q = 1 To r - 1
                o = Opp(p, q)
                If o > 0 AndAlso o <> ByeNb AndAlso RoundPoints(p, q) < RoundPoints(o, q) Then
                    losses += 1
                    If losses = 2 AndAlso Players(p).Drop = 0 Then Players(p).Drop = q : Players(p).Status = 1
                End If
            Next
            Players(p).DoubleBracket = Math.Min(3, 1 + losses)
        Next
    End Sub

    ''' <summary>Pairs the players of one bracket at the tables after table t0; returns the last table.</summary>
    Private Function PairGroup(ByVal r As Integer, ByVal group As List(Of Integer), ByVal t0 As Integer) As Integer
        Dim order As List(Of Integer)
        If r = 1 Then
            Randomize()
            Dim seeded As List(Of Integer) = group.Where(Function(p) Players(p).DoubleSeed > 0).OrderBy(Function(p) Players(p).DoubleSeed).ToList()
            seeded.AddRange(group.Where(Function(p) Players(p).DoubleSeed <= 0).OrderBy(Function(p) Rnd()))
            ' Folded: the best seed meets the last, the second the last but one.
            order = New List(Of Integer)
            For i As Integer = 0 To seeded.Count \ 2 - 1
                order.Add(seeded(i)) : order.Add(seeded(seeded.Count - 1 - i))
            Next
            If seeded.Count Mod 2 = 1 Then order.Insert(0, seeded(seeded.Count \ 2))
        Else
            order = group.OrderBy(Function(p) PlayedAt(p, r - 1)).ToList()
        End If
        If order.Count Mod 2 = 1 Then
            ' The bye goes to the first in order who has had none.
            Dim bye As Integer = order.FirstOrDefault(Function(p) Not Enumerable.Range(1, r - 1).Any(Function(q) Opp(p, q) = ByeNb))
            If bye = 0 Then bye = order(0)
            order.Remove(bye)
            SetOpp(bye, r, ByeNb, FO(nx).pover)
        End If
        ' A rematch is avoided by swapping with the next table's second player where that helps.
        For i As Integer = 0 To order.Count - 4 Step 2
            If HaveMet(order(i), order(i + 1), r) AndAlso Not HaveMet(order(i), order(i + 3), r) Then
                Dim x As Integer = order(i + 1) : order(i + 1) = order(i + 3) : order(i + 3) = x
            End If
        Next
        For i As Integer = 0 To order.Count - 2 Step 2
            t0 += 1
            SetTable(r, t0, order(i), order(i + 1))
        Next
        Return t0
    End Function

    ''' <summary>The table slot of round q of player p; a bye comes first.</summary>
    Private Function PlayedAt(ByVal p As Integer, ByVal q As Integer) As Integer
        Dim a, b As Integer
        For t As Integer = 1 To TableCount()
            If TableEntries(q, t, a, b) AndAlso (a = p OrElse b = p) Then Return t
        Next
        Return 0
    End Function

    ''' <summary>The players by bracket and seed: the winners' and losers' brackets, then those out.</summary>
    Private Sub ShowBrackets()
        Dim i As Integer
        Label1.Text = langL(41, 1) & FO(nx).program
        ListBox1.Items.Clear()
        Dim list As List(Of Integer) = Enumerable.Range(1, asp(nx)).Where(Function(p) Players(p).Enrolled = 1) _
            .OrderBy(Function(p) If(Players(p).DoubleBracket = 0, 1, Players(p).DoubleBracket)).ThenByDescending(Function(p) Players(p).Drop) _
            .ThenBy(Function(p) If(Players(p).DoubleSeed > 0, Players(p).DoubleSeed, Integer.MaxValue)).ToList()
        For Each i In list
            With Players(i)
                If .Status > 0 OrElse .Drop > 0 Then
                    ListBox1.Items.Add(.FullName & " - " & langL(39, 1) & .Drop)
                Else
                    ListBox1.Items.Add(.FullName & langL(1388, 1) & Math.Max(1, .DoubleBracket))
                End If
            End With
        Next
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        OpdatStatus()
        Me.Close()
    End Sub

    Private Sub frmDouble_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If Goodbye OrElse nx = 0 Then Exit Sub
        Me.Text = H1.mnuDouble.Text & " - " & FO(nx).event_name
        ShowBrackets()
    End Sub

    Private Sub frmDouble_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fDouble = Nothing
    End Sub
End Class
