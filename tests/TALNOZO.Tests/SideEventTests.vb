Imports System.Reflection
Imports System.Xml

''' <summary>
''' Side events (File > Open Side Events): 8-seat single-elimination tournaments of a side event,
''' from the program's start.
''' </summary>
Public Class SideEventTests

    ''' <summary>
    ''' Answers the program's modal windows in place of ProgramRun, whose timer it stops: a question
    ''' (a message box with two or more buttons) gets Yes or OK while Agree is above 0, every other
    ''' message box is closed, and the print, font and page dialogs get OK. Message texts go to
    ''' Dialogs.
    ''' </summary>
    Private NotInheritable Class Answers
        Implements IDisposable
        Public Agree As Integer
        Private ReadOnly run As ProgramRun
        ' The settings the tests change, given back for the next test.
        Private ReadOnly pinDatabase As String = koord.pin_dbname
        Private ReadOnly licensed As Boolean = UserConfig.SideEvents
        Private ReadOnly folder As String = SEdir
        Private WithEvents tick As New Timer With {.Interval = 50}

        Public Sub New(ByVal run As ProgramRun)
            Me.run = run
            ' What earlier starts in this process left behind, which a new program does not have:
            ' their tournaments window is disposed, not closed, and a tournament may still count as
            ' open (side events start with none).
            If H2 IsNot Nothing AndAlso H2.IsDisposed Then H2 = Nothing
            nx = 0
            CType(GetType(ProgramRun).GetField("_answer", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(run), Timer).Stop()
            tick.Start()
        End Sub

        Private Sub tick_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tick.Tick
            For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
                If Not f.Modal Then Continue For
                Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Dim buttons As List(Of Button) = f.Controls.OfType(Of Button)().ToList()
                Dim yes As Button = buttons.FirstOrDefault(Function(b) b.Text = "Yes" OrElse b.Text = "OK")
                If text Is Nothing Then
                    yes.PerformClick()
                Else
                    run.Dialogs.Add(CStr(text.GetValue(f)))
                    If buttons.Count > 1 AndAlso Agree > 0 Then Agree -= 1 : yes.PerformClick() Else f.Close()
                End If
            Next
        End Sub

        ''' <summary>
        ''' Leaves side events as the program does (File > Close Side Events), so that the next start
        ''' finds none of their windows.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            If SEActive Then H1.mnuSEExit.PerformClick()
            ' Closed, the windows clear their variables, which ProgramRun's disposing leaves set.
            Goodbye = True
            For Each f As Form In H1.MdiChildren
                f.Close()
            Next
            Goodbye = False
            koord.pin_dbname = pinDatabase
            UserConfig.SideEvents = licensed
            SEdir = folder
            tick.Dispose()
        End Sub
    End Class

    ''' <summary>Valid ten-digit PINs: the check digit before nine digits.</summary>
    Private Shared Function Pin(ByVal n As Integer) As String
        Return MakeDigit2(1000 + n).ToString
    End Function

    ''' <summary>
    ''' A PIN database as frmPINdb connects one (tables PIN0 to PIN9 by first digit), made by
    ''' sqlite3, with players 1 to 9.
    ''' </summary>
    Private Shared Function MakePinDatabase() As String
        Dim file As String = Path.Combine(Environment.CurrentDirectory, "pins.mdb")
        Dim sql As New Text.StringBuilder
        For t As Integer = 0 To 9
            sql.AppendLine("CREATE TABLE PIN" & t & " (PIN INTEGER, FirstName TEXT, MiddleName TEXT, LastName TEXT, Zip TEXT, City TEXT, Country TEXT);")
        Next
        For n As Integer = 1 To 9
            sql.AppendLine(String.Format("INSERT INTO PIN{0} VALUES ({1}, 'First{2}', NULL, 'Last{2}', '', '', 'US');", Pin(n).Substring(0, 1), Pin(n).Substring(1), n))
        Next
        Dim p As Process = Process.Start(New ProcessStartInfo("sqlite3", """" & file & """") With {.UseShellExecute = False, .RedirectStandardInput = True})
        p.StandardInput.Write(sql.ToString())
        p.StandardInput.Close()
        p.WaitForExit()
        Return file
    End Function

    ''' <summary>Double-clicks cell (row, col) of a grid as the mouse does.</summary>
    Private Shared Sub DoubleClickCell(ByVal grid As AxMSFlexGridLib.AxMSFlexGrid, ByVal row As Integer, ByVal col As Integer)
        grid.Row = row : grid.Col = col
        Dim at As New MouseEventArgs(MouseButtons.None, 0, grid.CellLeft \ 15 + 3, grid.CellTop \ 15 + 3, 0)
        GetType(Control).GetMethod("OnMouseMove", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, New Object() {at})
        GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, New Object() {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    Private Shared Function Cell(ByVal grid As AxMSFlexGridLib.AxMSFlexGrid, ByVal row As Integer, ByVal col As Integer) As String
        grid.Row = row : grid.Col = col
        Return grid.Text
    End Function

    ''' <summary>
    ''' Opens side events (the licence flag set after the start's check), with the working folder as
    ''' SEdir and a PIN database, and creates an event named name.
    ''' </summary>
    Private Shared Function OpenSideEvents(ByVal main As Daddy, ByVal answers As Answers, ByVal name As String) As frmSideMain2
        UserConfig.SideEvents = True
        SEdir = Environment.CurrentDirectory & Path.DirectorySeparatorChar
        koord.pin_dbname = MakePinDatabase()
        answers.Agree = 1
        main.mnuSideEvents.PerformClick()
        Application.DoEvents()
        main.mnuSECreate.PerformClick()
        fCreateL.Text1.Text = name
        fCreateL.Button1.PerformClick()
        Application.DoEvents()
        Return fSideMain2
    End Function

    ''' <summary>
    ''' Makes a tournament in format code format with judge PIN 9, then enters players first to
    ''' last by PIN, each looked up in the PIN database.
    ''' </summary>
    Private Shared Sub AddTournament(ByVal m As frmSideMain2, ByVal answers As Answers, ByVal type As String, ByVal format As Integer, ByVal first As Integer, ByVal last As Integer)
        m.Text5.Text = type
        m.Text6.Text = format.ToString
        m.Text7.Text = "0"
        ' As a double-click in the list of judges puts him there; the judge is confirmed.
        m.Text8.Text = Pin(9) & " Judge Nine"
        answers.Agree = 1
        m.Command2.PerformClick()
        answers.Agree = 0
        For n As Integer = first To last
            m.Text1.Text = Pin(n)
            Assert.Equal("First" & n, m.Text2.Text)
            Assert.Equal("Last" & n, m.Text3.Text)
            m.Command1.PerformClick()
        Next
    End Sub

    ''' <summary>
    ''' Seats and starts tournament 1 of m, then marks the winners of seats 1, 4, 7 and 10, then
    ''' of the semi-finals' upper seats, then of the final's upper seat.
    ''' </summary>
    Private Shared Sub PlayTournament1(ByVal m As frmSideMain2)
        m.VScrollBar1.Value = 1
        m.Command4.PerformClick()
        Application.DoEvents()
        For Each row As Integer In New Integer() {1, 4, 7, 10, 13, 16, 19}
            DoubleClickCell(m.AxMSFlexGrid1, row, 5)
        Next
    End Sub

    Private Shared Function AFormat(ByVal m As frmSideMain2) As Integer
        ' A format of the list other than 5 and 26, which ask how to print the seating.
        For i As Integer = 0 To m.ListBox1.Items.Count - 1
            Dim f As Integer = Compatibility.VB6.GetItemData(m.ListBox1, i)
            If f <> 5 AndAlso f <> 26 Then Return f
        Next
        Return 0
    End Function

    ''' <summary>
    ''' An event whose tournament 1 has a winner, tournament 2 is running (the same players) and
    ''' tournament 3 waits for players.
    ''' </summary>
    Private Shared Function PlayedEvent(ByVal main As Daddy, ByVal answers As Answers) As frmSideMain2
        Dim m As frmSideMain2 = OpenSideEvents(main, answers, "Saturday Side Events")
        Dim format As Integer = AFormat(m)
        AddTournament(m, answers, "Booster", format, 1, 8)
        PlayTournament1(m)
        AddTournament(m, answers, "Sealed", format, 1, 8)
        m.Command4.PerformClick()
        Application.DoEvents()
        AddTournament(m, answers, "Draft", format, 1, 0)
        Return m
    End Function

    <Fact>
    Public Sub RunsASideEventFromItsCreationToAWinnerAndBackToTheTournamentMenus()
        Using run As New ProgramRun(), answers As New Answers(run)
            Dim main As Daddy = run.Start()
            Dim m As frmSideMain2 = OpenSideEvents(main, answers, "Friday Side Events")
            Assert.True(SEActive)
            Assert.True(main.mnuFile2.Visible)
            Assert.False(main.mnuFile.Visible)
            Assert.NotNull(m)
            Assert.True(ActiveSideEvent)
            Dim id As String = FOL.ident
            Assert.True(File.Exists(SEdir & id & "351.dat"))

            Dim format As Integer = AFormat(m)
            AddTournament(m, answers, "Booster", format, 1, 7)
            ' With this tournament the only one, a player entered again is refused, not seated twice.
            Dim shown As Integer = run.Dialogs.Count
            m.Text1.Text = Pin(1) : m.Command1.PerformClick()
            Assert.Equal(langL(1042, 1), run.Dialogs.Skip(shown).FirstOrDefault())
            Assert.Equal(7, SEturn(1).players)
            m.Text1.Text = Pin(8) : m.Command1.PerformClick()
            AddTournament(m, answers, "Sealed", format, 1, 0)
            Assert.Equal(2, ast)
            Assert.Equal(8, SEturn(1).players)
            Assert.Equal(0, SEturn(2).players)
            Assert.NotNull(fOpenEv)

            ' A ninth player finds no free seat.
            m.VScrollBar1.Value = 1
            Dim before As Integer = run.Dialogs.Count
            m.Text1.Text = Pin(9) : m.Command1.PerformClick()
            Assert.Equal(If(langL(1044, 1), ""), If(run.Dialogs(before), ""))
            Assert.Equal(8, SEturn(1).players)

            ' Prizes with no finished tournament end at the message.
            main.mnuSEprizes.PerformClick()
            Application.DoEvents()
            Assert.Equal(langL(1514, 1), run.Dialogs.Last())
            Assert.Null(fsidePrizes)

            PlayTournament1(m)
            Assert.Equal(2, SEturn(1).status)
            Dim finalist As String = Cell(m.AxMSFlexGrid1, 19, 1)
            Assert.Equal("X", Cell(m.AxMSFlexGrid1, 19, 5))
            Assert.Equal(Cell(m.AxMSFlexGrid1, 13, 1), finalist)

            ' Update Current Event keeps the new host event in the event's file.
            main.mnuSEUpdateEvent.PerformClick()
            fCreateL.Text2.Text = "GP Example"
            fCreateL.Button3.PerformClick()
            Assert.Null(fCreateL)

            ' Close Event shows the lobby, which lists the event and opens it again as it was.
            main.mnuSEClose.PerformClick()
            Application.DoEvents()
            Assert.False(ActiveSideEvent)
            Assert.Null(fSideMain2)
            Assert.True(fLH2.Visible)
            Dim row As ListViewItem = fLH2.ListView1.Items.Cast(Of ListViewItem)().Single(Function(r) r.SubItems(4).Text = id)
            Assert.Equal("GP Example", row.SubItems(1).Text)
            row.Selected = True
            fLH2.Button1.PerformClick()
            Application.DoEvents()
            m = fSideMain2
            Assert.Equal(2, ast)
            Assert.Equal(2, SEturn(1).status)
            Assert.Equal("Sealed", SEturn(2).type)
            m.VScrollBar1.Value = 2
            m.VScrollBar1.Value = 1
            Assert.Equal(finalist, Cell(m.AxMSFlexGrid1, 19, 1))
            Assert.Equal("X", Cell(m.AxMSFlexGrid1, 19, 5))

            ' A second event, made while this one is open, takes its place; the lobby lists both.
            main.mnuSECreate.PerformClick()
            Assert.Equal("GP Example", fCreateL.Text2.Text)
            fCreateL.Text1.Text = "Sunday Side Events"
            fCreateL.Button1.PerformClick()
            Application.DoEvents()
            Assert.NotEqual(id, FOL.ident)
            Assert.Equal(0, ast)
            Assert.NotSame(m, fSideMain2)
            main.mnuSEClose.PerformClick()
            Application.DoEvents()
            Assert.Equal(2, fLH2.ListView1.Items.Count)

            ' Close Side Events gives back the tournament menus.
            main.mnuSEExit.PerformClick()
            Application.DoEvents()
            Assert.False(SEActive)
            Assert.True(main.mnuFile.Visible)
            Assert.True(main.mnuFile.Enabled)
            Assert.False(main.mnuFile2.Visible)
            Assert.True(main.mnuDCIutil.Enabled)
            Assert.Null(fSideMain2)
            Assert.Null(fLH2)
            Assert.NotNull(H2)
        End Using
    End Sub

    <Fact>
    Public Sub ShowsAndPrintsTheListsOfTheEvent()
        Using run As New ProgramRun(), answers As New Answers(run)
            Dim main As Daddy = run.Start()
            Dim m As frmSideMain2 = PlayedEvent(main, answers)
            Assert.Equal({2, 1, 0}, {SEturn(1).status, SEturn(2).status, SEturn(3).status})
            Dim winner As String = SEtdata(13, 3, 1)

            main.mnuSEOpenTourns.PerformClick()
            Assert.Equal({"3"}, fOpenEv.ListView1.Items.Cast(Of ListViewItem)().Select(Function(r) r.Text))
            main.mnuSERunEv.PerformClick()
            Assert.Equal({"2"}, fRunEv.ListView1.Items.Cast(Of ListViewItem)().Select(Function(r) r.Text))
            main.mnuSEAllEv.PerformClick()
            Assert.Equal(3, fAllEv.ListView1.Items.Count)
            main.mnuSEJudgeLoad.PerformClick()
            Dim judge As ListViewItem = fJudgeLoad.ListView1.Items(0)
            Assert.Equal({Pin(9) & " Judge Nine", "1", "1", "1"}, judge.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(c) c.Text))
            ' The winner won three matches: 9 points, two more than the other finalist.
            main.mnuSEcomposite.PerformClick()
            Dim top As ListViewItem = fSideComposite.ListView1.Items(0)
            Assert.Equal(8, fSideComposite.ListView1.Items.Count)
            Assert.Contains(winner, top.SubItems(2).Text)
            Assert.Equal({"2", "3", "9"}, {top.SubItems(3).Text, top.SubItems(4).Text, top.SubItems(5).Text})
            Assert.Equal("6", fSideComposite.ListView1.Items(1).SubItems(5).Text)
            main.mnuSEeventmaster.PerformClick()
            Assert.Equal(9, fEventMaster.AxMSFlexGrid1.Rows)
            ' Each name under its heading (first name first, the default).
            Assert.Equal({langL(979, 1), "First1", langL(980, 1), "Last1"}, {Cell(fEventMaster.AxMSFlexGrid1, 0, 2), Cell(fEventMaster.AxMSFlexGrid1, 1, 2), Cell(fEventMaster.AxMSFlexGrid1, 0, 3), Cell(fEventMaster.AxMSFlexGrid1, 1, 3)})
            main.mnuSEplayermaster.PerformClick()
            Assert.Null(fEventMaster)
            Assert.Equal(8, fPlayerMaster.ListView1.Items.Count)
            Assert.Equal("1, 2", fPlayerMaster.ListView1.Items(0).SubItems(2).Text)
            main.mnuSEeventreport.PerformClick()
            Assert.Equal(10, Cell(fsideDCImatches.AxMSFlexGrid2, 7, 1).Length)
            Assert.Equal("", Cell(fsideDCImatches.AxMSFlexGrid2, 8, 1))
            main.mnuSEsummary.PerformClick()
            Assert.Contains("Different players         8", fSideSummary.TextBox1.Text)

            Dim printed As Func(Of String) = Function() main.RichTextBoxPrintCtrl1.Text
            main.mnuPopen.PerformClick()
            Assert.Contains("3 Draft", printed())
            main.mnuPrunning.PerformClick()
            Assert.Contains("2 Sealed", printed())
            main.mnuPall.PerformClick()
            Assert.Contains("1 Booster", printed())
            Assert.Contains("3 Draft", printed())
            main.mnuXwinners.PerformClick()
            answers.Agree = 1
            fXwinners.Button1.PerformClick()
            Assert.Contains(winner, printed())
            fXwinners.TextBox1.Text = "3"
            fXwinners.Button3.PerformClick()
            Assert.Equal(3, printed().Split(ControlChars.Lf).Count(Function(l) l.Contains(" First")))
            ' The summary is not printed while a tournament runs.
            Dim before As Integer = run.Dialogs.Count
            main.mnuPsummary.PerformClick()
            Assert.Equal(If(langL(87, 1), ""), If(run.Dialogs(before), ""))
            SEturn(2).status = 2
            main.mnuPsummary.PerformClick()
            Assert.Contains("Completed                 2", printed())
        End Using
    End Sub

    <Fact>
    Public Sub KeepsPrizesJudgesBracketTextAndNotesAndCorrectsBacksUpAndReportsTheEvent()
        Using run As New ProgramRun(), answers As New Answers(run)
            Dim main As Daddy = run.Start()
            Dim m As frmSideMain2 = PlayedEvent(main, answers)
            Dim winnerPin As String = SEtdata(13, 1, 1)

            ' The winner of tournament 1 is the one prize; its tick is saved with the seats.
            main.mnuSEprizes.PerformClick()
            Assert.Equal(1, fsidePrizes.CheckedListBox1.Items.Count)
            Assert.Contains("(Winner)", fsidePrizes.CheckedListBox1.Items(0).ToString())
            fsidePrizes.CheckedListBox1.SetItemChecked(0, True)
            fsidePrizes.Button1.PerformClick()
            Dim row13 As String = File.ReadAllLines(fileSEdelt)(12)
            Assert.StartsWith(winnerPin & ",", row13)
            Assert.EndsWith(",1", row13)

            ' Judges: the head judge goes to the event's data, the others to its judge file, and the
            ' tournament window offers them all.
            main.mnuSEjudges.PerformClick()
            With fJudges.AxMSFlexGrid1
                .Rows = 3 : .Cols = 3
                .Row = 1 : .Col = 1 : .Text = Pin(9) : .Col = 2 : .Text = "Head Judge"
                .Row = 2 : .Col = 1 : .Text = Pin(8) : .Col = 2 : .Text = "Floor Judge"
            End With
            fJudges.Close()
            Assert.Equal(CLng(Pin(9)), FOL.HeadJudgePin)
            m.RadioButton2.Checked = True
            Assert.Equal({"Floor Judge " & Pin(8), "Head Judge " & Pin(9)}, m.ListBox1.Items.Cast(Of String)())

            ' Bracket text: printed under the brackets.
            main.mnuSEbtext.PerformClick()
            fBtxt.TextBox1.Text = "Good luck to all" & vbCrLf & "players"
            fBtxt.Button1.PerformClick()
            Assert.Equal("Good luck to all players", BracketText2)
            Assert.Contains("Good luck to all players", File.ReadAllText(fileSEbtxt))
            m.VScrollBar1.Value = 2
            m.Command14.PerformClick()
            Assert.Contains("Good luck to all players", main.RichTextBoxPrintCtrl1.Text)

            ' Event notepad: this machine has no notepad, so the message tells so.
            Dim before As Integer = run.Dialogs.Count
            main.mnuSENotepad.PerformClick()
            Assert.Equal(If(langL(1846, 1), "") & vbCrLf & SEdir & FOL.ident & "357.txt" & langL(1847, 1), run.Dialogs(before))

            ' Global PIN correction: a PIN found nowhere is refused; player 1 becomes player 20 in
            ' both tournaments, on screen too.
            main.mnuSEPinCorr.PerformClick()
            fCorrPin.TextBox1.Text = Pin(30) : fCorrPin.TextBox2.Text = Pin(20)
            fCorrPin.Button1.PerformClick()
            Assert.Equal(Pin(30) & " was not found in the side events.", run.Dialogs.Last())
            Dim seats As Func(Of String, Integer) = Function(p) Enumerable.Range(1, 14).Count(Function(s) SEtdata(s, 1, 1) = p) + Enumerable.Range(1, 14).Count(Function(s) SEtdata(s, 1, 2) = p)
            Dim player1 As Integer = seats(Pin(1))
            fCorrPin.TextBox1.Text = Pin(1) : fCorrPin.TextBox2.Text = Pin(20)
            fCorrPin.Button1.PerformClick()
            Assert.Equal(player1, seats(Pin(20)))
            Assert.DoesNotContain(Pin(1), File.ReadAllText(fileSEdelt))
            Assert.Contains(Pin(20), Enumerable.Range(1, 20).Select(Function(r) Cell(m.AxMSFlexGrid1, r, 1)))

            ' DCI Electronic Reporting: refused without a valid coordinator PIN, then the completed
            ' tournament is saved with its players, places and seven matches.
            main.mnuSideDCIreport.PerformClick()
            fSideDCIreport.TextBox1.Text = "12345"
            fSideDCIreport.Button1.PerformClick()
            Dim report As String = SEdir & "REP-" & FOL.ident & ".xml"
            Assert.False(File.Exists(report))
            fSideDCIreport.TextBox1.Text = Pin(7)
            fSideDCIreport.Button1.PerformClick()
            Dim xml As New XmlDocument
            xml.Load(report)
            Assert.Equal(1, xml.SelectNodes("/eventupload/event").Count)
            Assert.Equal(8, xml.SelectNodes("//role[@cd='PL']/ref").Count)
            ' Player 1, if he won, is player 20 since the correction.
            Assert.Equal(If(winnerPin = Pin(1), Pin(20), winnerPin), xml.SelectSingleNode("//role[@cd='PL']/ref[@seq='1']/@person").Value)
            Assert.Equal({4, 2, 1}, xml.SelectNodes("//round").Cast(Of XmlNode)().Select(Function(r) r.ChildNodes.Count))
            Assert.Equal(Format(Now, "yyyy-MM-dd"), FOL.MadeUpload)

            ' Back Up Files copies the event's files into the chosen folder.
            Dim folder As String = Directory.CreateDirectory(Path.Combine(Environment.CurrentDirectory, "backup")).FullName
            main.mnuSEBackup.PerformClick()
            fBackUp.DirListBox1.Path = folder
            fBackUp.Button2.PerformClick()
            Application.DoEvents()
            For Each f As String In {"351.dat", "352.dat", "353.dat", "354.txt", "355.dat"}
                Assert.True(File.Exists(Path.Combine(folder, FOL.ident & f)), f)
            Next
        End Using
    End Sub
End Class
