Option Strict Off
Option Explicit On

''' <summary>
''' Composite standings over the started tournaments of the open side event: 3 points for each
''' match won. A player who reaches a later round of the bracket (seats 9 to 14) has won the match
''' before it, and the marked winner of the final (seat 13 or 14, "X" or "B") has won one more.
''' </summary>
Public Class frmSideComposite

    Private Sub frmSideComposite_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The four lists run in parallel: index k is one distinct PIN across all started
        ' tournaments, together with its name, the tournaments it entered and the matches it won.
        Dim pins As New List(Of Long)
        Dim names As New List(Of String)
        Dim events As New List(Of Integer)
        Dim won As New List(Of Integer)
        Dim pin As Long
        Dim k, rank As Integer
        If fSideMain2 IsNot Nothing Then Me.Left = fSideMain2.Left + fSideMain2.Width + 2 : Me.Top = fSideMain2.Top
        For i As Integer = 1 To ast
            If SEturn(i).status > 0 AndAlso SEturn(i).format > 0 Then
                For s As Integer = 1 To 14
                    ' An empty or non-numeric PIN column gives 0, and the seat is skipped.
                    pin = Val(SEtdata(s, 1, i))
                    If pin > 0 Then
                        ' A player found again keeps the name from the first seat met; only a new
                        ' PIN adds an entry to each list.
                        k = pins.IndexOf(pin)
                        If k < 0 Then
                            pins.Add(pin) : names.Add((SEtdata(s, 2, i) & " " & SEtdata(s, 3, i)).Trim)
                            events.Add(0) : won.Add(0)
                            k = pins.Count - 1
                        End If
                        ' Example: a player in seats 3, 10 and 13 with "X" on seat 13 gets events
                        ' 1 and won 3 (one each for seats 10 and 13, one for the mark), so 9
                        ' points.
                        If s <= 8 Then events(k) += 1 Else won(k) += 1
                        If s >= 13 AndAlso (SEtdata(s, 5, i) = "X" OrElse SEtdata(s, 5, i) = "B") Then won(k) += 1
                    End If
                Next
            End If
        Next
        With ListView1.Columns
            .Add("Rank", 40, HorizontalAlignment.Right)
            .Add("PIN", 96)
            .Add("Name", 180)
            .Add("Events", 50, HorizontalAlignment.Right)
            .Add("Won", 40, HorizontalAlignment.Right)
            .Add("Points", 50, HorizontalAlignment.Right)
        End With
        ' Players are sorted by wins, most first, then by name in alphabetical order, so ties are
        ' listed by name.
        Dim order As List(Of Integer) = Enumerable.Range(0, pins.Count).OrderByDescending(Function(n) won(n)).ThenBy(Function(n) names(n)).ToList()
        ListView1.BeginUpdate()
        For n As Integer = 0 To order.Count - 1
            ' With wins 3, 3, 2 in that order the ranks come out 1, 1, 3, because a new value
            ' restarts the rank at position n + 1.
            k = order(n)
            ' Players with equal points share a rank.
            If n = 0 OrElse won(k) <> won(order(n - 1)) Then rank = n + 1
            With ListView1.Items.Add(rank.ToString)
                .SubItems.Add(PINmask(pins(k), 0).Trim)
                .SubItems.Add(names(k))
                .SubItems.Add(events(k).ToString)
                .SubItems.Add(won(k).ToString)
                ' Points are always 3 times the wins.
                .SubItems.Add((3 * won(k)).ToString)
            End With
        Next
        ListView1.EndUpdate()
    End Sub

    Private Sub frmSideComposite_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Clears fSideComposite, so code that tests it for Nothing treats the window as closed.
        fSideComposite = Nothing
    End Sub

    Private Sub Command2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Command2.Click
        Me.Close()
    End Sub

    Private Sub frmSideComposite_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then e.Handled = True : Me.Close()
    End Sub
End Class
