Option Strict Off
Option Explicit On
''' <summary>
''' Perform > Ordered Pairing: the organizer pairs a round by hand. While the current round has
''' no results complete, its pairings are loaded to be changed; otherwise the next round starts
''' empty but for the awarded byes. Entries are paired two at a time (a rematch is confirmed
''' first) or given a bye, and a table can be taken apart again. Save numbers the tables in the
''' order made and stores the round in place of what it held; every active entry must be placed.
''' </summary>
Public Class frmOrdPairing
    Private rnd As Integer
    Private ReadOnly free As New List(Of Integer)
    Private ReadOnly placed As New List(Of Integer())

    Private Sub frmOrdPairing_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim t, a, b As Integer
        If FO(nx).program > FO(nx).kampf Then
            rnd = FO(nx).program
            For t = 1 To TableCount()
                If TableEntries(rnd, t, a, b) Then placed.Add(New Integer() {a, b})
            Next
            For a = 1 To EntryCount()
                If Opp(a, rnd) = ByeNb Then placed.Add(New Integer() {a, ByeNb})
            Next
        Else
            rnd = FO(nx).program + 1
            For a = 1 To EntryCount()
                If EntryActive(a) AndAlso EntryByes(a) >= rnd Then placed.Add(New Integer() {a, ByeNb})
            Next
        End If
        For a = 1 To EntryCount()
            If EntryActive(a) AndAlso Not placed.Exists(Function(p) p(0) = a OrElse p(1) = a) Then free.Add(a)
        Next
        ShowLists()
    End Sub

    Private Sub ShowLists()
        ListBox1.Items.Clear()
        For Each e As Integer In free
            ListBox1.Items.Add(String.Format("{0,4}", e) & "  " & EntryName(e))
        Next
        ListBox2.Items.Clear()
        Dim t As Integer = 0
        For Each p As Integer() In placed
            If p(1) = ByeNb Then
                ListBox2.Items.Add(p(0) & " " & EntryName(p(0)) & "   " & ByeText(p(0), rnd))
            Else
                t += 1
                ListBox2.Items.Add(TableNo(rnd, t) & ":  " & p(0) & " " & EntryName(p(0)) & " - " & p(1) & " " & EntryName(p(1)))
            End If
        Next
        Label1.Text = langL(41, 1) & rnd & "   (" & free.Count & ")"
    End Sub

    ''' <summary>Pairs the two entries selected.</summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        If ListBox1.SelectedIndices.Count <> 2 Then
            System.Media.SystemSounds.Beep.Play()
            MsgBox(langL(1723, 1), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim a As Integer = free(ListBox1.SelectedIndices(0)), b As Integer = free(ListBox1.SelectedIndices(1))
        If HaveMet(a, b, rnd) Then
            If MsgBox(langL(438, 1) & vbCrLf & EntryName(a) & " - " & EntryName(b), MsgBoxStyle.OkCancel Or MsgBoxStyle.Question) <> MsgBoxResult.Ok Then Exit Sub
        End If
        placed.Add(New Integer() {a, b})
        free.Remove(a)
        free.Remove(b)
        ShowLists()
    End Sub

    ''' <summary>Gives the entry selected a bye.</summary>
    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        If ListBox1.SelectedIndices.Count <> 1 Then
            System.Media.SystemSounds.Beep.Play()
            Exit Sub
        End If
        Dim a As Integer = free(ListBox1.SelectedIndex)
        placed.Add(New Integer() {a, ByeNb})
        free.Remove(a)
        ShowLists()
    End Sub

    ''' <summary>Takes the table (or bye) selected apart again.</summary>
    Private Sub Button4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button4.Click
        If ListBox2.SelectedIndex < 0 Then
            System.Media.SystemSounds.Beep.Play()
            Exit Sub
        End If
        Dim p As Integer() = placed(ListBox2.SelectedIndex)
        placed.Remove(p)
        free.Add(p(0))
        If p(1) <> ByeNb Then free.Add(p(1))
        free.Sort()
        ShowLists()
    End Sub

    ''' <summary>Stores the round as placed.</summary>
    Private Sub Button5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim t As Integer
        If free.Count > 0 Then
            System.Media.SystemSounds.Beep.Play()
            MsgBox(langL(1551, 1).TrimStart(","c, " "c) & free.Count, MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ClearRound(rnd)
        For Each p As Integer() In placed
            If p(1) = ByeNb Then
                SetOpp(p(0), rnd, ByeNb, FO(nx).pover)
            Else
                t += 1
                SetTable(rnd, t, p(0), p(1))
            End If
        Next
        If FO(nx).Team Then PairBoards(rnd)
        TimeStampPair(nx, rnd) = TimeStamp()
        RoundLog("Ordered pairing of round " & rnd & " completed")
        Afslut_resultater()
        OpdatStatus()
        Me.Close()
        If M1 Is Nothing Then
            M1 = New frmM1
            M1.MdiParent = H1
        End If
        If FO(nx).Team Then M1.TeamPairings(rnd) Else M1.PairingsByTable(rnd)
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub frmOrdPairing_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Me Is fOrdPair Then fOrdPair = Nothing
        If Me Is fOrdPairT Then fOrdPairT = Nothing
    End Sub
End Class
