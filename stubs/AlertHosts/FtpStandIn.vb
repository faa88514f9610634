' Stands in for the alert provider's FTP server, which cannot be had here: a plain FTP server on
' this machine (127.0.0.1) that takes any user and password and keeps each file sent to it (STOR)
' under its own name in a folder, where the batch the program uploaded can be read.
Imports System.Threading

Public Class FtpStandIn
    Private ReadOnly folder As String
    Private ReadOnly listener As TcpListener

    Public Sub New(ByVal folder As String, ByVal port As Integer)
        Me.folder = folder
        Directory.CreateDirectory(folder)
        listener = New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Dim t As New Thread(AddressOf Serve) With {.IsBackground = True}
        t.Start()
    End Sub

    ''' <summary>The port it listens on (the one given, or the one the system chose for 0).</summary>
    Public ReadOnly Property Port() As Integer
        Get
            Return CType(listener.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    Private Sub Serve()
        Do
            Using client As TcpClient = listener.AcceptTcpClient()
                Try
                    Talk(client)
                Catch ex As IOException
                End Try
            End Using
        Loop
    End Sub

    Private Sub Talk(ByVal client As TcpClient)
        Dim reader As New StreamReader(client.GetStream())
        Dim writer As New StreamWriter(client.GetStream()) With {.AutoFlush = True, .NewLine = vbCrLf}
        Dim data As TcpListener = Nothing
        writer.WriteLine("220 Stand-in FTP server ready")
        Do
            Dim line As String = reader.ReadLine()
            If line Is Nothing Then Exit Do
            Dim verb As String = line.Split(" "c)(0).ToUpperInvariant()
            Dim arg As String = If(line.Length > verb.Length, line.Substring(verb.Length + 1), "")
            Select Case verb
                Case "USER" : writer.WriteLine("331 Password required")
                Case "PASS" : writer.WriteLine("230 Logged in")
                Case "PWD" : writer.WriteLine("257 ""/"" is the current directory")
                Case "PASV"
                    data = New TcpListener(IPAddress.Loopback, 0)
                    data.Start()
                    Dim p As Integer = CType(data.LocalEndpoint, IPEndPoint).Port
                    writer.WriteLine("227 Entering Passive Mode (127,0,0,1," & (p \ 256) & "," & (p Mod 256) & ")")
                Case "STOR"
                    If data Is Nothing Then
                        writer.WriteLine("425 Use PASV first")
                    Else
                        writer.WriteLine("150 Receiving " & arg)
                        Using conn As TcpClient = data.AcceptTcpClient(), file As FileStream = IO.File.Create(Path.Combine(folder, Path.GetFileName(arg)))
                            conn.GetStream().CopyTo(file)
                        End Using
                        data.Stop()
                        data = Nothing
                        writer.WriteLine("226 Transfer complete")
                    End If
                Case "QUIT"
                    writer.WriteLine("221 Goodbye")
                    Exit Do
                Case Else : writer.WriteLine("200 OK")
            End Select
        Loop
    End Sub
End Class
