' Stand-in helper shared by the OleDb and SqlClient stand-ins in this folder: it opens an SQLite file
' through Debian's Mono.Data.Sqlite in place of the Access and SQL Server databases this machine lacks.
Imports Mono.Data.Sqlite

Namespace Global.Stubs

    Friend Module SqliteFile

        ''' <summary>
        ''' The value of one key of a connection string, or "" when it is not there.
        ''' </summary>
        Function Setting(ByVal connectionString As String, ByVal key As String) As String
            For Each part As String In connectionString.Split(";"c)
                Dim pair() As String = part.Split("="c)
                If pair.Length = 2 AndAlso String.Equals(pair(0).Trim(), key, StringComparison.OrdinalIgnoreCase) Then Return pair(1).Trim()
            Next
            Return ""
        End Function

        ''' <summary>
        ''' Opens the file at path. A missing file is made from the schema in the .sql file beside it.
        ''' </summary>
        Function Open(ByVal path As String) As SqliteConnection
            path = path.Replace("\", "/")
            Dim schema As String = Nothing
            If Not IO.File.Exists(path) Then schema = IO.File.ReadAllText(IO.Path.ChangeExtension(path, ".sql"))
            Dim connection As New SqliteConnection("Data Source=" & path)
            connection.Open()
            If schema IsNot Nothing Then
                Using create As New SqliteCommand(schema, connection)
                    create.ExecuteNonQuery()
                End Using
            End If
            Return connection
        End Function

    End Module

End Namespace
