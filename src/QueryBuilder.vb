Option Explicit On
''' <summary>
''' Turns DataTable columns and row values into SQL text pieces. Every builder starts at column
''' index 2, so the first two columns are never emitted.
''' </summary>
Public Class QueryBuilder
    ''' <summary>
    ''' Builds the conditions from row 0 only. Non-blank string values become Like comparisons, with
    ''' each single quote doubled. Int32 and Int64 values become equality tests. Null values, blank
    ''' strings and other column types add nothing.
    ''' </summary>
    Public Function BuildWhereClause(ByVal table As DataTable) As String
        'entry: table=欲比對之datatable(第一個row)
        'desc: 用於進行column value 之like select
        Dim i As Integer
        Dim clause As String = ""
        Dim typeName As String
        With table
            Try
                For i = 2 To .Columns.Count - 1 '前兩欄為 LNO,TIMESTAMP
                    typeName = .Columns(i).DataType.ToString
                    If typeName = "System.String" Then
                        If Not IsDBNull(.Rows(0).Item(i)) Then
                            If Trim(.Rows(0).Item(i)) <> "" Then
                                ' Both branches append the same Like text. A % in the value
                                ' therefore acts as a wildcard, and a value without one is still
                                ' matched with Like.
                                If InStr(.Rows(0).Item(i), "%") = 0 Then
                                    clause = clause & .Columns(i).ColumnName & " Like '" & Replace(.Rows(0).Item(i), "'", "''") & "' AND "
                                Else
                                    clause = clause & .Columns(i).ColumnName & " Like '" & Replace(.Rows(0).Item(i), "'", "''") & "' AND "
                                End If
                            End If
                        End If
                    ElseIf typeName = "System.Int32" OrElse typeName = "System.Int64" Then
                        If Not IsDBNull(.Rows(0).Item(i)) Then
                            clause = clause + .Columns(i).ColumnName & "=" & .Rows(0).Item(i) & " AND "
                        End If
                    End If
                Next
                ' Dropping the last four characters removes the final "AND " and keeps the space
                ' before it. For example, "Name Like 'O''Neil' AND Age=5 AND " becomes "Name Like
                ' 'O''Neil' AND Age=5 ".
                If clause <> "" Then clause = Left(clause, clause.Length - 4)

                BuildWhereClause = clause
            Catch ex As Exception

                ' After the message box the function ends without assigning a result, so the
                ' caller receives Nothing.
                MsgBox(ex.ToString)
            End Try
        End With
    End Function
    ''' <summary>
    ''' Builds "column=value" pairs from the row at rowIndex. Integer values are trimmed and left
    ''' unquoted, string values are trimmed and quoted with inner quotes doubled, and null integers
    ''' are left out entirely.
    ''' </summary>
    Public Function BuildUpdateAssignments(ByVal table As DataTable, ByVal rowIndex As Integer) As String
        'entry: rowIndex 欲指定之row index

        Dim i As Integer
        Dim result As String = ""

        Dim typeName As String
        For i = 2 To table.Columns.Count - 1
            typeName = table.Columns(i).DataType.ToString
            If typeName = "System.Int32" OrElse typeName = "System.Int64" Then
                If Not IsDBNull(table.Rows(rowIndex).Item(i)) Then
                    result = result + table.Columns(i).ColumnName & "=" & Trim(table.Rows(rowIndex).Item(i)) & ", "
                End If

            ElseIf typeName = "System.String" Then
                If Not IsDBNull(table.Rows(rowIndex).Item(i)) Then
                    result = result + table.Columns(i).ColumnName & "='" & Replace(Trim(table.Rows(rowIndex).Item(i)), "'", "''") & "', "
                Else
                    ' A null string is written as an empty quoted string here, whereas
                    ' BuildInsertValues writes Null.
                    result = result + table.Columns(i).ColumnName & "='', "
                End If
            Else
                ' '尚未確定如何將 datetime 轉換為存入sql server format
            End If
        Next
        ' Removes the trailing ", " and appends one space, so "A=1, B='x', " becomes "A=1, B='x'
        ' ".
        If result <> "" Then result = Left(result, result.Length - 2) & " "
        BuildUpdateAssignments = result
    End Function
    ''' <summary>
    ''' Emits values in column order from index 2. Null integers and null strings both become Null,
    ''' and columns of other types produce no entry.
    ''' </summary>
    Public Function BuildInsertValues(ByVal table As DataTable, ByVal rowIndex As Integer) As String
        'entry: rowIndex 欲指定之row index
        'desc: 產生 insert 用之 values
        Dim i As Integer
        Dim result As String = ""

        Dim typeName As String
        For i = 2 To table.Columns.Count - 1
            typeName = table.Columns(i).DataType.ToString
            If typeName = "System.Int32" OrElse typeName = "System.Int64" Then
                If Not IsDBNull(table.Rows(rowIndex).Item(i)) Then
                    result = result + Trim(table.Rows(rowIndex).Item(i)) & ", "
                Else
                    result = result + "Null, "
                End If

            ElseIf typeName = "System.String" Then
                If Not IsDBNull(table.Rows(rowIndex).Item(i)) Then
                    result = result + "'" & Replace(Trim(table.Rows(rowIndex).Item(i)), "'", "''") & "', "
                Else
                    result = result + "Null, "
                End If
            Else
                ' '尚未確定如何將 datetime 轉換為存入sql server format
            End If
        Next
        If result <> "" Then result = Left(result, result.Length - 2) & " "
        BuildInsertValues = result
    End Function
    ''' <summary>
    ''' Includes every column name from index 2 whatever its data type, trimmed and comma-separated.
    ''' </summary>
    Public Function BuildColumnList(ByVal table As DataTable) As String
        'desc: 指定datatable column  name
        Dim i As Integer
        Dim result As String = ""
        For i = 2 To table.Columns.Count - 1
            result = result + Trim(table.Columns(i).ColumnName) & ", "
        Next
        If result <> "" Then result = Left(result, result.Length - 2) & " "
        BuildColumnList = result
    End Function
    ''' <summary>
    ''' Reads exactly bytes 0 to 7, so the array needs at least eight elements or indexing throws.
    ''' The result is "0x" followed by sixteen uppercase hex digits.
    ''' </summary>
    Public Function ToHexString(ByVal bytes() As Byte) As String
        Dim i As Integer
        Dim result As String = "0x"
        For i = 0 To 7
            ' Prefixing "0" and keeping the rightmost two characters pads single-digit values, so
            ' 5 gives "05" while 255 stays "FF".
            result = result & Right("0" & Hex(bytes(i)), 2)
        Next
        ToHexString = result
    End Function
End Class
