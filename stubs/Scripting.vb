' Stands in for the Scripting runtime (scrrun.dll) FileSystemObject, a COM library that Mono
' does not have. The program only asks GetDrive(spec).IsReady, which is answered from the
' machine's real drives (System.IO.DriveInfo); where there are no drive letters (Mono on Linux)
' the drives are the mount points, e.g. "/".
Imports System.IO

Namespace Global.Scripting

    Public Class FileSystemObject

        ' DriveSpec is a letter ("A"), "A:", "A:\" or a mount point. A drive the machine lacks
        ' is an error, as with the real object.
        Public Function GetDrive(ByVal DriveSpec As String) As Drive
            For Each d As DriveInfo In DriveInfo.GetDrives()
                If String.Compare(d.Name.TrimEnd("\"c, ":"c), DriveSpec.TrimEnd("\"c, ":"c), True) = 0 Then
                    Return New Drive(d)
                End If
            Next
            Throw New IOException("Device unavailable")
        End Function
    End Class

    Public Class Drive
        Private ReadOnly info As DriveInfo

        Friend Sub New(ByVal info As DriveInfo)
            Me.info = info
        End Sub

        Public ReadOnly Property IsReady() As Boolean
            Get
                Return info.IsReady
            End Get
        End Property
    End Class

End Namespace
