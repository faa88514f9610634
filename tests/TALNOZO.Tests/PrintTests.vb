Imports System.Reflection

''' <summary>
''' Printing, prizes, reports, the round clock, About and ReadMe (issue 14), from the program's own
''' menus and forms on an event made with File > Create Tournament, whose players are set in the
''' global arrays (as the player entry leaves them) and whose rounds are paired and entered with
''' the program's own forms.
''' </summary>
Public Class PrintTests

    ''' <summary>
    ''' Answers the program's message boxes with the buttons queued in Buttons, in turn (else with
    ''' the box's default), keeping their texts in Dialogs, and clicks OK in every font, page setup
    ''' and print dialog. ProgramRun's own answering pauses meanwhile.
    ''' </summary>
    Private NotInheritable Class Answers
        Implements IDisposable
        Public ReadOnly Dialogs As New List(Of String)
        Public ReadOnly Buttons As New Queue(Of String)
        Private ReadOnly own As Timer
        Private WithEvents t As New Timer With {.Interval = 50}

        Public Sub New(ByVal run As ProgramRun)
            own = CType(GetType(ProgramRun).GetField("_answer", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(run), Timer)
            own.Stop()
            t.Start()
        End Sub

        Private Sub t_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles t.Tick
            For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                If text IsNot Nothing Then
                    Dialogs.Add(CStr(text.GetValue(f)))
                    Dim want As String = If(Buttons.Count > 0, Buttons.Dequeue(), "")
                    Dim bs() As Button = CType(f.GetType().GetField("buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), Button())
                    Dim b As Button = bs.FirstOrDefault(Function(x) x IsNot Nothing AndAlso x.Text.Replace("&", "") = want)
                    If b Is Nothing Then b = CType(f.AcceptButton, Button)
                    If b IsNot Nothing Then b.PerformClick() Else f.Close()
                ElseIf f.Modal AndAlso f.GetType().FullName.StartsWith("System.Windows.Forms.") AndAlso f.AcceptButton IsNot Nothing Then
                    Dialogs.Add(f.Text)
                    f.AcceptButton.PerformClick()
                End If
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            t.Dispose()
            own.Start()
        End Sub
    End Class

    ''' <summary>
    ''' Runs prints and returns the text each gave the print control (the last text set there
    ''' before its job ended and cleared it).
    ''' </summary>
    Private Shared Function PrintedAll(ByVal action As Action) As List(Of String)
        Dim texts As New List(Of String)
        Dim last As String = ""
        Dim keep As EventHandler = Sub()
                                       If H1.RichTextBoxPrintCtrl1.TextLength > 0 Then
                                           last = H1.RichTextBoxPrintCtrl1.Text
                                       ElseIf last <> "" Then
                                           texts.Add(last)
                                           last = ""
                                       End If
                                   End Sub
        AddHandler H1.RichTextBoxPrintCtrl1.TextChanged, keep
        Try
            action()
            Application.DoEvents()
        Finally
            RemoveHandler H1.RichTextBoxPrintCtrl1.TextChanged, keep
        End Try
        If last <> "" Then texts.Add(last)
        Return texts
    End Function

    Private Shared Function Printed(ByVal action As Action) As String
        Return PrintedAll(action).LastOrDefault()
    End Function

    ''' <summary>
    ''' The folder where CUPS' PDF printer writes its jobs: $HOME/PDF (shared/NOTES.md), or
    ''' $HOME/name for a printer of that name chosen with PRINTER.
    ''' </summary>
    Private Shared Function PdfFolder() As String
        Return Path.Combine(Environment.GetEnvironmentVariable("HOME"), If(Environment.GetEnvironmentVariable("PRINTER"), "PDF"))
    End Function

    ''' <summary>Waits until a job written since start lands in the PDF folder.</summary>
    Private Shared Function LandedSince(ByVal start As Date) As Boolean
        Dim folder As String = PdfFolder()
        For waited As Integer = 0 To 150
            If Directory.Exists(folder) AndAlso Directory.GetFiles(folder).Any(Function(f) File.GetLastWriteTime(f) >= start) Then Return True
            Threading.Thread.Sleep(200)
        Next
        Return False
    End Function

    ''' <summary>
    ''' Starts the program as a new process does and creates a sanctioned event of this format
    ''' (File > Create Tournament), which is then the open one.
    ''' </summary>
    Private Shared Function StartWithEvent(ByVal run As ProgramRun, ByVal format As Integer) As Daddy
        For Each fi As FieldInfo In GetType(Daddy).Assembly.GetType("TALNOZO.Module1").GetFields(BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.Public)
            If GetType(Form).IsAssignableFrom(fi.FieldType) Then fi.SetValue(Nothing, Nothing)
        Next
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
        grid.GetType().GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, New Object() {New KeyEventArgs(Keys.Enter)})
        fGameSelection.Button1.PerformClick()
        fCreate.TextBox1.Text = "Test event"
        fCreate.CheckBox1.Checked = True
        fCreate.Button1.PerformClick()
        Application.DoEvents()
        ' Printing dialogs of an earlier test: a font and page setup are asked for again.
        BrugerFont = "" : BrugerFS = 0 : PrinterPageSetupDefault = False
        Return main
    End Function

    ''' <summary>
    ''' n enrolled players, named A.. in reverse order of their numbers, with valid DCI numbers;
    ''' in a team event (teams of FO.team_size) players 1-2, 3-4, ... are teams 1, 2, ...
    ''' </summary>
    Private Shared Sub AddPlayers(ByVal n As Integer)
        For i As Integer = 1 To n
            Players(i) = New person With {.id = i, .Enrolled = 1, .FirstName = Chr(64 + n + 1 - i) & "nn", .LastName = "Lee" & i,
                                          .FullName = Chr(64 + n + 1 - i) & "nn Lee" & i, .Sanct = MakeDigit2(1000 + i), .CountryCode = "DK"}
        Next
        asp(nx) = n
        If FO(nx).Team Then
            FO(nx).teams = n \ FO(nx).team_size
            For t As Integer = 1 To FO(nx).teams
                Team(t) = New TeamData With {.id = t, .enrolled = 1, .TeamName = "Team " & Chr(64 + t), .Country = "DK"}
                For k As Integer = 1 To FO(nx).team_size
                    Dim p As Integer = (t - 1) * FO(nx).team_size + k
                    Players(p).Team = t : Players(p).TeamSeed = k
                    If k = 1 Then Team(t).p1 = p Else If k = 2 Then Team(t).p2 = p Else Team(t).p3 = p
                Next
            Next
            SaveTeams()
        End If
        SavePlayers()
        Count_Players()
        If FO(nx).Team Then count_teams()
    End Sub

    ''' <summary>Perform > Pairing, then Edit > Results Entry: side A wins every table 2-0.</summary>
    Private Shared Sub PlayRound()
        H1.mnuPair.PerformClick()
        Application.DoEvents()
        fSwissP.Button1.PerformClick()
        Application.DoEvents()
        H1.mnuResults.PerformClick()
        Application.DoEvents()
        Dim r As Integer = FO(nx).program
        For t As Integer = 1 To asp(nx) \ 2
            If Matches(nx, t, r).a > 0 AndAlso Matches(nx, t, r).b > 0 AndAlso Matches(nx, t, r).b <> ByeNb Then
                R1.TextBox1.Text = CStr(TableNo(r, t))
                R1.TextBox2.Text = "2" : R1.TextBox3.Text = "0" : R1.TextBox4.Text = "0"
                R1.Button1.PerformClick()
                Application.DoEvents()
            End If
        Next
    End Sub

    ''' <summary>A pre-registered (not yet enrolled) player, number n.</summary>
    Private Shared Sub PreRegister(ByVal n As Integer, ByVal name As String, ByVal byes As Integer, ByVal pro As Integer)
        Players(n) = New person With {.id = n, .Enrolled = 0, .FullName = name, .FirstName = name.Split(" "c)(0), .LastName = name.Split(" "c)(1),
                                      .Sanct = MakeDigit2(1000 + n), .Byes = byes, .ProFlag = pro, .CountryCode = "DK"}
        asp(nx) = Math.Max(asp(nx), n)
    End Sub

    <Fact>
    Public Sub PrintsEveryPlayerAndPreRegistrationListAndAsksAgainForAFontOrPageSetupOnceCancelled()
        Using run As New ProgramRun()
            Dim main As Daddy = StartWithEvent(run, 16)
            AddPlayers(8)
            Players(2).Byes = 1 : Players(3).ProFlag = 1
            PlayerTests.SetOptions(main, 3)
            PreRegister(9, "Ida Pre9", 2, 0)
            PreRegister(10, "Jon Pre10", 0, 1)
            Using a As New Answers(run)
                PlayRound()
                a.Dialogs.Clear()
                ' The first print asks for a font and a page setup, which the next ones keep.
                Dim start As Date = Date.Now
                Dim text As String = Printed(Sub() main.pmnuMasterList.PerformClick())
                Assert.Equal(New String() {"Font", "Page Setup", "Print"}, a.Dialogs.ToArray())
                Assert.Contains("Hnn Lee1", text)
                Assert.DoesNotContain("Ida Pre9", text)
                Assert.True(LandedSince(start))
                ' Each list: names it shows (in this order) and one it leaves out.
                For Each c As Tuple(Of MenuItem, String(), String) In {
                        Tuple.Create(main.pmnuPBN, {"Ann Lee8", "Hnn Lee1"}, "Ida Pre9"),
                        Tuple.Create(main.pmnuAct, {"Ann Lee8", "Hnn Lee1"}, "Jon Pre10"),
                        Tuple.Create(main.pmnuPlayersCC, {"DNK  Ann Lee8"}, "Ida Pre9"),
                        Tuple.Create(main.pmnuPbP, {"Cnn Lee6", "Hnn Lee1", "Ann Lee8"}, "Ida Pre9"),
                        Tuple.Create(main.pmnuPlayersByes, {"Ida Pre9", "Gnn Lee2"}, "Ann Lee8"),
                        Tuple.Create(main.pmnuPlayersPro, {"Fnn Lee3"}, "Ann Lee8"),
                        Tuple.Create(main.pmnuPreName, {"Ida Pre9", "Jon Pre10"}, "Ann Lee8"),
                        Tuple.Create(main.pmnuPreCC, {"Ida Pre9", "Jon Pre10"}, "Ann Lee8"),
                        Tuple.Create(main.pmnuPreByes, {"Ida Pre9"}, "Jon Pre10"),
                        Tuple.Create(main.pmnuPrePro, {"Jon Pre10"}, "Ida Pre9"),
                        Tuple.Create(main.pmnuPreNumber, {"Ida Pre9", "Jon Pre10"}, "Ann Lee8"),
                        Tuple.Create(main.pmnuPreSpread, {"Ida Pre9", "Jon Pre10"}, "Ann Lee8"),
                        Tuple.Create(main.pmnuPreAge, {"Ida Pre9", "Jon Pre10"}, "Ann Lee8"),
                        Tuple.Create(main.pmnuPreCarried, {"Ida Pre9", "Jon Pre10"}, "Ann Lee8")}
                    a.Dialogs.Clear()
                    text = Printed(Sub() c.Item1.PerformClick())
                    Assert.Equal(New String() {"Print"}, a.Dialogs.ToArray())
                    Dim at As Integer = -1
                    For Each name As String In c.Item2
                        Assert.True(text.IndexOf(name) > at, c.Item1.Text & ": " & name & vbLf & text)
                        at = text.IndexOf(name)
                    Next
                    Assert.DoesNotContain(c.Item3, text)
                Next
                ' By pod, in a draft event of two pods.
                FO(nx).Draft = True : FO(nx).pods = 2
                For p As Integer = 1 To 8
                    Pod(nx, (p + 3) \ 4, 1) = 4
                    Pod(nx, (p + 3) \ 4, (p - 1) Mod 4 + 2) = p
                Next
                text = Printed(Sub() main.pmnuPlayersPod.PerformClick())
                Assert.Contains("Hnn Lee1", text)
                Assert.Contains("Ann Lee8", text)
                FO(nx).Draft = False

                ' Cancel Default Font: the next print asks for a font again, and a second cancel
                ' finds none set; Reset Default Page Setup: the next print asks for a page setup.
                a.Dialogs.Clear()
                main.mnupCancelFont.PerformClick()
                Printed(Sub() main.pmnuPBN.PerformClick())
                main.mnupCancelFont.PerformClick()
                main.mnupCancelFont.PerformClick()
                main.mnupChangePS.PerformClick()
                Printed(Sub() main.pmnuPBN.PerformClick())
                Assert.Equal(New String() {langL(13, 1), "Font", "Print", langL(13, 1), langL(1593, 1), langL(2087, 1), "Font", "Page Setup", "Print"}, a.Dialogs.ToArray())
            End Using
        End Using
    End Sub

    ''' <summary>Raises a control's event as a user's click would (OnDoubleClick, ...).</summary>
    Private Shared Sub Raise(ByVal c As Control, ByVal method As String, ByVal e As EventArgs)
        c.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {e})
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub CollectedPrintoutsPrintTheRoundWithoutAskingAndNameRangesSplitTheListByPlayer()
        Using run As New ProgramRun()
            Dim main As Daddy = StartWithEvent(run, 16)
            AddPlayers(8)
            Using a As New Answers(run)
                PlayRound()
                PlayRound()
                ' Hnn Lee1 drops after round 2; round 3 is paired.
                Players(1).Drop = 2 : Players(1).Status = 1
                H1.mnuPair.PerformClick()
                fSwissP.Button1.PerformClick()
                Application.DoEvents()
                a.Dialogs.Clear()

                ' Print > Set Name Ranges: A-D and E-Z, saved with the event.
                main.mnupNameRanges.PerformClick()
                fFixedRanges.HScrollBar2.Value = Asc("D")
                fFixedRanges.HScrollBar4.Value = Asc("Z")
                fFixedRanges.Button1.PerformClick()
                Assert.Null(fFixedRanges)
                Assert.Equal(2, nRanges)
                Assert.True(File.Exists(fileFNR(nx)))

                ' Collected Printouts, the standings alone: no dialog, no question, the dropped
                ' player and the tiebreakers left out.
                main.mnuCollPrint.PerformClick()
                fCollPrint.CheckBox3.Checked = True
                Dim texts As List(Of String) = PrintedAll(Sub() fCollPrint.Button1.PerformClick())
                Assert.Empty(a.Dialogs)
                Assert.Null(fCollPrint)
                Assert.Equal(1, texts.Count)
                Assert.DoesNotContain("Hnn Lee1", texts(0))
                Assert.DoesNotContain("Tiebreakers", texts(0))
                Assert.Contains("Ann Lee8", texts(0))

                ' Everything: the standings with dropped players and tiebreakers, the pairings by
                ' table, by player (in the two name ranges) and the active players.
                main.mnuCollPrint.PerformClick()
                For Each c As CheckBox In {fCollPrint.CheckBox1, fCollPrint.CheckBox2, fCollPrint.CheckBox3, fCollPrint.CheckBox4, fCollPrint.CheckBox5, fCollPrint.CheckBox6}
                    c.Checked = True
                Next
                Dim start As Date = Date.Now
                texts = PrintedAll(Sub() fCollPrint.Button1.PerformClick())
                Assert.Empty(a.Dialogs)
                Assert.Equal(4, texts.Count)
                Assert.Contains("Hnn Lee1", texts(0))
                Assert.Contains("Tiebreakers", texts(0))
                Assert.Contains("Bnn Lee7", texts(1))
                Assert.DoesNotContain("Hnn Lee1", texts(1))
                Dim byPlayer As String = texts(2)
                Dim second As Integer = byPlayer.IndexOf(", E - ")
                Assert.True(byPlayer.IndexOf(", A - D ") >= 0 AndAlso second > 0, byPlayer)
                ' A player's own line has his name from its seventh character on.
                Dim listed As Func(Of String, String, Boolean) = Function(part, name) part.Split(ControlChars.Lf).Any(Function(l) l.Length > 6 AndAlso l.Substring(6).StartsWith(name))
                For Each name As String In {"Ann Lee8", "Dnn Lee5"}
                    Assert.True(listed(byPlayer.Substring(0, second), name) AndAlso Not listed(byPlayer.Substring(second), name), name)
                Next
                For Each name As String In {"Enn Lee4", "Gnn Lee2"}
                    Assert.True(listed(byPlayer.Substring(second), name) AndAlso Not listed(byPlayer.Substring(0, second), name), name)
                Next
                Assert.DoesNotContain("Hnn Lee1", texts(3))
                Assert.Contains("Ann Lee8", texts(3))
                Assert.True(LandedSince(start))
                Assert.False(CollectedPrint)

                ' Print > Pairings by Player: the preview shows the pages, and its Print prints
                ' them, each name range's list from a page of its own.
                main.mnupPBP.PerformClick()
                start = Date.Now
                Dim shown As Drawing.Bitmap = PodTests.Previewed(Sub() fWR.Button1.PerformClick())
                Assert.Contains(Drawing.Color.White.ToArgb(), Enumerable.Range(0, shown.Height).Select(Function(y) shown.GetPixel(shown.Width \ 2, y).ToArgb()))
                ' pdftotext ends each page with a form feed: the second range's heading starts one.
                Assert.True(SeatingTests.PrintedSince(start, ", A - D ", ControlChars.FormFeed & AppShortName))

                ' The ranges come back from the event's file (Reset), and Delete removes them.
                FixNameRange = False : nRanges = 0
                main.mnupNameRanges.PerformClick()
                fFixedRanges.Button2.PerformClick()
                Assert.True(FixNameRange)
                Assert.Equal(2, nRanges)
                Assert.Equal("D", fFixedRanges.Label2.Text)
                Assert.Equal(New String() {Nothing, "E", "F", "G", "H", "I", "J", "K", "L", "M", "N", "O", "P", "Q", "R", "S", "T", "U", "V", "W", "X", "Y", "Z", Nothing}, nrange2)
                a.Buttons.Enqueue("OK")
                fFixedRanges.Button3.PerformClick()
                Assert.False(FixNameRange)
                Assert.False(File.Exists(fileFNR(nx)))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub PrintsACertificateOfAPlayersRoundsAndPlace()
        Using run As New ProgramRun()
            Dim main As Daddy = StartWithEvent(run, 16)
            AddPlayers(8)
            Using a As New Answers(run)
                PlayRound()
                PlayRound()
                a.Dialogs.Clear()
                ' Print > Certificate or Drop Confirmation lists the players; a double click prints
                ' one.
                main.mnuCertificate.PerformClick()
                Dim list As ListBox = fCertificate.ListBox1
                Dim winner As Integer = SMA(nx, 1, 3)
                list.SelectedIndex = list.Items.IndexOf(list.Items.Cast(Of Object).First(Function(i) i.ToString = Players(winner).FullName))
                Dim text As String = Printed(Sub() Raise(list, "OnDoubleClick", EventArgs.Empty))
                Assert.Equal(New String() {"Font", "Page Setup", "Print"}, a.Dialogs.ToArray())
                Assert.Contains(langL(561, 1), text)
                Assert.Contains(Players(winner).FullName & " (#" & winner & ")", text)
                Assert.Contains(Players(Oppon(nx, winner, 1).opponent).FullName, text)
                Assert.Contains(Players(Oppon(nx, winner, 2).opponent).FullName, text)
                Assert.Contains(langL(571, 1) & "1" & langL(572, 1) & "6", text)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub PrintsTheTeamMasterListAndTheActiveTeams()
        Using run As New ProgramRun()
            Dim main As Daddy = StartWithEvent(run, 116)
            AddPlayers(8)
            Team(4).Drop = 1 : Team(4).Status = 1
            count_teams()
            Using a As New Answers(run)
                a.Dialogs.Clear()
                Dim text As String = Printed(Sub() main.mnupTeamMaster.PerformClick())
                Assert.Equal(New String() {"Font", "Page Setup", "Print"}, a.Dialogs.ToArray())
                For Each name As String In {"Team A", "Hnn Lee1", "Gnn Lee2", "Team D", "Bnn Lee7"}
                    Assert.Contains(name, text)
                Next
                text = Printed(Sub() main.mnupActTeams.PerformClick())
                Assert.Contains("Team A", text)
                Assert.DoesNotContain("Team D", text)
                ' Print > Pre Registrations: a team not yet enrolled, a row for each member.
                Team(3).enrolled = 0
                text = Printed(Sub() main.pmnuPreName.PerformClick())
                Assert.Contains("Dnn Lee5", text)
                Assert.Contains("Cnn Lee6", text)
                Assert.DoesNotContain("Team A", text)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub RegistersPrizesForTheSummaryAndSwissSkinPrizesForTheStandings()
        Using run As New ProgramRun()
            ' The prize tables, as an installed copy has them in the user folder.
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Prizes.txt"), "C:\DCIReporterUser\Prizes.txt")
            ' A file of one valid entry keeps it as the whole table.
            Dim tables() As String = File.ReadAllLines("C:\DCIReporterUser\Prizes.txt")
            Try
                File.WriteAllLines("C:\DCIReporterUser\Prizes.txt", {tables(0)})
                run.Start().Close()
                Assert.Equal(1, UBound(FTprizes))
                Assert.Equal("Q1", FTprizes(1).Code)
            Finally
                File.WriteAllLines("C:\DCIReporterUser\Prizes.txt", tables)
            End Try
            Dim main As Daddy = StartWithEvent(run, 16)
            AddPlayers(8)
            Using a As New Answers(run)
                PlayRound()
                PlayRound()
                a.Dialogs.Clear()
                ' Edit > Prize Registration: the prize table, then the ranking prizes go to the
                ' first two places and a product prize to the fifth.
                main.mnuPrizes.PerformClick()
                Assert.Equal(New String() {"Qualifier", "Championship"}, fPrizeT.ListBox1.Items.Cast(Of Object).Select(Function(i) i.ToString).ToArray())
                fPrizeT.ListBox1.SelectedIndex = 0
                fPrizeT.Button1.PerformClick()
                Assert.Null(fPrizeT)
                Dim f As frmPrizes = fPrizes
                Dim first As Integer = SMA(nx, 1, 3), second As Integer = SMA(nx, 2, 3)
                Dim other As Integer = SMA(nx, 5, 3)
                Assert.Equal(New String() {"Q1 Invitation, winner", "Q2 Travel award, runner-up"}, f.ListBox3.Items.Cast(Of Object).Select(Function(i) i.ToString).ToArray())
                ' A ranking prize cannot be given by hand, an unknown code is refused, and a
                ' player gets one prize.
                For Each entry As String() In {New String() {CStr(other), "Q1"}, New String() {CStr(other), "ZZ"}, New String() {CStr(other), "PP"}, New String() {CStr(first), "PP"}}
                    f.TextBox1.Text = entry(0) : f.TextBox2.Text = entry(1)
                    f.Button2.PerformClick()
                Next
                Assert.Equal(New String() {langL(302, 1), langL(303, 1), langL(304, 1)}, a.Dialogs.ToArray())
                f.Button1.PerformClick()
                Assert.Null(fPrizes)
                LoadEventPrizes()
                Assert.Equal(New Integer() {first, second, other}, {EvPrizes(1).pnr, EvPrizes(2).pnr, EvPrizes(3).pnr})
                Assert.Equal("PP", EvPrizes(3).code)
                Assert.Equal(2, EvPrizes(1).Round)

                ' View > Tournament Summary lists them.
                PlayerTests.SetOptions(main, 9)
                main.mnuTsummary.PerformClick()
                Dim summary As String = fTsummary.TextBox1.Text
                Assert.Contains("Invitation, winner " & PINmask(Players(first).Sanct, first) & " " & Players(first).FullName, summary)
                Assert.Contains("Product prize " & PINmask(Players(other).Sanct, other) & " " & Players(other).FullName, summary)
                fTsummary.Close()

                ' Edit > Swiss Skin Format Prizes: a match won pays 10 in round 1 and 20 in round
                ' 2, a draw 5; the players' prize money follows and the standings print it.
                PlayerTests.SetOptions(main, 2)
                main.mnuSwissSkin.PerformClick()
                With fSwissSkinPrizes.DataGridView1
                    Assert.Equal(FO(nx).ar, .Rows.Count)
                    .Rows(0).Cells(1).Value = "10"
                    .Rows(1).Cells(1).Value = "20"
                    .Rows(1).Cells(2).Value = "5"
                End With
                fSwissSkinPrizes.Button1.PerformClick()
                Assert.True(File.Exists(swissdir & strTourns(nx) & "320.dat"))
                For p As Integer = 1 To 8
                    Dim won As Integer = 0
                    For r As Integer = 1 To 2
                        If Oppon(nx, p, r).points = FO(nx).pmwon Then won += If(r = 1, 10, 20)
                    Next
                    Assert.Equal(won, Players(p).Prizes)
                Next
                Assert.Equal(30, Players(first).Prizes)
                a.Buttons.Enqueue("Yes")
                Dim text As String = Printed(Sub() main.mnupStandings.PerformClick())
                Dim line As String = text.Split(New String() {vbCrLf, vbLf}, StringSplitOptions.None).First(Function(l) l.Contains(Players(first).FullName))
                Assert.EndsWith("30", line.TrimEnd())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ShowsAndPrintsTheQueriesAndShowsTheProgressReport()
        Using run As New ProgramRun()
            Dim main As Daddy = StartWithEvent(run, 16)
            AddPlayers(7)
            Using a As New Answers(run)
                PlayRound()
                Players(1).Drop = 1 : Players(1).Status = 1
                a.Dialogs.Clear()
                ' View > Queries: the drop-outs and the regular byes, then printed.
                main.mnuQuery.PerformClick()
                fQuery.Button1.PerformClick()
                Assert.Contains(fQuery.ListBox1.Items.Cast(Of Object), Function(i) i.ToString.Contains(Players(1).FullName & " ") AndAlso i.ToString.StartsWith(langL(41, 1) & " 1"))
                fQuery.Button3.PerformClick()
                Dim bye As Integer = Enumerable.Range(1, 7).First(Function(p) Oppon(nx, p, 1).opponent = ByeNb)
                Assert.Contains(fQuery.ListBox1.Items.Cast(Of Object), Function(i) i.ToString.EndsWith(") " & Players(bye).FullName))
                Dim start As Date = Date.Now
                fQuery.Button8.PerformClick()
                Assert.Equal(New String() {"Font", "Print"}, a.Dialogs.ToArray())
                Assert.Equal(fQuery.ListBox1.Items.Cast(Of Object).Select(Function(i) i.ToString), File.ReadAllLines(swissdir & "printfile.txt"))
                Assert.True(LandedSince(start))

                ' View > Progress Report: each player's rounds, to the last one, found by name; the
                ' header counts the rows listed.
                main.mnuProgress.PerformClick()
                Dim grid As AxMSFlexGridLib.AxMSFlexGrid = fProgress.AxMSFlexGrid1
                Dim listed As Integer = 0
                grid.Col = 0
                For r As Integer = 1 To grid.Rows - 1
                    grid.Row = r
                    If grid.Text <> "" Then listed += 1
                Next
                Assert.Equal(7, listed)
                Assert.EndsWith(langL(375, 1) & (grid.Rows - 1), fProgress.Label2.Text)
                ' A name typed key by key, its space too, finds the player.
                fProgress.TextBox1.Focus()
                For Each ch As Char In Players(4).FullName
                    fProgress.TextBox1.SelectedText = ch
                Next
                Assert.Equal(Players(4).FullName, fProgress.TextBox1.Text)
                grid.Col = 1
                Assert.Equal(Players(4).FullName, grid.Text)
                grid.Col = 3
                Assert.Equal(If(Oppon(nx, 4, 1).opponent = ByeNb, grid.Text, Players(Oppon(nx, 4, 1).opponent).FullName), grid.Text)
                grid.Col = 6
                ' Round 1 is paired at random: a bye shows its points alone.
                Assert.StartsWith(Oppon(nx, 4, 1).points & If(Oppon(nx, 4, 1).opponent = ByeNb, "", "-"), grid.Text)

                ' With no player enrolled the report by name lists no one; one that has not
                ' returned after ten seconds is stopped.
                fProgress.Close()
                For p As Integer = 1 To 7
                    Players(p).Enrolled = 0
                Next
                Dim ui As Threading.Thread = Threading.Thread.CurrentThread
                Using New Threading.Timer(Sub() ui.Abort(), Nothing, 10000, Threading.Timeout.Infinite)
                    main.mnuProgress.PerformClick()
                End Using
                Assert.Equal(1, fProgress.AxMSFlexGrid1.Rows)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub TheNotepadOpensTheEventsNotesFileWithTheProgramItNames()
        Using run As New ProgramRun()
            Dim main As Daddy = StartWithEvent(run, 16)
            ' The host's notepad, where Mono looks for c:\windows\notepad.exe from the working
            ' folder: under that name, and under its name with "/" (README): here a script that
            ' keeps the file it is given.
            Directory.CreateDirectory("c:/windows")
            File.WriteAllText("c:/windows/notepad.exe", "#!/bin/sh" & vbLf & "echo ""$1"" > opened.txt" & vbLf)
            Process.Start("chmod", "+x c:/windows/notepad.exe").WaitForExit()
            Process.Start("ln", "-s c:/windows/notepad.exe 'c:\windows\notepad.exe'").WaitForExit()
            File.WriteAllText(fileNotePad(nx), "Table 4 is short of a chair.")
            main.mnuNotepad.PerformClick()
            For waited As Integer = 0 To 50
                If File.Exists("opened.txt") Then Exit For
                Threading.Thread.Sleep(100)
            Next
            Assert.Equal(Path.GetFullPath(fileNotePad(nx)), Path.GetFullPath(File.ReadAllText("opened.txt").Trim()))
            Assert.True(File.Exists(fileNotePad(nx)))
            ' Without the program the notes file is taken away, and the message says so.
            File.Delete("c:\windows\notepad.exe")
            main.mnuNotepad.PerformClick()
            Assert.Contains(langL(1846, 1) & vbCrLf & fileNotePad(nx) & langL(1847, 1), run.Dialogs)
            Assert.False(File.Exists(fileNotePad(nx)))
        End Using
    End Sub

    <Fact>
    Public Sub TheRoundClockCountsDownAndAboutAndEveryReadMeChapterShow()
        Using run As New ProgramRun()
            Dim main As Daddy = run.Start()
            ' File > Round Clock: one minute, started, counts down; Stop holds it; Reset sets the
            ' minutes again.
            main.mnuClock.PerformClick()
            Dim clock As frmKlokke = fKlokke
            clock.TextBox1.Text = "1"
            clock.Button2.PerformClick()
            Assert.Equal("01:00", clock.Label1.Text)
            clock.Button1.PerformClick()
            Dim until As Date = Date.Now.AddSeconds(1.6)
            Do While Date.Now < until
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            Loop
            Assert.Equal("00:59", clock.Label1.Text)
            clock.Button1.PerformClick()
            Dim held As String = clock.Label1.Text
            Threading.Thread.Sleep(1100)
            Application.DoEvents()
            Assert.Equal(held, clock.Label1.Text)
            clock.Button2.PerformClick()
            Assert.Equal("01:00", clock.Label1.Text)
            clock.Close()
            Assert.Null(fKlokke)

            ' About.
            main.mnuAbout.PerformClick()
            Assert.Equal(AppLongName, fAboutW.Label1.Text)
            fAboutW.Button1.PerformClick()
            Assert.Null(fAboutW)

            ' Each ReadMe chapter in its window, and the history.
            Dim chapters As MenuItem() = {main.mnuRM1, main.mnuRM2, main.mnuRM3, main.mnuRM4, main.mnuRM5, main.MenuItem17}
            Dim heads As String() = {"Introduction", "Compatibility", "Client/Server", "Creating and running", "Some comments", "Tiebreakers."}
            For k As Integer = 0 To 5
                chapters(k).PerformClick()
                Assert.Equal(langL(645, 1), fReadMe.Text)
                Assert.StartsWith(heads(k), fReadMe.RichTextBox1.Text)
                Assert.Equal(1, Application.OpenForms.OfType(Of frmReadMeW).Count)
            Next
            Assert.Contains(FindTiebreakerLong(1), fReadMe.RichTextBox1.Text)
            main.mnuBeta.PerformClick()
            Assert.Equal("History", fReadMe.Text)
            Assert.Contains("Release 1.0.11", fReadMe.RichTextBox1.Text)
            Assert.Equal(1, Application.OpenForms.OfType(Of frmReadMeW).Count)
        End Using
    End Sub
End Class
