Option Strict Off
Option Explicit On

Imports System.Net.Sockets
Imports System.IO

''' <summary>
''' One client connection of the server (frmNetworkManager.DoListen). A background thread reads the
''' connection line by line (a carriage return or line feed ends a line; empty lines are skipped):
''' each line raises LineReceived, and the line BYE or a closed connection raises Disconnected. ID is
''' unique for the life of the process.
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
        Dim line As New System.Text.StringBuilder
        Dim c As Integer
        ' DoListen adds the handlers right after New returns, LineReceived last: wait for it.
        Do While LineReceivedEvent Is Nothing
            System.Threading.Thread.Sleep(10)
        Loop
        RaiseEvent Connected(Me)
        Try
            ' The sender (Daddy.Send) writes UTF-8 and ends each line with a carriage return only.
            Dim reader As New StreamReader(mClient.GetStream(), System.Text.Encoding.UTF8)
            Do
                c = reader.Read()
                If c = -1 Then Exit Do
                If c = 13 OrElse c = 10 Then
                    If line.Length > 0 Then
                        If line.ToString = "BYE" Then Exit Do
                        RaiseEvent LineReceived(Me, line.ToString)
                        line.Length = 0
                    End If
                Else
                    line.Append(ChrW(c))
                End If
            Loop
        Catch
        End Try
        mClient.Close()
        RaiseEvent Disconnected(Me)
    End Sub
End Class
