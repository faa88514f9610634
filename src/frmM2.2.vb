Option Strict Off
Option Explicit On
Partial Public Class frmM2
    ''' <summary>View > Team Draft Seating by Player: each player, the table and the player across.</summary>
    Friend Sub DraftSeatingByPlayer(ByVal r As Integer)
        Dim t, a, b As Integer
        GridSetup(AxMSFlexGrid1, {langL(34, 1), langL(156, 1), langL(465, 1)}, {3400, 700, 3000})
        ' Rows pair a sort key with the grid line; Fill sorts them by key, ignoring case, before
        ' adding them.
        Dim rows As New List(Of KeyValuePair(Of String, String))
        For t = 1 To UBound(Matches, 2)
            a = Matches(nx, t, r).a
            If Matches(nx, t, r).match > 0 AndAlso a > 0 AndAlso Matches(nx, t, r).b > 0 Then
                b = DraftOpposite(t, r)
                ' Each table gives two rows, one per side, each naming the other; the key is the
                ' name plus the six-digit entry number, so equal names sort by number.
                rows.Add(New KeyValuePair(Of String, String)(SortKey(a, False, False), Label(a, False, False) & vbTab & TableNo(r, t) & vbTab & Label(b, False, False)))
                rows.Add(New KeyValuePair(Of String, String)(SortKey(b, False, False), Label(b, False, False) & vbTab & TableNo(r, t) & vbTab & Label(a, False, False)))
            End If
        Next
        Fill(rows)
        ShowRound(langL(172, 1) & r)
    End Sub
End Class
