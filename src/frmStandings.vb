Option Strict Off
Option Explicit On
''' <summary>
''' The standings of the open event in the order ComputePT ranked them (SMA): rank, entry number,
''' name, points and the event's three tiebreakers in their order (Games(Gfmtix)); a team event has
''' the team's country in column 3 (so its points are in 4), a Swiss Skin event the prizes in column
''' 8. Row 0 holds the headings and row 1 stays empty: the copy to file (Daddy.16.vb) reads the
''' first rank from row 2. The title ends with the round, which the copy reads back.
''' </summary>
Public Class frmStandings

    ''' <summary>Fills the grid and the title from the standings flags (DisplayStandings).</summary>
    Friend Sub ShowStandings()
        Dim tbc() As Integer = {0, Games(Gfmtix).Tiebreaker1, Games(Gfmtix).Tiebreaker2, Games(Gfmtix).Tiebreaker3}
        Dim heads As New List(Of String)({langL(497, 1), langL(33, 1), langL(34, 1)})
        Dim widths As New List(Of Integer)({600, 500, 3200})
        Dim groups As New SortedSet(Of Integer)
        Dim isTeam As Boolean = FO(nx).Team
        Dim skin As Boolean = FO(nx).SwissSkin AndAlso Not isTeam
        Dim n, m, k, rank, count As Integer
        Dim row, s As String
        If isTeam Then heads(2) = langL(780, 1) : heads.Add(langL(614, 1)) : widths.Add(900)
        heads.Add(langL(422, 1)) : widths.Add(700)
        For k = 1 To 3
            heads.Add(FindTiebreakerShort(tbc(k))) : widths.Add(1000)
        Next
        If skin Then heads.AddRange({"", langL(842, 1)}) : widths.AddRange({100, 900})
        GridSetup(AxMSFlexGrid1, heads.ToArray(), widths.ToArray())
        AxMSFlexGrid1.Rows = 2
        AxMSFlexGrid1.FixedRows = 2
        count = If(isTeam, FO(nx).teams, asp(nx))

        ' Grouped standings: one block a group, ranked anew; a clan's number 0 is no clan.
        If swGroupStand AndAlso Not isTeam Then
            For m = 1 To count
                n = CInt(SMA(nx, m, 3))
                If n > 0 AndAlso Listed(n) AndAlso Not (FO(nx).Clan AndAlso Players(n).AgeGroup = 0) Then groups.Add(Players(n).AgeGroup)
            Next
        Else
            groups.Add(-1)
        End If
        For Each g As Integer In groups
            If g >= 0 Then
                If FO(nx).Clan Then
                    s = langL(1767, 1) & Players(Enumerable.Range(1, asp(nx)).First(Function(p) Players(p).AgeGroup = g AndAlso Listed(p))).Clan
                Else
                    s = langL(1569, 1) & g
                End If
                AxMSFlexGrid1.AddItem(vbTab & vbTab & s)
            End If
            rank = 0
            For m = 1 To count
                n = CInt(SMA(nx, m, 3))
                If n < 1 OrElse Not Listed(n) Then Continue For
                If g >= 0 AndAlso Players(n).AgeGroup <> g Then Continue For
                rank += 1
                row = rank & vbTab & n & vbTab
                If isTeam Then
                    row &= Team(n).TeamName & If(FO(nx).ProFlag AndAlso Team(n).ProFlag = 0 AndAlso Not Amateur, " *", "") & vbTab & Team(n).Country
                    row &= vbTab & SMA(nx, m, 1) & If(Team(n).PointLoss > 0, "*", "")
                Else
                    row &= Players(n).FullName & If(FO(nx).ProFlag AndAlso Players(n).ProFlag = 0 AndAlso Not Amateur, " *", "")
                    row &= vbTab & SMA(nx, m, 1) & If(Players(n).PointLoss > 0, "*", "")
                End If
                ' Provisional standings have no tiebreakers (ComputePT skips them).
                For k = 1 To 3
                    row &= vbTab
                    If tbc(k) > 0 AndAlso Not Provi Then
                        If tbc(k) < 18 Then row &= decimal4(FindTiebreakerValueD(n, tbc(k))).Trim() Else row &= FindTiebreakerValueI(n, tbc(k))
                    End If
                Next
                If skin Then row &= vbTab & vbTab & Players(n).Prizes
                AxMSFlexGrid1.AddItem(row)
            Next
        Next
        Me.Text = Title()
        AxMSFlexGrid1.Redraw = True
        Me.Show()
        Me.Focus()
    End Sub

    ''' <summary>An entry the standings list: enrolled, not deleted, and a pro only outside the amateur standings.</summary>
    Private Function Listed(ByVal n As Integer) As Boolean
        If FO(nx).Team Then
            Return Team(n).enrolled = 1 AndAlso Team(n).Status < 99 AndAlso Not (Amateur AndAlso FO(nx).ProFlag AndAlso Team(n).ProFlag > 0)
        End If
        Return Players(n).Enrolled = 1 AndAlso Players(n).Status < 99 AndAlso Not (Amateur AndAlso FO(nx).ProFlag AndAlso Players(n).ProFlag > 0)
    End Function

    ''' <summary>The window's title, ending with the round the standings are after.</summary>
    Private Function Title() As String
        Dim r As Integer = FO(nx).kampf
        If SelRange Then Return menusL(53) & langL(1306, 1) & fStanRange.TextBox1.Text & " - " & fStanRange.TextBox2.Text
        If Provi Then Return langL(644, 1) & langL(186, 1) & langL(515, 1) & FO(nx).program
        If mpswitch = 88 Then
            If SB_switch Then r = fSideBoard.SBround Else r = FO(nx).kampf - fWR.sindx
            Return langL(610, 1) & r
        End If
        If swGroupStand Then Return langL(644, 1) & " " & If(FO(nx).Clan, H1.mnuClan.Text, H1.mnuStanAge.Text) & langL(515, 1) & r
        If Amateur AndAlso FO(nx).ProFlag Then Return langL(1672, 1) & r
        If FO(nx).Team Then Return langL(949, 1) & " " & r
        If r = FO(nx).ar Then Return langL(609, 1) & r
        Return langL(610, 1) & r
    End Function

    Private Sub frmStandings_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fStandings = Nothing
    End Sub

    Private Sub frmStandings_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then e.Handled = True : Me.Close()
    End Sub
End Class
