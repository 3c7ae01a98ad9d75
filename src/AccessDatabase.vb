Imports System.Data.OleDb

''' <summary>
''' Holds one connection that each query opens and closes again.
''' </summary>
Public Class AccessDatabase
    Private objDBCon As OleDbConnection = New OleDbConnection()
    Private objDBCmd As OleDbCommand = New OleDbCommand()
    Private objDBDad As OleDbDataAdapter = New OleDbDataAdapter()

    ''' <summary>
    ''' Only stores the string. Nothing is opened until the first query.
    ''' </summary>
    Public Sub New(ByVal strConnectionString As String)
        Try
            objDBCon.ConnectionString = strConnectionString
        Catch ex As OleDbException
            '** you can set your own error code with a > 65536
            '** the default is the HRESULT from OLEDB
            Err.Raise(ex.ErrorCode, ex.Source, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a Jet 4.0 string, then opens once so a bad path or password fails here rather than at
    ''' the first query.
    ''' </summary>
    Public Sub New(ByVal strDBPath As String, ByVal strPwd As String)
        Try
            Dim strConnection As String
            '** build your connection string
            strConnection = "Data Source=" & strDBPath & ";"
            strConnection = strConnection & "Mode=ReadWrite;"
            strConnection = strConnection & "Provider=Microsoft.Jet.OLEDB.4.0;"
            strConnection = strConnection & "USER ID=Admin;"
            If strPwd <> "" Then
                strConnection = strConnection & "Jet OLEDB:Database Password=" & strPwd
            End If

            objDBCon.ConnectionString = strConnection
            objDBCon.Open()
            objDBCmd.Connection = objDBCon

            objDBCon.Close()


        Catch ex As OleDbException
            '** you can set your own error code with a > 65536
            '** the default is the HRESULT from OLEDB
            Err.Raise(ex.ErrorCode, ex.Source, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The connection is closed in Finally on every path. OLE DB errors are re-raised with their
    ''' HRESULT.
    ''' </summary>
    Public Function QueryTable(ByVal strSQL As String) As DataTable
        Dim dsData As DataSet = New DataSet()

        Try
            objDBCon.Open()
            objDBCmd.Connection = objDBCon
            objDBCmd.CommandText = strSQL
            objDBCmd.CommandType = CommandType.Text
            objDBDad.SelectCommand = objDBCmd
            objDBDad.Fill(dsData)
            ' Needs the SQL to return a result set. Without one, Tables(0) throws, and that
            ' exception is not an OleDbException.
            Return (dsData.Tables(0))
        Catch ex As OleDbException
            '** you can set your own error code with a > 65536
            '** the default is the HRESULT from OLEDB
            Err.Raise(ex.ErrorCode, ex.Source, ex.ToString)
        Finally
            objDBCon.Close()
        End Try
    End Function

    ''' <summary>
    ''' Flattens row by row. For example, 2 rows × 3 columns give 6 items, with row 0's columns
    ''' first. Database nulls are kept as DBNull.
    ''' </summary>
    Public Function QueryList(ByVal strSQL As String) As ArrayList
        Dim dsData As DataSet = New DataSet()
        Dim arrData As ArrayList = New ArrayList
        Try
            objDBCon.Open()
            objDBCmd.Connection = objDBCon
            objDBCmd.CommandText = strSQL
            objDBCmd.CommandType = CommandType.Text
            objDBDad.SelectCommand = objDBCmd
            objDBDad.Fill(dsData)

            Dim r, c As Integer
            For r = 0 To dsData.Tables(0).Rows.Count - 1
                For c = 0 To dsData.Tables(0).Columns.Count - 1
                    arrData.Add(dsData.Tables(0).Rows(r).Item(c))
                Next
            Next
            Return arrData
        Catch ex As OleDbException
            '** you can set your own error code with a > 65536
            '** the default is the HRESULT from OLEDB
            Err.Raise(ex.ErrorCode, ex.Source, ex.ToString)
        Finally
            objDBCon.Close()
        End Try
    End Function

    Public Function QueryScalar(ByVal strSQL As String) As Object
        Dim objData As Object
        Try
            objDBCon.Open()
            objDBCmd.Connection = objDBCon
            objDBCmd.CommandText = strSQL
            objDBCmd.CommandType = CommandType.Text
            ' First column of the first row, or Nothing when no rows come back.
            objData = objDBCmd.ExecuteScalar()
            QueryScalar = objData
        Catch ex As OleDbException
            '** you can set your own error code with a > 65536
            '** the default is the HRESULT from OLEDB
            Err.Raise(ex.ErrorCode, ex.Source, ex.ToString)
        Finally
            objDBCon.Close()
        End Try

    End Function

    ''' <summary>
    ''' Runs SQL that returns no rows and gives the number of rows it changed.
    ''' </summary>
    Public Function ExecuteNonQuery(ByVal strSQL As String) As Integer
        Try
            objDBCon.Open()
            objDBCmd.Connection = objDBCon
            objDBCmd.CommandText = strSQL
            objDBCmd.CommandType = CommandType.Text
            ExecuteNonQuery = objDBCmd.ExecuteNonQuery()
        Catch ex As OleDbException
            '** you can set your own error code with a > 65536
            '** the default is the HRESULT from OLEDB
            Err.Raise(ex.ErrorCode, ex.Source, ex.ToString)
        Finally
            objDBCon.Close()
        End Try

    End Function

End Class
