Imports System.Reflection

''' <summary>
''' Draft pods and seating (issue 9): pods of a booster-draft event, pairing inside them, the
''' seating lists, fixed seating, ordered tables and the random pick.
''' </summary>
Public Class PodTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        nx = 0
        strTourns(1) = Nothing
    End Sub

    ''' <summary>Event slot 1: a booster draft of n players, or a team event of teams of three.</summary>
    Private Shared Sub NewEvent(ByVal n As Integer, Optional ByVal teams As Boolean = False)
        Dim g As Integer = 1
        Do Until Games(g).ResultType = 1 AndAlso Games(g).WinnerMaxGames = 2 AndAlso Not Games(g).Team
            g += 1
        Loop
        nx = 1
        strTourns(1) = "TEST"
        swissdir = Environment.CurrentDirectory & Path.DirectorySeparatorChar
        first()
        Gfmtix = g
        FO(1) = New EventData With {.ident = "TEST", .event_name = "Test event", .format = Games(g).format, .ar = 5,
            .RT = 1, .pc = True, .pmwon = 3, .pmdrawn = 1, .pover = 3, .tbmw = 3, .tbmd = 1, .tbdw = 3, .tbdd = 1, .Draft = Not teams}
        asp(1) = n
        For i As Integer = 1 To n
            Players(i) = New person With {.id = i, .Enrolled = 1, .FirstName = "First" & i, .LastName = "Last" & i,
                                          .FullName = "Player " & Chr(64 + i), .Sanct = MakeDigit2(1000 + i)}
        Next
        If teams Then
            FO(1).Team = True
            FO(1).team_size = 3
            FO(1).teams = n \ 3
            For t As Integer = 1 To FO(1).teams
                Team(t) = New TeamData With {.id = t, .enrolled = 1, .TeamName = "Team " & t}
                For k As Integer = 1 To 3
                    Players((t - 1) * 3 + k).Team = t
                    Players((t - 1) * 3 + k).TeamSeed = k
                Next
            Next
        End If
        menu_management()
    End Sub

    Private Shared Function PodOf(ByVal p As Integer) As Integer
        For i As Integer = 1 To FO(1).pods
            For j As Integer = 2 To PodSize - 1
                If Pod(1, i, j) = p Then Return i
            Next
        Next
        Return 0
    End Function

    <Fact>
    Public Sub MakesPodsOfTwentyAndPairsInsideThem()
        Using run As New ProgramRun()
            run.Start()
            NewEvent(20)
            H1.mnuMakePods.PerformClick()
            Application.DoEvents()
            Assert.NotNull(fMakePods)
            PairingTests.Answering(run, Sub() fMakePods.Button6.PerformClick(), "OK", "OK", "OK", "OK")
            Assert.Equal(2, FO(1).pods)
            For p As Integer = 1 To 20
                Assert.NotEqual(0, PodOf(p))
            Next
            PairingTests.Answering(run, Sub() fMakePods.Button1.PerformClick(), "OK", "OK", "Yes", "OK")
            ' Perform > Pairing: round 1 inside the pods.
            H1.mnuPair.PerformClick()
            Application.DoEvents()
            Assert.NotNull(fPodPair)
            PairingTests.Answering(run, Sub() fPodPair.Button1.PerformClick(), "OK", "OK", "Yes", "OK")
            Assert.Equal(1, FO(1).program)
            For p As Integer = 1 To 20
                Dim o As Integer = Oppon(1, p, 1).opponent
                Assert.True(o > 0 AndAlso o <> ByeNb)
                Assert.Equal(PodOf(p), PodOf(o))
            Next
            Assert.Contains(langL(836, 1), run.Dialogs)
            Assert.NotNull(fPodPairingControl)
            ' Pod Pairing Control: with the two players of table 1 taken out of the round, Re-Pair
            ' pairs their pod anew, them among it.
            Dim t0 As matchesLayout = Matches(1, 1, 1)
            Matches(1, 1, 1) = Nothing
            Oppon(1, t0.a, 1).opponent = ByeNb
            Oppon(1, t0.b, 1).opponent = ByeNb
            fPodPairingControl.TextBox1.Text = PodOf(t0.a).ToString
            PairingTests.Answering(run, Sub() fPodPairingControl.Button1.PerformClick())
            Assert.DoesNotContain(langL(1705, 1), run.Dialogs)
            For p As Integer = 1 To 20
                Dim o As Integer = Oppon(1, p, 1).opponent
                Assert.Equal(p, Oppon(1, o, 1).opponent)
                Assert.Equal(PodOf(p), PodOf(o))
            Next
            Assert.True(Enumerable.Range(1, 10).All(Function(k) Matches(1, k, 1).match = k))
            ' A right click on a table hands its first player's name to the lookup (F12).
            With fPodPairingControl.AxMSFlexGrid1
                PressRow(fPodPairingControl.AxMSFlexGrid1, 1, MouseButtons.Right)
                Assert.NotNull(F12)
                .Row = 1 : .Col = 2
                Assert.NotEqual("", .Text)
                Assert.Equal(.Text, F12.TextBox1.Text)
            End With
            F12.Close()
            fPodPairingControl.Close()
            ' Perform > Ordered Pod Pairing: the two players of table 2, left unpaired as a pod
            ' pairing leaves them, are paired by hand at the free table.
            Dim m As matchesLayout = Matches(1, 2, 1)
            Matches(1, 2, 1) = Nothing
            Oppon(1, m.a, 1).opponent = ByeNb
            Oppon(1, m.b, 1).opponent = ByeNb
            H1.mnuOrdPodPair.PerformClick()
            Application.DoEvents()
            Assert.Equal(2, fOrdPodPair.ListBox1.Items.Count)
            fOrdPodPair.ListBox1.SetSelected(0, True)
            fOrdPodPair.ListBox1.SetSelected(1, True)
            fOrdPodPair.Button1.PerformClick()
            Assert.Equal(0, fOrdPodPair.ListBox1.Items.Count)
            Assert.Equal(m.b, Oppon(1, m.a, 1).opponent)
            Assert.Equal(Math.Min(m.a, m.b), Matches(1, 2, 1).a)
            ' Perform > Ordered Table Assignment: tables 1 and 3 change places.
            Dim t1 As matchesLayout = Matches(1, 1, 1), t3 As matchesLayout = Matches(1, 3, 1)
            H1.mnuOrdTable.PerformClick()
            Application.DoEvents()
            Assert.Equal(10, fOrdTable.ListBox1.Items.Count)
            For Each i As Integer In {0, 2}
                fOrdTable.ListBox1.SelectedIndex = i
                GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(fOrdTable.ListBox1, {EventArgs.Empty})
            Next
            PairingTests.Answering(run, Sub() fOrdTable.Button1.PerformClick(), "OK")
            Assert.Contains(langL(403, 1), run.Dialogs)
            Assert.Equal(t3.a, Matches(1, 1, 1).a)
            Assert.Equal(t1.b, Matches(1, 3, 1).b)
            fOrdTable.Close()
            ' Perform > Select random player or table: a player with his opponent, then three
            ' tables with their players.
            H1.mnuSelect.PerformClick()
            Application.DoEvents()
            fSelect.RadioButton1.Checked = True
            fSelect.Button3.PerformClick()
            Dim r As Integer = Microsoft.VisualBasic.Compatibility.VB6.GetItemData(fSelect.ListBox1, 0)
            Assert.Equal(Oppon(1, r, 1).opponent, Microsoft.VisualBasic.Compatibility.VB6.GetItemData(fSelect.ListBox2, 0))
            fSelect.RadioButton3.Checked = True
            fSelect.TextBox2.Text = "3"
            fSelect.Button3.PerformClick()
            Assert.Equal(3, fSelect.ListBox3.Items.Count)
            Dim t As Integer = Microsoft.VisualBasic.Compatibility.VB6.GetItemData(fSelect.ListBox3, 2)
            Assert.Equal(Matches(1, t, 1).b, Microsoft.VisualBasic.Compatibility.VB6.GetItemData(fSelect.ListBox2, 2))
            ' One table at or below table 1, which has no players: the draw gives up after three
            ' seconds with none (table 1 is put back after ten, should it not).
            Dim m1 As matchesLayout = Matches(1, 1, 1)
            Matches(1, 1, 1) = Nothing
            fSelect.TextBox1.Text = "1"
            fSelect.TextBox2.Text = "1"
            Using New Threading.Timer(Sub() Matches(1, 1, 1) = m1, Nothing, 10000, Threading.Timeout.Infinite)
                fSelect.Button3.PerformClick()
            End Using
            Assert.Equal(0, fSelect.ListBox3.Items.Count)
            fSelect.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Perform > Pairing in pods: the odd pod of a 15-player draft (pods of 8 and 7) gives one of
    ''' its players the bye. In a later round a pod whose players can meet no new opponent all
    ''' round, not even shuffled, is left unpaired with its message, for Ordered Pod Pairing.
    ''' </summary>
    <Fact>
    Public Sub GivesTheOddPodsByeAndLeavesAPodThatCannotPair()
        Using run As New ProgramRun()
            run.Start()
            ' A new event of this many players, its pods made and their round 1 paired.
            Dim podsPaired As Action(Of Integer) =
                Sub(players As Integer)
                    NewEvent(players)
                    H1.mnuMakePods.PerformClick()
                    Application.DoEvents()
                    PairingTests.Answering(run, Sub() fMakePods.Button6.PerformClick(), "OK", "OK", "OK", "OK")
                    PairingTests.Answering(run, Sub() fMakePods.Button1.PerformClick(), "OK", "OK", "Yes", "OK")
                    H1.mnuPair.PerformClick()
                    Application.DoEvents()
                    PairingTests.Answering(run, Sub() fPodPair.Button1.PerformClick())
                End Sub
            podsPaired(15)
            Dim byes As List(Of Integer) = Enumerable.Range(1, 15).Where(Function(p) Oppon(1, p, 1).opponent = ByeNb).ToList()
            Assert.Single(byes)
            Assert.Equal(7, Pod(1, PodOf(byes(0)), 1))
            Assert.Equal(FO(1).pover, Oppon(1, byes(0), 1).points)
            Assert.True(Enumerable.Range(1, 15).Except(byes).All(Function(p) PodOf(Oppon(1, p, 1).opponent) = PodOf(p)))
            fPodPairingControl.Close()
            ' Re-Pair of a full pod of eleven (slots 2 to 12) in round 1 gives one of them the bye.
            ResetEverything()
            podsPaired(11)
            Assert.Equal(11, Pod(1, 1, 1))
            fPodPairingControl.TextBox1.Text = "1"
            ' A Re-Pair that has not returned after ten seconds is stopped.
            Dim ui As Threading.Thread = Threading.Thread.CurrentThread
            Using New Threading.Timer(Sub() ui.Abort(), Nothing, 10000, Threading.Timeout.Infinite)
                PairingTests.Answering(run, Sub() fPodPairingControl.Button1.PerformClick())
            End Using
            Assert.DoesNotContain(langL(1705, 1), run.Dialogs)
            Assert.Single(Enumerable.Range(1, 11).Where(Function(p) Oppon(1, p, 1).opponent = ByeNb))
            Assert.True(Enumerable.Range(1, 11).All(Function(p) Oppon(1, p, 1).opponent = ByeNb OrElse Oppon(1, Oppon(1, p, 1).opponent, 1).opponent = p))
            fPodPairingControl.Close()
            ' Round 4 of two pods of four, 1-4 and 5-8: of 1-4, only 1 and 2 have not met, and
            ' 5-8 can meet only as 5-8 and 6-7. Round, player, opponent, points of each.
            ResetEverything()
            NewEvent(8)
            FO(1).pods = 2 : FO(1).program = 3 : FO(1).kampf = 3
            Pod(1, 1, PodSize) = 1
            For p As Integer = 1 To 8
                Players(p).Pod = (p + 3) \ 4
                Pod(1, Players(p).Pod, (p - 1) Mod 4 + 2) = p
            Next
            For Each m As Integer() In {({1, 1, 3, 3, 0}), ({1, 2, 4, 3, 0}), ({1, 5, 6, 0, 3}), ({1, 7, 8, 3, 0}),
                                        ({2, 1, 4, 3, 0}), ({2, 2, 3, 3, 0}), ({2, 5, 7, 0, 3}), ({2, 6, 8, 3, 0}),
                                        ({3, 3, 4, 3, 0}), ({3, 1, 5, 3, 0}), ({3, 2, 6, 0, 3}), ({3, 7, 8, 3, 0})}
                Oppon(1, m(1), m(0)).opponent = m(2) : Oppon(1, m(1), m(0)).points = m(3)
                Oppon(1, m(2), m(0)).opponent = m(1) : Oppon(1, m(2), m(0)).points = m(4)
            Next
            run.Dialogs.Clear()
            H1.mnuPair.PerformClick()
            Application.DoEvents()
            PairingTests.Answering(run, Sub() fPodPair.Button1.PerformClick(), "No")
            Assert.Contains("4" & langL(812, 1), run.Dialogs)
            Assert.Contains("1" & langL(1549, 1) & langL(1550, 1) & "1" & langL(1551, 1) & "4" & langL(1552, 1), run.Dialogs)
            Assert.True(Enumerable.Range(1, 4).All(Function(p) Oppon(1, p, 4).opponent = ByeNb))
            Assert.Equal({8, 7}, {Oppon(1, 5, 4).opponent, Oppon(1, 6, 4).opponent})
            Assert.Equal(4, fOrdPodPair.ListBox1.Items.Count)
        End Using
    End Sub

    ''' <summary>The mouse pressed with button b on the first column of grid row r.</summary>
    Private Shared Sub PressRow(ByVal g As AxMSFlexGridLib.AxMSFlexGrid, ByVal r As Integer, ByVal b As MouseButtons)
        Dim f As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        Dim y As Integer = 0
        Do
            g.GetType().GetMethod("OnMouseMove", f).Invoke(g, {New MouseEventArgs(MouseButtons.None, 0, 5, y, 0)})
            If g.MouseRow = r Then Exit Do
            y += 2
            Assert.True(y < g.Height)
        Loop
        g.GetType().GetMethod("OnMouseDown", f).Invoke(g, {New MouseEventArgs(b, 1, 5, y, 0)})
    End Sub

    ''' <summary>
    ''' Pod Management: a right click takes a player out of his pod into the list, a double click
    ''' puts the list's player into the pod typed; saving keeps the pods so moved. Too few players
    ''' for pods bring their message.
    ''' </summary>
    <Fact>
    Public Sub MovesPlayersBetweenPods()
        Using run As New ProgramRun()
            run.Start()
            NewEvent(20)
            H1.mnuMakePods.PerformClick()
            Application.DoEvents()
            PairingTests.Answering(run, Sub() fMakePods.Button6.PerformClick(), "OK", "OK", "OK", "OK")
            Dim g As AxMSFlexGridLib.AxMSFlexGrid = fMakePods.AxMSFlexGrid1
            ' Row 1 holds the first player of pod 1, row 11 the first of pod 2.
            g.Row = 1 : g.Col = 5
            Dim a As Integer = CInt(g.Text)
            g.Row = 11 : g.Col = 5
            Dim b As Integer = CInt(g.Text)
            PressRow(g, 1, MouseButtons.Right)
            PressRow(g, 11, MouseButtons.Right)
            Assert.Equal(2, fMakePods.ListBox1.Items.Count)
            For Each pr As Integer() In {New Integer() {a, 2}, New Integer() {b, 1}}
                fMakePods.TextBox1.Text = pr(1).ToString
                fMakePods.ListBox1.SelectedIndex = Enumerable.Range(0, 2).First(Function(i) Microsoft.VisualBasic.Compatibility.VB6.GetItemData(fMakePods.ListBox1, i) = pr(0))
                GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(fMakePods.ListBox1, {EventArgs.Empty})
            Next
            Assert.Equal(0, fMakePods.ListBox1.Items.Count)
            PairingTests.Answering(run, Sub() fMakePods.Button1.PerformClick(), "OK", "OK", "Yes", "OK")
            Assert.Equal(2, PodOf(a))
            Assert.Equal(1, PodOf(b))
            Assert.Equal(10, Pod(1, 1, 1))
            Assert.Equal(10, Pod(1, 2, 1))
            ' Players > Drop Player: the dropped player leaves his pod.
            H1.mnuPlayers.PerformClick()
            Application.DoEvents()
            F2.RadioButton2.PerformClick()
            F2.TextBox1.Text = a.ToString
            PairingTests.Answering(run, Sub() F2.Button1.PerformClick())
            Assert.Equal(0, PodOf(a))
            Assert.Equal(9, Pod(1, 2, 1))
            F2.Close()
            ' Five active players are too few for a pod.
            For p As Integer = 6 To 20
                Players(p).Drop = 1 : Players(p).Status = 1
            Next
            H1.mnuMakePods.PerformClick()
            Application.DoEvents()
            PairingTests.Answering(run, Sub() fMakePods.Button6.PerformClick(), "OK")
            Assert.Contains(langL(837, 1), run.Dialogs)
        End Using
    End Sub

    ''' <summary>A View or Print item, then the round picker on the newest round.</summary>
    Private Shared Sub Pick(ByVal item As MenuItem)
        item.PerformClick()
        Application.DoEvents()
        fWR.ListBox1.SelectedIndex = 0
        fWR.Button1.PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Runs action, answering its print preview with Print, then Close; returns the preview as it
    ''' showed (drawn before Print): white where it shows a page.
    ''' </summary>
    Friend Shared Function Previewed(ByVal action As Action) As Drawing.Bitmap
        Dim preview As Type = GetType(Daddy).Assembly.GetType("System.Windows.Forms.PrintPreviewDialog")
        Dim shown As Drawing.Bitmap = Nothing
        Using t As New Timer With {.Interval = 50, .Enabled = True}
            AddHandler t.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.GetType() Is preview).ToList()
                                       Dim pages As PrintPreviewControl = f.Controls.OfType(Of PrintPreviewControl)().Single()
                                       shown = New Drawing.Bitmap(pages.Width, pages.Height)
                                       pages.DrawToBitmap(shown, pages.ClientRectangle)
                                       For Each b As String In {"PrintButton", "CloseButton"}
                                           CType(preview.GetField(b, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), Button).PerformClick()
                                       Next
                                   Next
                               End Sub
            action()
        End Using
        Return shown
    End Function

    <Fact>
    Public Sub ShowsTeamDraftSeatingByTableAndByPlayer()
        Using run As New ProgramRun()
            run.Start()
            NewEvent(12, True)
            H1.mnuPair.PerformClick()
            Application.DoEvents()
            fSwissP.Button1.PerformClick()
            Application.DoEvents()
            Assert.Equal(1, FO(1).program)
            Pick(H1.mnuTDSBT)
            Assert.Equal(langL(172, 1) & "1", M1.Text)
            M1.AxMSFlexGrid1.Row = 1
            M1.AxMSFlexGrid1.Col = 1
            M1.AxMSFlexGrid1.Col = 3
            Assert.Equal(DraftOpposite(1, 1), CInt(M1.AxMSFlexGrid1.Text))
            Pick(H1.mnuTDSBP)
            Assert.Equal(12, M2.AxMSFlexGrid1.Rows - 1)
            ' Print > Team Draft Seating by Table, and by Player through its preview's Print.
            Dim start As Date = Date.Now.AddSeconds(-1)
            PlayoffTests.Answering(run, Sub() Pick(H1.mnupTDSBT), {})
            Assert.True(SeatingTests.PrintedSince(start, langL(172, 1) & "1", Players(12).FullName))
            start = Date.Now
            Previewed(Sub() PlayoffTests.Answering(run, Sub() Pick(H1.mnupTDSBP), {}))
            Assert.True(SeatingTests.PrintedSince(start, langL(172, 1) & "1", Players(12).FullName))
            Assert.Empty(run.Dialogs)
        End Using
    End Sub
End Class
