' Stands in for the event upload service that the electronic event report (frmDCIupload) is
' posted to; the two upload addresses the program names cannot be had. It listens on this machine
' only, checks that each posted body is well-formed XML, keeps it in its folder and answers as the
' program reads an answer: <response received="1"/> for a report kept, received="0" with a
' <message> for one that is not well-formed. The settings UploadUrl1 and UploadUrl2 of the
' program's TALNOZO.exe.config point the upload at it.
'
' Run: mono UploadService.exe [prefix [folder]]   (default http://127.0.0.1:8731/ and ./uploads)
Imports System.IO
Imports System.Net
Imports System.Xml

Public Module UploadService

    Public Sub Main(ByVal args As String())
        Dim prefix As String = If(args.Length > 0, args(0), "http://127.0.0.1:8731/")
        Dim folder As String = If(args.Length > 1, args(1), "uploads")
        Start(prefix, folder)
        Console.WriteLine("Upload stand-in on " & prefix & ", reports kept in " & Path.GetFullPath(folder))
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    ''' <summary>
    ''' Listens on prefix (e.g. http://127.0.0.1:8731/) and answers every request on a pool thread
    ''' until the listener returned is closed.
    ''' </summary>
    Public Function Start(ByVal prefix As String, ByVal folder As String) As HttpListener
        Directory.CreateDirectory(folder)
        Dim listener As New HttpListener
        listener.Prefixes.Add(prefix)
        listener.Start()
        listener.BeginGetContext(AddressOf Answer, New Object() {listener, folder})
        Return listener
    End Function

    Private Sub Answer(ByVal result As IAsyncResult)
        Dim state() As Object = CType(result.AsyncState, Object())
        Dim listener As HttpListener = CType(state(0), HttpListener)
        Dim folder As String = CStr(state(1))
        Dim context As HttpListenerContext
        Try
            context = listener.EndGetContext(result)
        Catch ex As Exception
            Return ' the listener was closed
        End Try
        listener.BeginGetContext(AddressOf Answer, state)

        Dim body As String
        Using reader As New StreamReader(context.Request.InputStream, Text.Encoding.UTF8)
            body = reader.ReadToEnd()
        End Using
        Dim reply As String
        Try
            Dim report As New XmlDocument
            report.LoadXml(body)
            SyncLock folder
                Dim name As String = Path.Combine(folder, "report-" & (Directory.GetFiles(folder, "report-*.xml").Length + 1) & ".xml")
                File.WriteAllText(name, body)
            End SyncLock
            reply = "<response received=""1""/>"
        Catch ex As XmlException
            reply = "<response received=""0""><message>" & System.Security.SecurityElement.Escape(ex.Message) & "</message></response>"
        End Try
        Dim bytes() As Byte = Text.Encoding.UTF8.GetBytes("<?xml version=""1.0"" encoding=""utf-8""?>" & reply)
        context.Response.ContentType = "text/xml; charset=utf-8"
        context.Response.ContentLength64 = bytes.Length
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
        context.Response.Close()
    End Sub
End Module
