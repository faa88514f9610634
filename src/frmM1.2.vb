Option Strict Off
Option Explicit On
Partial Public Class frmM1
    ''' <summary>View > Team Draft Seating by Table: table, number, player, number, player across.</summary>
    Friend Sub DraftSeatingByTable(ByVal r As Integer)
        Dim t, a, b As Integer
        GridSetup(AxMSFlexGrid1, {langL(156, 1), "#", langL(134, 1), "#", langL(465, 1)}, {700, 500, 3000, 500, 3000})
        For t = 1 To UBound(Matches, 2)
            a = Matches(nx, t, r).a
            ' Only used tables with both seats filled get a row; unlike PairingsByTable, no bye
            ' rows follow.
            If Matches(nx, t, r).match > 0 AndAlso a > 0 AndAlso Matches(nx, t, r).b > 0 Then
                ' The player across comes from DraftOpposite for the table and round, not from the
                ' match's b seat.
                b = DraftOpposite(t, r)
                AxMSFlexGrid1.AddItem(TableNo(r, t) & vbTab & a & vbTab & Players(a).FullName & vbTab & b & vbTab & Players(b).FullName)
            End If
        Next
        ShowRound(langL(172, 1) & r)
    End Sub
End Class
