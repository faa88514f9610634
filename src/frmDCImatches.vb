''' <summary>
''' View > DCI Rating Adjusting Matches: the matches of the event that the report sends for rating,
''' by the report's rules, round by round: the format, the winner (either side of a draw) and the
''' opponent by MELVATIA number (teams by team number), the round and the result; then the round's
''' byes. The columns are those of the side events' report (frmSideDCImatches).
''' </summary>
Public Class frmDCImatches

    Private Sub frmDCImatches_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim k, t, ga, gb, gd, rounds, tables As Integer
        Dim fmt, sa, sb As String
        Dim rows As New List(Of String())
        If LV > 1 Then Me.Text = menusL(125)
        ' The rounds reported: all played rounds, or the swiss rounds and the playoff rounds.
        rounds = FO(nx).kampf
        If FO(nx).POar > 0 AndAlso FO(nx).POKampf > 0 Then rounds = FO(nx).ar + FO(nx).POKampf
        If FO(nx).Team Then tables = FO(nx).teams \ 2 Else tables = asp(nx) \ 2
        For k = 1 To rounds
            If dciFormat(nx, k) > 0 Then fmt = dciFormat(nx, k).ToString Else fmt = FO(nx).format.ToString
            For t = 1 To tables
                If FO(nx).Team Then
                    With TMatches(nx, t, k)
                        If .match = 0 OrElse .a = 0 OrElse .b = 0 Then Continue For
                        sa = .a.ToString : sb = .b.ToString : ga = .ma : gb = .mb : gd = .md
                    End With
                Else
                    With Matches(nx, t, k)
                        If .match = 0 OrElse .a = 0 OrElse .b = 0 Then Continue For
                        sa = Players(.a).Sanct.ToString : sb = Players(.b).Sanct.ToString : ga = .da : gb = .db : gd = .dd
                    End With
                End If
                ' A result with games, not the 7-7 pair and no 9 on either side; the side with more
                ' games comes first. After the swiss rounds a 9 on tables 1 to 16 is a bye.
                If (ga > 0 OrElse gb > 0 OrElse gd > 0) AndAlso Not (ga = 7 AndAlso gb = 7) AndAlso ga <> 9 AndAlso gb <> 9 Then
                    If ga > gb Then
                        rows.Add(New String() {fmt, sa, sb, k.ToString, langL(1334, 1)})
                    ElseIf ga = gb Then
                        rows.Add(New String() {fmt, sa, sb, k.ToString, langL(26, 1)})
                    Else
                        rows.Add(New String() {fmt, sb, sa, k.ToString, langL(1334, 1)})
                    End If
                ElseIf k > FO(nx).ar AndAlso t <= 16 AndAlso (ga = 9 OrElse gb = 9) Then
                    rows.Add(New String() {fmt, If(ga = 9, sa, sb), "", k.ToString, langL(577, 1)})
                End If
            Next
            ' In the swiss rounds the byes are the players (teams) whose opponent is ByeNb.
            If k <= FO(nx).ar Then
                If FO(nx).Team Then
                    For t = 1 To FO(nx).teams
                        If Toppon(nx, t, k).opponent = ByeNb Then rows.Add(New String() {fmt, t.ToString, "", k.ToString, langL(577, 1)})
                    Next
                Else
                    For t = 1 To asp(nx)
                        If Oppon(nx, t, k).opponent = ByeNb Then rows.Add(New String() {fmt, Players(t).Sanct.ToString, "", k.ToString, langL(577, 1)})
                    Next
                End If
            End If
        Next
        With AxMSFlexGrid1
            .Redraw = False
            .ScrollBars = MSFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
            .ScrollTrack = True
            .Rows = Math.Max(rows.Count, 1) + 1
            .Cols = 5
            .FixedRows = 1
            .FixedCols = 0
            .set_ColWidth(0, 700)
            .set_ColWidth(1, 1400)
            .set_ColWidth(2, 1400)
            .set_ColWidth(3, 800)
            .set_ColWidth(4, 1000)
            For t = 0 To 4
                .set_ColAlignment(t, MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
                .set_FixedAlignment(t, MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            Next
            .Row = 0
            .Col = 0 : .Text = langL(787, 1)
            .Col = 1 : .Text = langL(635, 1)
            .Col = 2 : .Text = langL(25, 1)
            .Col = 3 : .Text = langL(41, 1)
            .Col = 4 : .Text = langL(1333, 1)
            For k = 1 To rows.Count
                .Row = k
                For t = 0 To 4
                    .Col = t : .Text = rows(k - 1)(t)
                Next
            Next
            .TopRow = 1
            .Row = 1
            .Redraw = True
        End With
    End Sub

    Private Sub frmDCImatches_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fDCImatches = Nothing
    End Sub

    Private Sub frmDCImatches_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then e.Handled = True : Me.Close()
    End Sub

    Private Sub frmDCImatches_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Me.WindowState <> FormWindowState.Normal Then Exit Sub
        AxMSFlexGrid1.Height = Me.Height - 58
        AxMSFlexGrid1.Width = Me.Width - 24
    End Sub
End Class
