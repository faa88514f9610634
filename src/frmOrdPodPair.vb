Option Strict Off
Option Explicit On
''' <summary>
''' Perform > Ordered Pod Pairing, and after a pod pairing that left players unpaired: the players
''' of the current round without a table (marked ByeNb by the pod pairing), with their pods. Two of
''' one pod are paired at the first free table (a rematch is confirmed first); Close keeps the
''' rest as they are.
''' </summary>
Public Class frmOrdPodPair
    Private rnd As Integer
    Private ReadOnly free As New List(Of Integer)

    Private Sub frmOrdPodPair_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        rnd = FO(nx).program
        ShowList()
    End Sub

    Private Sub ShowList()
        free.Clear()
        ListBox1.Items.Clear()
        For p As Integer = 1 To asp(nx)
            If Players(p).Drop = 0 AndAlso Players(p).Enrolled = 1 AndAlso Players(p).Pod > 0 AndAlso (Oppon(nx, p, rnd).opponent = ByeNb OrElse Oppon(nx, p, rnd).opponent = 0) Then
                free.Add(p)
                ListBox1.Items.Add(langL(805, 1).Trim() & " " & Players(p).Pod & ":  " & p & " " & Players(p).FullName)
            End If
        Next
        Label1.Text = langL(41, 1) & rnd & "   (" & free.Count & ")"
    End Sub

    ''' <summary>Pairs the two players selected, who must share a pod.</summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim t As Integer
        If ListBox1.SelectedIndices.Count <> 2 Then
            System.Media.SystemSounds.Beep.Play()
            MsgBox(langL(1723, 1), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim a As Integer = free(ListBox1.SelectedIndices(0)), b As Integer = free(ListBox1.SelectedIndices(1))
        If Players(a).Pod <> Players(b).Pod Then System.Media.SystemSounds.Beep.Play() : Exit Sub
        If HaveMet(a, b, rnd) Then
            If MsgBox(langL(438, 1) & vbCrLf & Players(a).FullName & " - " & Players(b).FullName, MsgBoxStyle.OkCancel Or MsgBoxStyle.Question) <> MsgBoxResult.Ok Then Exit Sub
        End If
        t = 1
        Do While Matches(nx, t, rnd).match > 0
            t += 1
        Loop
        SetTable(rnd, t, a, b)
        TimeStampPair(nx, rnd) = TimeStamp()
        RoundLog("Ordered pod pairing of round " & rnd & ": " & a & " - " & b)
        Afslut_resultater()
        OpdatStatus()
        ShowList()
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub frmOrdPodPair_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fOrdPodPair = Nothing
    End Sub
End Class
