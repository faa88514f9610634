Option Strict Off
Option Explicit On

''' <summary>
''' The shared folder of client/server mode.
''' </summary>
Module ModServer

    Public Sub SharedServerUpdate()
    End Sub

    Public Sub SharedServerLogoff()
    End Sub
End Module
