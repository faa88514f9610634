Imports System.Reflection

''' <summary>
''' Players, teams, judges, penalties and drops, from the program's own menus and forms on an event
''' made with File > Create Tournament.
''' </summary>
Public Class PlayerTests
    Implements IDisposable

    ''' <summary>
    ''' A new process has no window yet: the window variables that an earlier program run left
    ''' behind are cleared, before a test and after it.
    ''' </summary>
    Private Shared Sub ForgetWindows()
        For Each fi As FieldInfo In GetType(Daddy).Assembly.GetType("TALNOZO.Module1").GetFields(BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.Public)
            If GetType(Form).IsAssignableFrom(fi.FieldType) Then fi.SetValue(Nothing, Nothing)
        Next
    End Sub

    ''' <summary>The options a test turned on go with its program run, as a new process has none.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ForgetWindows()
        UserConfig = New UserC
    End Sub

    ''' <summary>A ten-digit DCI number whose first digit is its check digit (ValidPin).</summary>
    Private Shared Function Pin(ByVal n As Long) As Long
        Return MakeDigit2(n)
    End Function

    ''' <summary>
    ''' Starts the program with the events folder in the test's working folder and creates a
    ''' sanctioned event of this format, which is then the open one.
    ''' </summary>
    Friend Shared Function StartWithEvent(ByVal run As ProgramRun, ByVal format As Integer) As Daddy
        ForgetWindows()
        Goodbye = False
        Dim main As Daddy = run.Start()
        swissdir = Environment.CurrentDirectory & Path.DirectorySeparatorChar
        H2.Close()
        main.mnuCreate.PerformClick()
        Dim grid As AxMSFlexGridLib.AxMSFlexGrid = fGameSelection.AxMSFlexGrid2
        grid.Col = 1
        For r As Integer = 1 To grid.Rows - 1
            grid.Row = r
            If grid.Text = format.ToString Then Exit For
        Next
        grid.Col = 0
        Raise(grid, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        fGameSelection.Button1.PerformClick()
        fCreate.TextBox1.Text = "Test event"
        fCreate.CheckBox1.Checked = True
        fCreate.Button1.PerformClick()
        Application.DoEvents()
        Return main
    End Function

    ''' <summary>File > Tournament Setup with these option boxes ticked (CheckBox2 Swiss Skin, 3 pro flag, 4 age groups, 5 country codes, 7 and 8 alerts) and OK.</summary>
    Friend Shared Sub SetOptions(ByVal main As Daddy, ByVal ParamArray boxes() As Integer)
        main.mnuSetup.PerformClick()
        For Each i As Integer In boxes
            CType(fSetup.Controls("CheckBox" & i), CheckBox).Checked = True
        Next
        fSetup.Button1.PerformClick()
    End Sub

    ''' <summary>Raises a control's event as a user's click or key would (OnDoubleClick, ...).</summary>
    Private Shared Sub Raise(ByVal c As Control, ByVal method As String, ByVal e As EventArgs)
        c.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {e})
        Application.DoEvents()
    End Sub

    ''' <summary>Enters one player on the Players screen (F2) in its current mode.</summary>
    Friend Shared Sub Enter(ByVal pin As String, ByVal first As String, ByVal last As String, Optional ByVal country As String = "")
        F2.TextBox3.Text = pin
        F2.TextBox2.Text = first
        F2.TextBox10.Text = last
        F2.TextBox11.Text = country
        F2.Button1.PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>The texts of one column of a grid's data rows.</summary>
    Private Shared Function Column(ByVal grid As AxMSFlexGridLib.AxMSFlexGrid, ByVal c As Integer) As List(Of String)
        Dim l As New List(Of String)
        grid.Col = c
        For r As Integer = 1 To grid.Rows - 1
            grid.Row = r
            l.Add(grid.Text)
        Next
        Return l
    End Function

    <Fact>
    Public Sub EnrolsChangesListsLooksUpAndWithdrawsPlayers()
        Using run As New ProgramRun()
            Dim main As Daddy = StartWithEvent(run, 16)
            SetOptions(main, 5)
            main.mnuPlayers.PerformClick()
            Application.DoEvents()
            Assert.True(F2.Visible)
            Assert.True(F2.RadioButton4.Checked)
            Enter(Pin(0).ToString, "Zoe", "Young", "gb")
            ' A country code that does not exist, with no default country, is not taken.
            Enter(Pin(1).ToString, "Adam", "Baker", "QQ")
            Assert.Equal(1, asp(nx))
            Enter(Pin(1).ToString, "Adam", "Baker", "US")
            Assert.Equal(2, asp(nx))
            Assert.Equal("Adam Baker", Players(2).FullName)
            Assert.Equal(Pin(1), Players(2).Sanct)
            Assert.Equal("GB", Players(1).CountryCode)
            ' The enrolled grid lists them by name.
            Assert.Equal(New String() {"Adam Baker", "Zoe Young"}, Column(F2.AxMSFlexGrid1, 0))
            Assert.Equal("2", F2.TextBox6.Text)

            ' A check digit that does not fit, and a number already enrolled, add nobody.
            Dim bad As String = ((Pin(2) + 1000000000) Mod 10000000000).ToString
            Enter(bad, "Carl", "Dunn")
            Assert.Contains(langL(1043, 1), run.Dialogs)
            Enter(Pin(0).ToString, "Zoe", "Again")
            Assert.Equal(2, asp(nx))
            ' An empty name adds nobody either.
            Enter(Pin(2).ToString, "", "Dunn")
            Assert.Equal(2, asp(nx))

            ' Change player: his number fills the fields, which are then changed.
            F2.RadioButton1.PerformClick()
            F2.TextBox1.Text = "1"
            Assert.Equal("Young", F2.TextBox10.Text)
            F2.TextBox2.Text = "Anna"
            F2.Button1.PerformClick()
            Assert.Equal("Anna Young", Players(1).FullName)
            Assert.Equal(New String() {"Adam Baker", "Anna Young"}, Column(F2.AxMSFlexGrid1, 0))

            ' View > Players lists them, and a click on a column head sorts by it.
            main.mnuViewPlayers.PerformClick()
            Application.DoEvents()
            Raise(fPlayers.ListView1, "OnColumnClick", New ColumnClickEventArgs(2))
            Assert.Equal(New String() {"Anna Young", "Adam Baker"}, fPlayers.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray())
            Raise(fPlayers.ListView1, "OnColumnClick", New ColumnClickEventArgs(0))
            Assert.Equal(New String() {"Adam Baker", "Anna Young"}, fPlayers.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray())

            ' F12 looks a player up by name.
            main.mnuF12.PerformClick()
            F12.TextBox1.Text = "Anna"
            Assert.Contains(F12.ListBox2.Items.Cast(Of String), Function(l) l.EndsWith("Anna Young"))
            ' A name typed key by key, its space too.
            F12.TextBox1.Text = ""
            For Each ch As Char In "Adam B"
                F12.TextBox1.SelectedText = ch
            Next
            Assert.Contains(F12.ListBox2.Items.Cast(Of String), Function(l) l.EndsWith("Adam Baker"))

            ' File > Local Players: a player of the local file, marked, is enrolled through F2 with
            ' the file's country.
            UserConfig.UseCountryCode = True
            File.WriteAllLines("C:\MELVATIAReporterUser\LocalPlayers.txt", New String() {Pin(5) & vbTab & "Cleo" & vbTab & "Ford" & vbTab & "US"})
            main.mnuLocalPlayers.PerformClick()
            Application.DoEvents()
            Assert.Equal(1, lasp)
            With fLocalPlayers2.AxMSFlexGrid1
                .Row = 1 : .Col = 4 : .Text = "X"
            End With
            fLocalPlayers2.Button1.PerformClick()
            Assert.Equal(3, asp(nx))
            Assert.Equal("Cleo Ford", Players(3).FullName)
            Assert.Equal(Pin(5), Players(3).Sanct)
            Assert.Equal("US", Players(3).CountryCode)

            ' Drop player, before the first round, withdraws him.
            F2.RadioButton2.PerformClick()
            F2.TextBox1.Text = "2"
            F2.Button1.PerformClick()
            Assert.Equal(99, Players(2).Status)
            Assert.Equal(0, Players(2).Enrolled)
            Assert.Equal(2, Aktive(nx))
        End Using
    End Sub

    ''' <summary>Double-clicks a data row of a grid, as the mouse does.</summary>
    Private Shared Sub DoubleClickRow(ByVal grid As AxMSFlexGridLib.AxMSFlexGrid, ByVal row As Integer)
        Dim h As Integer = grid.Font.Height + 3
        Raise(grid, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 20, row * h + h \ 2, 0))
        Raise(grid, "OnDoubleClick", EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub ImportsPreRegistrationsAndEnrolsThemFromTheirList()
        Using run As New ProgramRun()
            Dim main As Daddy = StartWithEvent(run, 16)
            UserConfig.PreRegistration = True
            FO(nx).HeadJudgePin = Pin(14)
            Dim bad As Long = (Pin(13) + 1000000000) Mod 10000000000
            File.WriteAllLines("pre.txt", New String() {Pin(11) & vbTab & "Bea" & vbTab & "Cole" & vbTab & "US", _
                Pin(12) & vbTab & "Al" & vbTab & "Dorn", bad & vbTab & "Cy" & vbTab & "Eck", Pin(14) & vbTab & "Hy" & vbTab & "Judge", _
                Pin(11) & vbTab & "Bea" & vbTab & "Again", "no number" & vbTab & "X" & vbTab & "Y"})
            main.mnuImportPre.PerformClick()
            fImport1.TextBox1.Text = Path.GetFullPath("pre.txt")
            fImport1.Button2.PerformClick()
            ' A wrong check digit and the head judge's number are refused as the Players screen refuses them.
            Assert.Equal("2", fImport1.TextBox2.Text)
            Assert.Equal("4", fImport1.TextBox3.Text)
            Assert.Equal(2, PreRegistered(nx))
            Assert.Equal({langL(1043, 1) & " " & bad, langL(2061, 1)}, run.Dialogs)
            Assert.Equal("US", Players(1).CountryCode)
            fImport1.Close()

            main.mnuPlayers.PerformClick()
            Application.DoEvents()
            Assert.Equal(New String() {"Al Dorn", "Bea Cole"}, Column(F2.AxMSFlexGrid2, 0))
            ' A double-click on a pre-registered player enrols him.
            DoubleClickRow(F2.AxMSFlexGrid2, 2)
            Assert.Equal(1, Players(1).Enrolled)
            Assert.Equal(New String() {"Bea Cole"}, Column(F2.AxMSFlexGrid1, 0))
            Assert.Equal("1", F2.TextBox5.Text)
            F2.Button14.PerformClick()
            Assert.Equal(New String() {"Al Dorn", "Bea Cole"}, Column(F2.AxMSFlexGrid1, 0))
        End Using
    End Sub

    ''' <summary>Fills in a new team on the new-team window and adds it.</summary>
    Private Shared Sub NewTeam(ByVal name As String, ByVal pinA As Long, ByVal pinB As Long)
        fTeamN.TextBox1.Text = name
        fTeamN.TextBox2.Text = "US"
        fTeamN.TextBox5.Text = pinA.ToString : fTeamN.TextBox6.Text = name & "A" : fTeamN.TextBox7.Text = "First"
        fTeamN.TextBox8.Text = pinB.ToString : fTeamN.TextBox9.Text = name & "B" : fTeamN.TextBox10.Text = "Second"
        fTeamN.Button1.PerformClick()
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub MakesTeamsOfPlayersEnrolsThemAndListsThemInTheTeamMasterList()
        Using run As New ProgramRun()
            Dim main As Daddy = StartWithEvent(run, 116)
            Assert.True(FO(nx).Team)
            main.mnuTeam.PerformClick()
            Application.DoEvents()
            fTeam.Button16.PerformClick()
            NewTeam("Reds", Pin(21), Pin(22))
            ' The same DCI number on both seats is refused.
            NewTeam("Blues", Pin(23), Pin(23))
            Assert.Contains(langL(361, 1), run.Dialogs)
            Assert.Equal(1, FO(nx).teams)
            NewTeam("Blues", Pin(23), Pin(24))
            Assert.Equal(2, FO(nx).teams)
            Assert.Equal(2, Pteams(nx))
            Assert.Equal(4, asp(nx))
            Assert.Equal(New Integer() {3, 4}, New Integer() {Team(2).p1, Team(2).p2})
            fTeamN.Close()

            ' The pre-registered Reds are chosen in their list and enrolled.
            Assert.Equal("Reds", fTeam.ListBox3.GetItemText(fTeam.ListBox3.Items(0)))
            fTeam.ListBox3.SelectedIndex = 0
            Raise(fTeam.ListBox3, "OnDoubleClick", EventArgs.Empty)
            fTeam.Button11.PerformClick()
            Assert.Equal(1, Team(1).enrolled)
            Assert.Equal(1, Players(2).Enrolled)
            Assert.Equal(0, Team(2).enrolled)
            Assert.Equal(New String() {"1 Reds", " A RedsA First", " B RedsB Second"}, fTeam.ListBox1.Items.Cast(Of Object).Take(3).Select(Function(o) fTeam.ListBox1.GetItemText(o)).ToArray())

            main.mnuTeamMaster.PerformClick()
            Application.DoEvents()
            Assert.Equal(New String() {"Reds", "RedsA First", "RedsB Second"}, fTeamMaster.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub KeepsJudgesGivesChangesAndDeletesPenaltiesAndDropsAndUndrops()
        Using run As New ProgramRun()
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Penalties.txt"), "C:\DCIReporterUser\Penalties.txt")
            Dim main As Daddy = StartWithEvent(run, 16)
            main.mnuPlayers.PerformClick()
            Enter(Pin(31).ToString, "Ann", "Lee")
            Enter(Pin(32).ToString, "Bob", "Ray")
            F2.Close()

            ' Judges: the head judge in row 1, the others below; a wrong check digit keeps the
            ' window open until it is mended.
            main.mnuJudges.PerformClick()
            Application.DoEvents()
            With fJudges.AxMSFlexGrid1
                .Row = 1 : .Col = 1 : .Text = Pin(41).ToString : .Col = 2 : .Text = "Head Judge"
                .Row = 2 : .Col = 1 : .Text = Pin(42).ToString : .Col = 2 : .Text = "Floor Judge"
                .Row = 3 : .Col = 1 : .Text = ((Pin(43) + 1000000000) Mod 10000000000).ToString : .Col = 2 : .Text = "Wrong Number"
            End With
            fJudges.Button1.PerformClick()
            Assert.NotNull(fJudges)
            Assert.Contains(langL(1043, 1) & " " & ((Pin(43) + 1000000000) Mod 10000000000), run.Dialogs)
            fJudges.AxMSFlexGrid1.Row = 3 : fJudges.AxMSFlexGrid1.Col = 1 : fJudges.AxMSFlexGrid1.Text = ""
            fJudges.Button1.PerformClick()
            Assert.Null(fJudges)
            Assert.Equal(Pin(41), FO(nx).HeadJudgePin)
            main.mnuJudges.PerformClick()
            fJudges.AxMSFlexGrid1.Row = 2 : fJudges.AxMSFlexGrid1.Col = 2
            Assert.Equal("Floor Judge", fJudges.AxMSFlexGrid1.Text)
            fJudges.Button1.PerformClick()

            ' Penalties: one for each player, one changed, one refused for a player who is not
            ' there, one deleted.
            main.mnuPenalties.PerformClick()
            Application.DoEvents()
            With fPenalties
                Assert.Equal(9, .ComboBox1.Items.Count)
                Assert.Equal(2, .ComboBox3.Items.Count)
                .TextBox1.Text = "2"
                .ComboBox1.SelectedIndex = 1
                Assert.Equal("Warning", .ComboBox2.Text)
                .ComboBox3.SelectedIndex = 1
                .Button1.PerformClick()
                .TextBox1.Text = "1"
                .ComboBox1.SelectedIndex = 0
                .Button1.PerformClick()
                Assert.Equal(New String() {"Bob Ray", "Ann Lee"}, .ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(2).Text).ToArray())
                Assert.Equal(2, Warning(1).PlayerNo)
                Assert.Equal("Slow play", Warning(1).Infraction)
                Assert.Equal(Pin(42), Warning(1).JudgePIN)
                .ListView1.Items(0).Selected = True
                Application.DoEvents()
                .ComboBox2.SelectedIndex = 1
                .TextBox3.Text = "3"
                .Button3.PerformClick()
                Assert.Equal(2, Warning(1).PenaltyCode)
                Assert.Equal(3, Warning(1).PointLoss)
                Assert.Equal(2, File.ReadAllLines(filewarn(nx)).Length)
                .TextBox1.Text = "9"
                .Button1.PerformClick()
                Assert.Equal(2, .ListView1.Items.Count)
                .ListView1.Items(0).Selected = True
                .Button4.PerformClick()
                Assert.Equal(New String() {"Ann Lee"}, .ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(2).Text).ToArray())
                Assert.Single(File.ReadAllLines(filewarn(nx)))
            End With

            ' Drops, once a round is being played (pairing it is another screen's job): both
            ' players are dropped, one is taken back; Undrop with nobody chosen changes nothing.
            FO(nx).program = 1
            main.mnuDrops.PerformClick()
            Application.DoEvents()
            With fDrop
                For Each name As String In New String() {"Bob Ray", "Ann Lee"}
                    .ListBox1.SelectedIndex = .ListBox1.FindString(name)
                    .Button1.PerformClick()
                Next
                Assert.Equal(New Integer() {1, 1}, New Integer() {Players(1).Drop, Players(2).Drop})
                Assert.Equal(1, Players(2).Status)
                Assert.Equal(2, .ListBox2.Items.Count)
                .ListBox2.SelectedIndex = .ListBox2.FindString("Bob Ray")
                .Button3.PerformClick()
                Assert.Equal(0, Players(2).Drop)
                Assert.Equal(0, Players(2).Status)
                .Button3.PerformClick()
                Assert.Equal(1, Players(1).Drop)
                Assert.Equal(1, .ListBox1.Items.Count)
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Answers the next file dialog with this file, as a user who picks it and clicks Open.
    ''' </summary>
    Private Shared Function AnswerFileDialog(ByVal fileName As String) As Timer
        Dim t As New Timer With {.Interval = 100}
        Dim inside As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.GetType().Name <> "DialogForm" OrElse Not f.Visible Then Continue For
                                   t.Stop()
                                   Dim owner As FileDialog = CType(f.GetType().GetField("owner", inside).GetValue(f), FileDialog)
                                   owner.FileName = fileName
                                   ' What Open does after it has read the name, without Mono's note of
                                   ' recently used files, which fails when that file is damaged.
                                   GetType(FileDialog).GetMethod("CleanupOnClose", inside).Invoke(owner, Nothing)
                                   f.DialogResult = DialogResult.OK
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>
    ''' An event of Magic - Standard set up with this option box ticked, four players entered on the
    ''' Players screen (age groups 2, 1, 2, 1 and not pros, where the event asks for them), and its
    ''' first round paired and played.
    ''' </summary>
    Private Shared Function PlayedEvent(ByVal run As ProgramRun, ByVal box As Integer) As Daddy
        Dim main As Daddy = StartWithEvent(run, 16)
        SetOptions(main, box)
        main.mnuPlayers.PerformClick()
        For n As Integer = 1 To 4
            F2.TextBox4.Text = CStr(n Mod 2 + 1) : F2.TextBox12.Text = "0"
            Enter(Pin(50 + n).ToString, "P" & n, "Player")
        Next
        F2.Close()
        StandingsTests.PairNext()
        StandingsTests.EnterRound()
        Return main
    End Function

    ''' <summary>
    ''' Edit > Import > Pro DCI Numbers flags the players of an event set up with the pro flag whom
    ''' the file names, and the amateur standings leave them out.
    ''' </summary>
    <Fact>
    Public Sub ImportsProDCINumbersAndTheAmateurStandingsLeaveThemOut()
        Using run As New ProgramRun()
            Dim main As Daddy = PlayedEvent(run, 3)
            File.WriteAllLines("pros.txt", New String() {Pin(52) & vbTab & "P2 Player", Pin(60).ToString, Pin(53).ToString})
            Using answer As Timer = AnswerFileDialog(Path.GetFullPath("pros.txt"))
                main.MenuProPins.PerformClick()
            End Using
            Assert.Equal(New Integer() {0, 1, 1, 0}, Enumerable.Range(1, 4).Select(Function(i) Players(i).ProFlag).ToArray())
            Assert.Contains(langL(501, 1) & ": 2", run.Dialogs)
            main.mnuStanAma.PerformClick()
            Assert.Equal({"1", "4"}, StandingsTests.Rows().Select(Function(row) row(1)).OrderBy(Function(v) v))
        End Using
    End Sub

    ''' <summary>
    ''' In an event set up with age groups, the groups entered with the players on the Players screen
    ''' make the groups of View > Standings by Age Group.
    ''' </summary>
    <Fact>
    Public Sub StandingsByAgeGroupFollowTheGroupsEnteredWithThePlayers()
        Using run As New ProgramRun()
            Dim main As Daddy = PlayedEvent(run, 4)
            main.mnuStanAge.PerformClick()
            ' A heading row for each group, then its players.
            Dim group As String = ""
            Dim listed As New List(Of String)
            For Each row As String() In StandingsTests.Rows()
                If row(0) = "" Then group = row(2) Else listed.Add(group & " " & row(1))
            Next
            Dim g As String = langL(1569, 1)
            Assert.Equal({g & "1 2", g & "1 4", g & "2 1", g & "2 3"}, listed.OrderBy(Function(v) v))
        End Using
    End Sub
End Class
