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

    ''' <summary>Sends one line as a client copy of the program does (Daddy.Send).</summary>
    Private Shared Sub SendLine(ByVal port As Integer, ByVal line As String)
        Dim c As New TcpClient("127.0.0.1", port)
        Dim w As New StreamWriter(c.GetStream())
        w.Write(line & vbCr & vbCr)
        w.Flush()
        c.Close()
    End Sub

    <Fact>
    Public Sub ServerTakesLinesFromAClient()
        Using run As New ProgramRun()
            Dim main As Daddy = run.Start()
            UserConfig.ClientServer = True
            Dim folder As String = Path.Combine(Environment.CurrentDirectory, "shared")
            Directory.CreateDirectory(folder)
            swissdir = Environment.CurrentDirectory & Path.DirectorySeparatorChar
            nx = 1 : nTourns = 1 : strTourns(1) = "TEST"
            FO(1).ident = "TEST" : FO(1).event_name = "Test" : FO(1).ar = 3
            File.WriteAllText(swissdir & "TEST301.dat", "x")

            main.mnuCS.PerformClick()
            Assert.NotNull(fNM)
            fNM.RadioButton1.Checked = True
            fNM.TextBox1.Text = "127.0.0.1"
            fNM.TextBox7.Text = folder
            Dim port As Integer = FreePort()
            fNM.TextBox9.Text = port.ToString
            fNM.TextBox12.Text = "300"
            fNM.Button4.PerformClick()
            Assert.True(swServer, String.Join(" | ", run.Dialogs))
            Assert.True(File.Exists(folder & "\ActiveServer.txt"))
            Assert.True(File.Exists(folder & "\TEST301.dat"))

            SendLine(port, "CPHT" & vbTab & "TEST" & vbTab & "50" & vbTab & "héllo server")
            RunUntil(Function() fNM.TextBox10.Text.StartsWith("héllo server"), "the chat line")

            fNM.Button3.PerformClick()
            Assert.False(swServer)
            Assert.False(File.Exists(folder & "\ActiveServer.txt"))
            Assert.Throws(Of SocketException)(Sub() SendLine(port, "x"))
            fNM.Button1.PerformClick()
            Assert.Null(fNM)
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

    <Fact>
    Public Sub ClientSendsItsLinesAndKeepsThemWhileTheServerIsAway()
        Using run As New ProgramRun()
            Dim main As Daddy = run.Start()
            UserConfig.ClientServer = True
            Dim folder As String = Path.Combine(Environment.CurrentDirectory, "shared")
            Directory.CreateDirectory(folder)
            swissdir = Environment.CurrentDirectory & Path.DirectorySeparatorChar
            nx = 1 : nTourns = 1 : strTourns(1) = "TEST"
            FO(1).ident = "TEST" : FO(1).event_name = "Test" : FO(1).ar = 3
            ' The server's side: its mark in the shared folder and its listener.
            File.WriteAllText(folder & "\ActiveServer.txt", "TEST Test" & vbCrLf)
            Dim port As Integer = FreePort()
            Dim server As New TcpListener(IPAddress.Loopback, port)
            server.Start()

            main.mnuCS.PerformClick()
            fNM.RadioButton2.Checked = True
            fNM.TextBox11.Text = "127.0.0.1"
            fNM.TextBox8.Text = "127.0.0.1"
            fNM.TextBox7.Text = folder
            fNM.TextBox9.Text = port.ToString
            fNM.TextBox12.Text = "400"
            fNM.Button4.PerformClick()
            Assert.True(swClient, String.Join(" | ", run.Dialogs))

            ' Chat.
            fNM.Button14.PerformClick()
            Dim line As String = ReceiveLine(server)
            Assert.StartsWith("CPHT" & vbTab & "TEST" & vbTab & "50" & vbTab, line)
            Assert.EndsWith(Environment.MachineName, line)
            RunUntil(Function() main.ClientTrans.Items.Count = 0, "the sent line to leave the queue")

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
            File.WriteAllText(folder & "\ActiveServer.txt", "TEST Test" & vbCrLf)
            fNM.Button13.PerformClick()
            Assert.False(ClientOfflineMode)
            Assert.StartsWith("CPHT" & vbTab & "TEST" & vbTab & "50", ReceiveLine(server))
            RunUntil(Function() main.ClientTrans.Items.Count = 0, "the queue to empty")
            server.Stop()

            ' Log off.
            fNM.Button3.PerformClick()
            Assert.False(swClientServer)
            Assert.False(swClient)
            fNM.Button1.PerformClick()
            Assert.Null(fNM)
        End Using
    End Sub
End Class
