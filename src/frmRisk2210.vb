Option Strict Off
Option Explicit On
Imports System.IO
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
''' <summary>
''' Results of a Risk 2210 (board game) event, game by game: each game is a round. The players of
''' the game get their points and units (TextBox1, TextBox2, Button1); End Game (Button3) records
''' the game: the player with the most points, then units, wins it. For the round, Oppon(nx, p,
''' r).opponent holds the game won (1) and .points the points, as the report ranks them;
''' Players(p).Risk2210Units adds up the units. FileRisk2 gets the winner's and each loser's DCI
''' number, a pair a line, as the report's matches; FileRisk a line per player and game.
''' </summary>
Public Class frmRisk2210
    Private ReadOnly game As New Dictionary(Of Integer, Integer())

    ''' <summary>Puts the points and units in the text boxes to the chosen player of this game.</summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        If ListBox1.SelectedIndex < 0 OrElse Not IsNumeric(TextBox1.Text) Then Exit Sub
        game(VB6.GetItemData(ListBox1, ListBox1.SelectedIndex)) = {CInt(Val(TextBox1.Text)), CInt(Val(TextBox2.Text))}
        TextBox1.Text = "" : TextBox2.Text = ""
        ShowList()
    End Sub

    ''' <summary>Records the game entered as the next round.</summary>
    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim r, f As Integer
        If game.Count < 2 Then
            MsgBox(langL(1808, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        r = FO(nx).kampf + 1
        Dim winner As Integer = game.Keys.OrderByDescending(Function(p) game(p)(0)).ThenByDescending(Function(p) game(p)(1)).First()
        f = FreeFile()
        FileOpen(f, FileRisk2(nx), OpenMode.Append)
        For Each p As Integer In game.Keys
            Oppon(nx, p, r).opponent = If(p = winner, 1, 0)
            Oppon(nx, p, r).points = game(p)(0)
            Players(p).Risk2210Units += game(p)(1)
            If p <> winner Then WriteLine(f, Players(winner).Sanct, Players(p).Sanct)
        Next
        FileClose(f)
        f = FreeFile()
        FileOpen(f, FileRisk(nx), OpenMode.Append)
        For Each p As Integer In game.Keys
            WriteLine(f, r, Players(p).Sanct, game(p)(0), game(p)(1))
        Next
        FileClose(f)
        FO(nx).program = r : FO(nx).res = r : FO(nx).kampf = r
        If FO(nx).ar < r Then FO(nx).ar = r
        TimeStampPair(nx, r) = TimeStamp()
        RoundLog("Results of game " & r & " entered")
        game.Clear()
        SaveFO()
        SaveOpponents()
        SavePlayers()
        OpdatStatus()
        ShowList()
    End Sub

    ''' <summary>The players: the game's points and units entered, then games won and points so far.</summary>
    Private Sub ShowList()
        Dim k As Integer
        Label1.Text = langL(41, 1) & (FO(nx).kampf + 1)
        ListBox1.Items.Clear()
        For p As Integer = 1 To asp(nx)
            If Players(p).Enrolled <> 1 OrElse Players(p).Status >= 99 Then Continue For
            Dim won, pts As Integer
            won = 0 : pts = 0
            For q As Integer = 1 To FO(nx).kampf
                won += Oppon(nx, p, q).opponent : pts += Oppon(nx, p, q).points
            Next
            Dim cur As String = If(game.ContainsKey(p), String.Format("{0,5}{1,5}", game(p)(0), game(p)(1)), Space(10))
            ListBox1.Items.Add(String.Format("{0,-25}", Players(p).FullName) & cur & String.Format("{0,5}{1,6}{2,6}", won, pts, Players(p).Risk2210Units))
            VB6.SetItemData(ListBox1, k, p)
            k += 1
        Next
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub frmRisk2210_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If Goodbye OrElse nx = 0 Then Exit Sub
        Me.Text = H1.mnuRisk2210.Text & " - " & FO(nx).event_name
        Label2.Text = langL(1408, 1)
        Label3.Text = langL(2120, 1)
        ShowList()
    End Sub

    Private Sub frmRisk2210_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fRisk2210 = Nothing
    End Sub
End Class
