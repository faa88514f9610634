Imports System.Reflection

''' <summary>
''' The PIN database (File > Connect to the DCI database, the DCI DB lookups, PIN Database Update),
''' ratings and awarded byes, rating adjustments, the DCI matches and the electronic event report.
''' </summary>
Public Class PinDatabaseTests

    ''' <summary>
    ''' Makes a PIN database as the program reads it: tables PIN0 to PIN9 by a number's first
    ''' (check) digit, keyed by the nine digits after it. Each player is number, first, middle,
    ''' last, zip, city, country.
    ''' </summary>
    Friend Shared Sub MakePinDatabase(fileName As String, ParamArray players As String()())
        Dim sql As New Text.StringBuilder
        For t As Integer = 0 To 9
            sql.AppendLine("CREATE TABLE PIN" & t & " (PIN INTEGER, FirstName TEXT, MiddleName TEXT, LastName TEXT, Zip TEXT, City TEXT, Country TEXT);")
        Next
        For Each p As String() In players
            sql.AppendFormat("INSERT INTO PIN{0} VALUES ({1}, '{2}', '{3}', '{4}', '{5}', '{6}', '{7}');", p(0).Substring(0, 1), CLng(p(0).Substring(1)), p(1), p(2), p(3), p(4), p(5), p(6)).AppendLine()
        Next
        RunSqlite(fileName, sql.ToString())
    End Sub

    Friend Shared Function RunSqlite(fileName As String, sql As String) As String
        Dim info As New ProcessStartInfo("sqlite3", """" & fileName & """") With {
            .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True}
        Using p As Process = Process.Start(info)
            p.StandardInput.Write(sql)
            p.StandardInput.Close()
            Dim output As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output.Trim()
        End Using
    End Function

    ''' <summary>
    ''' Answers the next file dialog with a file name (Nothing cancels it), as a user who types the
    ''' name and clicks Open or Save.
    ''' </summary>
    Friend NotInheritable Class FileDialogAnswer
        Implements IDisposable
        Private ReadOnly fileName As String
        Private WithEvents timer As New Timer With {.Interval = 100}
        Public Answered As Boolean
        Private tries As Integer

        Public Sub New(fileName As String)
            Me.fileName = fileName
            timer.Start()
        End Sub

        Private Sub timer_Tick(sender As Object, e As EventArgs) Handles timer.Tick
            For Each f As Form In Application.OpenForms
                Dim owner As FieldInfo = f.GetType().GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance)
                If owner Is Nothing OrElse Not TypeOf owner.GetValue(f) Is FileDialog OrElse Not f.Visible Then Continue For
                Dim dialog As FileDialog = CType(owner.GetValue(f), FileDialog)
                ' A click before the dialog is ready does nothing, so it is repeated until the
                ' dialog closes; a name it keeps refusing is cancelled.
                Answered = True
                tries += 1
                If fileName Is Nothing OrElse tries > 10 Then
                    Field(Of Button)(dialog, "cancelButton").PerformClick()
                Else
                    ' Mono's dialog first checks the folder it shows, which may be a Desktop
                    ' folder that does not exist here, so it is moved to the file's folder.
                    Dim view As Object = Field(Of Object)(dialog, "mwfFileView")
                    view.GetType().GetMethod("ChangeDirectory", {GetType(Object), GetType(String)}).Invoke(view, {Nothing, Path.GetDirectoryName(fileName)})
                    Field(Of ComboBox)(dialog, "fileNameComboBox").Text = fileName
                    Field(Of Button)(dialog, "openSaveButton").PerformClick()
                End If
                Exit For
            Next
        End Sub

        Private Shared Function Field(Of T)(dialog As FileDialog, name As String) As T
            Return CType(GetType(FileDialog).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog), T)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            timer.Dispose()
        End Sub
    End Class

    ''' <summary>Clicks a button whose handler shows a file dialog, answering it with fileName.</summary>
    Friend Shared Sub ClickWithFile(button As Button, fileName As String)
        ClickWithFile(AddressOf button.PerformClick, fileName)
    End Sub

    Friend Shared Sub ClickWithFile(click As Action, fileName As String)
        Using answer As New FileDialogAnswer(fileName)
            click()
            Assert.True(answer.Answered, "no file dialog")
        End Using
    End Sub

    Private Shared Function Cell(grid As AxMSFlexGridLib.AxMSFlexGrid, row As Integer, col As Integer) As String
        grid.Row = row
        grid.Col = col
        Return grid.Text
    End Function

    Private Shared Function FullPath(name As String) As String
        Return Path.Combine(Environment.CurrentDirectory, name)
    End Function

    ''' <summary>
    ''' Starts the program as a new process does, with no event open and no window left from an
    ''' earlier main window of this process, and with the events folder in the test's folder.
    ''' </summary>
    Private Shared Function StartIn(run As ProgramRun) As Daddy
        For Each fi As FieldInfo In GetType(Daddy).Assembly.GetType("TALNOZO.Module1").GetFields(BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.Public)
            If GetType(Form).IsAssignableFrom(fi.FieldType) Then fi.SetValue(Nothing, Nothing)
        Next
        nx = 0 : Goodbye = False
        Dim main As Daddy = run.Start()
        swissdir = Environment.CurrentDirectory & Path.DirectorySeparatorChar
        H2.Close()
        Return main
    End Function

    ''' <summary>
    ''' File > Create Tournament, Magic - Standard (16) unless told: a sanctioned event (sanction
    ''' number 1234567) with an organizer, and the number of rounds given; Swiss unless manual entry.
    ''' </summary>
    Private Shared Sub Create(main As Daddy, rounds As Integer, Optional format As Integer = 16, Optional manual As Boolean = False)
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
        f.TextBox1.Text = "Spring Open" : f.TextBox2.Text = "03/15/24" : f.TextBox3.Text = "03/16/24"
        f.TextBox4.Text = "1234567" : f.CheckBox1.Checked = True
        f.TextBox5.Text = "Olga Organizer" : f.TextBox6.Text = Pin(900) : f.TextBox7.Text = rounds.ToString
        f.RadioButton4.Checked = manual
        f.Button1.PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>A valid DCI number for player i (its check digit first).</summary>
    Private Shared Function Pin(i As Integer) As String
        Return MakeDigit2(30000000 + i).ToString()
    End Function

    ''' <summary>Players 1 to n, enrolled, each with a valid DCI number, as player entry leaves them.</summary>
    Private Shared Sub AddPlayers(n As Integer)
        For i As Integer = 1 To n
            Players(i).id = i : Players(i).Enrolled = 1
            Players(i).FirstName = "First" & i : Players(i).LastName = "Last" & i
            Players(i).FullName = Players(i).FirstName & " " & Players(i).LastName
            Players(i).Sanct = CLng(Pin(i))
        Next
        asp(nx) = n
        SavePlayers()
        Count_Players()
    End Sub

    ''' <summary>
    ''' Round k as pairing and result entry leave it: tables of {player a, player b, games a, games
    ''' b, draws}, the opponents and match points, and the bye (0 for none).
    ''' </summary>
    Private Shared Sub Play(k As Integer, bye As Integer, ParamArray tables As Integer()())
        For t As Integer = 1 To tables.Length
            Dim m() As Integer = tables(t - 1)
            Matches(nx, t, k).match = t : Matches(nx, t, k).a = m(0) : Matches(nx, t, k).b = m(1)
            Matches(nx, t, k).da = m(2) : Matches(nx, t, k).db = m(3) : Matches(nx, t, k).dd = m(4)
            Oppon(nx, m(0), k).opponent = m(1) : Oppon(nx, m(1), k).opponent = m(0)
            Oppon(nx, m(0), k).points = If(m(2) > m(3), FO(nx).pmwon, If(m(2) = m(3), FO(nx).pmdrawn, FO(nx).pmlost))
            Oppon(nx, m(1), k).points = If(m(3) > m(2), FO(nx).pmwon, If(m(2) = m(3), FO(nx).pmdrawn, FO(nx).pmlost))
        Next
        If bye > 0 Then Oppon(nx, bye, k).opponent = ByeNb : Oppon(nx, bye, k).points = FO(nx).pover
        TimeStampPair(nx, k) = "2024-03-15T1" & k & ":00:00"
        FO(nx).kampf = k : FO(nx).program = k
        SaveMatches() : SaveOpponents() : SaveFO()
    End Sub

    <Fact>
    Public Sub ConnectsAPinDatabaseAndLooksPlayersUpByNameAndNumber()
        Using run As New ProgramRun()
            Dim main As Daddy = StartIn(run)
            Dim ann As String = MakeDigit2(12345678).ToString()
            Dim bob As String = MakeDigit2(87654321).ToString()
            MakePinDatabase(FullPath("pin.mdb"),
                {ann, "Ann", "", "Smith", "2100", "Copenhagen", "DK"},
                {bob, "Bob", "J", "Smithers", "10001", "New York", "US"},
                {MakeDigit2(MakeDigit(5555)).ToString(), "Carl", "", "Jones", "8000", "Aarhus", "DK"})
            File.WriteAllText(FullPath("other.mdb"), "")

            ' View > DCI DB Lookup without an event or a database opens the connection screen.
            main.mnuDCIDBlookup.PerformClick()
            Assert.NotNull(fPINdb)
            ' A file that is no PIN database is refused, and nothing is stored.
            Dim dialogs As Integer = run.Dialogs.Count
            ClickWithFile(fPINdb.Button1, FullPath("other.mdb"))
            Application.DoEvents()
            Assert.Equal(dialogs + 1, run.Dialogs.Count)
            Assert.Equal("", If(koord.pin_dbname, "").Trim())
            ClickWithFile(fPINdb.Button1, FullPath("pin.mdb"))
            Assert.Equal(FullPath("pin.mdb"), koord.pin_dbname)
            Assert.Equal(FullPath("pin.mdb"), fPINdb.TextBox1.Text)
            Assert.Contains(FullPath("pin.mdb"), File.ReadAllText("C:\DCIReporterUser\Koord.txt"))
            fPINdb.Button2.PerformClick()
            Assert.Null(fPINdb)

            ' File > DCI DB Lookup: by last name, part of a name finds every match.
            main.mnuDBLookup.PerformClick()
            Dim look As frmLookUpName = fLookUpName
            Assert.NotNull(look)
            look.TextBox2.Text = "smith"
            look.Button1.PerformClick()
            Dim grid As AxMSFlexGridLib.AxMSFlexGrid = look.AxMSFlexGrid1
            Assert.Equal("Smith", Cell(grid, 1, 0))
            Assert.Equal(ann, Cell(grid, 1, 3))
            Assert.Equal("Copenhagen", Cell(grid, 1, 6))
            Assert.Equal("Smithers", Cell(grid, 2, 0))
            Assert.Equal(bob, Cell(grid, 2, 3))
            Assert.Equal("", Cell(grid, 3, 0))
            ' By number: an old short number is converted to its 10 digits and then found.
            look.TextBox3.Text = "5555"
            look.Button4.PerformClick()
            Assert.Equal(MakeDigit2(MakeDigit(5555)).ToString(), look.TextBox3.Text)
            look.Button1.PerformClick()
            Assert.Equal("Jones", Cell(grid, 1, 0))
            Assert.Equal("Carl", Cell(grid, 1, 1))
            ' A number with a wrong check digit is refused with a message.
            dialogs = run.Dialogs.Count
            look.TextBox3.Text = (CInt(bob.Substring(0, 1)) Mod 9 + 1).ToString() & bob.Substring(1)
            look.Button1.PerformClick()
            Application.DoEvents()
            Assert.Equal(dialogs + 1, run.Dialogs.Count)
            Assert.Equal("Jones", Cell(grid, 1, 0))
        End Using
    End Sub

    <Fact>
    Public Sub UpdatesThePinDatabaseFromAFile()
        Using run As New ProgramRun()
            Dim main As Daddy = StartIn(run)
            Dim ann As String = MakeDigit2(12345678).ToString()
            Dim dan As String = MakeDigit2(20000001).ToString()
            MakePinDatabase(FullPath("pin.mdb"), {ann, "Ann", "", "Smith", "2100", "Copenhagen", "DK"})
            File.WriteAllLines(FullPath("update.txt"), {
                ann & vbTab & "Ann" & vbTab & "B" & vbTab & "Smith" & vbTab & "8000" & vbTab & "Aarhus" & vbTab & "DK",
                "",
                dan & vbTab & "Dan" & vbTab & "" & vbTab & "Brown",
                "1" & dan.Substring(1) & vbTab & "Wrong" & vbTab & "" & vbTab & "Digit"})

            main.mnuPinUpdate.PerformClick()
            Dim update As frmPINdbUpdate = fPINdbUpdate
            ' Without a database the connection screen opens instead.
            update.Button1.PerformClick()
            Assert.NotNull(fPINdb)
            koord.pin_dbname = FullPath("pin.mdb")

            ClickWithFile(update.Button1, FullPath("update.txt"))
            Assert.Equal("1 added, 1 changed, 1 refused.", update.Label2.Text)
            Assert.Equal("Ann|B|Smith|8000|Aarhus|DK", RunSqlite(FullPath("pin.mdb"), "select FirstName, MiddleName, LastName, Zip, City, Country from PIN" & ann(0) & " where PIN = 12345678;"))
            Assert.Equal("Dan||Brown|||", RunSqlite(FullPath("pin.mdb"), "select FirstName, MiddleName, LastName, Zip, City, Country from PIN" & dan(0) & " where PIN = 20000001;"))
            Assert.Equal("0", RunSqlite(FullPath("pin.mdb"), "select count(*) from PIN1;"))
        End Using
    End Sub

    <Fact>
    Public Sub ImportsRatingsAndCalculatesAwardedByes()
        Using run As New ProgramRun()
            Dim main As Daddy = StartIn(run)
            UserConfig.UseRatings = True : UserConfig.AwardedByes = True
            Create(main, 5)
            AddPlayers(5)
            ' Player 5's byes were entered by hand.
            Players(5).Byes = 2 : Players(5).PreRegByes = 2
            Dim wrong As String = (CInt(Pin(4).Substring(0, 1)) Mod 9 + 1).ToString() & Pin(4).Substring(1)
            File.WriteAllLines(FullPath("ratings.txt"), {
                Pin(1) & vbTab & "2100" & vbTab & "35", Pin(2) & ",1950,10", Pin(3) & vbTab & "1700",
                wrong & vbTab & "1800", MakeDigit2(777).ToString() & vbTab & "1750", "", Pin(5) & vbTab & "2200" & vbTab & "50"})

            main.mnuImportRatings.PerformClick()
            Dim f As frmImportRatings = fImportRatings
            ClickWithFile(f.Button1, FullPath("ratings.txt"))
            Assert.Equal("4" & langL(1949, 1) & vbCrLf & "5" & langL(1950, 1) & vbCrLf & "1" & langL(1951, 1), run.Dialogs.Last())
            Assert.Equal({2100, 1950, 1700, 0, 2200}, Players.Skip(1).Take(5).Select(Function(p) p.Rating1))
            Assert.Equal({35, 10, 0, 0, 50}, Players.Skip(1).Take(5).Select(Function(p) p.Rating2))
            ' The event keeps the file read (327) and the ratings stay loaded for new players.
            Assert.Equal(Pin(2) & vbTab & "1950" & vbTab & "10", File.ReadAllLines(fileRatings(nx))(1))
            Assert.Equal(7, UBound(Ratings))
            Assert.Equal(CLng(Pin(5)), Ratings(5).pin)

            ' No lowest rating given: nothing is calculated.
            f.Button2.PerformClick()
            Assert.Equal(2, Players(5).Byes)
            Assert.Equal("", f.Label2.Text)
            f.TextBox1.Text = "1900" : f.TextBox2.Text = "2000" : f.TextBox3.Text = "2100" : f.TextBox6.Text = "30"
            f.Button2.PerformClick()
            ' Byes entered by hand stay; either set of ratings can earn them.
            Assert.Equal({3, 1, 0, 0, 2}, Players.Skip(1).Take(5).Select(Function(p) p.Byes))
            Assert.Equal(langL(342, 1) & ": 2", f.Label2.Text)
            f.Button3.PerformClick()

            ' After the first pairings neither can be done.
            FO(nx).program = 1
            main.mnuCalcAwardByes.PerformClick()
            Assert.Equal(langL(1204, 1), run.Dialogs.Last())
            Assert.Null(fImportRatings)

            ' Opened again after a restart, the event reads its ratings file: a late player whose
            ' number it holds gets his ratings.
            Dim ident As String = FO(nx).ident
            main.Close()
            main = StartIn(run)
            EventFileTests.Open(main, ident)
            UserConfig.UseRatings = True
            main.mnuPlayers.PerformClick()
            PlayerTests.Enter(MakeDigit2(777).ToString(), "Late", "Comer")
            Assert.Equal({1750, 0}, {Players(6).Rating1, Players(6).Rating2})
        End Using
    End Sub

    <Fact>
    Public Sub CalculatesRatingAdjustmentsFromStartRatingsAndShowsTheirProgress()
        Using run As New ProgramRun()
            Dim main As Daddy = StartIn(run)
            Create(main, 2)
            AddPlayers(4)
            For i As Integer = 1 To 3
                Players(i).Rating1 = 1600
            Next
            SavePlayers()
            Play(1, 0, {1, 2, 2, 0, 0}, {3, 4, 2, 1, 0})
            Play(2, 0, {1, 3, 2, 0, 0}, {2, 4, 1, 1, 0})

            main.mnuRatings.PerformClick()
            Dim r As frmRating = fRating
            ' Player 4 has no start rating: the start ratings window opens.
            r.Command1.PerformClick()
            Assert.Equal(langL(1938, 1), run.Dialogs.Last())
            Dim r3 As frmRating3 = fRating3
            Assert.NotNull(r3)
            File.WriteAllLines(FullPath("start.txt"), {Pin(4) & vbTab & "1500", "x" & vbTab & "1500", Pin(3) & vbTab & "999"})
            ClickWithFile(r3.Command3, FullPath("start.txt"))
            Assert.Equal("1" & langL(1949, 1) & vbCrLf & "1" & langL(1950, 1) & vbCrLf & "2" & langL(1951, 1), run.Dialogs.Last())
            Assert.Equal(1500, Players(4).Rating1)
            ' Closing it brings the rating window back.
            r3.Command2.PerformClick()
            r = fRating
            Assert.NotNull(r)

            ' K 20 is not a K-value: 16 is used.
            r.TextBox1.Text = "20"
            r.Command1.PerformClick()
            Assert.Equal("16", r.TextBox1.Text)
            ' Largest gain first: number, name, start, change, new.
            Dim expected()() As String = {
                New String() {"1", "First1 Last1", "1600", "16", "1616"},
                New String() {"3", "First3 Last3", "1600", "-2", "1598"},
                New String() {"4", "First4 Last4", "1500", "-4", "1496"},
                New String() {"2", "First2 Last2", "1600", "-10", "1590"}}
            For row As Integer = 0 To 3
                Assert.Equal(expected(row), Enumerable.Range(0, 5).Select(Function(c) Cell(r.AxMSFlexGrid1, row + 2, c)))
            Next

            r.Command3.PerformClick()
            Dim r2 As frmRating2 = fRating2
            Assert.Equal({"1", "First1 Last1", "1600", "1608", "1616"}, Enumerable.Range(0, 5).Select(Function(c) Cell(r2.AxMSFlexGrid1, 1, c)))
            Assert.Equal({"4", "First4 Last4", "1500", "1494", "1496"}, Enumerable.Range(0, 5).Select(Function(c) Cell(r2.AxMSFlexGrid1, 3, c)))
            ' Another K-value discards the results and their progress.
            r.TextBox1.Text = "32"
            Assert.Null(fRating2)
        End Using
    End Sub

    ''' <summary>
    ''' Runs an action whose questions are answered with their OK button; ProgramRun's own
    ''' answering, which gives Cancel there, pauses meanwhile.
    ''' </summary>
    Private Shared Sub ClickOK(run As ProgramRun, action As Action)
        Dim answer As Timer = CType(GetType(ProgramRun).GetField("_answer", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(run), Timer)
        answer.Stop()
        Using t As New Timer With {.Interval = 10}
            AddHandler t.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                       If text Is Nothing Then Continue For
                                       run.Dialogs.Add(CStr(text.GetValue(f)))
                                       Dim ok As Button = f.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text = "OK")
                                       If ok IsNot Nothing Then ok.PerformClick() Else f.Close()
                                   Next
                               End Sub
            t.Start()
            action()
        End Using
        answer.Start()
    End Sub

    ''' <summary>
    ''' A finished, sanctioned event of five players and three rounds, with a bye and a draw.
    ''' </summary>
    Private Shared Sub FinishedEvent(main As Daddy)
        Create(main, 3)
        AddPlayers(5)
        Play(1, 5, {1, 2, 2, 0, 0}, {3, 4, 2, 1, 0})
        Play(2, 4, {1, 3, 2, 1, 0}, {2, 5, 1, 1, 1})
        Play(3, 1, {3, 2, 2, 0, 0}, {4, 5, 0, 2, 0})
        main.mnuSetup.PerformClick()
        fSetup.TextBox5.Text = "Main Street 1" : fSetup.TextBox7.Text = "Aarhus" : fSetup.TextBox10.Text = "DK"
        fSetup.Button1.PerformClick()
    End Sub

    <Fact>
    Public Sub ListsTheRatingAdjustingMatchesOfASanctionedEvent()
        Using run As New ProgramRun()
            Dim main As Daddy = StartIn(run)
            FinishedEvent(main)
            FO(nx).sanct = False
            main.mnuDCIreport.PerformClick()
            Assert.Equal(langL(21, 1), run.Dialogs.Last())
            Assert.Null(fDCImatches)
            FO(nx).sanct = True
            main.mnuDCIreport.PerformClick()
            Dim grid As AxMSFlexGridLib.AxMSFlexGrid = fDCImatches.AxMSFlexGrid1
            ' Round by round: the winner first, a draw as played, then the bye.
            Dim expected()() As String = {
                New String() {"16", Pin(1), Pin(2), "1", langL(1334, 1)},
                New String() {"16", Pin(3), Pin(4), "1", langL(1334, 1)},
                New String() {"16", Pin(5), "", "1", langL(577, 1)},
                New String() {"16", Pin(1), Pin(3), "2", langL(1334, 1)},
                New String() {"16", Pin(2), Pin(5), "2", langL(26, 1)},
                New String() {"16", Pin(4), "", "2", langL(577, 1)},
                New String() {"16", Pin(3), Pin(2), "3", langL(1334, 1)},
                New String() {"16", Pin(5), Pin(4), "3", langL(1334, 1)},
                New String() {"16", Pin(1), "", "3", langL(577, 1)}}
            Assert.Equal(expected.Length + 1, grid.Rows)
            For row As Integer = 1 To expected.Length
                Assert.Equal(expected(row - 1), Enumerable.Range(0, 5).Select(Function(c) Cell(grid, row, c)))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub ReportsAFinishedEventToAFileAndToTheUploadService()
        Using run As New ProgramRun()
            Dim main As Daddy = StartIn(run)
            FinishedEvent(main)
            ' No head judge: the setup opens instead.
            ClickOK(run, Sub() main.mnuDCIupload.PerformClick())
            Assert.Equal(langL(305, 1), run.Dialogs.Last())
            Assert.Null(fDCIupload)
            fSetup.TextBox13.Text = "Hugo Head" : fSetup.TextBox14.Text = Pin(901)
            fSetup.Button1.PerformClick()
            ' The question whether the playoff should be run first is answered OK.
            ClickOK(run, Sub() main.mnuDCIupload.PerformClick())
            Dim up As frmDCIupload = fDCIupload
            Assert.NotNull(up)
            Assert.Equal(Pin(900), up.Text8.Text)

            ' Make File: the report saved where the user says.
            ClickWithFile(up.Button4, FullPath("report.xml"))
            Assert.Equal(langL(1132, 1) & FullPath("report.xml") & vbNewLine & "6" & langL(237, 1), run.Dialogs.Last())
            Dim report As New Xml.XmlDocument
            report.Load(FullPath("report.xml"))
            Dim ev As Xml.XmlElement = CType(report.SelectSingleNode("/eventupload/event"), Xml.XmlElement)
            Assert.Equal("1234567", ev.GetAttribute("sanctionnumber"))
            Assert.Equal(Pin(901), ev.GetAttribute("headjudge"))
            Assert.Equal(7, ev.SelectNodes("participation/person").Count)
            Assert.Equal(3, ev.SelectNodes("matches/round").Count)
            Assert.Equal(Pin(5), CType(ev.SelectSingleNode("matches/round[@number='1']/match[@outcome='3']"), Xml.XmlElement).GetAttribute("person"))
            Assert.Equal(Pin(2), CType(ev.SelectSingleNode("matches/round[@number='2']/match[@outcome='2']"), Xml.XmlElement).GetAttribute("person"))
            Assert.Empty(ev.SelectNodes("log/entry[@operation='UPL']").Cast(Of Xml.XmlNode))

            ' Upload: a password is needed; with no service at either address it fails.
            up.Button1.PerformClick()
            Assert.Equal("", up.Text4.Text)
            up.Text9.Text = "secret"
            up.Button1.PerformClick()
            Assert.Equal({langL(509, 1), langL(61, 1)}, run.Dialogs.Skip(run.Dialogs.Count - 2))
            Assert.Null(FO(nx).MadeUpload)
            ' With the first address down the second takes the report.
            Using backup As Net.HttpListener = UploadService.UploadService.Start("http://127.0.0.1:8733/", FullPath("backup"))
                up.Button1.PerformClick()
            End Using
            Assert.Equal(langL(1606, 1), up.Text4.Text)
            Assert.Equal(langL(91, 1), run.Dialogs.Last())
            report.Load(FullPath("backup/report-1.xml"))
            Assert.Equal(1, report.SelectNodes("/eventupload/event/log/entry[@operation='UPL']").Count)
            Assert.Equal(Now.ToString("yyyy-MM-dd"), FO(nx).MadeUpload)
            Using primary As Net.HttpListener = UploadService.UploadService.Start("http://127.0.0.1:8732/", FullPath("primary"))
                up.Button1.PerformClick()
            End Using
            Assert.True(File.Exists(FullPath("primary/report-1.xml")))
            Assert.False(File.Exists(FullPath("backup/report-2.xml")))
            ' The report sent is not left in the events folder.
            Assert.False(File.Exists(swissdir & "REP-1234567.xml"))
        End Using
    End Sub

    <Fact>
    Public Sub MakesTheCheckRequestFileOfAFinishedEvent()
        Using run As New ProgramRun()
            Dim main As Daddy = StartIn(run)
            UserConfig.DCIutilities = True
            FinishedEvent(main)
            ' Not all rounds played yet.
            FO(nx).ar = 4
            main.mnuCheckRequest.PerformClick()
            Assert.Equal(langL(48, 1), run.Dialogs.Last())
            FO(nx).ar = 3
            ClickWithFile(AddressOf main.mnuCheckRequest.PerformClick, FullPath("check.txt"))
            Assert.Equal(langL(110, 1) & FullPath("check.txt"), run.Dialogs.Last())
            ' By points: 9, 7, 6, 3 and 1.
            Assert.Equal({"Rank" & vbTab & "Player" & vbTab & "MELVATIA #" & vbTab & "Points",
                          "1" & vbTab & "First1 Last1" & vbTab & Pin(1) & vbTab & "9",
                          "2" & vbTab & "First5 Last5" & vbTab & Pin(5) & vbTab & "7",
                          "3" & vbTab & "First3 Last3" & vbTab & Pin(3) & vbTab & "6",
                          "4" & vbTab & "First4 Last4" & vbTab & Pin(4) & vbTab & "3",
                          "5" & vbTab & "First2 Last2" & vbTab & Pin(2) & vbTab & "1"}, File.ReadAllLines(FullPath("check.txt")))

            ' As a team event with the pro flag on: only the members of a team with ProFlag 0 are
            ' marked amateur.
            FO(nx).Team = True : FO(nx).team_size = 2 : FO(nx).teams = 2 : FO(nx).ProFlag = True
            Team(1) = New TeamData With {.id = 1, .enrolled = 1, .TeamName = "Pros", .p1 = 1, .p2 = 2, .ProFlag = 1}
            Team(2) = New TeamData With {.id = 2, .enrolled = 1, .TeamName = "Amateurs", .p1 = 3, .p2 = 4}
            For k As Integer = 1 To 3
                Toppon(nx, 1, k).opponent = 2 : Toppon(nx, 2, k).opponent = 1 : Toppon(nx, 1, k).points = 3
            Next
            ClickWithFile(AddressOf main.mnuCheckRequest.PerformClick, FullPath("team.txt"))
            Dim members() As String = File.ReadAllLines(FullPath("team.txt")).Skip(1).ToArray()
            Assert.Equal({"First3 Last3", "First4 Last4"}, members.Where(Function(l) l.EndsWith(vbTab & "*")).Select(Function(l) l.Split(vbTab)(1)))
            Assert.Equal({"First1 Last1", "First2 Last2"}, members.Where(Function(l) Not l.EndsWith("*")).Select(Function(l) l.Split(vbTab)(1)))
        End Using
    End Sub

    ''' <summary>
    ''' Tournament Setup makes the finished event a Swiss Skin event; Edit > Swiss Skin Format Prizes
    ''' pays a match won 10, 20 and 30 in rounds 1 to 3 and a draw 5 in round 2, and the check request
    ''' file lists the prize money earned, highest first.
    ''' </summary>
    <Fact>
    Public Sub TheSwissSkinPrizesOfAnEventSetUpAsSwissSkinReachTheCheckRequestFile()
        Using run As New ProgramRun()
            Dim main As Daddy = StartIn(run)
            UserConfig.DCIutilities = True : UserConfig.SwissSkin = True
            FinishedEvent(main)
            PlayerTests.SetOptions(main, 2)
            main.mnuSwissSkin.PerformClick()
            With fSwissSkinPrizes.DataGridView1
                For r As Integer = 0 To 2
                    .Rows(r).Cells(1).Value = CStr(10 * (r + 1))
                Next
                .Rows(1).Cells(2).Value = "5"
            End With
            fSwissSkinPrizes.Button1.PerformClick()
            ClickWithFile(AddressOf main.mnuCheckRequest.PerformClick, FullPath("check.txt"))
            Assert.Equal({Pin(3) & " 40", Pin(5) & " 35", Pin(1) & " 30", Pin(2) & " 5"},
                         File.ReadAllLines(FullPath("check.txt")).Skip(1).Take(4).Select(Function(l) l.Split(vbTab)(2) & " " & l.Split(vbTab)(4)))
        End Using
    End Sub

    ''' <summary>
    ''' Edit > Manual Tournament Registration, with these rows of its match grid: row, the two
    ''' names, the draw or bye marker and the two player numbers.
    ''' </summary>
    Private Shared Sub EnterManual(main As Daddy, ParamArray rows As String()())
        main.MenuManual.PerformClick()
        With fManual.AxMSFlexGrid2
            For Each row() As String In rows
                .Row = CInt(row(0))
                For c As Integer = 1 To 5
                    .Col = c
                    .Text = row(c)
                Next
            Next
        End With
    End Sub

    ''' <summary>
    ''' A manual-entry event of one round, as File > Create Tournament makes one: Edit > Manual
    ''' Tournament Registration takes that round (1 beat 2, 3 drew with 4) and its finishing order,
    ''' again on a second Save, and the event's report lists the round's matches and the finishing order.
    ''' </summary>
    <Fact>
    Public Sub RegistersAManualEventMadeAtItsCreationAndReportsIt()
        Using run As New ProgramRun()
            Dim main As Daddy = StartIn(run)
            Create(main, 1, manual:=True)
            AddPlayers(4)
            EnterManual(main, {"1", "First1 Last1", "First2 Last2", "", "1", "2"}, {"2", "First3 Last3", "First4 Last4", "X", "3", "4"})
            fManual.Button4.PerformClick()
            Assert.Equal(1, FO(nx).kampf)
            fManual.Button1.PerformClick()
            Assert.Equal({langL(1921, 1), langL(1921, 1)}, run.Dialogs)
            main.mnuSetup.PerformClick()
            fSetup.TextBox10.Text = "DK" : fSetup.TextBox13.Text = "Hugo Head" : fSetup.TextBox14.Text = Pin(901)
            fSetup.Button1.PerformClick()
            ClickOK(run, Sub() main.mnuDCIupload.PerformClick())
            ClickWithFile(fDCIupload.Button4, FullPath("report.xml"))
            Dim report As New Xml.XmlDocument
            report.Load(FullPath("report.xml"))
            Dim ev As Xml.XmlNode = report.SelectSingleNode("/eventupload/event")
            Assert.Equal(2, ev.SelectNodes("matches/round[@number='1']/match").Count)
            ' The winner first and the loser last; 3 and 4, who drew, between them.
            Dim order As List(Of String) = ev.SelectNodes("participation/role[@type='PA']/ref").Cast(Of Xml.XmlElement).Select(Function(r) r.GetAttribute("person")).ToList()
            Assert.Equal({Pin(1), Pin(2)}, {order(0), order(3)})
            Assert.Equal(4, order.Count)
        End Using
    End Sub

    ''' <summary>
    ''' A manual-entry event of 65 players (33 rows a round) and two rounds, round 1 of one match:
    ''' the finishing order takes the 64 rows it has. Opened again, round 2's match stands in round
    ''' 2's rows, and a Save keeps both rounds and the whole finishing order. Close after an edit,
    ''' No to saving and Cancel when closing asks again, keeps the window and the event open.
    ''' </summary>
    <Fact>
    Public Sub ReopensAManualEventAsSavedAndCancelKeepsItOpen()
        Using run As New ProgramRun()
            Dim main As Daddy = StartIn(run)
            Create(main, 2, manual:=True)
            AddPlayers(65)
            EnterManual(main, {"1", "First1 Last1", "First2 Last2", "", "1", "2"}, {"34", "First1 Last1", "First3 Last3", "", "1", "3"})
            fManual.Button4.PerformClick()
            Assert.Equal(2, FO(nx).kampf)
            Assert.Equal(64, File.ReadAllLines(FileFinish(nx)).Length)
            main.MenuManual.PerformClick()
            Assert.Equal("First3 Last3", Cell(fManual.AxMSFlexGrid2, 34, 2))
            fManual.Button1.PerformClick()
            Assert.Equal({2, 3}, {Matches(nx, 1, 1).b, Matches(nx, 1, 2).b})
            Assert.Equal(64, File.ReadAllLines(FileFinish(nx)).Length)

            Dim f As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
            Dim grid As AxMSFlexGridLib.AxMSFlexGrid = fManual.AxMSFlexGrid2
            grid.GetType().GetMethod("OnMouseDown", f).Invoke(grid, {New MouseEventArgs(MouseButtons.Right, 1, 80, grid.Height - 5, 0)})
            grid = fManual.AxMSFlexGrid3
            grid.GetType().GetMethod("OnMouseUp", f).Invoke(grid, {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
            run.Dialogs.Clear()
            PlayoffTests.Answering(run, Sub() fManual.Button2.PerformClick(), {}, "No")
            Assert.Equal({langL(1005, 1), langL(1005, 1)}, run.Dialogs)
            Assert.NotNull(fManual)
            Assert.True(nx > 0)
        End Using
    End Sub

    <Fact>
    Public Sub PlayerTeamAndJudgeEntryFillInTheNameOfANumberFromThePinDatabase()
        Using run As New ProgramRun()
            Dim main As Daddy = StartIn(run)
            Dim ann As String = MakeDigit2(12345678).ToString()
            Dim wrong As String = (CInt(ann.Substring(0, 1)) Mod 9 + 1).ToString() & ann.Substring(1)
            ' The database holds the number with a wrong check digit too, as a typing slip gives it.
            MakePinDatabase(FullPath("pin.mdb"), {ann, "Ann", "Marie", "Smith", "2100", "Copenhagen", "DK"}, {wrong, "Wrong", "", "Digit", "", "", ""})
            koord.pin_dbname = FullPath("pin.mdb")
            Create(main, 3)

            main.mnuPlayers.PerformClick()
            Assert.True(F2.Label1.Visible)
            F2.TextBox3.Text = ann
            Assert.Equal("Ann Marie", F2.TextBox2.Text)
            Assert.Equal("Smith", F2.TextBox10.Text)
            ' A wrong check digit looks nothing up.
            F2.TextBox3.Text = ""
            F2.TextBox3.Text = wrong
            Assert.Equal("", F2.TextBox10.Text)
            F2.Close()

            main.mnuJudges.PerformClick()
            Application.DoEvents()
            Dim judges As frmJudges = fJudges
            judges.AxMSFlexGrid1.Row = 2 : judges.AxMSFlexGrid1.Col = 1
            judges.TextBox2.Text = ann
            judges.TextBox2.GetType().GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(judges.TextBox2, New Object() {New KeyEventArgs(Keys.Enter)})
            Assert.Equal("Ann Marie Smith", Cell(judges.AxMSFlexGrid1, 2, 2))
            judges.AxMSFlexGrid1.Row = 2 : judges.AxMSFlexGrid1.Col = 1 : judges.AxMSFlexGrid1.Text = ""
            judges.AxMSFlexGrid1.Col = 2 : judges.AxMSFlexGrid1.Text = ""
            judges.Button1.PerformClick()

            Create(main, 3, 116)
            main.mnuTeam.PerformClick()
            Application.DoEvents()
            fTeam.TextBox1.Text = ann
            Assert.Equal("Ann Marie", fTeam.TextBox2.Text)
            Assert.Equal("Smith", fTeam.TextBox3.Text)
        End Using
    End Sub
End Class
