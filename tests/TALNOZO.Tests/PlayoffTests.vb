Imports System.Reflection

''' <summary>
''' The cut, the playoff and single elimination (issue 8). The event is set up in the global arrays
''' as the event files and the player entry leave it; its Swiss rounds are paired and entered
''' through the program's own menus.
''' </summary>
Public Class PlayoffTests
    Implements IDisposable

    ''' <summary>Event slot 1: n players of a games format (best of three).</summary>
    Private Shared Sub NewEvent(ByVal n As Integer)
        Dim g As Integer = 1
        Do Until Games(g).ResultType = 1 AndAlso Games(g).WinnerMaxGames = 2 AndAlso Not Games(g).Team AndAlso Not Games(g).Draft
            g += 1
        Loop
        nx = 1
        ResetEverything()
        strTourns(1) = "TEST"
        swissdir = Environment.CurrentDirectory & Path.DirectorySeparatorChar
        first()
        Gfmtix = g
        FO(1) = New EventData With {.ident = "TEST", .event_name = "Test event", .format = Games(g).format, .ar = 5,
            .RT = 1, .pc = True, .pmwon = 3, .pmdrawn = 1, .pover = 3, .tbmw = 3, .tbmd = 1, .tbdw = 3, .tbdd = 1}
        asp(1) = n
        For i As Integer = 1 To n
            Players(i) = New person With {.id = i, .Enrolled = 1, .FirstName = "First" & i, .LastName = "Last" & i,
                                          .FullName = "Player " & Chr(64 + i), .Sanct = 1000 + i}
        Next
        UserConfig.Cut = True
        UserConfig.Playoff = True
    End Sub

    ''' <summary>
    ''' Runs action answering its message boxes with the buttons named and its input boxes with the
    ''' texts given, in turn, and other dialogs with OK (the program run's own answering is held meanwhile); the message
    ''' texts go to run.Dialogs.
    ''' </summary>
    Friend Shared Sub Answering(ByVal run As ProgramRun, ByVal action As Action, ByVal inputs() As String, ByVal ParamArray buttons() As String)
        Dim own As Timer = CType(GetType(ProgramRun).GetField("_answer", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(run), Timer)
        Dim q As New Queue(Of String)(buttons)
        Dim qi As New Queue(Of String)(inputs)
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                   Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                   If text IsNot Nothing Then
                                       run.Dialogs.Add(CStr(text.GetValue(f)))
                                       Dim want As String = If(q.Count > 0, q.Dequeue(), "")
                                       Dim bs() As Button = CType(f.GetType().GetField("buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), Button())
                                       Dim b As Button = bs.FirstOrDefault(Function(x) x IsNot Nothing AndAlso x.Text.Replace("&", "") = want)
                                       If b IsNot Nothing Then b.PerformClick() Else f.Close()
                                   ElseIf f.GetType() Is GetType(Form) AndAlso f.AcceptButton IsNot Nothing AndAlso f.Controls.OfType(Of TextBox)().Count = 1 Then
                                       ' Mono's input box: a plain form with one text box.
                                       Dim box As TextBox = f.Controls.OfType(Of TextBox)().First()
                                       box.Text = If(qi.Count > 0, qi.Dequeue(), "")
                                       CType(f.AcceptButton, Button).PerformClick()
                                   ElseIf f.GetType().Assembly Is GetType(Form).Assembly AndAlso f.AcceptButton IsNot Nothing Then
                                       ' The printing's font and print dialogs: OK.
                                       CType(f.AcceptButton, Button).PerformClick()
                                   End If
                               Next
                           End Sub
        own.Stop()
        t.Start()
        Try
            action()
        Finally
            t.Dispose()
            own.Start()
        End Try
    End Sub

    ''' <summary>Edit > Results Entry: every open table of the round gets games a-b (side A wins 2-0 unless told); then Close.</summary>
    Friend Shared Sub EnterAll(ByVal r As Integer, Optional ByVal a As String = "2", Optional ByVal b As String = "0")
        H1.mnuResults.PerformClick()
        Application.DoEvents()
        For Each t As Integer In OpenTables(r)
            R1.TextBox1.Text = CStr(TableNo(r, t))
            R1.TextBox2.Text = a
            R1.TextBox3.Text = b
            R1.TextBox4.Text = "0"
            R1.Button1.PerformClick()
        Next
        R1.Button2.PerformClick()
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub CutsASwissEventToItsTopEightAndPlaysTheirPlayoffToTheFinal()
        Using run As New ProgramRun()
            run.Start()
            NewEvent(10)
            For r As Integer = 1 To 2
                H1.mnuPair.PerformClick()
                fSwissP.Button1.PerformClick()
                EnterAll(r)
            Next
            Assert.Equal(2, FO(1).kampf)

            ' Perform > Cut: 12 is more than the field, and is asked again; 8 cuts two.
            Answering(run, Sub() H1.mnuCut.PerformClick(), {"12", "8"}, "OK", "OK")
            Assert.Contains(langL(129, 1), run.Dialogs)
            Assert.Equal(8, FO(1).cut)
            Assert.Equal(2, Enumerable.Range(1, 10).Count(Function(p) Players(p).Status = 77))
            Assert.NotNull(fTieOptions)
            Dim top As Integer = CInt(SMA(1, 1, 3))

            ' Perform > Playoff Pairing ends the Swiss part, and the playoff window pairs the 8.
            Answering(run, Sub() H1.mnuPlayoffPairing.PerformClick(), {}, "Yes")
            Assert.Equal(2, FO(1).ar)
            fPlayoff.CheckBox2.Checked = True
            Answering(run, Sub() fPlayoff.Button6.PerformClick(), {}, "Yes")
            Assert.Equal(8, selimasp(1))
            Assert.Equal(3, FO(1).POar)
            Assert.Equal(top, Matches(1, 1, 3).a)
            fPlayoff.Button4.PerformClick()
            Application.DoEvents()
            ' Results and F7 round by round: side A (the better seed's row) wins each match, table t
            ' seats the winners of tables 2t - 1 and 2t, and only the final adds the match for third.
            For k As Integer = 1 To 3
                If k > 1 Then H1.mnuPair.PerformClick()
                Assert.Equal(k, FO(1).POProgram)
                Assert.Equal(If(k = 3, 2, 8 \ CInt(2 ^ k)), OpenTables(2 + k).Count)
                For t As Integer = 1 To If(k > 1, 8 \ CInt(2 ^ k), 0)
                    Assert.Equal({Matches(1, 2 * t - 1, 1 + k).a, Matches(1, 2 * t, 1 + k).a}, {Matches(1, t, 2 + k).a, Matches(1, t, 2 + k).b})
                Next
                EnterAll(2 + k)
                Assert.Equal(k, FO(1).POKampf)
            Next
            Assert.Equal({Matches(1, 1, 4).b, Matches(1, 2, 4).b}, {Matches(1, 2, 5).a, Matches(1, 2, 5).b})
            Assert.Equal(top, PlayoffSide(1, 3, True))
            Answering(run, Sub() H1.mnuPair.PerformClick(), {}, "OK")
            Assert.Equal(3, FO(1).POProgram)

            ' View > Playoff Brackets shows the winner; Print Brackets lists the three rounds.
            H1.mnuBrackets.PerformClick()
            Assert.Equal(Players(top).FullName, fPlayoff1.C29.Text)
            Dim pdf As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
            Dim start As Date = Date.Now.AddSeconds(-1)
            Answering(run, Sub() fPlayoff1.Command3.PerformClick(), {})
            Dim printed As Func(Of Boolean) = Function() Directory.Exists(pdf) AndAlso Directory.GetFiles(pdf).Any(Function(f) File.GetLastWriteTime(f) >= start)
            For waited As Integer = 0 To 120
                If printed() Then Exit For
                Threading.Thread.Sleep(250)
            Next
            Assert.True(printed(), String.Join(" | ", run.Dialogs))
        End Using
    End Sub

    ''' <summary>
    ''' Draft seating of the top 8, from the playoff window and from View > Playoff Brackets: seat n
    ''' holds seed n; the playoff window closes its seating when it is left.
    ''' </summary>
    <Fact>
    Public Sub SeatsThePlayoffsTopEightAtTheDraftTableInStandingsOrder()
        Using run As New ProgramRun()
            run.Start()
            NewEvent(8)
            For r As Integer = 1 To 2
                H1.mnuPair.PerformClick()
                fSwissP.Button1.PerformClick()
                EnterAll(r)
            Next
            Answering(run, Sub() H1.mnuPlayoffPairing.PerformClick(), {}, "Yes")
            fPlayoff.Button6.PerformClick()
            fPlayoff.Button12.PerformClick()
            Application.DoEvents()
            Assert.Equal(fPlayoff.Left + fPlayoff.Width, fDraftSeating.Left)
            Dim seats() As Label = {fDraftSeating.Label2, fDraftSeating.Label3, fDraftSeating.Label4, fDraftSeating.Label5,
                                    fDraftSeating.Label6, fDraftSeating.Label7, fDraftSeating.Label8, fDraftSeating.Label9}
            For n As Integer = 1 To 8
                Assert.Equal(n & ". " & Players(CInt(SMA(1, n, 3))).FullName, seats(n - 1).Text)
            Next
            Assert.Equal(langL(210, 1), fDraftSeating.Label1.Text)
            fPlayoff.Button4.PerformClick()
            Application.DoEvents()
            Assert.Null(fDraftSeating)
            H1.mnuBrackets.PerformClick()
            fPlayoff1.Command5.PerformClick()
            Application.DoEvents()
            Assert.Equal(Players(CInt(SMA(1, 1, 3))).FullName, Mid(fDraftSeating.Label2.Text, 4))
        End Using
    End Sub

    ''' <summary>
    ''' Random Pairing in the playoff window of a team elimination event of 11 teams of three (33
    ''' active players): a bracket of 8 draws 8 different teams.
    ''' </summary>
    <Fact>
    Public Sub DrawsATeamEventsBracketOfEightAtRandom()
        Using run As New ProgramRun()
            run.Start()
            NewEvent(33)
            FO(1).Selim = True : FO(1).Team = True : FO(1).team_size = 3 : FO(1).teams = 11
            For t As Integer = 1 To 11
                Team(t) = New TeamData With {.id = t, .enrolled = 1, .TeamName = "Team " & t, .p1 = 3 * t - 2, .p2 = 3 * t - 1, .p3 = 3 * t}
            Next
            H1.mnuPlayoffPairing.PerformClick()
            selimasp(1) = 8
            ' A draw that never ends ends the test run instead.
            Using guard As New Threading.Timer(Sub(s) Environment.FailFast("Random Pairing did not end"), Nothing, 20000, Threading.Timeout.Infinite)
                fPlayoff.Button11.PerformClick()
            End Using
            Assert.Equal(8, selimasp(1))
            Assert.Equal(8, Enumerable.Range(1, 8).Select(Function(s) selim(1, s, 2)).Where(Function(t) t >= 1 AndAlso t <= 11).Distinct().Count())
        End Using
    End Sub

    ''' <summary>Perform > Pairing of a single elimination event, round by round to its winner.</summary>
    <Theory>
    <InlineData(8, 3, 0)>
    <InlineData(6, 3, 2)>
    Public Sub PairsASingleEliminationEventToItsWinner(ByVal n As Integer, ByVal rounds As Integer, ByVal byes As Integer)
        Using run As New ProgramRun()
            run.Start()
            NewEvent(n)
            FO(1).Selim = True
            FO(1).ar = 0
            For r As Integer = 1 To rounds
                Answering(run, Sub() H1.mnuPair.PerformClick(), {}, "OK")
                fSingleElimPairing.Button1.PerformClick()
                Assert.Equal(r, FO(1).program)
                Assert.Equal(rounds, FO(1).ar)
                Dim active As Integer = Enumerable.Range(1, n).Count(Function(p) Players(p).Drop = 0)
                Dim bye As Integer = Enumerable.Range(1, n).Count(Function(p) Oppon(1, p, r).opponent = ByeNb)
                If r = 1 Then Assert.Equal(byes, bye)
                Assert.Equal(CInt(2 ^ (rounds - r + 1)), If(r = 1, active + bye, active))
                EnterAll(r)
            Next
            Dim finalists As Integer() = {Matches(1, 1, rounds).a, Matches(1, 1, rounds).b}
            Answering(run, Sub() H1.mnuPair.PerformClick(), {}, "OK")
            fSingleElimPairing.Button1.PerformClick()
            Assert.Equal(0, Players(finalists(0)).Drop)
            Assert.Equal(rounds, Players(finalists(1)).Drop)
            Assert.Contains(Players(finalists(0)).FullName, String.Join(" ", run.Dialogs))
            ' Once the winner stands, pairing has nothing left to do.
            H1.mnuPair.PerformClick()
            Application.DoEvents()
            Assert.Contains(langL(92, 1), run.Dialogs)
        End Using
    End Sub

    ''' <summary>
    ''' F7 on a double elimination event of 6 players pairs round by round until one is left: a
    ''' player goes to the losers' bracket after one loss and is out after two; Edit > Results
    ''' first closes the double elimination window.
    ''' </summary>
    <Fact>
    Public Sub PairsADoubleEliminationEventToItsWinner()
        Using run As New ProgramRun()
            run.Start()
            NewEvent(6)
            FO(1).DoubleElim = True
            FO(1).ar = 0
            Dim r, a, b As Integer
            Dim alive As Func(Of Integer) = Function() Enumerable.Range(1, 6).Count(Function(p) Players(p).Drop = 0)
            Do
                H1.mnuPair.PerformClick()
                Application.DoEvents()
                If FO(1).program = r Then Exit Do
                r += 1
                Assert.Equal(r, FO(1).program)
                For t As Integer = 1 To 6
                    If TableEntries(r, t, a, b) AndAlso alive() > 2 Then Assert.Equal(Players(a).DoubleBracket, Players(b).DoubleBracket)
                Next
                EnterAll(r)
                Assert.Contains(langL(2095, 1), run.Dialogs)
                Assert.Null(fDouble)
            Loop While r < 20
            Assert.Equal(1, alive())
            Dim losses As Func(Of Integer, Integer) = Function(p) Enumerable.Range(1, r).Count(Function(q) Oppon(1, p, q).opponent > 0 AndAlso Oppon(1, p, q).opponent <> ByeNb AndAlso Oppon(1, p, q).points < Oppon(1, Oppon(1, p, q).opponent, q).points)
            Dim winner As Integer = Enumerable.Range(1, 6).Single(Function(p) Players(p).Drop = 0)
            Assert.True(losses(winner) < 2)
            For p As Integer = 1 To 6
                If p <> winner Then Assert.Equal(2, losses(p)) : Assert.Equal(3, Players(p).DoubleBracket) : Assert.Equal(1, Players(p).Status)
            Next
            Assert.Contains(Players(winner).FullName, String.Join(" ", run.Dialogs))
        End Using
    End Sub

    ''' <summary>
    ''' Edit > Risk 2210 on a board game event: a game with one player entered is turned away; a
    ''' game of four is won by the most points, then units, and goes into the round and the files.
    ''' </summary>
    <Fact>
    Public Sub EntersTheGamesOfARisk2210Event()
        Using run As New ProgramRun()
            run.Start()
            NewEvent(5)
            FO(1).BoardGame = True
            H1.mnuRisk2210.PerformClick()
            Dim f As frmRisk2210 = fRisk2210
            Dim enter As Action(Of Integer, String, String) = Sub(i, pts, units)
                                                                  f.ListBox1.SelectedIndex = i
                                                                  f.TextBox1.Text = pts
                                                                  f.TextBox2.Text = units
                                                                  f.Button1.PerformClick()
                                                              End Sub
            enter(0, "12", "3")
            f.Button3.PerformClick()
            Assert.Contains(langL(1808, 1), run.Dialogs)
            Assert.Equal(0, FO(1).kampf)
            enter(1, "20", "4")
            enter(2, "20", "9")
            enter(3, "5", "1")
            f.Button3.PerformClick()
            Assert.Equal(1, FO(1).kampf)
            Assert.Equal(1, Oppon(1, 3, 1).opponent)
            Assert.Equal(0, Oppon(1, 2, 1).opponent)
            Assert.Equal(20, Oppon(1, 2, 1).points)
            Assert.Equal(9, Players(3).Risk2210Units)
            Assert.Equal({"1003,1001", "1003,1002", "1003,1004"}, File.ReadAllLines(FileRisk2(1)).OrderBy(Function(x) x).ToArray())
            Assert.Equal(4, File.ReadAllLines(FileRisk(1)).Length)
            Assert.Equal(langL(41, 1) & "2", f.Label1.Text)
        End Using
    End Sub

    ''' <summary>Leaves no event open for the next test's program run.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        nx = 0
    End Sub
End Class
