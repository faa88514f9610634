Option Strict Off
Option Explicit On

Imports System.Net.Sockets
Imports System.IO

''' <summary>
''' One client connection of the server (frmNetworkManager.DoListen). A background thread reads the
''' connection line by line: each line raises LineReceived, and the line BYE or a closed connection
''' raises Disconnected. ID is unique for the life of the process.
''' </summary>
Public Class Client
    Public Event Connected(ByVal sender As Client)
    Public Event Disconnected(ByVal sender As Client)
    Public Event LineReceived(ByVal sender As Client, ByVal Data As String)

    Private Shared NextID As Integer
    Private ReadOnly mClient As TcpClient
    Private ReadOnly mID As String

    Public Sub New(ByVal client As TcpClient)
        mClient = client
        mID = CStr(System.Threading.Interlocked.Increment(NextID))
        Dim t As New System.Threading.Thread(AddressOf ReadLines)
        t.IsBackground = True
        t.Start()
    End Sub

    Public ReadOnly Property ID() As String
        Get
            Return mID
        End Get
    End Property

    Private Sub ReadLines()
        Dim line As String
        ' The handlers are added right after New returns: give them a moment before the first event.
        System.Threading.Thread.Sleep(100)
        RaiseEvent Connected(Me)
        Try
            Using reader As New StreamReader(mClient.GetStream(), System.Text.Encoding.Default)
                Do
                    line = reader.ReadLine()
                    If line Is Nothing OrElse line = "BYE" Then Exit Do
                    RaiseEvent LineReceived(Me, line)
                Loop
            End Using
        Catch
        End Try
        mClient.Close()
        RaiseEvent Disconnected(Me)
    End Sub
End Class
