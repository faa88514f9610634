' Stands in for System.Data.OleDb with the Jet 4.0 provider (Microsoft.Jet.OLEDB.4.0), which Mono
' does not have. The .mdb file named by "Data Source=" in the connection string is an SQLite file
' here, read through Mono.Data.Sqlite. The program's SQL (plain SELECTs, UPDATE and INSERT, "?"
' parameters, LIKE with % wildcards) runs in SQLite unchanged, so nothing is translated.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Friend ReadOnly Sqlite As SqliteConnection

        ' Only Data Source is used; Provider and the Jet options are ignored. FailIfMissing keeps
        ' Jet's error for a missing file instead of SQLite creating an empty one.
        Public Sub New(ByVal connectionString As String)
            Dim fileName As String = ""
            For Each part As String In connectionString.Split(";"c)
                Dim eq As Integer = part.IndexOf("="c)
                If eq > 0 AndAlso String.Compare(part.Substring(0, eq).Trim(), "Data Source", True) = 0 Then
                    fileName = part.Substring(eq + 1).Trim()
                End If
            Next
            Sqlite = New SqliteConnection("Data Source=" & fileName & ";FailIfMissing=True")
        End Sub

        Public Sub Open()
            Sqlite.Open()
        End Sub

        Public Sub Close()
            Sqlite.Close()
        End Sub
    End Class

    Public Class OleDbCommand
        Private ReadOnly command As SqliteCommand

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            command = New SqliteCommand(cmdText, connection.Sqlite)
        End Sub

        ' The callers bind "?" by position, as Jet does; SQLite binds a parameter whose name is not
        ' in the SQL by its position too.
        Public ReadOnly Property Parameters() As SqliteParameterCollection
            Get
                Return command.Parameters
            End Get
        End Property

        Public Function ExecuteReader(ByVal behavior As CommandBehavior) As OleDbDataReader
            Return New OleDbDataReader(command.ExecuteReader(behavior))
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return command.ExecuteNonQuery()
        End Function
    End Class

    Public Class OleDbDataReader
        Private ReadOnly reader As SqliteDataReader

        Friend Sub New(ByVal reader As SqliteDataReader)
            Me.reader = reader
        End Sub

        Public ReadOnly Property HasRows() As Boolean
            Get
                Return reader.HasRows
            End Get
        End Property

        Public Function Read() As Boolean
            Return reader.Read()
        End Function

        Public Function IsDBNull(ByVal ordinal As Integer) As Boolean
            Return reader.IsDBNull(ordinal)
        End Function

        Public Function GetString(ByVal ordinal As Integer) As String
            Return reader.GetString(ordinal)
        End Function

        Public Function GetValue(ByVal ordinal As Integer) As Object
            Return reader.GetValue(ordinal)
        End Function

        Public Sub Close()
            reader.Close()
        End Sub
    End Class

End Namespace
