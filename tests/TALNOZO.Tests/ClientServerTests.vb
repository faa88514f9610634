Imports System.Net
Imports System.Net.Sockets
Imports System.Drawing

''' <summary>
''' File > Client/Server on this machine (127.0.0.1): the program as the server with the test as
''' its client, and the program as a client with the test as its server.
''' </summary>
Public Class ClientServerTests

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
    ''' Event slot 1 before its first round: players 1 to n, all enrolled but the last, who is
    ''' pre-registered. The event files and the player entry are other forms' jobs.
    ''' </summary>
    Private Shared Sub NewEvent(ByVal n As Integer)
        Dim g As Integer = 1
        ' Windows that an earlier test in this process left with its program.
        F2 = Nothing : fSwissP = Nothing : M1 = Nothing : M2 = Nothing : R1 = Nothing
        Do Until Games(g).ResultType = 1 AndAlso Games(g).WinnerMaxGames = 2 AndAlso Not Games(g).Team
            g += 1
        Loop
        swissdir = Environment.CurrentDirectory & Path.DirectorySeparatorChar
        nx = 1 : nTourns = 1 : strTourns(1) = "TEST" : Gfmtix = g
        FO(1) = New EventData With {.ident = "TEST", .event_name = "Test event", .format = Games(g).format, .ar = 5,
            .RT = 1, .pmwon = 3, .pmdrawn = 1, .pover = 3, .tbmw = 3, .tbmd = 1, .tbdw = 3, .tbdd = 1}
        asp(1) = n : Aktive(1) = n - 1 : Enrolled(1) = n - 1 : PreRegistered(1) = 1
        For i As Integer = 1 To n
            Players(i) = New person With {.id = i, .Enrolled = If(i < n, 1, 0), .FirstName = "First" & i,
                .LastName = "Last" & i, .FullName = "Player " & Chr(64 + i), .Sanct = 1000 + i}
        Next
    End Sub

    ''' <summary>
    ''' For the tests that follow in this process: client/server stopped (also after a test that
    ''' stopped half-way, or a program end that left it on) and no event open.
    ''' </summary>
    Private Shared Sub CleanUp()
        If fNM IsNot Nothing Then fNM.Button3.PerformClick() : fNM.Close()
        swClientServer = False : swServer = False : swClient = False : ClientOfflineMode = False
        nx = 0 : nTourns = 0 : strTourns(1) = ""
    End Sub

    Private Shared Function CsLine(ByVal ParamArray fields() As Object) As String
        Return "CPHT" & vbTab & "TEST" & vbTab & String.Join(vbTab, fields)
    End Function

    ''' <summary>
    ''' The program as the server, the test as a client that sends lines as a client copy does: an
    ''' enrolment, a new player and a chat line before round 1, then a result, a drop and a penalty.
    ''' </summary>
    <Fact>
    Public Sub ServerAppliesTheLinesOfAClientToItsEvent()
        Using run As New ProgramRun()
            Dim main As Daddy = run.Start()
            UserConfig.ClientServer = True
            Try
                NewEvent(6)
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
                Assert.Equal("TEST Test event", File.ReadAllText(folder & "\ActiveServer.txt").Trim)

                ' Before round 1: the pre-registered player enrols, a new player comes, a line of
                ' another event is left alone.
                SendLines(port, CsLine(1, 6, 1006),
                          CsLine(2, "Jörg", "Berg", "Jörg Berg", "DE", 1007, 0, 0, 0, "", ""),
                          "CPHT" & vbTab & "XXXX" & vbTab & "50" & vbTab & "other event",
                          CsLine(50, "Test message from table 4"))
                RunUntil(Function() fNM.TextBox10.Text.StartsWith("Test message from table 4"), "the chat line")
                Assert.Equal(1, Players(6).Enrolled)
                Assert.Equal(0, PreRegistered(1))
                Assert.Equal(7, asp(1))
                Assert.Equal("Jörg Berg", Players(7).FullName)
                Assert.Equal(1007, Players(7).Sanct)
                Assert.DoesNotContain("other event", fNM.TextBox10.Text)

                ' Round 1, paired on the server.
                main.mnuPair.PerformClick()
                Application.DoEvents()
                fSwissP.Button1.PerformClick()
                Application.DoEvents()
                Assert.Equal(1, FO(1).program)
                Dim a As Integer = Matches(1, 1, 1).a
                Dim b As Integer = Matches(1, 1, 1).b
                Dim c As Integer = Matches(1, 2, 1).a
                SendLines(port, CsLine(4, 1, a, b, 2, 1, 0, 3, 0), CsLine(5, 1, c, Players(c).Sanct),
                          CsLine(7, b, 2, 0, 1, 5, "Slow play", 12345, "Judge Dredd", "a comment, with a comma"))
                RunUntil(Function() UBound(Warning) > 0 AndAlso Warning(1).PlayerNo = b, "the lines to be applied")
                Assert.Equal(2, Matches(1, 1, 1).da)
                Assert.Equal(1, Matches(1, 1, 1).db)
                Assert.Equal(3, Oppon(1, a, 1).points)
                Assert.Equal(1, Players(c).Drop)
                Assert.Equal(1, Players(c).Status)
                Assert.Equal("Slow play", Warning(1).Infraction)
                Assert.Equal("a comment, with a comma", Warning(1).Comment)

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
    ''' The program as a client, the test as its server: a player entered and a chat line are sent;
    ''' while the server is away the client is offline and keeps its line, and sends it once it is
    ''' back online; it logs off; a line still waiting when the program ends is kept for its next start.
    ''' </summary>
    <Fact>
    Public Sub ClientSendsItsLinesAndKeepsThemWhileTheServerIsAway()
        Using run As New ProgramRun()
            Dim main As Daddy = run.Start()
            UserConfig.ClientServer = True
            Dim folder As String = Path.Combine(Environment.CurrentDirectory, "shared")
            Directory.CreateDirectory(folder)
            Dim port As Integer = FreePort()
            Dim server As New TcpListener(IPAddress.Loopback, port)
            Try
                NewEvent(6)
                ' The server's side: its mark in the shared folder and its listener.
                File.WriteAllText(folder & "\ActiveServer.txt", "TEST Test event" & vbCrLf)
                server.Start()
                main.mnuCS.PerformClick()
                StartClient(folder, port)
                Assert.True(swClient, String.Join(" | ", run.Dialogs))

                ' A new player entered on the client.
                main.mnuPlayers.PerformClick()
                F2.RadioButton4.Checked = True
                F2.TextBox1.Text = "7"
                F2.TextBox2.Text = "Anna"
                F2.TextBox10.Text = "Nilsson"
                F2.TextBox3.Text = "1"
                F2.Button1.PerformClick()
                Assert.Equal(CsLine(2, "Anna", "Nilsson", "Anna Nilsson", "", 1, 0, 0, 0, "", ""), ReceiveLine(server))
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
                Assert.Equal(Color.Coral, fNM.Label1.BackColor)

                ' It comes back: online again, the line goes.
                server = New TcpListener(IPAddress.Loopback, port)
                server.Start()
                File.WriteAllText(folder & "\ActiveServer.txt", "TEST Test event" & vbCrLf)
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
End Class
