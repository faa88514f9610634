Option Strict Off
Option Explicit On
''' <summary>
''' One round by entry, alphabetical (or by DCI number): every player or team of the round with
''' its table and opponent, or its result. The name column ends in " #" and the entry number, which
''' the copy to file (Daddy.17.vb) cuts off.
''' </summary>
Public Class frmM2

    ''' <summary>Entry, points, table, opponent, points; byDci sorts and labels players by DCI number.</summary>
    Friend Sub PairingsByPlayer(ByVal r As Integer, ByVal byDci As Boolean)
        GridSetup(AxMSFlexGrid1, {langL(34, 1), langL(422, 1), langL(2150, 1), langL(465, 1), langL(422, 1)}, {3400, 500, 700, 3000, 500})
        Dim rows As New List(Of KeyValuePair(Of String, String))
        For Each x In RoundRows(r)
            Dim e As Integer = x(0), t As Integer = x(1), o As Integer = x(2)
            Dim line As String = Label(e, byDci) & vbTab & EntryPoints(e, r) & vbTab
            If o = ByeNb Then
                line &= vbTab & ByeText(e, r)
            Else
                line &= TableNo(r, t) & vbTab & Label(o, False) & vbTab & EntryPoints(o, r)
            End If
            rows.Add(New KeyValuePair(Of String, String)(SortKey(e, byDci), line))
        Next
        Fill(rows)
        If FO(nx).Team Then
            ShowRound(langL(1706, 1) & r)
        ElseIf byDci Then
            ShowRound(langL(1957, 1) & r)
        Else
            ShowRound(langL(464, 1) & r)
        End If
    End Sub

    ''' <summary>Entry, result as seen from it, opponent, points of the round.</summary>
    Friend Sub ResultsByPlayer(ByVal r As Integer)
        GridSetup(AxMSFlexGrid1, {langL(34, 1), langL(98, 1), langL(465, 1), langL(422, 1)}, {3400, 900, 3000, 500})
        Dim rows As New List(Of KeyValuePair(Of String, String))
        For Each x In RoundRows(r)
            Dim e As Integer = x(0), t As Integer = x(1), o As Integer = x(2), a, b As Integer
            Dim line As String = Label(e, False) & vbTab
            If o = ByeNb Then
                line &= vbTab & ByeText(e, r)
            Else
                TableEntries(r, t, a, b)
                line &= ResultText(r, t, e = a) & vbTab & Label(o, False)
            End If
            rows.Add(New KeyValuePair(Of String, String)(SortKey(e, False), line & vbTab & RoundPoints(e, r)))
        Next
        Fill(rows)
        ShowRound(H1.mnuViewRBP.Text & " - " & langL(41, 1) & r)
    End Sub

    ''' <summary>Each entry of round r with its table slot and opponent (ByeNb for a bye).</summary>
    Private Function RoundRows(ByVal r As Integer) As List(Of Integer())
        Dim l As New List(Of Integer())
        Dim t, a, b As Integer
        For t = 1 To TableCount()
            If TableEntries(r, t, a, b) Then
                l.Add(New Integer() {a, t, b})
                l.Add(New Integer() {b, t, a})
            End If
        Next
        For a = 1 To EntryCount()
            If Opp(a, r) = ByeNb Then l.Add(New Integer() {a, 0, ByeNb})
        Next
        Return l
    End Function

    Private Function Label(ByVal e As Integer, ByVal byDci As Boolean) As String
        If byDci AndAlso Not FO(nx).Team Then Return PINmask(Players(e).Sanct, e) & "  " & EntryName(e) & " #" & e
        Return EntryName(e) & " #" & e
    End Function

    Private Function SortKey(ByVal e As Integer, ByVal byDci As Boolean) As String
        If byDci AndAlso Not FO(nx).Team Then Return Players(e).Sanct.ToString("D19")
        Return EntryName(e) & " #" & e.ToString("D6")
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
        Me.Focus()
    End Sub

    Private Sub frmM2_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        M2 = Nothing
    End Sub

    Private Sub frmM2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then e.Handled = True : Me.Close()
    End Sub
End Class
