' Stands in for one member of Mono's Visual Basic runtime that fails here: FileSystem.ChDrive
' throws "Argument 'Drive' is not a valid value" for any path on a system without drive letters.
' Declared in the program's own namespace, this ChDrive is the one the program's calls bind to.
Module VBRuntime
    ''' <summary>Makes Drive the current drive where the system has drive letters; elsewhere
    ''' there is one root, so nothing changes.</summary>
    Public Sub ChDrive(ByVal Drive As String)
        If IO.Path.DirectorySeparatorChar = "\"c Then FileSystem.ChDrive(Drive)
    End Sub
End Module
