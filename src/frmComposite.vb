Option Strict Off
Option Explicit On
''' <summary>
''' File > Composite Standings (no event open): the events of the events folder (swissdir) are
''' listed; Show ranks the players of the events checked by their points in all of them together,
''' each player known by DCI number (by name when the number is missing), ties broken by the
''' average of the first tiebreaker each event gave the player. Every event is read into a free
''' event slot, its standings made (ComputePT) and the slot emptied again.
''' </summary>
Public Class frmComposite

    Private Sub frmComposite_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim f As Integer
        Dim id, s As String
        Me.Text = H1.mnuComposite.Text
        Button1.Text = langL(916, 1)
        Button2.Text = langL(652, 1)
        s = Dir(swissdir & "*301.dat")
        Do While Len(s) > 0
            id = Mid(s, 1, 4)
            f = FreeFile()
            FileOpen(f, swissdir & s, OpenMode.Input)
            CheckedListBox1.Items.Add(id & "  " & LineInput(f).Split(vbTab)(3))
            FileClose(f)
            s = Dir()
        Loop
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim idents As New List(Of String)
        Dim total As New Dictionary(Of String, Integer)
        Dim tbSum As New Dictionary(Of String, Double)
        Dim played As New Dictionary(Of String, Integer)
        Dim names As New Dictionary(Of String, String)
        Dim dci As New Dictionary(Of String, Long)
        Dim points As New Dictionary(Of String, Integer())
        Dim heads As New List(Of String)({langL(497, 1), langL(44, 1), langL(34, 1), langL(422, 1)})
        Dim widths As New List(Of Integer)({600, 1300, 3000, 700})
        Dim tbName As String = ""
        Dim m, n, k As Integer
        Dim key As String
        For Each item As String In CheckedListBox1.CheckedItems
            idents.Add(Mid(item, 1, 4))
        Next
        If idents.Count = 0 Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        For k = 0 To idents.Count - 1
            nx = Enumerable.Range(1, MaxTourns).First(Function(i) Len(strTourns(i)) <> 4)
            strTourns(nx) = idents(k)
            first()
            LoadFO()
            LoadPlayers()
            If FO(nx).Team Then LoadTeams()
            LoadOpponents()
            LoadMatches()
            If dciFormat(nx, FO(nx).kampf) > 0 Then Gfmtix = FindGameIndex(dciFormat(nx, FO(nx).kampf)) Else Gfmtix = FindGameIndex(FO(nx).format)
            mpswitch = 1 : Provi = False : SelRange = False
            ComputePT()
            If k = 0 Then tbName = FindTiebreakerShort(Games(Gfmtix).Tiebreaker1)
            heads.Add(FO(nx).ident) : widths.Add(700)
            For m = 1 To asp(nx)
                n = CInt(SMA(nx, m, 3))
                If n < 1 OrElse Players(n).Enrolled <> 1 OrElse Players(n).Status >= 99 Then Continue For
                If Players(n).Sanct > 1 Then key = CStr(Players(n).Sanct) Else key = Players(n).FullName
                If Not total.ContainsKey(key) Then
                    total(key) = 0 : tbSum(key) = 0 : played(key) = 0 : names(key) = Players(n).FullName : dci(key) = Players(n).Sanct
                    points(key) = New Integer(idents.Count - 1) {}
                End If
                total(key) += CInt(SMA(nx, m, 1))
                played(key) += 1
                points(key)(k) = CInt(SMA(nx, m, 1))
                tbSum(key) += FindTiebreakerValueD(n, Games(Gfmtix).Tiebreaker1) + FindTiebreakerValueI(n, Games(Gfmtix).Tiebreaker1)
            Next
            ResetEverything()
            strTourns(nx) = ""
            nx = 0
        Next
        heads.Add(tbName) : widths.Add(1000)
        GridSetup(AxMSFlexGrid1, heads.ToArray(), widths.ToArray())
        k = 0
        ' The tiebreaker is averaged over the events the player played.
        For Each key In total.Keys.OrderByDescending(Function(p) total(p)).ThenByDescending(Function(p) tbSum(p) / played(p)).ToList()
            k += 1
            AxMSFlexGrid1.AddItem(k & vbTab & dci(key) & vbTab & names(key) & vbTab & total(key) & vbTab & String.Join(vbTab, points(key)) & vbTab & decimal4(tbSum(key) / played(key)).Trim())
        Next
        AxMSFlexGrid1.Redraw = True
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub frmComposite_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fComposite = Nothing
    End Sub
End Class
