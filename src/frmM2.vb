Option Strict Off
Option Explicit On
''' <summary>
''' One round by entry, alphabetical (or by DCI number): every player or team of the round with
''' its table and opponent, or its result. The name column ends in " #" and the entry number, which
''' the copy to file (Daddy.17.vb) cuts off.
''' </summary>
Public Class frmM2

    ''' <summary>
    ''' Entry, points, table, opponent, points: the players (by DCI number when byDci), or the
    ''' teams of a team event when teams.
    ''' </summary>
    Friend Sub PairingsByPlayer(ByVal r As Integer, ByVal byDci As Boolean, ByVal teams As Boolean)
        GridSetup(AxMSFlexGrid1, {langL(34, 1), langL(422, 1), langL(156, 1), langL(465, 1), langL(422, 1)}, {3400, 650, 700, 3000, 650})
        Dim rows As New List(Of KeyValuePair(Of String, String))
        For Each x In RoundRows(r, teams)
            Dim e As Integer = x(0), t As Integer = x(1), o As Integer = x(2)
            Dim line As String = Label(e, byDci, teams) & vbTab & Points(e, r, teams) & vbTab
            If o = ByeNb Then
                line &= vbTab & If(teams, ByeText(e, r), If(Players(e).Byes >= r, "** AWARDED BYE **", "** BYE **"))
            Else
                line &= TableNo(r, t) & vbTab & Label(o, False, teams) & vbTab & Points(o, r, teams)
            End If
            rows.Add(New KeyValuePair(Of String, String)(SortKey(e, byDci, teams), line))
        Next
        Fill(rows)
        If teams Then
            ShowRound(langL(1706, 1) & r)
        ElseIf byDci Then
            ShowRound(langL(1957, 1) & r)
        Else
            ShowRound(langL(464, 1) & r)
        End If
    End Sub

    ''' <summary>Entry, result as seen from it, opponent, points of the round.</summary>
    Friend Sub ResultsByPlayer(ByVal r As Integer)
        GridSetup(AxMSFlexGrid1, {langL(34, 1), langL(98, 1), langL(465, 1), langL(422, 1)}, {3400, 900, 3000, 650})
        Dim rows As New List(Of KeyValuePair(Of String, String))
        For Each x In RoundRows(r, FO(nx).Team)
            Dim e As Integer = x(0), t As Integer = x(1), o As Integer = x(2), a, b As Integer
            Dim line As String = Label(e, False, FO(nx).Team) & vbTab
            If o = ByeNb Then
                line &= vbTab & ByeText(e, r)
            Else
                TableEntries(r, t, a, b)
                line &= ResultText(r, t, e = a) & vbTab & Label(o, False, FO(nx).Team)
            End If
            rows.Add(New KeyValuePair(Of String, String)(SortKey(e, False, FO(nx).Team), line & vbTab & RoundPoints(e, r)))
        Next
        Fill(rows)
        ShowRound(H1.mnuViewRBP.Text & " - " & langL(41, 1) & r)
    End Sub

    ''' <summary>
    ''' Each entry of round r with its table slot and opponent (ByeNb for a bye): the teams, or
    ''' the players (in a team event those of the boards).
    ''' </summary>
    Private Function RoundRows(ByVal r As Integer, ByVal teams As Boolean) As List(Of Integer())
        Dim l As New List(Of Integer())
        Dim t, a, b As Integer
        If teams Then
            For t = 1 To TableCount()
                If TableEntries(r, t, a, b) Then l.Add(New Integer() {a, t, b}) : l.Add(New Integer() {b, t, a})
            Next
            For a = 1 To FO(nx).teams
                If Toppon(nx, a, r).opponent = ByeNb Then l.Add(New Integer() {a, 0, ByeNb})
            Next
        Else
            For t = 1 To UBound(Matches, 2)
                a = Matches(nx, t, r).a : b = Matches(nx, t, r).b
                If Matches(nx, t, r).match > 0 AndAlso a > 0 AndAlso b > 0 Then l.Add(New Integer() {a, t, b}) : l.Add(New Integer() {b, t, a})
            Next
            For a = 1 To asp(nx)
                If Oppon(nx, a, r).opponent = ByeNb Then l.Add(New Integer() {a, 0, ByeNb})
            Next
        End If
        Return l
    End Function

    Private Function Label(ByVal e As Integer, ByVal byDci As Boolean, ByVal teams As Boolean) As String
        If teams Then Return Team(e).TeamName & " #" & e
        If byDci Then Return PINmask(Players(e).Sanct, e) & "  " & Players(e).FullName & " #" & e
        Return Players(e).FullName & " #" & e
    End Function

    ''' <summary>Points before round r: the team's, also for its players in a team event.</summary>
    Private Function Points(ByVal e As Integer, ByVal r As Integer, ByVal teams As Boolean) As Integer
        If teams OrElse Not FO(nx).Team Then Return EntryPoints(e, r)
        If Players(e).Team > 0 Then Return EntryPoints(Players(e).Team, r)
        Return 0
    End Function

    Private Function SortKey(ByVal e As Integer, ByVal byDci As Boolean, ByVal teams As Boolean) As String
        If byDci AndAlso Not teams Then Return Players(e).Sanct.ToString("D19")
        Return Label(e, False, teams) & e.ToString("D6")
    End Function

    Private Sub Fill(ByVal rows As List(Of KeyValuePair(Of String, String)))
        For Each kv In rows.OrderBy(Function(x) x.Key, StringComparer.CurrentCultureIgnoreCase)
            AxMSFlexGrid1.AddItem(kv.Value)
        Next
    End Sub

    Private Sub ShowRound(ByVal title As String)
        Me.Text = title
        AxMSFlexGrid1.Redraw = True
        AxMSFlexGrid1.TopRow = 1
        Me.Show()
        Me.Activate()
    End Sub

    Private Sub frmM2_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        M2 = Nothing
    End Sub

    Private Sub frmM2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then e.Handled = True : Me.Close()
    End Sub
End Class
