Imports System.Reflection

''' <summary>
''' Pairing a round, entering its results and viewing them (issue 6). The event is set up in the
''' global arrays as the event files and the player entry leave it; those are other forms' jobs.
''' </summary>
Public Class PairingTests

    ''' <summary>Event slot 1: n players, or teams of teamSize players, of a games format.</summary>
    Private Shared Sub NewEvent(ByVal n As Integer, Optional ByVal teamSize As Integer = 0)
        ' Finds the first games format whose ResultType is 1, with two game wins needed and no
        ' teams. The search starts at slot 1. Two wins is why a 3-0 entry is refused further down.
        Dim g As Integer = 1
        Do Until Games(g).ResultType = 1 AndAlso Games(g).WinnerMaxGames = 2 AndAlso Not Games(g).Team
            g += 1
        Loop
        ' These globals are set before ResetEverything and first run. FO(1) and Gfmtix are
        ' assigned only after first, so whatever those calls leave in them is replaced by the
        ' values below.
        nx = 1
        ResetEverything()
        ' The same name is the event's ident and the prefix of the TEST303.dat and TEST305.dat
        ' files that the match-results import writes.
        strTourns(1) = "TEST"
        ' The event's files in the test's working folder.
        swissdir = Environment.CurrentDirectory & Path.DirectorySeparatorChar
        first()
        Gfmtix = g
        ' pmwon 3 and pmdrawn 1 are the points that the results checks rely on. A 2-1 win gives
        ' the winner 3 and the loser 0, and a 1-1-1 draw gives each side 1.
        FO(1) = New EventData With {.ident = "TEST", .event_name = "Test event", .format = Games(g).format, .ar = 5,
            .RT = 1, .pc = True, .pmwon = 3, .pmdrawn = 1, .pover = 3, .tbmw = 3, .tbmd = 1, .tbdw = 3, .tbdd = 1}
        asp(1) = n
        ' Each player's id equals its slot. FullName takes a letter from the slot, so 1 gives
        ' "Player A" and 7 gives "Player G". Sanct is 1000 plus the slot, so player 1 has 1001,
        ' the number the PIN view masks.
        For i As Integer = 1 To n
            Players(i) = New person With {.id = i, .Enrolled = 1, .FirstName = "First" & i, .LastName = "Last" & i,
                                          .FullName = "Player " & Chr(64 + i), .Sanct = 1000 + i}
        Next
        ' Teams fill from consecutive slots. With n 10 and teamSize 2 there are 10 \ 2 = 5 teams,
        ' and team 3 gets players 5 and 6 with TeamSeed 1 and 2. Players beyond a whole number of
        ' teams get no Team value.
        If teamSize > 0 Then
            FO(1).Team = True
            FO(1).team_size = teamSize
            FO(1).teams = n \ teamSize
            For t As Integer = 1 To FO(1).teams
                Team(t) = New TeamData With {.id = t, .enrolled = 1, .TeamName = "Team " & t}
                For k As Integer = 1 To teamSize
                    Players((t - 1) * teamSize + k).Team = t
                    Players((t - 1) * teamSize + k).TeamSeed = k
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Runs action answering its message boxes with the buttons named, in turn (the program run's
    ''' own answering, with the default button, is held meanwhile); their texts go to run.Dialogs.
    ''' </summary>
    Friend Shared Sub Answering(ByVal run As ProgramRun, ByVal action As Action, ByVal ParamArray buttons() As String)
        ' Reads ProgramRun's private _answer timer by reflection so it can be paused. Otherwise
        ' its default-button answers would race with the buttons queued here.
        Dim own As Timer = CType(GetType(ProgramRun).GetField("_answer", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(run), Timer)
        Dim q As New Queue(Of String)(buttons)
        ' A Windows Forms timer ticks only while a message loop pumps on the UI thread. The modal
        ' loop of an open message box is such a loop, so every 50 ms each open box is found and
        ' answered.
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               ' The open forms are copied to a list first, because clicking a
                               ' button or closing a form changes Application.OpenForms during the
                               ' loop.
                               For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                   ' A form counts as a message box only if its type has a private
                                   ' instance field msgbox_text. Every other form is skipped.
                                   Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                   If text Is Nothing Then Continue For
                                   run.Dialogs.Add(CStr(text.GetValue(f)))
                                   ' The queue hands out one button name per box, in the order the
                                   ' boxes appear. Once it is used up, the box is closed rather
                                   ' than clicked, unless one of its buttons has empty text.
                                   Dim want As String = If(q.Count > 0, q.Dequeue(), "")
                                   Dim bs() As Button = CType(f.GetType().GetField("buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), Button())
                                   ' Accelerator ampersands are stripped, so a button captioned
                                   ' "&OK" matches "OK". Empty slots in the buttons array are
                                   ' passed over.
                                   Dim b As Button = bs.FirstOrDefault(Function(x) x IsNot Nothing AndAlso x.Text.Replace("&", "") = want)
                                   If b IsNot Nothing Then b.PerformClick() Else f.Close()
                               Next
                           End Sub
        ' The program run's own answering is stopped before the local timer starts. The Finally
        ' block disposes the local timer and restarts the run's timer even when action throws.
        own.Stop()
        t.Start()
        Try
            action()
        Finally
            t.Dispose()
            own.Start()
        End Try
    End Sub

    ''' <summary>Perform > Pairing and the Pair button of the Swiss pairing form.</summary>
    Private Shared Sub PairNext()
        ' DoEvents after each click lets the menu's work finish, so fSwissP is the pairing form
        ' the menu opened when its Pair button is clicked.
        H1.mnuPair.PerformClick()
        Application.DoEvents()
        fSwissP.Button1.PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>Edit > Results Entry: side A wins every open table of the current round 2-0.</summary>
    Private Shared Sub EnterAll()
        H1.mnuResults.PerformClick()
        Application.DoEvents()
        ' R1 is the results form the menu just opened. Every table still open in the current round
        ' gets side A winning 2-0 with no draws.
        For Each t As Integer In OpenTables(FO(1).program)
            Enter(R1, t, 2, 0, 0)
        Next
    End Sub

    Private Shared Sub Enter(ByVal form As frmResult1, ByVal t As Integer, ByVal a As Integer, ByVal b As Integer, ByVal d As Integer)
        ' The number typed is the table's displayed number, not its index. With a starting table
        ' of 21, index 1 is typed as "21".
        form.TextBox1.Text = CStr(TableNo(FO(1).program, t))
        form.TextBox2.Text = CStr(a)
        form.TextBox3.Text = CStr(b)
        form.TextBox4.Text = CStr(d)
        form.Button1.PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>A View item, then the round picker on the round index rounds back from the newest.</summary>
    Private Shared Sub View(ByVal item As MenuItem, ByVal back As Integer)
        ' back counts rounds from the newest. After round 2 is paired, 0 picks round 2 and 1 picks
        ' round 1.
        item.PerformClick()
        Application.DoEvents()
        fWR.ListBox1.SelectedIndex = back
        fWR.Button1.PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Reading a cell moves the grid's current Row and Col to it, and they stay there afterwards.
    ''' </summary>
    Private Shared Function Cell(ByVal grid As AxMSFlexGridLib.AxMSFlexGrid, ByVal row As Integer, ByVal col As Integer) As String
        grid.Row = row
        grid.Col = col
        Return grid.Text
    End Function

    <Fact>
    Public Sub PairsThreeRoundsOfSevenWithoutRematchAndOneByeEach()
        ' Player 7's awarded bye for round 1 must land on player 7. With seven players, each round
        ' has three tables and one bye.
        Using run As New ProgramRun()
            run.Start()
            NewEvent(7)
            ' An awarded bye for round 1 (the player entry's Byes field).
            Players(7).Byes = 1
            For r As Integer = 1 To 3
                PairNext()
                Assert.Equal(r, FO(1).program)
                If r = 1 Then Assert.Equal(ByeNb, Oppon(1, 7, 1).opponent)
                Dim byes As Integer = 0
                For p As Integer = 1 To 7
                    Dim o As Integer = Oppon(1, p, r).opponent
                    Assert.NotEqual(0, o)
                    ' Each bye goes to a player who had none before. Three rounds with one bye
                    ' each therefore give three different players a bye.
                    If o = ByeNb Then
                        byes += 1
                        For q As Integer = 1 To r - 1
                            Assert.NotEqual(ByeNb, Oppon(1, p, q).opponent)
                        Next
                    Else
                        ' Pairings are symmetric. Any opponent met in an earlier round counts as a
                        ' rematch and fails.
                        Assert.Equal(p, Oppon(1, o, r).opponent)
                        For q As Integer = 1 To r - 1
                            Assert.NotEqual(o, Oppon(1, p, q).opponent)
                        Next
                    End If
                Next
                Assert.Equal(1, byes)
                Assert.Equal(3, OpenTables(r).Count)
                ' The pairings window title ends in the round number. Right(" Round 1", 2) is "
                ' 1", and Val turns that into 1.
                Assert.Equal(r, CInt(Val(Strings.Right(M1.Text, 2))))
                If r = 1 Then
                    ' Pairing again before the results are in asks first; the default, Cancel,
                    ' keeps the round.
                    H1.mnuPair.PerformClick()
                    ' The warning is langL(12) followed by the round number. Answering it with the
                    ' default Cancel leaves round 1 and its three open tables as they were.
                    Assert.Contains(langL(12, 1) & "1", run.Dialogs)
                    Assert.Equal(1, FO(1).program)
                    Assert.Equal(3, OpenTables(1).Count)
                End If
                EnterAll()
                ' kampf catches up with program only once every table of the round has a result.
                Assert.Equal(r, FO(1).kampf)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub EntersAndCorrectsResultsAndRefusesOnesThatDoNotAddUp()
        Using run As New ProgramRun()
            run.Start()
            NewEvent(6)
            ' Edit > Starting Table Number 21, and player 5 on a fixed seat at the third table.
            H1.mnuTable.PerformClick()
            fStartingTable.TextBox2.Text = "21"
            fStartingTable.Button1.PerformClick()
            FO(1).FixedSeats = True
            Players(5).FixedSeat = 3
            PairNext()
            ' The first pairings row shows table 21 because of the starting table number set
            ' above. The fixed seat puts player 5 at table index 3.
            Assert.Equal("21", Cell(M1.AxMSFlexGrid1, 1, 0))
            Assert.True(Matches(1, 3, 1).a = 5 OrElse Matches(1, 3, 1).b = 5)
            H1.mnuResults.PerformClick()
            Dim m As matchesLayout = Matches(1, 2, 1)
            Enter(R1, 2, 2, 1, 0)
            Assert.Equal(3, Oppon(1, m.a, 1).points)
            Assert.Equal(0, Oppon(1, m.b, 1).points)
            ' res is 1 after one table's result, while kampf stays 0 until all three tables have
            ' one.
            Assert.Equal(1, FO(1).res)
            Assert.Equal(0, FO(1).kampf)
            ' A second entry for the same table replaces the first. Points go from 3 and 0 to 1
            ' each instead of adding up.
            Enter(R1, 2, 1, 1, 1)
            Assert.Equal(1, Oppon(1, m.a, 1).points)
            Assert.Equal(1, Oppon(1, m.b, 1).points)
            ' Three games won in a best of three, and a table the round does not have.
            Enter(R1, 1, 3, 0, 0)
            ' Three wins where two finish the match are refused with langL(129), langL(156) and
            ' the table number, here 21. Nothing is stored for that table.
            Assert.Contains(langL(129, 1) & " " & langL(156, 1) & " " & TableNo(1, 1), run.Dialogs)
            Assert.False(HasResult(1, 1))
            ' Tables are numbered from 21, so table 1 does not exist. The form answers with
            ' langL(258) and the number typed.
            R1.TextBox1.Text = "1"
            R1.Button1.PerformClick()
            Assert.Contains(langL(258, 1) & " 1", run.Dialogs)
            Enter(R1, 1, 0, 2, 0)
            Enter(R1, 3, 2, 0, 1)
            Assert.Equal(1, FO(1).kampf)
            Assert.Equal(3, Oppon(1, Matches(1, 1, 1).b, 1).points)
            ' A 2-0-1 entry keeps 2 as side A's games and 1 as the drawn games.
            Assert.Equal(2, Matches(1, 3, 1).da)
            Assert.Equal(1, Matches(1, 3, 1).dd)
            ' Button2 closes the results form, and R1 is Nothing afterwards.
            R1.Button2.PerformClick()
            Assert.Null(R1)
        End Using
    End Sub

    <Fact>
    Public Sub ShowsPairingsAndResultsOfAChosenRoundAndEditsAnEarlierRound()
        Using run As New ProgramRun()
            run.Start()
            NewEvent(6)
            PairNext()
            EnterAll()
            PairNext()
            Dim m As matchesLayout = Matches(1, 1, 1)

            View(H1.mnuPBT, 1)
            Assert.Equal(1, CInt(Val(Strings.Right(M1.Text, 2))))
            ' Four rows are one heading row and one row per table. Column 2 holds side A's name
            ' and column 5 holds side B's.
            Assert.Equal(4, M1.AxMSFlexGrid1.Rows)
            Assert.Equal(CStr(TableNo(1, 1)), Cell(M1.AxMSFlexGrid1, 1, 0))
            Assert.Equal(Players(m.a).FullName, Cell(M1.AxMSFlexGrid1, 1, 2))
            Assert.Equal(Players(m.b).FullName, Cell(M1.AxMSFlexGrid1, 1, 5))

            View(H1.mnuPBP, 0)
            Assert.Equal(2, CInt(Val(Strings.Right(M2.Text, 2))))
            Assert.Equal(7, M2.AxMSFlexGrid1.Rows)
            ' Player rows read as name, " #" and id. Column 1 holds the points so far and column 2
            ' the table of the shown round.
            Assert.Equal("Player A #1", Cell(M2.AxMSFlexGrid1, 1, 0))
            Dim t As Integer = Enumerable.Range(1, 3).First(Function(x) Matches(1, x, 2).a = 1 OrElse Matches(1, x, 2).b = 1)
            Assert.Equal(CStr(TableNo(2, t)), Cell(M2.AxMSFlexGrid1, 1, 2))
            Assert.Equal(CStr(Oppon(1, 1, 1).points), Cell(M2.AxMSFlexGrid1, 1, 1))

            View(H1.mnuPbPIN, 1)
            Assert.StartsWith(PINmask(1001, 1), Cell(M2.AxMSFlexGrid1, 1, 0))

            ' Results index 0 shows round 1, the round whose results are in, while pairings index
            ' 0 showed round 2.
            View(H1.mnuViewRBT, 0)
            Assert.Equal(Players(m.a).FullName, Cell(M1.AxMSFlexGrid1, 1, 1))
            Assert.Equal("2-0-0", Cell(M1.AxMSFlexGrid1, 1, 3))

            View(H1.mnuViewRBP, 0)
            Assert.Equal(7, M2.AxMSFlexGrid1.Rows)
            Dim row As Integer = Enumerable.Range(1, 6).First(Function(x) Cell(M2.AxMSFlexGrid1, x, 0) = Players(m.b).FullName & " #" & m.b)
            Assert.Equal("0-2-0", Cell(M2.AxMSFlexGrid1, row, 1))

            ' Edit > Special Editor, a licence option: round 1 corrected while round 2 is paired.
            UserConfig.SpecialEditor = True
            ' The Special Editor rewrites round 1 to 0-2 and swaps the points to 0 and 3. The
            ' current round stays 2, and kampf stays 1.
            H1.mnuSpecialEditor.PerformClick()
            fSpecialEditor.ComboBox1.SelectedIndex = 0
            fSpecialEditor.TextBox1.Text = CStr(TableNo(1, 1))
            fSpecialEditor.TextBox2.Text = "0"
            fSpecialEditor.TextBox3.Text = "2"
            fSpecialEditor.TextBox4.Text = "0"
            fSpecialEditor.Button1.PerformClick()
            Assert.Equal(0, Oppon(1, m.a, 1).points)
            Assert.Equal(3, Oppon(1, m.b, 1).points)
            Assert.Equal(2, FO(1).program)
            Assert.Equal(1, FO(1).kampf)
        End Using
    End Sub

    <Fact>
    Public Sub PairsTeamsShowsTeamPairingsAndTakesTeamResultsAndAnOrderedTeamRound()
        Using run As New ProgramRun()
            run.Start()
            ' Ten players in teams of two make five teams: two team matches and a bye team.
            NewEvent(10, 2)
            PairNext()
            Assert.Equal(1, FO(1).program)
            Assert.Equal(2, Enumerable.Range(1, 5).Count(Function(t) TMatches(1, t, 1).match > 0))
            Dim bye As Integer = Enumerable.Range(1, 5).Single(Function(e) Toppon(1, e, 1).opponent = ByeNb)
            ' The players meet seat against seat; the bye team's players have a bye.
            Dim tm As tmatchesLayout = TMatches(1, 1, 1)
            ' Seats meet seat against seat. Team a's seat k is player 2a-2+k, so if team 2 meets
            ' team 4, player 3 plays 7 and player 4 plays 8.
            Assert.Equal(2 * tm.b - 1, Oppon(1, 2 * tm.a - 1, 1).opponent)
            Assert.Equal(2 * tm.b, Oppon(1, 2 * tm.a, 1).opponent)
            Assert.Equal(ByeNb, Oppon(1, 2 * bye, 1).opponent)

            View(H1.mnuTPBM, 0)
            Assert.Equal(4, M1.AxMSFlexGrid1.Rows)
            Assert.Equal("Team " & tm.a, Cell(M1.AxMSFlexGrid1, 1, 2))
            Assert.Equal("Team " & tm.b, Cell(M1.AxMSFlexGrid1, 1, 5))
            View(H1.mnuTPBT, 0)
            Assert.Equal(6, M2.AxMSFlexGrid1.Rows)
            Assert.Equal("Team 1 #1", Cell(M2.AxMSFlexGrid1, 1, 0))
            ' The players by name, with their boards.
            View(H1.mnuPBP, 0)
            Assert.Equal(11, M2.AxMSFlexGrid1.Rows)
            Assert.Equal("Player A #1", Cell(M2.AxMSFlexGrid1, 1, 0))

            H1.mnuResults.PerformClick()
            ' Team tables take game-style entries. A 2-0 gives the team win 3 points, and a 1-1
            ' gives each team 1.
            Enter(R1, 1, 2, 0, 0)
            Enter(R1, 2, 1, 1, 0)
            Assert.Equal(3, Toppon(1, tm.a, 1).points)
            Assert.Equal(0, Toppon(1, tm.b, 1).points)
            Assert.Equal(1, Toppon(1, TMatches(1, 2, 1).b, 1).points)
            Assert.Equal(1, FO(1).kampf)

            PairNext()
            ' No team, including the bye team, has the same opponent in round 2 as in round 1,
            ' since a second bye would compare ByeNb with ByeNb.
            For e As Integer = 1 To 5
                Assert.NotEqual(Toppon(1, e, 1).opponent, Toppon(1, e, 2).opponent)
            Next
            H1.mnuResults.PerformClick()
            Enter(R1, 1, 2, 0, 0)
            Enter(R1, 2, 0, 2, 0)
            Assert.Equal(2, FO(1).kampf)

            ' Perform > Ordered Team Pairing: two tables and a bye, made by hand.
            H1.mnuOrdTeamPairing.PerformClick()
            ' Each pair taken leaves the list, so picking indexes 0 and 1 twice pairs teams 1-2
            ' and then 3-4. Both confirmations are answered OK.
            Answering(run, Sub()
                               fOrdPairT.ListBox1.SetSelected(0, True)
                               fOrdPairT.ListBox1.SetSelected(1, True)
                               fOrdPairT.Button1.PerformClick()
                               fOrdPairT.ListBox1.SetSelected(0, True)
                               fOrdPairT.ListBox1.SetSelected(1, True)
                               fOrdPairT.Button1.PerformClick()
                           End Sub, "OK", "OK")
            ' Button3 gives the remaining selected team, team 5, the bye, and Button5 stores the
            ' round as round 3.
            fOrdPairT.ListBox1.SetSelected(0, True)
            fOrdPairT.Button3.PerformClick()
            fOrdPairT.Button5.PerformClick()
            Assert.Equal(3, FO(1).program)
            Assert.Equal(New Integer() {1, 2}, {TMatches(1, 1, 3).a, TMatches(1, 1, 3).b})
            Assert.Equal(New Integer() {3, 4}, {TMatches(1, 2, 3).a, TMatches(1, 2, 3).b})
            Assert.Equal(ByeNb, Toppon(1, 5, 3).opponent)
        End Using
    End Sub

    <Fact>
    Public Sub PairsARoundByHandChangesToDraftPodsShowsItsRePairingAndChangesBackToSwiss()
        Using run As New ProgramRun()
            run.Start()
            NewEvent(4)
            PairNext()
            EnterAll()
            Dim m As matchesLayout = Matches(1, 1, 1)
            ' Perform > Ordered Pairing: round 2 repeats table 1 of round 1, once confirmed.
            H1.mnuOrdPairing.PerformClick()
            ' Opening ordered pairing shows langL(68) first.
            Assert.Contains(langL(68, 1), run.Dialogs)
            Dim a As Integer = Math.Min(m.a, m.b), b As Integer = Math.Max(m.a, m.b)
            ' List index is player number minus one, so the lower-numbered player of the round 1
            ' table comes first.
            fOrdPair.ListBox1.SetSelected(a - 1, True)
            fOrdPair.ListBox1.SetSelected(b - 1, True)
            Answering(run, Sub() fOrdPair.Button1.PerformClick(), "OK")
            ' Pairing a table of round 1 again asks for confirmation with langL(438) and both
            ' names.
            Assert.Contains(langL(438, 1) & vbCrLf & Players(a).FullName & " - " & Players(b).FullName, run.Dialogs)
            fOrdPair.Button5.PerformClick()
            ' Finishing with two players still unpaired is refused with a message ending in the
            ' round number, 2.
            Assert.Contains(langL(1551, 1).TrimStart(","c, " "c) & "2", run.Dialogs)
            fOrdPair.ListBox1.SetSelected(0, True)
            ' The two players already paired have left the list, so indexes 0 and 1 are the other
            ' two.
            fOrdPair.ListBox1.SetSelected(1, True)
            Answering(run, Sub() fOrdPair.Button1.PerformClick(), "OK")
            fOrdPair.Button5.PerformClick()
            Assert.Equal(2, FO(1).program)
            Assert.Equal(New Integer() {a, b}, {Matches(1, 1, 2).a, Matches(1, 1, 2).b})
            EnterAll()

            ' Perform > Change to Draft Pods, then View > Re-Pairings, then back to Swiss.
            Answering(run, Sub() H1.mnuChTD.PerformClick(), "OK", "OK", "OK", "OK")
            Assert.True(FO(1).Draft)
            H1.mnuRepair.PerformClick()
            Assert.Equal(2, fRepairings.ListBox1.Items.Count)
            ' The first re-pairing line starts with the round, two spaces, then langL(156) and
            ' round 2's first table number, followed by a colon.
            Assert.StartsWith(langL(41, 1) & "2  " & langL(156, 1) & " " & TableNo(2, 1) & ":", CStr(fRepairings.ListBox1.Items(0)))
            fRepairings.Close()
            Answering(run, Sub() H1.mnuChTS.PerformClick(), "OK", "OK", "OK")
            Assert.False(FO(1).Draft)
            Assert.Equal(2, FO(1).kampf)
        End Using
    End Sub

    <Fact>
    Public Sub ImportsTheMatchResultsOfTheRoundFromTheFloppyFiles()
        Using run As New ProgramRun()
            run.Start()
            NewEvent(6)
            PairNext()
            ' The round's files as another computer saved them with the results: per player
            ' round, opponent, points; per table round, table, a, b, games a, games b, drawn.
            Dim l305 As New List(Of String), l303 As New List(Of String)
            ' Table lines read round, table, a, b, games a, games b, drawn. Every table is
            ' recorded as 2-1 for side A.
            For t As Integer = 1 To 3
                Dim m As matchesLayout = Matches(1, t, 1)
                l303.Add(String.Join(",", 1, t, m.a, m.b, 2, 1, 0))
            Next
            For p As Integer = 1 To 6
                Dim o As Integer = Oppon(1, p, 1).opponent
                ' Player lines read round, opponent, points. Side A players get 3 and side B
                ' players get 0.
                l305.Add(String.Join(",", 1, o, If(Enumerable.Range(1, 3).Any(Function(t) Matches(1, t, 1).a = p), 3, 0)))
            Next
            File.WriteAllLines("A:\TEST303.dat", l303)
            File.WriteAllLines("A:\TEST305.dat", l305)
            H1.mnuMatchResults.PerformClick()
            fMatchResults.Button1.PerformClick()
            Assert.Equal(2, Matches(1, 2, 1).da)
            Assert.Equal(1, Matches(1, 2, 1).db)
            ' After import, table 2 holds 2 and 1 games, its side A has 3 points, and the round
            ' counts as complete.
            Assert.Equal(3, Oppon(1, Matches(1, 2, 1).a, 1).points)
            Assert.Equal(1, FO(1).kampf)
        End Using
    End Sub

    <Fact>
    Public Sub PrintsTheResultsEntrySlips()
        Using run As New ProgramRun()
            run.Start()
            ' Print > Results Entry Slips of a paired round go to the printer.
            NewEvent(6)
            PairNext()
            ' CUPS' PDF printer writes each job into $HOME/PDF (shared/NOTES.md).
            Dim pdf As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
            ' The start time is taken one second early so that a file stamped with coarse
            ' timestamps is still counted.
            Dim start As Date = Date.Now.AddSeconds(-1)
            H1.pmnuSlips.PerformClick()
            fSlips.Button1.PerformClick()
            Dim printed As Func(Of Boolean) = Function() Directory.Exists(pdf) AndAlso Directory.GetFiles(pdf).Any(Function(f) File.GetLastWriteTime(f) >= start)
            ' The check runs up to 121 times, 250 ms apart, which is about 30 seconds. A failure
            ' message lists the dialogs seen.
            For waited As Integer = 0 To 120
                If printed() Then Exit For
                Threading.Thread.Sleep(250)
            Next
            Assert.True(printed(), String.Join(" | ", run.Dialogs))
        End Using
    End Sub

    <Fact>
    Public Sub TotalsTheNationalTeamsOfAnIndividualWorldsEvent()
        Using run As New ProgramRun()
            run.Start()
            NewEvent(6)
            FO(1).tWorld = True
            For p As Integer = 1 To 6
                ' Players 1-3 are DEN and players 4-6 are SWE.
                Players(p).ScCode = If(p <= 3, "DEN", "SWE")
            Next
            PairNext()
            EnterAll()
            H1.mnuStandings.PerformClick()
            Assert.Equal(2, WorldsTeamCount)
            ' Three 2-0 wins hand out 9 points in all, so SWE has 9 minus den. Since 9 is odd, the
            ' totals never tie. For example, den 6 puts DEN first with 6 and SWE second with 3.
            Dim den As Integer = Enumerable.Range(1, 3).Sum(Function(p) Oppon(1, p, 1).points)
            Dim first As Integer = If(den >= 9 - den, 1, 2)
            Assert.Equal(If(first = 1, "DEN", "SWE"), WorldsMatrix(1, 1))
            Assert.Equal(CStr(Math.Max(den, 9 - den)), WorldsMatrix(1, 2))
            Assert.Equal(CStr(Math.Min(den, 9 - den)), WorldsMatrix(2, 2))
            ' Column 6 of the top row holds 1 when DEN leads and 2 when SWE leads.
            Assert.Equal(CStr(first), WorldsMatrix(1, 6))
        End Using
    End Sub
End Class
