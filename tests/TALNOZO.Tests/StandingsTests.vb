Imports System.Reflection

''' <summary>
''' Standings, special standings, composite standings and the copy to file (issue 7), on events
''' made from the program's menus: created (File > Create), their players enrolled in the arrays as
''' the player entry leaves them, paired (Perform > Pairing) and their results entered.
''' </summary>
Public Class StandingsTests

    ''' <summary>The program's start, with the events folder and the file dialogs' desktop in the test's folder.</summary>
    Private Shared Function StartIn(ByVal run As ProgramRun) As Daddy
        Dim main As Daddy = run.Start()
        swissdir = Environment.CurrentDirectory & Path.DirectorySeparatorChar
        Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", Environment.CurrentDirectory)
        H2.Close()
        Return main
    End Function

    ''' <summary>
    ''' File > Create Tournament of Magic - Standard (tiebreakers OMWP, CGWP, OGWP), five rounds, with
    ''' n players A, B, ... (DCI numbers 1001, 1002, ...), who are then enrolled and saved.
    ''' </summary>
    Private Shared Sub NewEvent(ByVal main As Daddy, ByVal name As String, ByVal n As Integer)
        main.mnuCreate.PerformClick()
        Dim grid As AxMSFlexGridLib.AxMSFlexGrid = fGameSelection.AxMSFlexGrid2
        grid.Col = 1
        For r As Integer = 1 To grid.Rows - 1
            grid.Row = r
            If grid.Text = "16" Then Exit For
        Next
        grid.Col = 0
        grid.GetType().GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, New Object() {New KeyEventArgs(Keys.Enter)})
        fGameSelection.Button1.PerformClick()
        fCreate.TextBox1.Text = name : fCreate.TextBox7.Text = "5"
        fCreate.TextBox2.Text = Today.ToString("MM/dd/yy") : fCreate.TextBox3.Text = fCreate.TextBox2.Text
        fCreate.Button1.PerformClick()
        Application.DoEvents()
        For i As Integer = 1 To n
            Players(i) = New person With {.id = i, .Enrolled = 1, .FirstName = "First" & i, .LastName = "Last" & i,
                                          .FullName = "Player " & Chr(64 + i), .Sanct = 1000 + i, .Clan = ""}
        Next
        asp(nx) = n
        SavePlayers()
    End Sub

    ''' <summary>Perform > Pairing and the Pair button of the Swiss pairing form.</summary>
    Friend Shared Sub PairNext()
        H1.mnuPair.PerformClick()
        Application.DoEvents()
        fSwissP.Button1.PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Edit > Results Entry of the first open tables of the current round: the player with the lower
    ''' number wins 2-0, 2-1 or draws 1-1-1, table by table in turn.
    ''' </summary>
    Friend Shared Sub EnterRound(Optional ByVal tables As Integer = 99)
        Dim scores(,) As Integer = {{2, 0, 0}, {2, 1, 0}, {1, 1, 1}}
        Dim i As Integer
        H1.mnuResults.PerformClick()
        Application.DoEvents()
        For Each t As Integer In OpenTables(FO(nx).program).Take(tables)
            Dim m As matchesLayout = Matches(nx, t, FO(nx).program)
            R1.TextBox1.Text = CStr(TableNo(FO(nx).program, t))
            R1.TextBox2.Text = CStr(scores(i Mod 3, If(m.a < m.b, 0, 1)))
            R1.TextBox3.Text = CStr(scores(i Mod 3, If(m.a < m.b, 1, 0)))
            R1.TextBox4.Text = CStr(scores(i Mod 3, 2))
            R1.Button1.PerformClick()
            Application.DoEvents()
            i += 1
        Next
    End Sub

    ''' <summary>
    ''' Runs action answering its message boxes with the buttons named, in turn (their texts go to
    ''' run.Dialogs), a file dialog with the name the program proposes in the test's folder and any
    ''' other dialog (font, page setup, printer) with OK.
    ''' </summary>
    Private Shared Sub Answering(ByVal run As ProgramRun, ByVal action As Action, ByVal ParamArray buttons() As String)
        Dim inside As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        Dim own As Timer = CType(GetType(ProgramRun).GetField("_answer", inside).GetValue(run), Timer)
        Dim q As New Queue(Of String)(buttons)
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                   Dim text As FieldInfo = f.GetType().GetField("msgbox_text", inside)
                                   If text IsNot Nothing Then
                                       run.Dialogs.Add(CStr(text.GetValue(f)))
                                       Dim want As String = If(q.Count > 0, q.Dequeue(), "")
                                       Dim b As Button = CType(f.GetType().GetField("buttons", inside).GetValue(f), Button()).FirstOrDefault(Function(x) x IsNot Nothing AndAlso x.Text.Replace("&", "") = want)
                                       If b IsNot Nothing Then b.PerformClick() Else f.Close()
                                   ElseIf f.Modal AndAlso f.Visible AndAlso f.AcceptButton IsNot Nothing Then
                                       Dim owner As Object = f.GetType().GetField("owner", inside).GetValue(f)
                                       If TypeOf owner Is FileDialog Then
                                           ' What Save does with the name, without Mono's note of recently used files.
                                           Dim dialog As FileDialog = CType(owner, FileDialog)
                                           dialog.FileName = Path.Combine(Environment.CurrentDirectory, Path.GetFileName(dialog.FileName))
                                           GetType(FileDialog).GetMethod("CleanupOnClose", inside).Invoke(dialog, Nothing)
                                           f.DialogResult = DialogResult.OK
                                       Else
                                           Dim ok As Button = CType(f.AcceptButton, Button)
                                           f.BeginInvoke(New Action(Sub() ok.PerformClick()))
                                       End If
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

    ''' <summary>
    ''' The text of the page the printer made after since that holds expected (CUPS' PDF printer
    ''' writes into $HOME/PDF, or a queue named in PRINTER into the folder of its name there).
    ''' </summary>
    Private Shared Function Printed(ByVal since As Date, ByVal expected As String) As String
        Dim folder As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), If(Environment.GetEnvironmentVariable("PRINTER"), "PDF"))
        Dim waited As Stopwatch = Stopwatch.StartNew()
        Do While waited.ElapsedMilliseconds < 60000
            If Directory.Exists(folder) Then
                For Each pdf As String In Directory.GetFiles(folder, "*.pdf").Where(Function(x) File.GetLastWriteTime(x) >= since)
                    Dim p As Process = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                    Dim text As String = p.StandardOutput.ReadToEnd()
                    p.WaitForExit()
                    If text.Contains(expected) Then Return text
                Next
            End If
            Threading.Thread.Sleep(500)
        Loop
        Return ""
    End Function

    Private Shared Function Cell(ByVal row As Integer, ByVal col As Integer) As String
        With fStandings.AxMSFlexGrid1
            .Row = row
            .Col = col
            Return .Text
        End With
    End Function

    ''' <summary>The standings' rows as (rank, number, name, points, tiebreakers ...) from row 2 on.</summary>
    Friend Shared Function Rows() As List(Of String())
        Return Enumerable.Range(2, fStandings.AxMSFlexGrid1.Rows - 2).Select(Function(r) Enumerable.Range(0, fStandings.AxMSFlexGrid1.Cols).Select(Function(c) Cell(r, c)).ToArray()).ToList()
    End Function

    ''' <summary>A player's points from round first to round last.</summary>
    Private Shared Function Points(ByVal p As Integer, ByVal first As Integer, ByVal last As Integer) As Integer
        Return Enumerable.Range(first, last - first + 1).Sum(Function(r) Oppon(nx, p, r).points)
    End Function

    ''' <summary>
    ''' A player's opponents' match-win percentage after round last, worked out by hand from the
    ''' rounds' results: each opponent's wins and draws weighted as the event weighs them, over its
    ''' matches, but never below a third; the mean over the opponents played.
    ''' </summary>
    Private Shared Function HandOMWP(ByVal p As Integer, ByVal last As Integer) As Double
        Dim mwp As Func(Of Integer, Double) =
            Function(o)
                Dim won As Integer = Enumerable.Range(1, last).Count(Function(r) Oppon(nx, o, r).points = FO(nx).pmwon)
                Dim drawn As Integer = Enumerable.Range(1, last).Count(Function(r) Oppon(nx, o, r).points = FO(nx).pmdrawn)
                Return Math.Max(100 / 3, (won * FO(nx).tbmw + drawn * FO(nx).tbmd) * 100 / (last * FO(nx).tbmw))
            End Function
        Return Enumerable.Range(1, last).Average(Function(r) mwp(Oppon(nx, p, r).opponent))
    End Function

    <Fact>
    Public Sub StandingsAfterEachRoundRankByPointsThenTheTiebreakersAndAreCopiedToFiles()
        Using run As New ProgramRun()
            Dim main As Daddy = StartIn(run)
            NewEvent(main, "Standings", 8)
            ' Standings of a round not yet played are refused, each with its own message.
            main.mnuStandings.PerformClick()
            main.mnupStandings.PerformClick()
            main.mnuStanProvi.PerformClick()
            Assert.Equal({langL(46, 1), langL(22, 1), langL(47, 1)}, run.Dialogs)
            Assert.Null(fStandings)

            Dim tb() As Integer = {Games(Gfmtix).Tiebreaker1, Games(Gfmtix).Tiebreaker2, Games(Gfmtix).Tiebreaker3}
            For r As Integer = 1 To 2
                PairNext()
                EnterRound()
                main.mnuStandings.PerformClick()
                Assert.Equal(langL(610, 1) & r, fStandings.Text)
                Assert.Equal(tb.Select(Function(k) FindTiebreakerShort(k)), {Cell(0, 4), Cell(0, 5), Cell(0, 6)})
                Dim list As List(Of String()) = Rows()
                Assert.Equal(8, list.Count)
                For i As Integer = 0 To 7
                    Dim p As Integer = CInt(list(i)(1))
                    Assert.Equal(CStr(i + 1), list(i)(0))
                    Assert.Equal(Players(p).FullName, list(i)(2))
                    Assert.Equal(CStr(Points(p, 1, r)), list(i)(3))
                    Assert.Equal(decimal4(HandOMWP(p, r)).Trim(), list(i)(4))
                    ' Points first, then the tiebreakers in their order.
                    If i > 0 Then
                        Dim above() As Double = list(i - 1).Skip(3).Take(4).Select(Function(v) Val(v)).ToArray()
                        Dim here() As Double = list(i).Skip(3).Take(4).Select(Function(v) Val(v)).ToArray()
                        Dim k As Integer = 0
                        Do While k < 4 AndAlso above(k) = here(k)
                            k += 1
                        Loop
                        Assert.True(k = 4 OrElse above(k) > here(k), String.Join(" ", list(i)))
                    End If
                Next
            Next
            main.mnuStanRange.PerformClick()
            Assert.Equal(langL(746, 1), run.Dialogs.Last())

            ' Perform > Copy to file > Standings, as text; then the pairings and the results of
            ' round 2, each from its window, as web pages.
            Answering(run, Sub() main.mnuCTFstandings.PerformClick(), "No")
            Dim lines() As String = File.ReadAllLines(FO(nx).ident & "_S02")
            Assert.StartsWith("Standings, " & langL(610, 1) & "2, ", lines(0))
            Assert.Equal(String.Join(vbTab, {Cell(2, 0), Cell(2, 2), Cell(2, 3), Cell(2, 4), Cell(2, 5), Cell(2, 6)}), lines(4))
            Assert.Equal(12, lines.Length)
            main.mnuPBT.PerformClick()
            fWR.Button1.PerformClick()
            Answering(run, Sub() main.mnuCTFpairings.PerformClick(), "Yes")
            Dim page As String = File.ReadAllText(FO(nx).ident & "PT02.htm")
            For t As Integer = 1 To 4
                Assert.Contains(Players(Matches(nx, t, 2).a).FullName, page)
            Next
            main.mnuViewRBT.PerformClick()
            fWR.Button1.PerformClick()
            Answering(run, Sub() main.mnuCTFresults.PerformClick(), "Yes")
            page = File.ReadAllText(FO(nx).ident & "RT02.htm")
            For t As Integer = 1 To 4
                Dim m As matchesLayout = Matches(nx, t, 2)
                Assert.Contains(" " & m.da & "-" & m.db & "-" & m.dd & " ", page)
            Next
            Assert.Contains(langL(110, 1) & Path.GetFullPath(FO(nx).ident & "RT02.htm"), run.Dialogs)
        End Using
    End Sub

    ''' <summary>
    ''' Eight players over four rounds of a pro event: B and E pros, age groups 1, 2, 0, 1, 2, 0, 1, 2
    ''' and clans Lions (A, D, written lions) and Bears (C).
    ''' </summary>
    Private Shared Sub SpecialEvent(ByVal main As Daddy)
        NewEvent(main, "Special", 8)
        ' As the event's setup leaves a pro event.
        FO(nx).ProFlag = True
        Players(2).ProFlag = 1 : Players(5).ProFlag = 1
        For p As Integer = 1 To 8
            Players(p).AgeGroup = p Mod 3
        Next
        Players(1).Clan = "Lions" : Players(4).Clan = "lions" : Players(3).Clan = "Bears"
        For r As Integer = 1 To 4
            PairNext()
            EnterRound()
        Next
    End Sub

    <Fact>
    Public Sub SpecialStandingsByAnEarlierRoundARangeProvisionalAmateurAgeGroupAndClan()
        Using run As New ProgramRun()
            Dim main As Daddy = StartIn(run)
            SpecialEvent(main)

            main.mnuStansel.PerformClick()
            fWR.ListBox1.SelectedIndex = 2
            fWR.Button1.PerformClick()
            Assert.Equal(langL(610, 1) & "2", fStandings.Text)
            Assert.All(Rows(), Sub(row) Assert.Equal(CStr(Points(CInt(row(1)), 1, 2)), row(3)))

            main.mnuStanRange.PerformClick()
            fStanRange.VScrollBar1.Value = 2
            fStanRange.VScrollBar2.Value = 3
            fStanRange.Button1.PerformClick()
            Assert.Equal(menusL(53) & langL(1306, 1) & "2 - 3", fStandings.Text)
            Assert.All(Rows(), Sub(row) Assert.Equal(CStr(Points(CInt(row(1)), 2, 3)), row(3)))
            fStanRange.Close()

            ' Round 5 paired, two of its four results in.
            PairNext()
            EnterRound(2)
            main.mnuStanProvi.PerformClick()
            Assert.Equal(langL(644, 1) & langL(186, 1) & langL(515, 1) & "5", fStandings.Text)
            Assert.All(Rows(), Sub(row)
                                   Assert.Equal(CStr(Points(CInt(row(1)), 1, 5)), row(3))
                                   Assert.Equal("", row(4))
                               End Sub)
            Assert.True(Enumerable.Range(1, 8).Any(Function(p) Oppon(nx, p, 5).points > 0))
            EnterRound()
            ' The format has no OOMWP; the tester's setting has it worked out too.
            UserConfig.Tester = True
            main.mnuStandings.PerformClick()
            UserConfig.Tester = False
            Assert.Equal(langL(609, 1) & "5", fStandings.Text)
            ' A's OOMWP: the mean over all its opponents' opponents, that is of its opponents' OMWPs.
            Assert.Equal(Enumerable.Range(1, 5).Average(Function(k) HandOMWP(Oppon(nx, 1, k).opponent, 5)), Accum1(1).OOMWP, 6)

            main.mnuStanAma.PerformClick()
            Assert.Equal(langL(1672, 1) & "5", fStandings.Text)
            Assert.Equal({"1", "3", "4", "6", "7", "8"}, Rows().Select(Function(row) row(1)).OrderBy(Function(v) v))
            Assert.Equal({"1", "2", "3", "4", "5", "6"}, Rows().Select(Function(row) row(0)))

            main.mnuStanAge.PerformClick()
            Dim list As List(Of String()) = Rows()
            Assert.Equal({langL(1569, 1) & "0", langL(1569, 1) & "1", langL(1569, 1) & "2"}, list.Where(Function(row) row(0) = "").Select(Function(row) row(2)))
            Dim group As Integer = -1
            Dim rank As Integer
            For Each row As String() In list
                If row(0) = "" Then group += 1 : rank = 0 : Continue For
                rank += 1
                Assert.Equal(CStr(rank), row(0))
                Assert.Equal(group, Players(CInt(row(1))).AgeGroup)
            Next

            ' In an event with clans, by Age Group numbers the clans (as by Clan does) and shows them.
            FO(nx).Clan = True
            Answering(run, Sub() main.mnuStanAge.PerformClick(), "Yes")
            Assert.Contains("2" & langL(1770, 1), run.Dialogs)
            list = Rows()
            Assert.Equal(5, list.Count)
            Assert.Equal(langL(1767, 1) & "Lions", list(0)(2))
            Assert.Equal({"1", "4"}, {list(1)(1), list(2)(1)}.OrderBy(Function(v) v))
            Assert.Equal(langL(1767, 1) & "Bears", list(3)(2))
            Assert.Equal({"1", "3"}, {list(4)(0), list(4)(1)})
        End Using
    End Sub

    <Fact>
    Public Sub SpecialStandingsArePrintedFromThePrintMenu()
        Using run As New ProgramRun()
            Dim main As Daddy = StartIn(run)
            SpecialEvent(main)
            Dim since As Date = Now.AddSeconds(-1)
            ' The first print asks for a font and a page setup; not all rounds are played, so whether
            ' to print the tiebreakers.
            Answering(run, Sub() main.mnupStandings.PerformClick(), "Yes")
            Dim page As String = Printed(since, langL(610, 1) & "4")
            Assert.Contains("Special", page)
            Assert.Contains(FindTiebreakerShort(Games(Gfmtix).Tiebreaker1), page)
            For p As Integer = 1 To 8
                Assert.Contains(Players(p).FullName, page)
            Next

            since = Now.AddSeconds(-1)
            main.mnupStansel.PerformClick()
            fWR.ListBox1.SelectedIndex = 1
            Answering(run, Sub() fWR.Button1.PerformClick(), "Yes")
            Assert.Contains("Player A", Printed(since, langL(610, 1) & "3"))

            since = Now.AddSeconds(-1)
            main.mnupStanRange.PerformClick()
            fStanRange.VScrollBar1.Value = 2
            fStanRange.VScrollBar2.Value = 3
            Answering(run, Sub() fStanRange.Button2.PerformClick(), "Yes")
            Assert.Contains("Player A", Printed(since, menusL(53) & langL(1306, 1) & "2 - 3"))
            fStanRange.Close()

            since = Now.AddSeconds(-1)
            Answering(run, Sub() main.mnupStanAma.PerformClick(), "Yes")
            page = Printed(since, langL(1672, 1) & "4")
            Assert.DoesNotContain("Player B", page)
            Assert.Contains("Player C", page)

            since = Now.AddSeconds(-1)
            Answering(run, Sub() main.mnupStanAge.PerformClick(), "Yes")
            page = Printed(since, langL(1569, 1) & "2" & langL(515, 1) & "4")
            Assert.Contains(langL(1569, 1) & "0" & langL(515, 1) & "4", page)

            since = Now.AddSeconds(-1)
            FO(nx).Clan = True
            Answering(run, Sub() main.mnupClan.PerformClick(), "Yes", "Yes")
            page = Printed(since, langL(1767, 1) & "Bears-" & langL(515, 1) & "4")
            Assert.Contains(langL(1767, 1) & "Lions-" & langL(515, 1) & "4", page)
        End Using
    End Sub

    <Fact>
    Public Sub SideboardFilesIntoAChosenFolderAndCompositeStandingsOfTwoEvents()
        Using run As New ProgramRun()
            Dim main As Daddy = StartIn(run)
            Dim total As New Dictionary(Of Long, Integer)
            For Each name As String In {"First", "Second"}
                NewEvent(main, name, 8)
                PairNext()
                EnterRound()
                PairNext()
                EnterRound()
                For p As Integer = 1 To 8
                    total(Players(p).Sanct) = If(total.ContainsKey(Players(p).Sanct), total(Players(p).Sanct), 0) + Points(p, 1, 2)
                Next
                If name = "Second" Then Exit For

                ' Perform > Generate Sideboard Files of round 1 into the folder sb.
                UserConfig.SideBoard = True
                Directory.CreateDirectory("sb")
                main.mnuSideboard.PerformClick()
                fSideBoard.DirListBox1.Path = Path.GetFullPath("sb")
                fSideBoard.Command1.PerformClick()
                fWR.ListBox1.SelectedIndex = 1
                Answering(run, Sub() fWR.Button1.PerformClick())
                Assert.Equal(langL(1675, 1), run.Dialogs.Last())
                Dim lines() As String = File.ReadAllLines(Path.Combine("sb", FO(nx).ident & "r01stand.txt"))
                Assert.Contains("<td><b>" & FindTiebreakerShort(Games(Gfmtix).Tiebreaker1) & "</b></td>", lines(1))
                Assert.Equal(11, lines.Length)
                ' Each row: rank, "Last, First", points after round 1, first tiebreaker.
                Dim before As Integer = Integer.MaxValue
                For i As Integer = 2 To 9
                    Dim cells() As String = lines(i).Split(New String() {"</td><td>"}, StringSplitOptions.None)
                    Dim p As Integer = CInt(Val(Mid(cells(1), 5)))
                    Assert.Equal("Last" & p & ", First" & p, cells(1))
                    Assert.Equal(Points(p, 1, 1), CInt(cells(2)))
                    Assert.True(Points(p, 1, 1) <= before)
                    before = Points(p, 1, 1)
                Next
                Dim m As matchesLayout = Matches(nx, 1, 1)
                Assert.Contains("<td>" & m.da & "-" & m.db & "-" & m.dd & "</td>", File.ReadAllText(Path.Combine("sb", FO(nx).ident & "r01res.txt")))
            Next

            ' File > Composite Standings needs no event open.
            main.mnuClose.PerformClick()
            main.mnuClose.PerformClick()
            Assert.Equal(0, nx)
            UserConfig.Composite = True
            main.mnuComposite.PerformClick()
            Assert.Equal(2, fComposite.CheckedListBox1.Items.Count)
            fComposite.CheckedListBox1.SetItemChecked(0, True)
            fComposite.CheckedListBox1.SetItemChecked(1, True)
            fComposite.Button1.PerformClick()
            With fComposite.AxMSFlexGrid1
                Assert.Equal(9, .Rows)
                Dim last As Integer = Integer.MaxValue
                For r As Integer = 1 To 8
                    .Row = r : .Col = 1
                    Dim dci As Long = CLng(.Text)
                    .Col = 3
                    Assert.Equal(CStr(total(dci)), .Text)
                    Assert.True(total(dci) <= last)
                    last = total(dci)
                Next
            End With
            fComposite.Button2.PerformClick()
            Assert.Null(fComposite)
        End Using
    End Sub
End Class
