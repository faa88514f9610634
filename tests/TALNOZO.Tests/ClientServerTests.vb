Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection

''' <summary>
''' File > Client/Server on this machine (127.0.0.1), on an event made with the program's own
''' menus: the program as the server with the test as its client, and the program as a client with
''' the test as its server.
''' </summary>
Public Class ClientServerTests

    ''' <summary>
    ''' Starts the program with the events folder in the test's working folder, turns the licence's
    ''' client/server option on, and creates a sanctioned Swiss event with n players, which is then
    ''' the open one.
    ''' </summary>
    Private Shared Function StartWithEvent(ByVal run As ProgramRun, ByVal n As Integer) As Daddy
        ' A new process has no window yet: the window variables of an earlier test are cleared.
        For Each fi As FieldInfo In GetType(Daddy).Assembly.GetType("TALNOZO.Module1").GetFields(BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.Public)
            If GetType(Form).IsAssignableFrom(fi.FieldType) Then fi.SetValue(Nothing, Nothing)
        Next
        Goodbye = False
        Dim main As Daddy = run.Start()
        UserConfig.ClientServer = True
        swissdir = Environment.CurrentDirectory & Path.DirectorySeparatorChar
        H2.Close()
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
        fCreate.TextBox1.Text = "Test event"
        fCreate.CheckBox1.Checked = True
        fCreate.Button1.PerformClick()
        Application.DoEvents()
        main.mnuPlayers.PerformClick()
        For i As Integer = 1 To n
            EnterPlayer(MakeDigit2(i), "First" & i, "Last" & i)
        Next
        F2.Button2.PerformClick()
        Return main
    End Function

    ''' <summary>Enters a new player on the Players screen (F2).</summary>
    Private Shared Sub EnterPlayer(ByVal pin As Long, ByVal first As String, ByVal last As String)
        F2.TextBox3.Text = pin.ToString
        F2.TextBox2.Text = first
        F2.TextBox10.Text = last
        F2.Button1.PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' For the tests that follow in this process: client/server stopped (also after a test that
    ''' stopped half-way, or a program end that left it on) and no event open.
    ''' </summary>
    Private Shared Sub CleanUp()
        If fNM IsNot Nothing AndAlso Not fNM.IsDisposed Then fNM.Button3.PerformClick() : fNM.Close()
        swClientServer = False : swServer = False : swClient = False : ClientOfflineMode = False
        If nx > 0 Then ResetEverything()
        nx = 0 : nTourns = 0 : strTourns(1) = ""
    End Sub

    Private Shared Function FreePort() As Integer
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        FreePort = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
    End Function

    ''' <summary>Lets the program run until done() holds, for at most 15 seconds.</summary>
    Private Shared Sub RunUntil(ByVal done As Func(Of Boolean), ByVal what As String)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do Until done()
            If sw.ElapsedMilliseconds > 15000 Then Assert.Fail("timed out waiting for " & what)
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    Private Shared Function CsLine(ByVal ParamArray fields() As Object) As String
        Return "CPHT" & vbTab & FO(nx).ident & vbTab & String.Join(vbTab, fields)
    End Function

    ''' <summary>
    ''' Sends lines as a client copy of the program does (Daddy.Send), on one connection so that they
    ''' arrive in their order.
    ''' </summary>
    Private Shared Sub SendLines(ByVal port As Integer, ByVal ParamArray lines() As String)
        Dim c As New TcpClient("127.0.0.1", port)
        Dim w As New StreamWriter(c.GetStream())
        For Each l As String In lines
            w.Write(l & vbCr & vbCr)
        Next
        w.Flush()
        c.Close()
    End Sub

    ''' <summary>
    ''' The program as the server, the test as a client that sends lines as a client copy does: a
    ''' new player, a change of a player and a chat line before round 1, then a result, a drop, a
    ''' penalty (shown with its name) and the round's last results, which complete the round. The
    ''' new player, the change and the drop are in the server's player file.
    ''' </summary>
    <Fact>
    Public Sub ServerAppliesTheLinesOfAClientToItsEvent()
        Using run As New ProgramRun()
            Try
                Dim main As Daddy = StartWithEvent(run, 6)
                Dim ident As String = FO(nx).ident
                Dim folder As String = Path.Combine(Environment.CurrentDirectory, "shared")
                Directory.CreateDirectory(folder)
                main.mnuCS.PerformClick()
                fNM.RadioButton1.Checked = True
                fNM.TextBox1.Text = "127.0.0.1"
                fNM.TextBox7.Text = folder
                Dim port As Integer = FreePort()
                fNM.TextBox9.Text = port.ToString
                fNM.TextBox12.Text = "300"
                fNM.Button4.PerformClick()
                Assert.True(swServer, String.Join(" | ", run.Dialogs))
                Assert.Equal(ident & " Test event", File.ReadAllText(folder & "\ActiveServer.txt").Trim)
                ' The event's files are there for the clients.
                Assert.Equal(File.ReadAllText(filedelt(nx)), File.ReadAllText(folder & "\" & ident & "302.dat"))

                ' Before round 1, with the Players screen open: a new player comes, a player is
                ' changed; a line of another event is left alone.
                main.mnuPlayers.PerformClick()
                                SendLines(port, CsLine(2, "J" & ChrW(246) & "rg", "Berg", "J" & ChrW(246) & "rg Berg", "DE", MakeDigit2(7), 0, 0, 0, "", ""),
                          CsLine(3, Players(1).Sanct, "Ada", "Renamed", "Ada Renamed", "US", 0, 0, ""),
                          "CPHT" & vbTab & "XXXX" & vbTab & "50" & vbTab & "other event",
                          CsLine(50, "Test message from table 4"))
                RunUntil(Function() fNM.TextBox10.Text.StartsWith("Test message from table 4"), "the chat line")
                Assert.Contains("Berg", File.ReadAllText(filedelt(nx)))
                Assert.Contains("Ada Renamed", File.ReadAllText(filedelt(nx)))
                Assert.Equal(7, asp(nx))
                Assert.Equal("J" & ChrW(246) & "rg Berg", Players(7).FullName)
                Assert.Equal(MakeDigit2(7), Players(7).Sanct)
                Dim names As New List(Of String)
                F2.AxMSFlexGrid1.Col = 0
                For r As Integer = 1 To F2.AxMSFlexGrid1.Rows - 1
                    F2.AxMSFlexGrid1.Row = r
                    names.Add(F2.AxMSFlexGrid1.Text)
                Next
                Assert.Contains(Players(7).FullName, names)
                Assert.DoesNotContain("other event", fNM.TextBox10.Text)
                F2.Button2.PerformClick()

                ' Round 1, paired on the server.
                main.mnuPair.PerformClick()
                Application.DoEvents()
                Assert.True(fSwissP IsNot Nothing, String.Join(" | ", run.Dialogs))
                fSwissP.Button1.PerformClick()
                Application.DoEvents()
                Assert.Equal(1, FO(nx).program)
                Dim a As Integer = Matches(nx, 1, 1).a
                Dim b As Integer = Matches(nx, 1, 1).b
                Dim c As Integer = Matches(nx, 2, 1).a
                SendLines(port, CsLine(4, 1, a, b, 2, 1, 0, 3, 0), CsLine(5, 1, c, Players(c).Sanct),
                          CsLine(7, b, 2, 0, 1, 5, "Slow play", 12345, "Judge Dredd", "a comment, with a comma"),
                          CsLine(4, 2, c, Matches(nx, 2, 1).b, 2, 0, 0, 3, 0), CsLine(4, 3, Matches(nx, 3, 1).a, Matches(nx, 3, 1).b, 2, 0, 0, 3, 0))
                RunUntil(Function() main.CStrans.Items.Count = 0 AndAlso Matches(nx, 3, 1).da = 2, "the lines to be applied")
                ' The last result completes the round, as in Results Entry.
                Assert.Equal(1, FO(nx).kampf)
                Assert.Contains(langL(6, 1) & "1", run.Dialogs)
                Assert.Equal(2, Matches(nx, 1, 1).da)
                Assert.Equal(1, Matches(nx, 1, 1).db)
                Assert.Equal(3, Oppon(nx, a, 1).points)
                ' The players as a restart reads them from the player file.
                LoadPlayers()
                Assert.Equal(1, Players(c).Drop)
                Assert.Equal(1, Players(c).Status)
                Assert.Equal("a comment, with a comma", Warning(1).Comment)
                Assert.Contains("Slow play", File.ReadAllText(filewarn(nx)))
                main.mnuPenalties.PerformClick()
                Assert.Equal("Game Loss", fPenalties.ListView1.Items(0).SubItems(4).Text)

                ' The server stops: it leaves the shared folder and takes no more connections.
                fNM.Button3.PerformClick()
                Assert.False(swServer)
                Assert.False(File.Exists(folder & "\ActiveServer.txt"))
                Assert.Throws(Of SocketException)(Sub() SendLines(port, "x"))
                fNM.Button1.PerformClick()
                Assert.Null(fNM)
            Finally
                CleanUp()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' The line that a client sends to the listener, read up to its carriage return; the client then
    ''' closes the connection.
    ''' </summary>
    Private Shared Function ReceiveLine(ByVal server As TcpListener) As String
        RunUntil(Function() server.Pending(), "a client connection")
        Dim c As TcpClient = server.AcceptTcpClient()
        Dim r As New StreamReader(c.GetStream())
        Dim line As New System.Text.StringBuilder
        Dim ch As Integer = r.Read()
        Do Until ch = 13 OrElse ch = -1
            line.Append(ChrW(ch))
            ch = r.Read()
        Loop
        c.ReceiveTimeout = 5000
        Assert.Equal(vbCr, r.ReadToEnd())
        c.Close()
        Return line.ToString
    End Function

    ''' <summary>Starts the client of the shared folder's server on this machine.</summary>
    Private Shared Sub StartClient(ByVal folder As String, ByVal port As Integer)
        fNM.RadioButton2.Checked = True
        fNM.TextBox11.Text = "127.0.0.1"
        fNM.TextBox8.Text = "127.0.0.1"
        fNM.TextBox7.Text = folder
        fNM.TextBox9.Text = port.ToString
        fNM.TextBox12.Text = "400"
        fNM.Button4.PerformClick()
    End Sub

    ''' <summary>
    ''' The program's event of n players, with round 1 paired when paired is set, goes to the shared
    ''' folder of the test's server (started here); the program then joins it as a client with no
    ''' event open, keeping its events in a folder of its own, and answers the event's code it asks.
    ''' </summary>
    Private Shared Function JoinAsClient(ByVal run As ProgramRun, ByVal n As Integer, ByVal paired As Boolean, ByVal server As TcpListener, ByVal port As Integer, ByRef folder As String) As Daddy
        Dim main As Daddy = StartWithEvent(run, n)
        If paired Then
            main.mnuPair.PerformClick()
            Application.DoEvents()
            fSwissP.Button1.PerformClick()
            Application.DoEvents()
        End If
        Dim ident As String = FO(nx).ident
        folder = Path.Combine(Environment.CurrentDirectory, "shared")
        Directory.CreateDirectory(folder)
        For Each f As String In Directory.GetFiles(Environment.CurrentDirectory, ident & "3*.dat")
            File.Copy(f, folder & "\" & Path.GetFileName(f))
        Next
        File.WriteAllText(folder & "\ActiveServer.txt", ident & " Test event" & vbCrLf)
        server.Start()
        main.mnuClose.PerformClick()
        Assert.Equal(0, nx)
        swissdir = Directory.CreateDirectory("client").FullName & Path.DirectorySeparatorChar
        ' The client asks for the event's code.
        Using answer As New Timer With {.Interval = 50}
            AddHandler answer.Tick, Sub()
                                        For Each f As Form In Application.OpenForms
                                            If f.GetType() Is GetType(Form) AndAlso f.AcceptButton IsNot Nothing Then
                                                f.Controls.OfType(Of TextBox)().First().Text = ident.ToLower
                                                CType(f.AcceptButton, Button).PerformClick()
                                                Exit For
                                            End If
                                        Next
                                    End Sub
            answer.Start()
            main.mnuCS.PerformClick()
            StartClient(folder, port)
        End Using
        Assert.True(swClient, String.Join(" | ", run.Dialogs))
        Assert.Equal(ident, FO(nx).ident)
        Assert.Equal(n, asp(nx))
        Assert.True(File.Exists(swissdir & ident & "302.dat"))
        Return main
    End Function

    ''' <summary>
    ''' The program as a client with no event open, the test as its server: the client takes the
    ''' event from the shared folder (its code asked for), sends a player entered and a chat line;
    ''' while the server is away it is offline and keeps its line, and sends it once back online; it
    ''' logs off; a line still waiting when the program ends is kept for its next start.
    ''' </summary>
    <Fact>
    Public Sub ClientJoinsSendsItsLinesAndKeepsThemWhileTheServerIsAway()
        Using run As New ProgramRun()
            Dim port As Integer = FreePort()
            Dim server As New TcpListener(IPAddress.Loopback, port)
            Try
                Dim folder As String = Nothing
                Dim main As Daddy = JoinAsClient(run, 6, False, server, port, folder)
                Dim ident As String = FO(nx).ident

                ' A new player entered on the client.
                main.mnuPlayers.PerformClick()
                EnterPlayer(MakeDigit2(7), "Anna", "Nilsson")
                Assert.Equal(CsLine(2, "Anna", "Nilsson", "Anna Nilsson", Players(7).CountryCode, MakeDigit2(7), 0, 0, 0, Players(7).ScCode, ""), ReceiveLine(server))
                RunUntil(Function() main.ClientTrans.Items.Count = 0, "the sent line to leave the queue")
                F2.Button2.PerformClick()

                ' Chat.
                fNM.Button14.PerformClick()
                Dim chat As String = ReceiveLine(server)
                Assert.StartsWith(CsLine(50, ""), chat)
                Assert.EndsWith(Environment.MachineName, chat)

                ' The server stops and logs off: the client goes offline and keeps its line.
                server.Stop()
                File.Delete(folder & "\ActiveServer.txt")
                fNM.Button14.PerformClick()
                RunUntil(Function() ClientOfflineMode, "offline mode")
                Assert.Equal(1, main.ClientTrans.Items.Count)
                Assert.Equal(Drawing.Color.Coral, fNM.Label1.BackColor)

                ' It comes back: online again, the line goes.
                server = New TcpListener(IPAddress.Loopback, port)
                server.Start()
                File.WriteAllText(folder & "\ActiveServer.txt", ident & " Test event" & vbCrLf)
                fNM.Button13.PerformClick()
                Assert.False(ClientOfflineMode)
                Assert.Equal(chat, ReceiveLine(server))
                RunUntil(Function() main.ClientTrans.Items.Count = 0, "the queue to empty")

                ' Log off.
                fNM.Button3.PerformClick()
                Assert.False(swClientServer)
                Assert.False(swClient)

                ' Client again, offline by choice, and the program ends with a line waiting.
                StartClient(folder, port)
                fNM.Button13.PerformClick()
                Assert.True(ClientOfflineMode)
                fNM.Button14.PerformClick()
                main.Close()
                Assert.Equal("""" & chat & """", File.ReadAllText(fileClientTrans).Trim)
            Finally
                server.Stop()
                CleanUp()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' The program as a client in round 1, the test as its server: Refresh brings the round paired
    ''' after the client joined; the client sends a player's drop and then the result in the lines
    ''' that the server applies (as ServerAppliesTheLinesOfAClientToItsEvent sends them), takes the
    ''' drop back, and gives a penalty.
    ''' </summary>
    <Fact>
    Public Sub ClientSendsResultsDropsAndPenalties()
        Using run As New ProgramRun()
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Penalties.txt"), "C:\DCIReporterUser\Penalties.txt")
            Dim port As Integer = FreePort()
            Dim server As New TcpListener(IPAddress.Loopback, port)
            Try
                Dim folder As String = Nothing
                Dim main As Daddy = JoinAsClient(run, 6, True, server, port, folder)
                Dim a As Integer = Matches(nx, 1, 1).a
                ' As a client that joined before the server paired: Refresh brings round 1.
                DeleteCurrentPairings()
                fNM.Button12.PerformClick()
                Assert.Equal(1, FO(nx).program)
                Assert.Equal(a, Matches(nx, 1, 1).a)
                Dim b As Integer = Matches(nx, 1, 1).b
                main.mnuResults.PerformClick()
                Application.DoEvents()
                R1.TextBox1.Text = CStr(TableNo(1, 1))
                R1.TextBox2.Text = "2" : R1.TextBox3.Text = "1" : R1.TextBox4.Text = "0"
                R1.CheckBox2.Checked = True
                R1.Button1.PerformClick()
                Assert.Equal(1, Players(b).Drop)
                Assert.Equal(CsLine(5, 1, b, Players(b).Sanct), ReceiveLine(server))
                Assert.Equal(CsLine(4, 1, a, b, 2, 1, 0, 3, 0), ReceiveLine(server))

                ' The table entered again shows the drop; cleared, the drop is taken back.
                R1.TextBox1.Text = CStr(TableNo(1, 1))
                Assert.True(R1.CheckBox2.Checked)
                Assert.False(R1.CheckBox1.Checked)
                R1.CheckBox2.Checked = False
                R1.TextBox2.Text = "2" : R1.TextBox3.Text = "1" : R1.TextBox4.Text = "0"
                R1.Button1.PerformClick()
                Assert.Equal(0, Players(b).Status)
                Assert.Equal(CsLine(6, b, Players(b).Sanct), ReceiveLine(server))
                Assert.Equal(CsLine(4, 1, a, b, 2, 1, 0, 3, 0), ReceiveLine(server))
                R1.Button2.PerformClick()

                main.mnuPenalties.PerformClick()
                Application.DoEvents()
                fPenalties.TextBox1.Text = CStr(a)
                fPenalties.ComboBox1.SelectedIndex = 1
                fPenalties.TextBox4.Text = "late"
                fPenalties.Button1.PerformClick()
                Assert.Equal(CsLine(7, a, Warning(1).PenaltyCode, 0, 1, Warning(1).InfractionCode, "Slow play", 0, "", "late"), ReceiveLine(server))
                RunUntil(Function() main.ClientTrans.Items.Count = 0, "the queue to empty")
            Finally
                server.Stop()
                CleanUp()
            End Try
        End Using
    End Sub
End Class
