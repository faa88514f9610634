Option Strict Off
Option Explicit On
''' <summary>
''' One round by table: its pairings, its team pairings or its results, one row per table in table
''' order and the byes after the tables. The columns are those the copy to file (Daddy.17.vb)
''' reads: for pairings the table, the entry numbers in columns 1 and 4 and the names in 2 and 5.
''' </summary>
Public Class frmM1

    ''' <summary>Table, number, player, points, number, opponent, points.</summary>
    Friend Sub PairingsByTable(ByVal r As Integer)
        Dim t, a, b As Integer
        GridSetup(AxMSFlexGrid1, {langL(156, 1), "#", langL(134, 1), langL(422, 1), "#", langL(465, 1), langL(422, 1)}, {700, 500, 3000, 650, 500, 3000, 650})
        For t = 1 To UBound(Matches, 2)
            If Matches(nx, t, r).match > 0 AndAlso Matches(nx, t, r).a > 0 AndAlso Matches(nx, t, r).b > 0 Then
                a = Matches(nx, t, r).a : b = Matches(nx, t, r).b
                AxMSFlexGrid1.AddItem(TableNo(r, t) & vbTab & a & vbTab & Players(a).FullName & vbTab & PlayerPoints(a, r) & vbTab & b & vbTab & Players(b).FullName & vbTab & PlayerPoints(b, r))
            End If
        Next
        For a = 1 To asp(nx)
            If Oppon(nx, a, r).opponent = ByeNb Then
                AxMSFlexGrid1.AddItem(vbTab & a & vbTab & Players(a).FullName & vbTab & PlayerPoints(a, r) & vbTab & vbTab & If(Players(a).Byes >= r, "** AWARDED BYE **", "** BYE **"))
            End If
        Next
        ShowRound(langL(462, 1) & r)
    End Sub

    ''' <summary>Team matches: table, points, team, (vs), points, opposing team.</summary>
    Friend Sub TeamPairings(ByVal r As Integer)
        Dim t, a, b As Integer
        GridSetup(AxMSFlexGrid1, {langL(156, 1), langL(422, 1), langL(51, 1), "", langL(422, 1), langL(465, 1)}, {700, 650, 3000, 400, 650, 3000})
        For t = 1 To UBound(TMatches, 2)
            If TableEntries(r, t, a, b) Then
                AxMSFlexGrid1.AddItem(TableNo(r, t) & vbTab & EntryPoints(a, r) & vbTab & Team(a).TeamName & vbTab & "-" & vbTab & EntryPoints(b, r) & vbTab & Team(b).TeamName)
            End If
        Next
        For a = 1 To FO(nx).teams
            If Toppon(nx, a, r).opponent = ByeNb Then AxMSFlexGrid1.AddItem(vbTab & EntryPoints(a, r) & vbTab & Team(a).TeamName & vbTab & vbTab & vbTab & ByeText(a, r))
        Next
        ShowRound(langL(546, 1) & r)
    End Sub

    ''' <summary>Table, entry, opponent, result as seen from the entry, and its points of the round.</summary>
    Friend Sub ResultsByTable(ByVal r As Integer)
        Dim t, a, b As Integer
        GridSetup(AxMSFlexGrid1, {langL(156, 1), langL(34, 1), langL(465, 1), langL(98, 1), langL(422, 1)}, {700, 3000, 3000, 900, 650})
        For t = 1 To TableCount()
            If TableEntries(r, t, a, b) Then
                AxMSFlexGrid1.AddItem(TableNo(r, t) & vbTab & EntryName(a) & vbTab & EntryName(b) & vbTab & ResultText(r, t, True) & vbTab & RoundPoints(a, r))
            End If
        Next
        For a = 1 To EntryCount()
            If Opp(a, r) = ByeNb Then AxMSFlexGrid1.AddItem(vbTab & EntryName(a) & vbTab & ByeText(a, r) & vbTab & vbTab & RoundPoints(a, r))
        Next
        ShowRound(H1.mnuViewRBT.Text & " - " & langL(41, 1) & r)
    End Sub

    ''' <summary>A player's points before round r; in a team event those of the player's team.</summary>
    Private Function PlayerPoints(ByVal p As Integer, ByVal r As Integer) As Integer
        If FO(nx).Team Then
            If Players(p).Team > 0 Then Return EntryPoints(Players(p).Team, r)
            Return 0
        End If
        Return EntryPoints(p, r)
    End Function

    Private Sub ShowRound(ByVal title As String)
        Me.Text = title
        AxMSFlexGrid1.Redraw = True
        AxMSFlexGrid1.TopRow = 1
        Me.Show()
        Me.Activate()
    End Sub

    Private Sub frmM1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        M1 = Nothing
    End Sub

    Private Sub frmM1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then e.Handled = True : Me.Close()
    End Sub
End Class
