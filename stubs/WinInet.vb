' Stands in for wininet.dll (the Windows Internet functions), which this machine does not have: the
' five functions that ModFunctions declared from it for the alert upload (UploadCellPhone,
' ErrorOut, msdClosehOpen in Daddy.6.vb), with the same names and parameters, so the program's own
' calls reach them. The FTP work is done by the framework's FtpWebRequest. A handle is a number
' that stands for the session or for the connection (server, port, user, password) it opened.
Imports System.Net

Module WinInet
    Private lastHandle As Long
    Private ReadOnly connections As New Dictionary(Of Long, FtpWebRequest)

    Public Function InternetOpen(ByVal sAgent As String, ByVal lAccessType As Long, ByVal sProxyName As String, ByVal sProxyBypass As String, ByVal lFlags As Long) As Long
        lastHandle += 1
        Return lastHandle
    End Function

    ''' <summary>Logs on to the FTP server (a server name may carry its port, "host:port"; port 0 is
    ''' the service's own); 0 when that fails.</summary>
    Public Function InternetConnect(ByVal hInternetSession As Long, ByVal sServerName As String, ByVal nServerPort As Integer, ByVal sUsername As String, ByVal sPassword As String, ByVal lService As Long, ByVal lFlags As Long, ByVal lContext As Long) As Long
        Try
            Dim logon As FtpWebRequest = Request("ftp://" & sServerName & If(nServerPort > 0, ":" & nServerPort, "") & "/", New NetworkCredential(sUsername, sPassword), (lFlags And &H8000000) <> 0)
            logon.Method = WebRequestMethods.Ftp.PrintWorkingDirectory
            logon.GetResponse().Close()
            lastHandle += 1
            connections(lastHandle) = logon
            Return lastHandle
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>Sends the local file to the connection's server under the remote name.</summary>
    Public Function FtpPutFile(ByVal hFtpSession As Long, ByVal lpszLocalFile As String, ByVal lpszRemoteFile As String, ByVal dwFlags As Long, ByVal dwContext As Long) As Boolean
        If Not connections.ContainsKey(hFtpSession) Then Return False
        Dim logon As FtpWebRequest = connections(hFtpSession)
        Try
            Dim put As FtpWebRequest = Request(logon.RequestUri.AbsoluteUri & lpszRemoteFile, logon.Credentials, logon.UsePassive)
            put.Method = WebRequestMethods.Ftp.UploadFile
            put.UseBinary = (dwFlags = 2)
            Dim data() As Byte = IO.File.ReadAllBytes(lpszLocalFile)
            Using s As IO.Stream = put.GetRequestStream()
                s.Write(data, 0, data.Length)
            End Using
            put.GetResponse().Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function InternetCloseHandle(ByVal hInet As Long) As Integer
        connections.Remove(hInet)
        Return 1
    End Function

    ''' <summary>Its parameters are passed by value, so no response text can come back.</summary>
    Public Function InternetGetLastResponseInfo(ByVal lpdwError As Long, ByVal lpszBuffer As String, ByVal lpdwBufferLength As Long) As Boolean
        Return False
    End Function

    Private Function Request(ByVal uri As String, ByVal credentials As ICredentials, ByVal passive As Boolean) As FtpWebRequest
        Dim r As FtpWebRequest = CType(WebRequest.Create(uri), FtpWebRequest)
        r.Credentials = credentials
        r.UsePassive = passive
        r.KeepAlive = False
        Return r
    End Function
End Module
