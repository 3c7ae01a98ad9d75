' Stand-in helpers shared by the OleDb and SqlClient stand-ins in this folder: they open and query an
' SQLite file through Debian's Mono.Data.Sqlite in place of the Access and SQL Server databases this
' machine lacks.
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

    ''' <summary>
    ''' What the OleDb and SqlClient connections share: an SQLite file open between Open and Close.
    ''' </summary>
    Public MustInherit Class SqliteConnectionStandIn
        Public ConnectionString As String
        Friend Database As SqliteConnection

        ''' <summary>The SQLite file that ConnectionString names.</summary>
        Protected MustOverride Function FilePath() As String

        Public Sub Open()
            Database = SqliteFile.Open(FilePath())
        End Sub

        Public Sub Close()
            If Database IsNot Nothing Then Database.Dispose()
            Database = Nothing
        End Sub
    End Class

    ''' <summary>
    ''' What the OleDb and SqlClient commands share: CommandText run on the connection's file.
    ''' </summary>
    Public MustInherit Class SqliteCommandStandIn(Of TConnection As SqliteConnectionStandIn)
        Public Connection As TConnection
        Public CommandText As String
        Public CommandType As CommandType

        Friend Overridable Function ToSqlite() As SqliteCommand
            Return New SqliteCommand(CommandText, Connection.Database)
        End Function

        Public Function ExecuteScalar() As Object
            Return ToSqlite().ExecuteScalar()
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return ToSqlite().ExecuteNonQuery()
        End Function
    End Class

End Namespace
