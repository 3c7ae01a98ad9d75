' Stand-in for the recorder's SQL Server (server "SILK"), which can't be had here. It holds only the
' System.Data.SqlClient members SqlHelper uses and hands the SQL on to SQLite: the catalog is the file
' data/<Initial Catalog>.db under the working folder, made from data/<catalog>.sql when missing.
' TRUNCATE TABLE runs as a delete of all rows; a stored procedure name runs as plain SQL.
Imports Mono.Data.Sqlite
Imports Stubs

Namespace Global.System.Data.SqlClient

    Public Class SqlConnection
        Inherits SqliteConnectionStandIn

        Protected Overrides Function FilePath() As String
            Return "data/" & SqliteFile.Setting(ConnectionString, "Initial Catalog") & ".db"
        End Function

        Public ReadOnly Property State() As ConnectionState
            Get
                If Database Is Nothing Then Return ConnectionState.Closed
                Return Database.State
            End Get
        End Property
    End Class

    Public Class SqlCommand
        Inherits SqliteCommandStandIn(Of SqlConnection)
        Public Parameters As New SqlParameterCollection()

        ''' <summary>
        ''' Only the name and value reach SQLite, so output parameters never get values back, unlike
        ''' SqlClient, which fills them after execution.
        ''' </summary>
        Friend Overrides Function ToSqlite() As SqliteCommand
            Dim command As SqliteCommand = MyBase.ToSqlite()
            command.CommandText = Text.RegularExpressions.Regex.Replace(CommandText, "^\s*TRUNCATE\s+TABLE\b", "DELETE FROM", Text.RegularExpressions.RegexOptions.IgnoreCase)
            For Each parameter As SqlParameter In Parameters
                command.Parameters.AddWithValue(parameter.ParameterName, parameter.Value)
            Next
            Return command
        End Function

        Public Function ExecuteReader(Optional ByVal behavior As CommandBehavior = CommandBehavior.Default) As SqlDataReader
            Return New SqlDataReader(ToSqlite().ExecuteReader(behavior))
        End Function
    End Class

    Public Class SqlDataReader
        Private _reader As SqliteDataReader

        Friend Sub New(ByVal reader As SqliteDataReader)
            _reader = reader
        End Sub

        Public ReadOnly Property HasRows() As Boolean
            Get
                Return _reader.HasRows
            End Get
        End Property

        Public ReadOnly Property FieldCount() As Integer
            Get
                Return _reader.FieldCount
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal i As Integer) As Object
            Get
                Return _reader(i)
            End Get
        End Property

        Public Function Read() As Boolean
            Return _reader.Read()
        End Function

        Public Function GetName(ByVal i As Integer) As String
            Return _reader.GetName(i)
        End Function

        Public Function GetFieldType(ByVal i As Integer) As Type
            Return _reader.GetFieldType(i)
        End Function

        Public Sub Close()
            _reader.Close()
        End Sub
    End Class

    Public Class SqlDataAdapter
        Public SelectCommand As SqlCommand

        Public Function Fill(ByVal dataSet As DataSet) As Integer
            Return New SqliteDataAdapter(SelectCommand.ToSqlite()).Fill(dataSet)
        End Function
    End Class

    Public Class SqlParameter
        Public ParameterName As String
        Public SqlDbType As SqlDbType
        Public Direction As ParameterDirection
        Public Value As Object
    End Class

    Public Class SqlParameterCollection
        Inherits Collections.Generic.List(Of SqlParameter)
    End Class

    ''' <summary>
    ''' Nothing here throws this, so SQLite errors reach SqlHelper's general Catch, unlike
    ''' SqlClient, which raises SqlException with the server's error number.
    ''' </summary>
    Public Class SqlException
        Inherits Exception
        Public Number As Integer
    End Class

End Namespace
