' Stand-in for System.Data.OleDb: Mono has no OleDb and the Jet provider is not to be had here.
' It holds only the members AccessDatabase uses and hands the SQL on to SQLite: the database is the
' file named by "Data Source=", made from its .sql schema when missing; provider and password are ignored.
Imports Mono.Data.Sqlite
Imports Stubs

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Inherits SqliteConnectionStandIn

        Protected Overrides Function FilePath() As String
            Return SqliteFile.Setting(ConnectionString, "Data Source")
        End Function
    End Class

    Public Class OleDbCommand
        Inherits SqliteCommandStandIn(Of OleDbConnection)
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
