' Formats WinForms DataGrid controls: GridFormatter copies a source table's shape into a
' string-typed working table, builds a DataGridTableStyle from parallel caption, alignment-code
' and width arrays, and reads the current cell. The first character of each alignment code picks
' the column kind (check box, combo box or highlight text column), its alignment and any currency
' pattern, and a lower-case letter makes the column read-only. ApplyTableStyle must run before
' SetComboItems, which finds the combo column in the grid's first table style. ComboBoxColumn and
' CheckBoxColumn paint alternating row shades with the current row inverted. ComboBoxColumn edits
' through a hidden ComboBox laid over the cell and writes the choice back on commit.
Imports System
Imports System.Data
Imports System.Windows.Forms
Imports System.Drawing

''' <summary>
''' Keeps state between calls: GridTable, rebuilt by ResetFromTable and handed to every text column,
''' and the combo column built most recently.
''' </summary>
Public Class GridFormatter

    Private _columnItems As Collection = New Collection
    ''' <summary>
    ''' Assigned once for each X-coded column in BuildTableStyle, so after a call it refers to the
    ''' last such column.
    ''' </summary>
    Dim _comboColumn As ComboBoxColumn ' コンボボックスコラム
    ''' <summary>
    ''' Copied into HighlightSelectedRow of each text column as it is built, so it must be set
    ''' before BuildTableStyle to take effect.
    ''' </summary>
    Public IsEditable As Boolean = True
    ''' <summary>
    ''' ResetFromTable rebuilds this same instance in place, so text columns that already hold it
    ''' see the new shape.
    ''' </summary>
    Public GridTable As DataTable = New DataTable

    ''' <summary>
    ''' グリッド初期化
    ''' </summary>
    ''' <param name="sourceTable">ＤＴ</param>
    Public Sub ResetFromTable(ByVal sourceTable As DataTable)
        ' Copies only the shape of sourceTable, its column names and its row count, never its
        ' values.
        Dim rowIndex As Integer
        Dim colIndex As Integer
        Dim newRow As DataRow

        ' 行／列をクリア
        GridTable.Clear()
        ' Columns are removed from the highest index down, so each RemoveAt index stays valid as
        ' the count shrinks.
        For colIndex = GridTable.Columns.Count - 1 To 0 Step -1
            GridTable.Columns.RemoveAt(colIndex)
        Next
        ' 全ソース列についてコラムを作成
        For colIndex = 0 To sourceTable.Columns.Count - 1
            With GridTable.Columns
                ' Every column is typed String, whatever the source column's type.
                .Add(sourceTable.Columns(colIndex).ColumnName, GetType(String))
            End With
        Next
        ' 行（レコード）をロード
        For rowIndex = 0 To sourceTable.Rows.Count - 1
            ' Each row is filled with empty strings: a source of 3 rows and 2 columns gives 3 rows
            ' of two "" cells.
            newRow = GridTable.NewRow
            For colIndex = 0 To GridTable.Columns.Count - 1
                newRow(colIndex) = ""
            Next
            GridTable.Rows.Add(newRow)
        Next
    End Sub

    ''' <summary>
    ''' グリッド書式設定
    ''' </summary>
    ''' <param name="ds">ＤＳ</param>
    Public Function BuildTableStyle(ByRef ds As DataTable, ByVal Cols As String(), ByVal Align As String(), ByVal Wid() As Integer) As DataGridTableStyle
        ' Returns Nothing when an array's length differs from the column count or when any step
        ' throws, so callers must check the result.
        Dim clmB As CheckBoxColumn, clmC As HighlightTextColumn
        Dim t1 As New DataGridTableStyle()

        ' Each array needs exactly one element per column. For 5 columns, GetUpperBound(0) must be
        ' 4. On a mismatch the error is logged and shown in a modal box. The jump to EndPoint1
        ' then leaves the result Nothing.
        Try
            ' パラメーター異常共通チェック
            If ds.Columns.Count - 1 <> Cols.GetUpperBound(0) Then
                EventLog.WriteEntry("FwDataGrid", "Cols() 項目数エラー", EventLogEntryType.Error)
                MsgBox("Cols()項目数エラー", vbCritical + vbOKOnly + vbSystemModal, "データグリッド書式エラー")
                GoTo EndPoint1
            End If
            If ds.Columns.Count - 1 <> Wid.GetUpperBound(0) Then
                EventLog.WriteEntry("FwDataGrid", "Wid() 項目数エラー", EventLogEntryType.Error)
                MsgBox("Wid()項目数エラー", vbCritical + vbOKOnly + vbSystemModal, "データグリッド書式エラー")
                GoTo EndPoint1
            End If
            If ds.Columns.Count - 1 <> Align.GetUpperBound(0) Then
                EventLog.WriteEntry("FwDataGrid", "Align() 項目数エラー", EventLogEntryType.Error)
                MsgBox("Align()項目数エラー", vbCritical + vbOKOnly + vbSystemModal, "データグリッド書式エラー")
                GoTo EndPoint1
            End If

            ' The grid applies a style only to the table whose name equals MappingName.
            t1.MappingName = ds.TableName   'データセット中のテーブル名と一致
            For i1 As Integer = 0 To ds.Columns.Count - 1
                ds.Columns(i1).Caption = Cols(i1)
                ' The upper-cased first character picks the column kind: B for a check box, X for
                ' a combo box, and anything else, including an empty code, for a highlight text
                ' column.
                Select Case Left(Align(i1).ToUpper, 1)
                    Case "B"
                        clmB = New CheckBoxColumn
                        clmB.HeaderText = Cols(i1)
                        clmB.MappingName = ds.Columns(i1).ColumnName
                        clmB.Width = Wid(i1)
                        clmB.ReadOnly = False
                        clmB.AllowNull = False
                        clmB.Alignment = HorizontalAlignment.Center
                    Case "X"
                        _comboColumn = New ComboBoxColumn
                        _comboColumn.HeaderText = Cols(i1)
                        _comboColumn.MappingName = ds.Columns(i1).ColumnName
                        _comboColumn.Width = Wid(i1)
                        _comboColumn.ReadOnly = False
                    Case Else
                        clmC = New HighlightTextColumn
                        clmC.HeaderText = Cols(i1)
                        clmC.MappingName = ds.Columns(i1).ColumnName
                        clmC.Width = Wid(i1)
                        clmC.ReadOnly = False
                        clmC.NullText = ""
                        clmC.HighlightSelectedRow = IsEditable
                        clmC.Table = GridTable

                        ' A code longer than one character carries a decimal count after its first
                        ' letter. For example, "R2" gives Left(pattern, 2 + 2) = "0.00". A
                        ' non-numeric tail makes CInt throw, which ends in the Catch with a
                        ' Nothing result.
                        If Align(i1).Length > 1 Then
                            clmC.Alignment = HorizontalAlignment.Right
                            clmC.Alignment = HorizontalAlignment.Center
                            clmC.Format = Left("0.00000000000000000000000", CInt(Mid(Align(i1), 2)) + 2)
                        End If
                End Select
                ' Lists both cases of each letter. The \ and $ codes right-align the text and add
                ' a thousands-grouped currency FormatPattern. Codes with no case here, such as X,
                ' keep the defaults set above.
                Select Case Left(Align(i1), 1)
                    Case "B", "b"
                        clmB.Alignment = HorizontalAlignment.Center
                    Case "C", "c"
                        clmC.Alignment = HorizontalAlignment.Center
                        clmC.TextBox.TextAlign = HorizontalAlignment.Center
                        clmC.TextAlignment = HorizontalAlignment.Center
                    Case "L", "l"
                        clmC.Alignment = HorizontalAlignment.Left
                        clmC.Alignment = HorizontalAlignment.Center
                        clmC.TextBox.TextAlign = HorizontalAlignment.Left
                        clmC.TextAlignment = HorizontalAlignment.Left
                    Case "R", "r"
                        clmC.Alignment = HorizontalAlignment.Right
                        clmC.Alignment = HorizontalAlignment.Center
                        clmC.TextBox.TextAlign = HorizontalAlignment.Right
                        clmC.TextAlignment = HorizontalAlignment.Right
                    Case "\"
                        clmC.Alignment = HorizontalAlignment.Right
                        clmC.Alignment = HorizontalAlignment.Center
                        clmC.TextBox.TextAlign = HorizontalAlignment.Right
                        clmC.TextAlignment = HorizontalAlignment.Right
                        clmC.FormatPattern = "\\###,###,###,###,##0"
                    Case "$"
                        clmC.Alignment = HorizontalAlignment.Right
                        clmC.Alignment = HorizontalAlignment.Center
                        clmC.TextBox.TextAlign = HorizontalAlignment.Right
                        clmC.TextAlignment = HorizontalAlignment.Right
                        clmC.FormatPattern = "$###,###,###,###,##0.00"
                End Select
                ' Lower-case c, l, r and b make the column read-only, while upper case keeps the
                ' ReadOnly False set above; lower-case x is not made read-only.
                Select Case Left(Align(i1), 1)
                    Case "c"
                        clmC.ReadOnly = True
                    Case "l", "r"
                        clmC.ReadOnly = True
                    Case "b"
                        clmB.ReadOnly = True
                End Select
                ' グリッドコラムスタイルテーブル追加
                Select Case Left(Align(i1).ToUpper, 1)
                    Case "B"
                        t1.GridColumnStyles.Add(clmB)
                    Case "X"
                        t1.GridColumnStyles.Add(_comboColumn)
                    Case Else
                        t1.GridColumnStyles.Add(clmC)
                End Select
            Next
            ' Turning off AllowNew on the default view stops the grid from offering a new-row
            ' line.
            ds.DefaultView.AllowNew = False
            Return t1

        Catch err As Exception
            ' The exception is logged and the function falls through, returning Nothing.
            EventLog.WriteEntry("FwClientUtil", err.ToString, EventLogEntryType.Error)
        End Try
EndPoint1:
    End Function

    ''' <summary>
    ''' グリッド書式適用
    ''' </summary>
    Public Sub ApplyTableStyle(ByRef dg As DataGrid, ByVal ColName As String, ByVal Cols As String(), ByVal Align As String(), ByVal Wid() As Integer)
        Dim t1 As New DataGridTableStyle()
        ' The grid must be bound directly to a DataTable, because its DataSource is passed where a
        ' DataTable is expected.
        t1 = Me.BuildTableStyle(dg.DataSource, Cols, Align, Wid)
        ' Nothing: BuildTableStyle has already shown why, and the grid keeps its style.
        If t1 Is Nothing Then Exit Sub
        ' An existing style mapped to the same table name would clash with the new one. In that
        ' case every style is cleared first; with no clash, the other styles are kept.
        If dg.TableStyles.Contains(t1.MappingName) Then dg.TableStyles.Clear()
        dg.TableStyles.Add(t1)
    End Sub

    ''' <summary>
    ''' グリッドコンボボックス／ソース設定
    ''' </summary>
    Public Sub SetComboItems(ByRef dg As DataGrid, ByVal ColName As String, ByVal ColData As Collection)
        Dim g1 As ComboBoxColumn
        Dim tx As New DataGridTableStyle()
        ' コンボボックス項目設定
        Try
            ' Only the first table style is searched, so ApplyTableStyle must already have run.
            ' ColName is matched against the column's mapping name, not its header. A missing
            ' style, a missing column or a column that is not a ComboBoxColumn is logged, and the
            ' combo keeps its items.
            tx = dg.TableStyles(0)
            g1 = tx.GridColumnStyles(ColName)
            g1._comboBox.DataSource = ColData
        Catch err As Exception
            EventLog.WriteEntry("FwClientUtil", err.ToString, EventLogEntryType.Error)
        End Try
    End Sub

    ''' <summary>
    ''' 現在位置のセル値を返す
    ''' </summary>
    Public Function GetCurrentCellValues(ByRef DG As DataGrid) As String()
        ' cellValues(3) gives four slots, 0 to 3, and only 0 to 2 are filled. Slot 0 is the
        ' current row's first-column value, slot 1 the current column's header from the first
        ' table style, and slot 2 the current cell. Any failure returns Nothing.
        Dim cellValues(3) As String
        Try
            ' 現在位置のセル値を返す
            cellValues(0) = DG.Item(DG.CurrentCell.RowNumber, 0)
            cellValues(1) = DG.TableStyles(0).GridColumnStyles(DG.CurrentCell.ColumnNumber).HeaderText
            cellValues(2) = DG.Item(DG.CurrentCell.RowNumber, DG.CurrentCell.ColumnNumber)
            Return cellValues
        Catch err As Exception
            EventLog.WriteEntry("FwClientUtil", err.ToString, EventLogEntryType.Error)
        End Try
    End Function

    ''' <summary>
    ''' 現在位置を返す
    ''' </summary>
    Public Function GetCurrentCellPosition(ByRef DG As DataGrid) As Integer()
        ' position(2) gives three slots; slot 2 stays 0. Any failure returns Nothing.
        Dim position(2) As Integer
        Try
            ' 現在位置を返す
            position(0) = DG.CurrentCell.RowNumber
            position(1) = DG.CurrentCell.ColumnNumber
            Return position
        Catch err As Exception
            EventLog.WriteEntry("FwClientUtil", err.ToString, EventLogEntryType.Error)
        End Try
    End Function

End Class

''' <summary>
''' コンボボックスコラム
''' </summary>
Public Class ComboBoxColumn : Inherits DataGridTextBoxColumn
    ''' <summary>
    ''' Stays hidden except while a cell is being edited. It is public so SetComboItems can set its
    ''' DataSource directly.
    ''' </summary>
    Public _comboBox As ComboBox
    ''' <summary>
    ''' Edit saves the row and currency manager here. ComboBox_Leave gets no row argument, so it
    ''' commits to the row saved here.
    ''' </summary>
    Private _currencyManager As CurrencyManager = Nothing
    Private _rowNumber As Integer
    ''' <summary>
    ''' Set only by a committed user selection. Commit writes back only when it is set, and both
    ''' Commit and Abort clear it.
    ''' </summary>
    Private _valueChanged As Boolean = False

    ''' <summary>
    ''' コンストラクター
    ''' </summary>
    Public Sub New()
        MyBase.New()

        _comboBox = New ComboBox()
        _comboBox.Visible = False

        ' ハンドラ設定
        AddHandler _comboBox.Leave, AddressOf ComboBox_Leave
        AddHandler _comboBox.SelectionChangeCommitted, AddressOf ComboBox_SelectionChangeCommitted
    End Sub

    ''' <summary>
    ''' コンボボックスプロパティ
    ''' </summary>
    Public ReadOnly Property EditorComboBox() As ComboBox
        Get
            Return _comboBox
        End Get
    End Property

    ''' <summary>
    ''' Rows are sized to the combo's preferred height so the editor fits inside a row.
    ''' </summary>
    Protected Overloads Overrides Function GetMinimumHeight() As Integer
        Return Me._comboBox.PreferredHeight
    End Function

    Protected Overloads Overrides Function _
        GetPreferredHeight(ByVal g As Graphics, ByVal value As [Object]) _
        As Integer
        Return Me._comboBox.PreferredHeight
    End Function

    Protected Overrides Sub SetDataGridInColumn(ByVal value As DataGrid)
        MyBase.SetDataGridInColumn(value)
        ' The combo must be a child of the grid to appear over its cells. It is moved when the
        ' column is attached to a different grid.
        If (_comboBox.Parent Is Nothing) _
                    Or Not _comboBox.Parent Is value Then _comboBox.Parent = _
        value
    End Sub

    Protected Overrides Sub ConcedeFocus()
        MyBase.ConcedeFocus()
        ' Commit calls this, so committing always hides the combo.
        _comboBox.Visible = False
    End Sub

    Protected Overloads Overrides Sub Paint _
        (ByVal g As Graphics, ByVal bounds As Rectangle, ByVal _
        source As CurrencyManager, ByVal rowNum As Integer, ByVal _
        backBrush As Brush, ByVal foreBrush As Brush, ByVal _
        alignToRight As Boolean)

        Dim style As FontStyle = 0

        ' Even rows get WhiteSmoke and odd rows White, so rowNum 4 is shaded. The grid's current
        ' row, found through the base TextBox's parent, overrides both with white text on dark
        ' blue. The incoming brushes are ignored.
        If rowNum Mod 2 = 0 Then
            backBrush = Brushes.WhiteSmoke
            foreBrush = Brushes.Black
        Else
            backBrush = Brushes.White
            foreBrush = Brushes.Black
        End If
        ' グリッドカレント行であれば文字反転
        If CType(Me.TextBox.Parent, DataGrid).CurrentRowIndex _
                = rowNum Then
            backBrush = Brushes.DarkBlue
            foreBrush = Brushes.White
        End If
        ' Fills the whole cell with the chosen background before the base class draws the text.
        g.FillRectangle(backBrush, bounds.X, bounds.Y, _
                bounds.Width, bounds.Height)
        ' Paint メンバー呼び出し
        MyBase.Paint(g, bounds, source, rowNum, backBrush, foreBrush, _
                alignToRight)
    End Sub

    Protected Overloads Overrides Sub Edit _
        (ByVal source As CurrencyManager, ByVal rowNum As Integer, _
        ByVal bounds As Rectangle, ByVal _
        [readOnly] As Boolean, ByVal instantText As String, _
        ByVal cellIsVisible As Boolean)

        MyBase.Edit(source, rowNum, bounds, _
                               [readOnly], instantText, cellIsVisible)

        ' Hides the base text box so only the combo shows. The saved row and manager let
        ' ComboBox_Leave commit later.
        Me.TextBox.Visible = False
        _rowNumber = rowNum
        _currencyManager = source

        ' The combo is laid over the cell bounds and preselects the item whose text exactly
        ' matches the cell. With no match, FindStringExact returns -1 and nothing is selected.
        _comboBox.Visible = True
        _comboBox.BringToFront()
        _comboBox.Focus()

        ' コンボボックス位置を設定
        _comboBox.Bounds = bounds

        ' Currency valueからリストへインデックス位置を設定
        _comboBox.SelectedIndex = _comboBox.FindStringExact(Me.TextBox.Text)

    End Sub

    Protected Overrides Function Commit(ByVal dataSource _
        As CurrencyManager, ByVal rowNum As Integer) As Boolean

        ' If the combo still has focus, focus returns to the grid before ConcedeFocus hides the
        ' combo.
        If _comboBox.Focused Then
            CType(Me.DataGridTableStyle.DataGrid, DataGrid).Focus()
        End If

        ConcedeFocus()
        ' Only a committed selection is written back, as the combo's SelectedValue; the flag is
        ' then cleared and the column repainted. Returns True in every case, so the grid never
        ' sees a failed commit.
        If _valueChanged Then
            _valueChanged = False
            SetColumnValueAtRow( _
                    dataSource, rowNum, _comboBox.SelectedValue)
            ' 矩形範囲を無効化し、ペイントイベントを設定する
            Invalidate()
        End If
        Return True
    End Function

    Protected Overrides Sub Abort(ByVal rowNum As Integer)
        MyBase.Abort(rowNum)
        ' Clearing the flag stops a discarded selection from being written by a later Commit.
        _valueChanged = False
    End Sub

    Protected Overrides Sub SetColumnValueAtRow _
        (ByVal source As CurrencyManager, _
        ByVal rowNum As Integer, ByVal value As Object)
        MyBase.SetColumnValueAtRow(source, rowNum, value)
    End Sub

    ''' <summary>
    ''' コンボボックス値が選択が変更されたとき、その事象を追跡する必要がある状況
    ''' </summary>
    Private Sub ComboBox_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs)
        ' Copies the chosen item into the base text box and swaps the visible editor back to it.
        ' ColumnStartedEditing tells the grid that the cell is being edited, so the grid will
        ' later commit it.
        _valueChanged = True
        Me.TextBox.Text = _comboBox.SelectedItem
        Me.TextBox.Visible = True
        _comboBox.Visible = False
        ColumnStartedEditing(CType(sender, Control))
    End Sub

    ''' <summary>
    ''' ユーザーが他のコントロールをクリック、つまりコードを読んでいること、Leaveイベント処理
    ''' </summary>
    Private Sub ComboBox_Leave(ByVal sender As Object, ByVal e As EventArgs)
        ' Uses the row and manager saved by Edit; before any Edit these are 0 and Nothing.
        Commit(_currencyManager, _rowNumber)
    End Sub

    ''' <summary>
    ''' コンボボックスが開いているとき（Visible)、Comboイベント処理
    ''' </summary>
    Private Sub HideComboBox(ByVal sender As Object, ByVal e As EventArgs)
        If _comboBox.Visible = True Then
            _comboBox.Visible = False
        End If
    End Sub

End Class

''' <summary>
''' チェックボックスコラム／文字列横にチェック
''' </summary>
Public Class CheckBoxColumn : Inherits DataGridBoolColumn

    ''' <summary>
    ''' Never shown; it is parented to the grid so Paint can reach the grid's current row.
    ''' </summary>
    Private _checkBox As CheckBox

    Public Sub New()
        MyBase.New()
        _checkBox = New CheckBox()
        _checkBox.Visible = False
    End Sub

    Protected Overloads Overrides Sub _
       Paint(ByVal g As Graphics, ByVal bounds As _
       Rectangle, ByVal source As CurrencyManager, _
       ByVal rowNum As Integer, ByVal backBrush As _
       Brush, ByVal foreBrush As Brush, ByVal _
       alignToRight As Boolean)

        foreBrush = Brushes.Black
        ' Same shading as ComboBoxColumn: WhiteSmoke on even rows, White on odd rows, and white on
        ' dark blue for the grid's current row.
        If rowNum Mod 2 = 0 Then
            backBrush = Brushes.WhiteSmoke
            foreBrush = Brushes.Black
        Else
            backBrush = Brushes.White
            foreBrush = Brushes.Black
        End If

        ' グリッドカレント行であれば文字反転
        If CType(_checkBox.Parent, DataGrid).CurrentRowIndex = rowNum Then
            backBrush = Brushes.DarkBlue
            foreBrush = Brushes.White
        End If
        g.FillRectangle(backBrush, bounds.X, bounds.Y, _
                bounds.Width, bounds.Height)
        MyBase.Paint(g, bounds, source, rowNum, _
        backBrush, foreBrush, alignToRight)
    End Sub

    Protected Overrides Sub _
       Edit(ByVal dataSource As System.Windows.Forms.CurrencyManager, _
       ByVal rowNum As Integer, ByVal bounds As System.Drawing.Rectangle, _
       ByVal [readOnly] As Boolean, ByVal instantText As String, _
       ByVal cellIsVisible As Boolean)

        ' The readOnly argument is replaced with False, so the base edit is always started as
        ' writable, whatever value was passed.
        MyBase.Edit(dataSource, rowNum, bounds, False, _
                            instantText, cellIsVisible)


    End Sub

    Protected Overrides Sub SetDataGridInColumn(ByVal value As DataGrid)
        MyBase.SetDataGridInColumn(value)
        ' Parent is set only while it is empty, so the check box stays with the first grid the
        ' column joins.
        If (_checkBox.Parent Is Nothing) Then _checkBox.Parent = value
        Dim i1 As Integer
    End Sub

End Class
