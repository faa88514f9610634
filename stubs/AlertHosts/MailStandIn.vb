' Stands in for the mail system that the program's e-mail alerts go through (MAPI, see
' stubs/AxMSMAPI.vb), which cannot be had here: a plain SMTP server on this machine (127.0.0.1)
' that takes every message and keeps it, as sent, in a numbered .eml file in a folder.
Imports System.Threading

Public Class MailStandIn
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
        writer.WriteLine("220 Stand-in mail system ready")
        Do
            Dim line As String = reader.ReadLine()
            If line Is Nothing Then Exit Do
            Select Case Left(line, 4).ToUpperInvariant()
                Case "DATA"
                    writer.WriteLine("354 End with <CRLF>.<CRLF>")
                    Dim message As New Text.StringBuilder
                    Do
                        line = reader.ReadLine()
                        If line Is Nothing OrElse line = "." Then Exit Do
                        message.Append(If(line.StartsWith("."), line.Substring(1), line)).Append(vbCrLf)
                    Loop
                    SyncLock folder
                        File.WriteAllText(Path.Combine(folder, (Directory.GetFiles(folder, "*.eml").Length + 1).ToString("0000") & ".eml"), message.ToString())
                    End SyncLock
                    writer.WriteLine("250 Kept")
                Case "QUIT"
                    writer.WriteLine("221 Goodbye")
                    Exit Do
                Case Else : writer.WriteLine("250 OK")
            End Select
        Loop
    End Sub
End Class
