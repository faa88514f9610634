Imports System.Reflection

''' <summary>
''' The event's files: create an event, open it again after a restart, switch and close events, set
''' it up, prolong it, back it up and clean up the folder, from the program's own menus and forms.
''' </summary>
Public Class EventFileTests

    ''' <summary>
    ''' Starts the program as a new process does, with no event open, no window and Goodbye clear
    ''' (an earlier main window of this process may have left them), and with the events folder in
    ''' the test's working folder, as the tournaments window's folder list sets it: the start shows
    ''' that window on the program's folder, so it is closed and the next one lists the events.
    ''' </summary>
    Private Shared Function StartIn(ByVal run As ProgramRun) As Daddy
        For Each fi As FieldInfo In GetType(Daddy).Assembly.GetType("TALNOZO.Module1").GetFields(BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.Public)
            If GetType(Form).IsAssignableFrom(fi.FieldType) Then fi.SetValue(Nothing, Nothing)
        Next
        nx = 0 : Goodbye = False
        Dim main As Daddy = run.Start()
        swissdir = Environment.CurrentDirectory & Path.DirectorySeparatorChar
        H2.Close()
        Return main
    End Function

    Private Shared Function Restart(ByVal run As ProgramRun, ByVal main As Daddy) As Daddy
        main.Close()
        Return StartIn(run)
    End Function

    ''' <summary>
    ''' File > Create Tournament: picks the game in the selection grid (Enter on its row), fills in
    ''' the create form and clicks Create. Returns the form, closed unless a check refused it.
    ''' </summary>
    Private Shared Function Create(ByVal main As Daddy, ByVal format As Integer, ByVal name As String, ByVal start As String, ByVal ends As String, Optional ByVal rounds As String = "5") As frmCreateA
        main.mnuCreate.PerformClick()
        Dim grid As AxMSFlexGridLib.AxMSFlexGrid = fGameSelection.AxMSFlexGrid2
        grid.Col = 1
        For r As Integer = 1 To grid.Rows - 1
            grid.Row = r
            If grid.Text = format.ToString Then Exit For
        Next
        grid.Col = 0
        grid.GetType().GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, New Object() {New KeyEventArgs(Keys.Enter)})
        fGameSelection.Button1.PerformClick()
        Dim f As frmCreateA = fCreate
        f.TextBox1.Text = name : f.TextBox2.Text = start : f.TextBox3.Text = ends : f.TextBox7.Text = rounds
        f.Button1.PerformClick()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' File > Open Tournament: activates the listed event with this ident.
    ''' </summary>
    Friend Shared Sub Open(ByVal main As Daddy, ByVal ident As String)
        main.mnuTournament.PerformClick()
        Application.DoEvents()
        For Each it As ListViewItem In H2.ListView1.Items
            it.Selected = (it.SubItems.Count > 6 AndAlso it.SubItems(6).Text = ident)
        Next
        H2.GetType().GetMethod("ListView1_ItemActivate", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(H2, New Object() {H2.ListView1, EventArgs.Empty})
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub CreatedEventsAreListedAfterARestartAndOpenAndSwitch()
        Using run As New ProgramRun()
            Dim main As Daddy = StartIn(run)
            Create(main, 16, "Friday Night", "03/15/24", "03/16/24")
            Dim first As String = FO(nx).ident
            Assert.Equal(4, Len(first))
            Assert.True(File.Exists(first & "301.dat"))
            Create(main, 5, "Booster Draft", "03/16/24", "03/16/24", "3")
            Dim second As String = FO(nx).ident
            Assert.Equal(2, nTourns)
            Assert.True(main.mnuSetup.Enabled)

            main = Restart(run, main)
            Open(main, first)
            Assert.Equal(first, strTourns(nx))
            Assert.Equal("Friday Night", FO(nx).event_name)
            Assert.Equal("03/15/24", FO(nx).event_date)
            Assert.Equal(16, FO(nx).format)
            Assert.Equal(5, FO(nx).ar)
            Assert.Contains(first & " Friday Night", main.Text)
            Open(main, second)
            Dim slotOfSecond As Integer = nx
            Assert.Equal(3, FO(nx).ar)
            Assert.True(FO(nx).Draft)
            Assert.Equal(2, nTourns)
        End Using
    End Sub

    ''' <summary>
    ''' Runs an action whose confirmation box is answered with its OK button; ProgramRun's own
    ''' answering, which gives Cancel there, pauses meanwhile.
    ''' </summary>
    Private Shared Sub ClickOK(ByVal run As ProgramRun, ByVal action As Action)
        Dim answer As Timer = CType(GetType(ProgramRun).GetField("_answer", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(run), Timer)
        answer.Stop()
        Using t As New Timer With {.Interval = 10}
            AddHandler t.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       If f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance) Is Nothing Then Continue For
                                       For Each b As Button In f.Controls.OfType(Of Button)()
                                           If b.Text = "OK" Then b.PerformClick()
                                       Next
                                   Next
                               End Sub
            t.Start()
            action()
        End Using
        answer.Start()
    End Sub

    Private Shared Sub Invoke(ByVal target As Object, ByVal handler As String, Optional ByVal e As EventArgs = Nothing)
        target.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(target, New Object() {target, If(e, EventArgs.Empty)})
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub SetupTiebreakersTablesAndFormatsPersistAndMistakesAreRefused()
        Using run As New ProgramRun()
            Dim main As Daddy = StartIn(run)
            ' An empty name and an end before the start are refused with their messages.
            Dim n As Integer = run.Dialogs.Count
            Dim f As frmCreateA = Create(main, 16, "   ", "03/15/24", "03/16/24")
            Assert.Equal(langL(2116, 1), run.Dialogs(n))
            f.TextBox1.Text = "Spring Open" : f.TextBox3.Text = "03/14/24"
            f.Button1.PerformClick()
            Assert.Equal(langL(2117, 1), run.Dialogs(n + 1))
            Assert.Equal(0, nx)
            f.TextBox3.Text = "03/17/24"
            f.Button1.PerformClick()
            Dim id As String = FO(nx).ident

            main.mnuSetup.PerformClick()
            fSetup.TextBox2.Text = "03/18/24"
            fSetup.Button1.PerformClick()
            Assert.Equal(langL(2117, 1), run.Dialogs(n + 2))
            fSetup.TextBox2.Text = "03/16/24" : fSetup.TextBox10.Text = "dk"
            fSetup.TextBox13.Text = "Head Judge" : fSetup.TextBox15.Text = "7" : fSetup.CheckBox6.Checked = True
            fSetup.Button1.PerformClick()
            Assert.Null(fSetup)

            main.mnuTieOptions.PerformClick()
            fTieOptions.TextBox1.Text = "x"
            fTieOptions.Button1.PerformClick()
            Assert.NotNull(fTieOptions)
            fTieOptions.TextBox1.Text = "4" : fTieOptions.TextBox8.Text = "4"
            fTieOptions.Button1.PerformClick()

            main.mnuTable.PerformClick()
            fStartingTable.TextBox2.Text = "101"
            fStartingTable.Button1.PerformClick()

            ' Multi Format: Magic - Extended (8) from round 3 on.
            main.mnuMultiFormat.PerformClick()
            Application.DoEvents()
            Dim mf As frmMultiFormat = fMultiFormat
            For i As Integer = 0 To mf.ListBox3.Items.Count - 1
                If mf.ListBox3.Items(i).ToString = "Magic - Extended" Then mf.ListBox3.SelectedIndex = i
            Next
            Invoke(mf, "ListBox3_DoubleClick")
            mf.ListBox2.SelectedIndex = 2
            Invoke(mf, "ListBox2_DoubleClick")

            main = Restart(run, main)
            Open(main, id)
            Assert.Equal("03/16/24", FO(nx).event_date)
            Assert.Equal("DK", FO(nx).country_code)
            Assert.Equal("Head Judge", FO(nx).HeadJudgeName)
            Assert.Equal(7, FO(nx).ar)
            main.mnuSetup.PerformClick()
            Assert.True(fSetup.CheckBox6.Checked)
            fSetup.Close()
            Assert.Equal(4, FO(nx).pmwon)
            Assert.Equal(4, FO(nx).tbmw)
            Assert.Equal(100, sTable(nx, 1))
            Assert.True(FO(nx).MultiFormat)
            Assert.Equal(16, dciFormat(nx, 2))
            Assert.Equal(8, dciFormat(nx, 3))
        End Using
    End Sub
    <Fact>
    Public Sub SwitchesByTheStatusBarAndClosesEvents()
        Using run As New ProgramRun()
            Dim main As Daddy = StartIn(run)
            Create(main, 16, "Saturday", "03/15/24", "03/15/24")
            Dim a As Integer = nx
            Players(1).FullName = "Ann Lee" : Players(1).Enrolled = 1 : asp(nx) = 1
            Create(main, 19, "Sunday", "03/16/24", "03/16/24")
            Dim b As Integer = nx
            Assert.Equal(0, asp(b))

            ' The status bar has a panel for each open event; a click on Saturday's switches to it,
            ' saving Sunday's players and loading Saturday's.
            Dim p As StatusBarPanel = main.StatusBar1.Panels.Cast(Of StatusBarPanel).First(Function(x) x.Text.EndsWith(FO(a).ident))
            Invoke(main, "StatusBar1_PanelClick", New StatusBarPanelClickEventArgs(p, MouseButtons.Left, 1, 0, 0))
            Assert.Equal(a, nx)
            Assert.Contains("Saturday", main.Text)

            main.mnuThisEv.PerformClick()
            Application.DoEvents()
            Invoke(fThisEvent, "frmThisEvent_Activated")
            Assert.Equal(FO(a).ident, fThisEvent.Label21.Text)
            Assert.Equal("Saturday", fThisEvent.Label22.Text)

            ' Closing Saturday makes Sunday current; closing Sunday leaves none and shows the list.
            main.mnuClose.PerformClick()
            Assert.Equal(b, nx)
            Assert.Equal(1, nTourns)
            Assert.Contains("Sunday", main.Text)
            main.mnuClose.PerformClick()
            Assert.Equal(0, nx)
            Assert.Equal(0, nTourns)
            Assert.False(main.mnuSetup.Enabled)
            Assert.True(H2.Visible)
        End Using
    End Sub

    ''' <summary>
    ''' The close lists the folder in a tournaments window that it makes anew, and an event made while
    ''' the window exists is listed by File > Open Tournament; the newest date comes first.
    ''' </summary>
    <Fact>
    Public Sub EventsMadeInThisSessionAreListedAfterTheCloseAndByOpenTournament()
        Using run As New ProgramRun()
            Dim main As Daddy = StartIn(run)
            Create(main, 16, "Friday Night", "03/15/24", "03/15/24")
            Dim first As String = FO(nx).ident
            main.mnuClose.PerformClick()
            Assert.Equal({first}, Listed())
            Create(main, 16, "Saturday", "03/16/24", "03/16/24")
            main.mnuTournament.PerformClick()
            Assert.Equal({FO(nx).ident, first}, Listed())
        End Using
    End Sub

    Private Shared Function Listed() As String()
        Return H2.ListView1.Items.Cast(Of ListViewItem)().Select(Function(it) it.SubItems(it.SubItems.Count - 1).Text).ToArray()
    End Function

    ''' <summary>
    ''' Five players, one deleted, as player entry leaves them; the four others play every round
    ''' through Perform > Pairing and Edit > Results Entry.
    ''' </summary>
    Private Shared Sub Finish()
        Dim names() As String = {"Ann Lee", "Bo Kim", "Cy Ray", "Di Fox", "Ed Orr"}
        For i As Integer = 1 To 5
            Players(i).id = i : Players(i).FullName = names(i - 1) : Players(i).Enrolled = 1
            Players(i).Sanct = 1000000000 + i
        Next
        Players(2).Status = 99
        asp(nx) = 5
        SavePlayers()
        For r As Integer = 1 To FO(nx).ar
            H1.mnuPair.PerformClick()
            fSwissP.Button1.PerformClick()
            PlayoffTests.EnterAll(r)
        Next
    End Sub

    <Fact>
    Public Sub ProlongsAFinishedEventIntoADayTwoEventWithItsPlayersCarried()
        Using run As New ProgramRun()
            Dim main As Daddy = StartIn(run)
            Create(main, 16, "Grand Prix", Format(Now, "MM/dd/yy"), Format(Now, "MM/dd/yy"), "2")
            Dim day1 As String = FO(nx).ident
            Finish()
            Dim won() As Integer = {1, 3, 4, 5}.Select(Function(p) 3 * Enumerable.Range(1, 2).Count(Function(r) Oppon(nx, p, r).points > Oppon(nx, Oppon(nx, p, r).opponent, r).points)).ToArray()

            ' Number of rounds in a GP counts the enrolled players (under 50: its message).
            Dim n As Integer = run.Dialogs.Count
            main.mnuGPRounds.PerformClick()
            Application.DoEvents()
            Assert.Equal("4", fGProunds.TextBox1.Text)
            Assert.Equal(langL(1872, 1), run.Dialogs(n))
            fGProunds.Close()

            main.mnuProlong.PerformClick()
            Application.DoEvents()
            Dim pf As frmProlong = fProlong
            Invoke(pf, "frmProlong_Activated")
            Dim day2 As String = pf.Label2.Text
            pf.TextBox1.Text = "Grand Prix Day 2" : pf.RadioButton2.Checked = True
            pf.Button1.PerformClick()
            Assert.Null(fProlong)
            ' The open event is still day 1, reloaded.
            Assert.Equal(day1, FO(nx).ident)
            Assert.Equal(5, asp(nx))

            main.mnuClose.PerformClick()
            Open(main, day2)
            Assert.Equal(day2, FO(nx).ident)
            Assert.Equal("Grand Prix Day 2", FO(nx).event_name)
            Assert.True(FO(nx).Prolong)
            Assert.Equal(0, FO(nx).kampf)
            Assert.Equal(4, asp(nx))
            Assert.Equal("Cy Ray", Players(2).FullName)
            Assert.Equal(won, Enumerable.Range(1, 4).Select(Function(p) Players(p).Carried).ToArray())
            Assert.Equal(0, Players(2).Points)

            ' View > Standings after day 2's first round counts the carried points, as the print does;
            ' the lower carried points win each table, so equal totals follow the tiebreakers (OMWP first).
            H1.mnuPair.PerformClick()
            fSwissP.Button1.PerformClick()
            PlayoffTests.EnterAll(1, "0", "2")
            main.mnuStandings.PerformClick()
            Dim list As List(Of String()) = StandingsTests.Rows()
            Dim totals() As Integer = list.Select(Function(row) CInt(row(3))).ToArray()
            Assert.Equal(list.Select(Function(row) Players(CInt(row(1))).Points + Players(CInt(row(1))).Carried), totals)
            Assert.Equal({6, 6, 3, 3}, totals)
            Assert.True(Val(list(0)(4)) > Val(list(1)(4)) AndAlso Val(list(2)(4)) > Val(list(3)(4)))
        End Using
    End Sub

    <Fact>
    Public Sub BacksUpIntoAChosenFolderAndCleansUpTheFolder()
        Using run As New ProgramRun()
            Dim main As Daddy = StartIn(run)
            Create(main, 16, "Kept", "03/15/24", "03/15/24")
            Dim kept As String = FO(nx).ident
            Create(main, 16, "Old", "03/15/23", "03/15/23")
            Dim old As String = FO(nx).ident
            Dim target As String = Path.Combine(Environment.CurrentDirectory, "backup")
            Directory.CreateDirectory(target)

            main.mnuBackUp.PerformClick()
            Application.DoEvents()
            Assert.Contains(old & "301.dat", fBackUp.ListBox1.Items.Cast(Of Object).Select(Function(x) x.ToString))
            ' With no folder chosen, the target is the folder the list shows, here the events folder.
            fBackUp.Button2.PerformClick()
            Assert.Equal("The backup folder must not be the tournament folder.", run.Dialogs.Last())
            fBackUp.DirListBox1.Path = target
            fBackUp.Button2.PerformClick()
            Assert.True(File.Exists(Path.Combine(target, old & "301.dat")))
            Assert.True(File.Exists(Path.Combine(target, old & "302.dat")))
            Assert.False(File.Exists(Path.Combine(target, kept & "301.dat")))
            Assert.Equal(target, FO(nx).BackupFolder)

            ' Clean-up is offered in the tournaments window once no event is open.
            main.mnuClose.PerformClick()
            main.mnuClose.PerformClick()
            H2.Button1.PerformClick()
            Application.DoEvents()
            Dim c As frmCleanup = fCleanup
            Assert.Equal(2, c.CheckedListBox1.Items.Count)
            For i As Integer = 0 To 1
                c.CheckedListBox1.SetItemChecked(i, c.CheckedListBox1.Items(i).ToString.StartsWith(old))
            Next
            ClickOK(run, AddressOf c.Button1.PerformClick)
            Assert.False(File.Exists(old & "301.dat"))
            Assert.False(File.Exists(old & "302.dat"))
            Assert.True(File.Exists(kept & "301.dat"))
            Assert.Equal(1, H2.ListView1.Items.Count)
            Assert.Equal(kept, H2.ListView1.Items(0).SubItems(6).Text)
        End Using
    End Sub

    ''' <summary>
    ''' A double click on a folder in the tournaments window makes it the events folder; the user
    ''' files stay in the working folder of the start, where US English finds its database.
    ''' </summary>
    <Fact>
    Public Sub ChoosingTheEventsFolderKeepsTheUserFilesWhereTheStartPutThem()
        Using run As New ProgramRun()
            Dim main As Daddy = run.Start()
            ' The program folder (tsudir.txt) is the test's, not the runner's.
            AppPath = Environment.CurrentDirectory & Path.DirectorySeparatorChar
            H2.DirListBox1.Path = Directory.CreateDirectory("events").FullName
            H2.GetType().GetMethod("DirListBox1_MouseDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(H2, New Object() {H2.DirListBox1, Nothing})
            Assert.Equal(AppPath & "events" & Path.DirectorySeparatorChar, swissdir)
            main.mnuEnglish.PerformClick()
            Assert.DoesNotContain(run.Dialogs, Function(d) d.Contains("not found"))
        End Using
    End Sub

    ''' <summary>
    ''' What the rounds, pods, penalties and prizes keep comes back exactly from the files, the
    ''' rounds also for entrants who joined late, in the layout frmMatchResults reads.
    ''' </summary>
    <Fact>
    Public Sub MatchesOpponentsPodsPenaltiesAndPrizesComeBackFromTheFiles()
        Using run As New ProgramRun()
            Dim main As Daddy = StartIn(run)
            Create(main, 116, "Two Headed", "03/15/24", "03/15/24")
            asp(nx) = 5 : FO(nx).teams = 3 : FO(nx).pods = 2
            Players(5).FullName = "Late"
            Team(3).TeamName = "Third" : Team(3).p1 = 5 : Team(3).enrolled = 1
            Matches(nx, 1, 1) = New matchesLayout With {.match = 1, .a = 1, .b = 2, .da = 2, .db = 1}
            Matches(nx, 3, 2) = New matchesLayout With {.match = 3, .a = 5, .b = 4, .dd = 1}
            Oppon(nx, 5, 2).opponent = 4 : Oppon(nx, 5, 2).points = 1
            TMatches(nx, 2, 1) = New tmatchesLayout With {.match = 2, .a = 3, .b = 1, .ma = 2}
            Toppon(nx, 3, 1).opponent = 1 : Toppon(nx, 3, 1).points = 3
            Pod(nx, 2, 1) = 4 : Pod(nx, 2, 5) = 5 : Pod(nx, 1, PodSize) = 1
            ReDim Warning(3)
            Warning(2) = New penalty With {.PlayerNo = 5, .Round = 2, .Infraction = "Slow, play", .PointLoss = 1, .JudgePIN = 1234567890}
            ReDim EvPrizes(2)
            EvPrizes(1) = New Pprizes With {.pin = 1000000005, .code = "TP", .PrizeName = "Top, player", .pnr = 5, .Round = 2}
            SavePlayers() : SaveTeams() : SaveMatches() : SaveOpponents() : SavePods()
            main.GetType().GetMethod("SavePenalties", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(main, Nothing)
            Dim pr As New frmPrizes
            pr.GetType().GetMethod("SaveEventPrizes", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(pr, Nothing)
            pr.Dispose()

            ' Round 2 of every player follows round 1, as frmMatchResults reads them.
            Assert.Equal("2,4,1", File.ReadAllLines(fileskem(nx))(9))
            Dim keep As Integer = nx
            ResetEverything()
            FO(nx).Team = True : FO(nx).pods = 2
            LoadPlayers() : LoadTeams() : LoadMatches() : LoadOpponents() : LoadPods() : LoadEventPrizes()
            Assert.Equal(5, asp(nx))
            Assert.Equal("Late", Players(5).FullName)
            Assert.Equal(3, FO(nx).teams)
            Assert.Equal(5, Team(3).p1)
            Assert.Equal(2, Matches(nx, 1, 1).da)
            Assert.Equal(5, Matches(nx, 3, 2).a)
            Assert.Equal(1, Matches(nx, 3, 2).dd)
            Assert.Equal(4, Oppon(nx, 5, 2).opponent)
            Assert.Equal(3, TMatches(nx, 2, 1).a)
            Assert.Equal(3, Toppon(nx, 3, 1).points)
            Assert.Equal(5, Pod(nx, 2, 5))
            Assert.Equal(1, Pod(nx, 1, PodSize))
            Assert.Equal(2, UBound(Warning))
            Assert.Equal("Slow, play", Warning(1).Infraction)
            Assert.Equal(1234567890L, Warning(1).JudgePIN)
            Assert.Equal("Top, player", EvPrizes(1).PrizeName)
            Assert.Equal(5, EvPrizes(1).pnr)
        End Using
    End Sub
End Class
