' Stand-in for System.Data.OleDb: Mono has no OleDb and the Jet provider is not to be had here.
' It holds only the members AccessDatabase uses and hands the SQL on to SQLite: the database is the
' file named by "Data Source=", made from its .sql schema when missing; provider and password are ignored.
Imports Mono.Data.Sqlite
Imports Stubs

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Public ConnectionString As String
        Friend Database As SqliteConnection

        Public Sub Open()
            Database = SqliteFile.Open(SqliteFile.Setting(ConnectionString, "Data Source"))
        End Sub

        Public Sub Close()
            If Database IsNot Nothing Then Database.Dispose()
            Database = Nothing
        End Sub
    End Class

    Public Class OleDbCommand
        Public Connection As OleDbConnection
        Public CommandText As String
        Public CommandType As CommandType

        Friend Function ToSqlite() As SqliteCommand
            Return New SqliteCommand(CommandText, Connection.Database)
        End Function

        Public Function ExecuteScalar() As Object
            Return ToSqlite().ExecuteScalar()
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return ToSqlite().ExecuteNonQuery()
        End Function
    End Class

    Public Class OleDbDataAdapter
        Public SelectCommand As OleDbCommand

        Public Function Fill(ByVal dataSet As DataSet) As Integer
            Return New SqliteDataAdapter(SelectCommand.ToSqlite()).Fill(dataSet)
        End Function
    End Class

    Public Class OleDbException
        Inherits Global.System.Runtime.InteropServices.ExternalException
    End Class

End Namespace
