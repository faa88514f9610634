Option Strict Off
Option Explicit On
''' <summary>
''' Results entry for the current round: the table number, then the games won by each side and
''' the drawn games (in a team event the boards), and in the Swiss rounds of an event of players
''' who drops; Enter stores the result, and entering a table again corrects it. The grid lists the tables still waiting for their result, which Print
''' outstanding tables prints. Close (Button2, which other forms click before they change the
''' round) ends the entry: the round counters and files are brought up to date.
''' </summary>
Public Class frmResult1

    ''' <summary>The round whose results are entered: in a playoff, its current round.</summary>
    Protected Overridable Function EditRound() As Integer
        If FO(nx).POProgram > 0 AndAlso FO(nx).kampf = FO(nx).ar Then Return FO(nx).ar + FO(nx).POProgram
        Return FO(nx).program
    End Function

    ''' <summary>The table slots the grid lists.</summary>
    Protected Overridable Function ListedTables(ByVal r As Integer) As List(Of Integer)
        Return OpenTables(r)
    End Function

    Protected Sub FillTables()
        Dim r As Integer = EditRound()
        Dim a, b As Integer
        Dim l As List(Of Integer) = ListedTables(r)
        Label1.Text = langL(41, 1) & r & "   (" & OpenTables(r).Count & ")"
        GridSetup(AxMSFlexGrid1, {langL(156, 1), langL(34, 1), langL(465, 1), langL(98, 1)}, {700, 2600, 2600, 800})
        For Each t As Integer In l
            TableEntries(r, t, a, b)
            AxMSFlexGrid1.AddItem(TableNo(r, t) & vbTab & a & " " & EntryName(a) & vbTab & b & " " & EntryName(b) & vbTab & ResultText(r, t, True))
        Next
        AxMSFlexGrid1.Redraw = True
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim r, t, a, b, open As Integer
        r = EditRound()
        t = CInt(Val(TextBox1.Text)) - sTable(nx, r)
        If r < 1 OrElse t < 1 OrElse t > TableCount() OrElse Not TableEntries(r, t, a, b) Then
            System.Media.SystemSounds.Beep.Play()
            MsgBox(langL(258, 1) & " " & TextBox1.Text, MsgBoxStyle.Exclamation)
            TextBox1.Focus()
            Exit Sub
        End If
        open = OpenTables(r).Count
        If Not StoreResult(r, t, CInt(Val(TextBox2.Text)), CInt(Val(TextBox3.Text)), CInt(Val(TextBox4.Text))) Then
            System.Media.SystemSounds.Beep.Play()
            MsgBox(langL(129, 1) & " " & langL(156, 1) & " " & TextBox1.Text, MsgBoxStyle.Exclamation)
            TextBox2.Focus()
            Exit Sub
        End If
        If Drops() Then
            Dropped(r, a, CheckBox1.Checked)
            Dropped(r, b, CheckBox2.Checked)
        End If
        ' A client hands the result to the server as the line TimerTransHandle reads (type 4),
        ' after the drops: the last result of a round closes the round there.
        If Not FO(nx).Team Then Send(4, t, a, b, Matches(nx, t, r).da, Matches(nx, t, r).db, Matches(nx, t, r).dd, Oppon(nx, a, r).points, Oppon(nx, b, r).points)
        Afslut_resultater()
        OpdatStatus()
        TextBox1.Text = "" : TextBox2.Text = "" : TextBox3.Text = "" : TextBox4.Text = ""
        FillTables()
        TextBox1.Focus()
        If open > 0 AndAlso OpenTables(r).Count = 0 Then MsgBox(langL(6, 1) & r, MsgBoxStyle.Information)
    End Sub

    ''' <summary>A client queues the line of the given fields for the server.</summary>
    Private Sub Send(ByVal ParamArray fields() As Object)
        If swClientServer AndAlso swClient Then H1.ClientTrans.Items.Add("CPHT" & vbTab & FO(nx).ident & vbTab & String.Join(vbTab, fields))
    End Sub

    ''' <summary>A player drops on his result card in the Swiss rounds of an event of players.</summary>
    Private Function Drops() As Boolean
        Return Not FO(nx).Team AndAlso FO(nx).program > FO(nx).kampf AndAlso EditRound() = FO(nx).program
    End Function

    ''' <summary>
    ''' Player p drops after round r, or his drop of round r is taken back; a client sends it to the
    ''' server as the line type 5 or 6 that it reads.
    ''' </summary>
    Private Sub Dropped(ByVal r As Integer, ByVal p As Integer, ByVal drop As Boolean)
        If p < 1 OrElse p > asp(nx) Then Exit Sub
        If drop AndAlso Players(p).Drop = 0 Then
            Players(p).Drop = r : Players(p).Status = 1
            Send(5, r, p, Players(p).Sanct)
        ElseIf Not drop AndAlso Players(p).Drop = r AndAlso Players(p).Status = 1 Then
            Players(p).Drop = 0 : Players(p).Status = 0
            Send(6, p, Players(p).Sanct)
        Else
            Exit Sub
        End If
        SavePlayers()
        Count_Players()
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Afslut_resultater()
        OpdatStatus()
        Me.Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        PrintJob("POT")
    End Sub

    Private Sub CheckBox7_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox7.CheckedChanged
        If CheckBox7.Checked Then H1.mnuStanProvi.PerformClick()
    End Sub

    ''' <summary>Shows the two sides of the table typed, with the result it has.</summary>
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        Dim r, t, a, b As Integer
        r = EditRound()
        t = CInt(Val(TextBox1.Text)) - sTable(nx, r)
        Label2.Text = ""
        CheckBox1.Checked = False : CheckBox2.Checked = False
        If r > 0 AndAlso t >= 1 AndAlso t <= TableCount() AndAlso TableEntries(r, t, a, b) Then
            Label2.Text = "A: " & EntryName(a) & "  -  B: " & EntryName(b) & "   " & ResultText(r, t, True)
            If Drops() Then
                CheckBox1.Checked = Players(a).Status = 1 AndAlso Players(a).Drop = r
                CheckBox2.Checked = b <= asp(nx) AndAlso Players(b).Status = 1 AndAlso Players(b).Drop = r
            End If
        End If
    End Sub

    Private Sub frmResult1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CheckBox1.Visible = Drops() : CheckBox2.Visible = Drops()
    End Sub

    Private Sub frmResult1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If Goodbye Then Exit Sub
        FillTables()
        TextBox1.Focus()
    End Sub

    Private Sub frmResult1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Me Is R1 Then R1 = Nothing
        If Me Is R3 Then R3 = Nothing
    End Sub

    Private Sub frmResult1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            Button2.PerformClick()
        End If
    End Sub
End Class
