Imports System.Data.SqlClient
Public Class SqlHelper
    ''' <summary>
    ''' Set by SetConnectionString and blanked in every method's Finally. conn keeps its own copy in
    ''' ConnectionString, so later calls still connect after the blanking.
    ''' </summary>
    Dim connString As String
    ''' <summary>
    ''' One connection and one command serve every method. Each call opens conn, points cmd at it
    ''' and closes conn in Finally, so an instance runs one call at a time, and SetConnectionString
    ''' must come before the first call.
    ''' </summary>
    Dim conn As New SqlConnection
    Dim cmd As New SqlCommand
    ''' <summary>
    ''' Every query method resets RowCount, ErrorMessage and ErrorSource at its start, before the
    ''' connection opens.
    ''' </summary>
    Public RowCount As Integer                                            'DB回覆結果分辨
    Public ErrorMessage, ErrorSource As String                                         'DB回覆結果分辨2,errkey
    ''' <summary>
    ''' Only SelectTablePage reads this. At 0 or less there is no TOP clause, so every matching row
    ''' is returned.
    ''' </summary>
    Public TopRowLimit As Integer = 0 '查詢結果筆數上限


    Public Sub SetConnectionString(ByVal server As String, ByVal database As String)

        ' Windows authentication with no user or password: server "S" and database "D" give "Data
        ' Source=S;Initial Catalog=D;Integrated Security=True;".
        connString = "Data Source=" & server & ";Initial Catalog=" & database & ";Integrated Security=True;"
        conn.ConnectionString = connString

    End Sub

    ''' <summary>
    ''' Runs sql as text and returns the first result set as a table. Failures reach the caller as
    ''' Visual Basic errors through Err.Raise, and a SqlException keeps its server error number, so
    ''' callers can test Err.Number.
    ''' </summary>
    Public Function SelectTable(ByVal sql As String) As System.Data.DataTable
        Const procName As String = "SelectTable-1"
        Dim adapter As New SqlDataAdapter
        Dim ds As New System.Data.DataSet

        Try
            RowCount = 0
            ErrorMessage = ""
            ErrorSource = ""
            conn.Open()
            cmd.Connection = conn
            cmd.CommandText = sql
            cmd.CommandType = CommandType.Text
            adapter.SelectCommand = cmd
            adapter.Fill(ds)
            ' Fill adds one table per result set. A statement that returns none leaves Tables
            ' empty, and Tables(0) then throws into the general Catch.
            SelectTable = ds.Tables(0)
        Catch sqlEx As SqlException
            Err.Raise(sqlEx.Number, sqlEx.Source, sqlEx.Message)
        Catch ex As Exception
            ' Err.Number is the number Visual Basic gave ex on entering this Catch.
            Err.Raise(Err.Number, ex.Source, ex.Message)
        Finally
            ' Open itself may have failed, so the connection is closed only when it actually
            ' opened.
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
            connString = ""
        End Try
    End Function


    ''' <summary>
    ''' Pages through table.TableName by its LNO column, returning LNO, TIMESTAMP and the builder's
    ''' columns. Take TopRowLimit 3 and rows 1 to 10: beforeLno 8 queries LNO&lt;8 descending and
    ''' gives 7, 6, 5. beforeLno 0 with afterLno 3 queries LNO&gt;3 ascending, gets 4, 5, 6 and
    ''' reverses them to 6, 5, 4. Both directions therefore return the highest LNO first.
    ''' </summary>
    Public Function SelectTablePage(ByVal table As System.Data.DataTable, ByVal beforeLno As Long, ByVal afterLno As Long) As System.Data.DataTable
        'beforeLno>0,取 LNO 小於 beforeLno 者(倒序),否則取 LNO 大於 afterLno 者
        '-----------------------------------------------------------------------------
        '查詢小table,條件取自 table 第一個 row,TopRowLimit>0 時以 TOP 限制筆數.
        '-----------------------------------------------------------------------------

        Const procName As String = "SelectTable-2"
        Dim adapter As New SqlDataAdapter
        Dim ds As New System.Data.DataSet
        Dim columnList As String
        Dim lastIndex As Integer
        Dim rowIndex As Integer
        Dim whereClause, sql As String
        Dim builder As New QueryBuilder

        Try
            RowCount = 0
            ErrorMessage = ""
            ErrorSource = ""
            conn.Open()
            cmd.Connection = conn
            columnList = builder.BuildColumnList(table)
            whereClause = builder.BuildWhereClause(table)
            If Me.TopRowLimit > 0 Then
                ' TOP takes the first rows in the ORDER BY below, so a limited page holds the rows
                ' nearest the starting LNO.
                sql = "SELECT TOP " & Me.TopRowLimit & " LNO,TIMESTAMP," & columnList & " FROM " & table.TableName
            Else
                sql = "SELECT  LNO,TIMESTAMP," & columnList & " FROM " & table.TableName
            End If

            ' A negative beforeLno takes the ascending branch but skips the reversal below, which
            ' runs only for exactly 0, so that page stays lowest LNO first.
            If beforeLno > 0 Then
                sql = sql & " WHERE LNO<" & beforeLno 'NXT
            Else
                sql = sql & " WHERE LNO>" & afterLno 'PRE
            End If


            ' An empty clause leaves only the LNO condition.
            If whereClause <> "" Then
                sql = sql & " AND " & whereClause
            End If
            If beforeLno > 0 Then
                sql = sql + " ORDER BY LNO DESC"
            Else
                sql = sql + " ORDER BY LNO "
            End If

            cmd.CommandText = sql ' 小table select stmt (有別於主table select stmt)
            cmd.CommandType = CommandType.Text
            adapter.SelectCommand = cmd
            adapter.Fill(ds)
            SelectTablePage = ds.Tables(0)
            ' Fill names its first table "Table", so the page is given the source table's name
            ' instead.
            SelectTablePage.TableName = table.TableName
            If beforeLno = 0 Then  '反轉為正序
                Dim reversed As New DataTable
                ' Clone copies the columns without rows. Each blank row then gets the items of its
                ' mirror row, so with 3 rows index 0 takes row 2 and index 2 takes row 0.
                reversed = SelectTablePage.Clone
                lastIndex = SelectTablePage.Rows.Count - 1

                For rowIndex = 0 To lastIndex

                    reversed.Rows.Add(reversed.NewRow)
                    reversed.Rows(rowIndex).ItemArray = SelectTablePage.Rows(lastIndex - rowIndex).ItemArray
                Next
                SelectTablePage = reversed
            End If

        Catch sqlEx As SqlException
            Err.Raise(sqlEx.Number, sqlEx.Source, sqlEx.Message)
        Catch ex As Exception
            Err.Raise(Err.Number, ex.Source, ex.Message)
        Finally
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
            connString = ""
        End Try
    End Function

    ''' <summary>
    ''' Flattens every row, field by field, into one list: 2 rows of 3 columns give 6 entries, with
    ''' row 2's first field at index 3. The caller must know the column count to split the list, and
    ''' no rows give an empty list.
    ''' </summary>
    Public Function SelectArrayList(ByVal sql As String) As ArrayList
        Const procName As String = "SelectArrayList"
        Dim i As Integer
        Dim list As New ArrayList

        Try
            RowCount = 0
            ErrorMessage = ""
            ErrorSource = ""
            conn.Open()
            cmd.Connection = conn
            cmd.CommandText = sql
            cmd.CommandType = CommandType.Text
            Dim reader As SqlDataReader
            reader = cmd.ExecuteReader
            If reader.HasRows Then
                Do Until Not reader.Read
                    For i = 0 To reader.FieldCount - 1
                        list.Add(reader.Item(i))
                    Next
                Loop
            End If
            reader.Close()
            SelectArrayList = list  'return
        Catch sqlEx As SqlException
            Err.Raise(sqlEx.Number, sqlEx.Source, sqlEx.Message)
        Catch ex As Exception
            Err.Raise(Err.Number, ex.Source, ex.Message)
        Finally
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
            connString = ""
        End Try
    End Function

    ''' <summary>
    ''' Returns the first column of the first row. A query with no rows gives Nothing, and a NULL
    ''' value gives DBNull.
    ''' </summary>
    Public Function ExecuteScalar(ByVal sql As String) As Object
        Const procName As String = "SelectScaler"

        Try
            RowCount = 0
            ErrorMessage = ""
            ErrorSource = ""
            conn.Open()
            cmd.Connection = conn
            cmd.CommandText = sql
            cmd.CommandType = CommandType.Text
            ExecuteScalar = cmd.ExecuteScalar
        Catch sqlEx As SqlException
            Err.Raise(sqlEx.Number, sqlEx.Source, sqlEx.Message)
        Catch ex As Exception
            Err.Raise(Err.Number, ex.Source, ex.Message)
        Finally
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
            connString = ""
        End Try

    End Function
    ''' <summary>
    ''' Returns the number of rows the statement affected, as ExecuteNonQuery reports it. Statements
    ''' other than UPDATE, INSERT and DELETE report -1.
    ''' </summary>
    Public Function ExecuteUpdate(ByVal sql As String) As Integer
        '回覆所影響的筆數
        Const procName As String = "ExecSQL"
        Try
            RowCount = 0
            ErrorMessage = ""
            ErrorSource = ""
            conn.Open()
            cmd.Connection = conn
            cmd.CommandText = sql
            cmd.CommandType = CommandType.Text
            ExecuteUpdate = cmd.ExecuteNonQuery
        Catch sqlEx As SqlException
            ExecuteUpdate = -1
            Err.Raise(sqlEx.Number, sqlEx.Source, sqlEx.Message)
        Catch ex As Exception
            ExecuteUpdate = -1
            Err.Raise(Err.Number, ex.Source, ex.Message)
        Finally
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
            connString = ""
        End Try
    End Function
    ''' <summary>
    ''' Runs a stored procedure and returns the first three columns of each row as consecutive list
    ''' entries, so two rows give six entries and row 2 starts at index 3.
    ''' </summary>
    Public Function ExecuteStoredProcedure(ByVal procedureName As String, ByRef parameters() As System.Data.SqlClient.SqlParameter) As ArrayList

        Const procName As String = "SP_RESV"
        Dim result As New ArrayList
        Dim reader As SqlDataReader

        Try
            RowCount = 0
            ErrorMessage = ""
            ErrorSource = ""
            conn.Open()
            cmd.Connection = conn

            cmd.CommandText = procedureName
            cmd.CommandType = CommandType.StoredProcedure
            Dim paramCollection As SqlParameterCollection
            Dim i As Integer
            paramCollection = cmd.Parameters
            paramCollection.Clear()
            ' Adds elements 0 to the upper bound minus 1 and leaves out the last element. An array
            ' declared p(n) that holds n parameters in p(0) to p(n-1) fits this.
            For i = 0 To parameters.GetUpperBound(0) - 1
                paramCollection.Add(parameters(i))
            Next
            paramCollection = Nothing

            reader = cmd.ExecuteReader
            ' Each row needs at least three columns. Extra columns are dropped, and fewer make
            ' reader.Item throw, which the Catch turns into a raised error.
            Do Until Not reader.Read
                '3個欄位 成一筆
                result.Add(reader.Item(0))
                result.Add(reader.Item(1))
                result.Add(reader.Item(2))
            Loop
            reader.Close()

            ExecuteStoredProcedure = result
        Catch sqlEx As SqlException
            result.Clear()
            result.Add(-9)
            ExecuteStoredProcedure = result
            Err.Raise(sqlEx.Number, sqlEx.Source, sqlEx.Message)
        Catch ex As Exception
            result.Clear()
            result.Add(-9)
            ExecuteStoredProcedure = result
            Err.Raise(Err.Number, ex.Source, ex.Message)
        Finally
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
            connString = ""
        End Try
    End Function

    ''' <summary>
    ''' paramList is flat, with four entries per parameter in the order name, SqlDbType, Direction,
    ''' Value, so 8 entries make 2 parameters. The result table takes its column names and types
    ''' from the reader, with one row per result row.
    ''' </summary>
    Private Function ExecuteSpDataTable(ByVal procedureName As String, ByVal paramList As ArrayList) As System.Data.DataTable
        Const procName As String = "ExecSpDataTable"
        Dim i, paramCount As Integer
        Dim paramText As String
        Dim params() As SqlParameter
        Dim reader As SqlDataReader
        Dim table As New System.Data.DataTable
        Dim row As DataRow

        Try
            RowCount = 0
            ErrorMessage = ""
            ErrorSource = ""
            conn.Open()
            cmd.Connection = conn
            ' The division is floating and is rounded into the Integer, so the list must hold
            ' whole groups of four. For example, 6 entries give 1.5, which rounds to 2, and the
            ' loop would then read past the end.
            paramCount = paramList.Count / 4
            ' ReDim params(paramCount) makes paramCount + 1 slots, and only the first paramCount
            ' are filled.
            ReDim params(paramCount)
            cmd.Parameters.Clear()
            For i = 0 To paramCount - 1
                params(i) = New SqlParameter
                params(i).ParameterName = paramList(i * 4)
                params(i).SqlDbType = paramList(i * 4 + 1)
                params(i).Direction = paramList(i * 4 + 2)
                params(i).Value = paramList(i * 4 + 3)
                cmd.Parameters.Add(params(i))
            Next
            cmd.CommandText = procedureName
            cmd.CommandType = CommandType.StoredProcedure
            reader = cmd.ExecuteReader(CommandBehavior.Default)
            For i = 0 To reader.FieldCount - 1
                table.Columns.Add(reader.GetName(i), reader.GetFieldType(i))
            Next
            Do While reader.Read
                row = table.NewRow

                For i = 0 To reader.FieldCount - 1
                    row(i) = reader.Item(i)
                Next
                table.Rows.Add(row)
            Loop
            reader.Close()
            ExecuteSpDataTable = table
        Catch sqlEx As SqlException
            '測試顯示執行過程中,asign value (disconnect)也會影響
            paramCount = paramList.Count / 4
            For i = 0 To paramCount - 1
                paramText = paramText + (paramList(i * 4) & "=" & paramList(i * 4 + 3) & "    ")
            Next
            Err.Raise(sqlEx.Number, sqlEx.Source, sqlEx.Message)

        Catch ex As Exception

            Err.Raise(Err.Number, ex.Source, ex.Message)
        Finally
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
            connString = ""
        End Try
    End Function
End Class
