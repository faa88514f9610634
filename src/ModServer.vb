Option Strict Off
Option Explicit On

Imports System.IO

''' <summary>
''' The shared folder of client/server mode.
''' </summary>
Module ModServer

    ''' <summary>
    ''' Copies the open event's files (swissdir, ident and number .dat) into the shared folder, from
    ''' where a client loads them when it connects or refreshes (frmNetworkManager Button4, Button12).
    ''' A file that cannot be copied now is copied at the next update.
    ''' </summary>
    Public Sub SharedServerUpdate()
        Dim f As String
        For Each n As String In New String() {"301", "302", "303", "304", "305", "306", "307", "308", "310", "317", "327"}
            f = strTourns(nx) & n & ".dat"
            Try
                If File.Exists(swissdir & f) Then File.Copy(swissdir & f, fileCSFolder & "\" & f, True)
            Catch
            End Try
        Next
    End Sub

    ''' <summary>
    ''' The server leaves the shared folder: without ActiveServer.txt no client connects to it or goes
    ''' back online (frmNetworkManager Button4, Button13).
    ''' </summary>
    Public Sub SharedServerLogoff()
        Try
            File.Delete(fileCSFolder & "\ActiveServer.txt")
        Catch
        End Try
    End Sub
End Module
