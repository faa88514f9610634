Option Strict Off
Option Explicit On
''' <summary>
''' Pairs the next round of a single elimination event, of players or, in a team event, of teams.
''' The first round seats the active entries at random in a bracket of the next power of two, the
''' missing places being byes (ar becomes the number of rounds the bracket needs). Each later
''' round first puts out those who lost the round before (dropped, Status 1), then pairs the entries left in
''' bracket order: the winners of neighbouring tables meet, and an entry that had a bye meets a
''' winner. When one entry is left, it is the winner and nothing is paired.
''' </summary>
Public Class frmSingleElimPairing

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim r, t, size, rounds, byes As Integer
        Dim order As List(Of Integer)
        Button1.Enabled = False
        r = FO(nx).program + 1
        If r > 1 Then DropLosers(r - 1)
        order = Enumerable.Range(1, EntryCount()).Where(Function(x) EntryActive(x)).ToList()
        If order.Count < 2 Then
            SavePlayers()
            If FO(nx).Team Then SaveTeams()
            Count_Players()
            OpdatStatus()
            If order.Count = 1 Then MsgBox(Trim(langL(581, 1)) & vbCrLf & EntryName(order(0)), MsgBoxStyle.Information)
            Me.Close()
            Exit Sub
        End If
        ClearRound(r)
        If r = 1 Then
            Randomize()
            order = order.OrderBy(Function(x) Rnd()).ToList()
            size = 2 : rounds = 1
            Do While size < order.Count
                size *= 2 : rounds += 1
            Loop
            byes = size - order.Count
            If FO(nx).ar < rounds Then FO(nx).ar = rounds
        Else
            ' Winners in the order of the tables they won; entries with a bye meet them first.
            Dim byeList As List(Of Integer) = order.Where(Function(x) Opp(x, r - 1) = ByeNb).ToList()
            Dim won As List(Of Integer) = order.Where(Function(x) Opp(x, r - 1) <> ByeNb).OrderBy(Function(x) WonAt(x, r - 1)).ToList()
            order = New List(Of Integer)
            Do While byeList.Count > 0 OrElse won.Count > 0
                If byeList.Count > 0 Then order.Add(byeList(0)) : byeList.RemoveAt(0)
                If won.Count > 0 Then order.Add(won(0)) : won.RemoveAt(0)
            Loop
            byes = order.Count Mod 2
        End If
        For t = 1 To byes
            SetOpp(order(t - 1), r, ByeNb, FO(nx).pover)
        Next
        For t = 1 To (order.Count - byes) \ 2
            SetTable(r, t, order(byes + 2 * t - 2), order(byes + 2 * t - 1))
        Next
        If FO(nx).Team Then PairBoards(r)
        RoundLog("Pairing of round " & r & " completed")
        TimeStampPair(nx, r) = TimeStamp()
        SavePlayers()
        If FO(nx).Team Then SaveTeams()
        Afslut_resultater()
        Count_Players()
        OpdatStatus()
        Me.Close()
        If M1 Is Nothing Then
            M1 = New frmM1
            M1.MdiParent = H1
        End If
        If FO(nx).Team Then M1.TeamPairings(r) Else M1.PairingsByTable(r)
    End Sub

    ''' <summary>Puts out the entries that lost their match of round q.</summary>
    Private Sub DropLosers(ByVal q As Integer)
        Dim o, p As Integer
        For x As Integer = 1 To EntryCount()
            o = Opp(x, q)
            If EntryActive(x) AndAlso o > 0 AndAlso o <> ByeNb AndAlso RoundPoints(x, q) < RoundPoints(o, q) Then
                If FO(nx).Team Then
                    Team(x).Drop = q : Team(x).Status = 1
                    For p = 1 To asp(nx)
                        If Players(p).Team = x Then Players(p).Drop = q : Players(p).Status = 1
                    Next
                Else
                    Players(x).Drop = q : Players(x).Status = 1
                End If
            End If
        Next
    End Sub

    ''' <summary>The table slot of round q at which entry x played.</summary>
    Private Function WonAt(ByVal x As Integer, ByVal q As Integer) As Integer
        Dim a, b As Integer
        For t As Integer = 1 To TableCount()
            If TableEntries(q, t, a, b) AndAlso (a = x OrElse b = x) Then Return t
        Next
        Return 0
    End Function

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        OpdatStatus()
        Me.Close()
    End Sub

    Private Sub frmSingleElimPairing_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If Goodbye Then Exit Sub
        Me.Text = menusL(67) & " - " & langL(41, 1) & (FO(nx).program + 1)
        Label1.Text = If(FO(nx).Team, langL(951, 1), langL(338, 1)) & ": " & Enumerable.Range(1, EntryCount()).Count(Function(x) EntryActive(x))
        Button1.Enabled = True
        Button1.Focus()
    End Sub

    Private Sub frmSingleElimPairing_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fSingleElimPairing = Nothing
    End Sub
End Class
