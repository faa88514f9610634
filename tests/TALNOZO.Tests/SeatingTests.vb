Imports System.Reflection

''' <summary>Seat All Players and Fixed Seating (issue 9), from the program's start.</summary>
Public Class SeatingTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        nx = 0
        strTourns(1) = Nothing
    End Sub

    ''' <summary>Event slot 1: a constructed event of n players, or of teams of three.</summary>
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
        FO(1) = New EventData With {.ident = "TEST", .event_name = "Seat All test", .format = Games(g).format, .ar = 5,
            .RT = 1, .pc = True, .pmwon = 3, .pmdrawn = 1, .pover = 3, .tbmw = 3, .tbmd = 1, .tbdw = 3, .tbdd = 1}
        asp(1) = n
        For i As Integer = 1 To n
            Players(i) = New person With {.id = i, .Enrolled = 1, .FirstName = "First" & i, .LastName = "Last" & i,
                                          .FullName = "Player " & Chr(64 + i), .Sanct = 1000 + i}
        Next
        If teams Then
            FO(1).Team = True
            FO(1).team_size = 3
            FO(1).teams = n \ 3
            For t As Integer = 1 To FO(1).teams
                Team(t) = New TeamData With {.id = t, .enrolled = 1, .TeamName = "Team " & t, .p1 = 3 * t - 2, .p2 = 3 * t - 1, .p3 = 3 * t}
                For k As Integer = 1 To 3
                    Players((t - 1) * 3 + k).Team = t
                    Players((t - 1) * 3 + k).TeamSeed = k
                Next
            Next
        End If
        Count_Players()
        menu_management()
    End Sub

    ''' <summary>Waits until a PDF printed since start (in $HOME/PDF) holds all these texts.</summary>
    Friend Shared Function PrintedSince(ByVal start As Date, ByVal ParamArray texts() As String) As Boolean
        Dim pdf As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
        For waited As Integer = 0 To 120
            If Directory.Exists(pdf) AndAlso Directory.GetFiles(pdf).Any(Function(f) File.GetLastWriteTime(f) >= start AndAlso texts.All(Function(t) AlertTests.PdfText(f).Contains(t))) Then Return True
            Threading.Thread.Sleep(250)
        Next
        Return False
    End Function

    ''' <summary>
    ''' Perform > Seat All Players: Seat puts the 8 players at tables 1-4, each once; Print by
    ''' Table prints the list through the page setup, font and print dialogs.
    ''' </summary>
    <Fact>
    Public Sub SeatsAllPlayersAndPrintsTheList()
        Using run As New ProgramRun()
            run.Start()
            NewEvent(8)
            H1.mnuSAP.PerformClick()
            Application.DoEvents()
            Assert.NotNull(fSeatAll)
            fSeatAll.Button1.PerformClick()
            Dim g As AxMSFlexGridLib.AxMSFlexGrid = fSeatAll.AxMSFlexGrid1
            Dim seen As New List(Of Integer)
            For r As Integer = 1 To 4
                g.Row = r
                g.Col = 0
                Assert.Equal(r.ToString, g.Text)
                For Each c As Integer In {1, 4}
                    g.Col = c
                    seen.Add(CInt(g.Text))
                Next
            Next
            Assert.Equal(Enumerable.Range(1, 8), seen.OrderBy(Function(p) p))
            Dim start As Date = Date.Now.AddSeconds(-1)
            PlayoffTests.Answering(run, Sub() fSeatAll.Button3.PerformClick(), {}, "OK")
            Assert.Equal({langL(160, 1)}, run.Dialogs)
            Assert.True(PrintedSince(start, FO(1).event_name, Players(8).FullName))
        End Using
    End Sub

    ''' <summary>The mouse over grid row r, then a double click there.</summary>
    Private Shared Sub DoubleClickRow(ByVal g As AxMSFlexGridLib.AxMSFlexGrid, ByVal r As Integer)
        Dim f As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        Dim y As Integer = 0
        Do
            g.GetType().GetMethod("OnMouseMove", f).Invoke(g, {New MouseEventArgs(MouseButtons.None, 0, 5, y, 0)})
            If g.MouseRow = r Then Exit Do
            y += 2
            Assert.True(y < g.Height)
        Loop
        g.GetType().GetMethod("OnDoubleClick", f).Invoke(g, {EventArgs.Empty})
    End Sub

    ''' <summary>The grid row whose column 3 holds number n, or -1.</summary>
    Private Shared Function RowOf(ByVal g As AxMSFlexGridLib.AxMSFlexGrid, ByVal n As Integer) As Integer
        For r As Integer = 0 To g.Rows - 1
            g.Row = r
            g.Col = 3
            If Val(g.Text) = n Then Return r
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Edit > Fixed Seating: every player without a seat is in the search list; player 3 given
    ''' seat 2 moves to the list of fixed seats, and the seat is kept when the window is opened
    ''' again.
    ''' </summary>
    <Fact>
    Public Sub GivesAPlayerAFixedSeat()
        Using run As New ProgramRun()
            run.Start()
            NewEvent(8)
            H1.mnuFixedSeating.PerformClick()
            Application.DoEvents()
            Assert.NotNull(fFixedSeating)
            Dim g2 As AxMSFlexGridLib.AxMSFlexGrid = fFixedSeating.AxMSFlexGrid2
            Assert.True(Enumerable.Range(1, 8).All(Function(p) RowOf(g2, p) >= 0))
            DoubleClickRow(g2, RowOf(g2, 3))
            fFixedSeating.TextBox2.Text = "2"
            fFixedSeating.Button4.PerformClick()
            Assert.Equal(2, Players(3).FixedSeat)
            Assert.True(FO(1).FixedSeats)
            Assert.Equal(-1, RowOf(g2, 3))
            fFixedSeating.Close()
            H1.mnuFixedSeating.PerformClick()
            Application.DoEvents()
            Dim g1 As AxMSFlexGridLib.AxMSFlexGrid = fFixedSeating.AxMSFlexGrid1
            g1.Row = RowOf(g1, 3)
            g1.Col = 0
            Assert.Equal("2", g1.Text)
            fFixedSeating.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Edit > Fixed Seating in a team event: fifteen teams given seats from the search list all
    ''' stand in the list of fixed seats; a double click there picks a team, and Enter with no
    ''' seat takes its seat away.
    ''' </summary>
    <Fact>
    Public Sub GivesFifteenTeamsFixedSeatsAndTakesOneAway()
        Using run As New ProgramRun()
            run.Start()
            NewEvent(45, True)
            H1.mnuFixedSeating.PerformClick()
            Application.DoEvents()
            Dim g1 As AxMSFlexGridLib.AxMSFlexGrid = fFixedSeating.AxMSFlexGrid1
            Dim g2 As AxMSFlexGridLib.AxMSFlexGrid = fFixedSeating.AxMSFlexGrid2
            For t As Integer = 1 To 15
                g2.TopRow = RowOf(g2, t)
                DoubleClickRow(g2, RowOf(g2, t))
                fFixedSeating.TextBox2.Text = CStr(3 * t - 2)
                fFixedSeating.Button4.PerformClick()
                Assert.Equal(3 * t - 2, Team(t).FixedSeat)
            Next
            Assert.True(Enumerable.Range(1, 15).All(Function(t) RowOf(g1, t) >= 0))
            g1.TopRow = RowOf(g1, 15)
            DoubleClickRow(g1, RowOf(g1, 15))
            Assert.EndsWith(Team(15).TeamName & " #15", fFixedSeating.Label4.Text)
            fFixedSeating.TextBox2.Text = ""
            fFixedSeating.Button4.PerformClick()
            Assert.Equal(0, Team(15).FixedSeat)
            Assert.Equal(-1, RowOf(g1, 15))
        End Using
    End Sub

    ''' <summary>
    ''' Perform > Seat All Teams: Seat puts the 4 teams of a team event at tables 1-2, each once;
    ''' Print by Table prints the list of their players.
    ''' </summary>
    <Fact>
    Public Sub SeatsAllTeamsAndPrintsTheList()
        Using run As New ProgramRun()
            run.Start()
            NewEvent(12, True)
            H1.mnuSAT.PerformClick()
            Application.DoEvents()
            Assert.NotNull(fSeatAll)
            fSeatAll.Button1.PerformClick()
            ' A match takes three rows, one a member: the teams on rows 1 and 4.
            Dim g As AxMSFlexGridLib.AxMSFlexGrid = fSeatAll.AxMSFlexGrid1
            Assert.Equal(7, g.Rows)
            Dim seen As New List(Of Integer)
            For Each r As Integer In {1, 4}
                g.Row = r
                For Each c As Integer In {1, 5}
                    g.Col = c
                    seen.Add(CInt(g.Text))
                Next
            Next
            Assert.Equal(Enumerable.Range(1, 4), seen.OrderBy(Function(t) t))
            g.Row = 6
            g.Col = 3
            Assert.Equal(Players(Team(seen(1 * 2)).p3).FullName, g.Text)
            Dim start As Date = Date.Now.AddSeconds(-1)
            PlayoffTests.Answering(run, Sub() fSeatAll.Button3.PerformClick(), {}, "OK")
            Assert.True(PrintedSince(start, FO(1).event_name, Players(12).FullName))
        End Using
    End Sub
End Class
