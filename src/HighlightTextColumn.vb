' A DataGrid text column that paints each cell itself. It reads the cell value, formats numeric
' text, gives alternating rows different backgrounds, and lets a colour tag in the same column of
' SourceTable override those colours. It then highlights the current row and draws the text placed
' by TextAlignment. Edit gives the editing TextBox the same alignment, so typed and painted text
' line up. Each paint also turns off new-row adding on the bound DataView, and any exception is
' written to the event log rather than raised.
Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms
Imports System

Public Class HighlightTextColumn
    Inherits DataGridTextBoxColumn

    ''' <summary>
    ''' Backing field read by both Edit and Paint; the default is left-aligned.
    ''' </summary>
    Private _textAlignment As HorizontalAlignment = HorizontalAlignment.Left
    ''' <summary>
    ''' Applied in Paint before the column's own Format, so numeric text can be formatted twice: "3"
    ''' with "0.0" becomes "3.0", and a Format of "0.00" then turns that into "3.00".
    ''' </summary>
    Public FormatPattern As String
    ''' <summary>
    ''' When True, Paint draws the grid's current row in light sky blue unless the grid's Text is
    ''' "UnSelect".
    ''' </summary>
    Public HighlightSelectedRow As Boolean = False
    ''' <summary>
    ''' Overwritten on every Paint, so it only holds the tag text of the last cell painted.
    ''' </summary>
    Public CellText As String
    ''' <summary>
    ''' Table used for the colour-tag lookup; Table below reads and writes this same field.
    ''' </summary>
    Public SourceTable As DataTable

    Public Property TextAlignment() As HorizontalAlignment
        Get
            Return Me._textAlignment
        End Get
        Set(ByVal Value As HorizontalAlignment)
            Me._textAlignment = Value
        End Set
    End Property

    Public Property Table() As DataTable
        Get
            Return Me.SourceTable
        End Get
        Set(ByVal Value As DataTable)
            Me.SourceTable = Value
        End Set
    End Property

    ''' <summary>
    ''' The base class positions and shows the edit TextBox first; only then is its alignment set to
    ''' match the painted text.
    ''' </summary>
    Protected Overrides Sub Edit(ByVal source As CurrencyManager, ByVal rowNum As Integer, _
                ByVal bounds As Rectangle, ByVal readOnly2 As Boolean, _
                ByVal instantText As String, ByVal cellIsVisible As Boolean)

        MyBase.Edit(source, rowNum, bounds, readOnly2, instantText, cellIsVisible)
        Me.TextBox.TextAlign = Me.TextAlignment

    End Sub

    Protected Overrides Sub Paint(ByVal g As Graphics, _
       ByVal bounds As Rectangle, _
       ByVal cm As CurrencyManager, _
       ByVal rowNum As Integer, _
       ByVal backBrush As Brush, _
       ByVal foreBrush As Brush, _
       ByVal alignToRight As Boolean)

        Dim strTmp As String
        Try
            Dim mCol As String
            mCol = MyBase.MappingName
            ' A DBNull value becomes "", which the numeric checks below then leave unchanged.
            If Not IsDBNull(GetColumnValueAtRow(cm, rowNum)) Then
                strTmp = CStr(GetColumnValueAtRow(cm, rowNum))
            Else
                strTmp = ""
            End If

            If FormatPattern <> "" And IsNumeric(strTmp) Then
                ' Only text that parses as a number is formatted, so an empty, DBNull or
                ' plain-text cell is still painted as it is.
                strTmp = Strings.Format(CDbl(strTmp), FormatPattern)
            End If

            ' The brushes passed in are replaced: row 0 gets WhiteSmoke, row 1 White, row 2
            ' WhiteSmoke, and so on, all with black text.
            foreBrush = Brushes.Black
            Dim myFontstyle As FontStyle = FontStyle.Regular
            If rowNum Mod 2 = 0 Then
                backBrush = Brushes.WhiteSmoke
                foreBrush = Brushes.Black
            Else
                backBrush = Brushes.White
                foreBrush = Brushes.Black
            End If
            'Color Setting

            '文字列判定
            Dim viewRow As DataRow = CType(cm.List(rowNum), DataRowView).Row
            CellText = SourceTable.Rows(viewRow.Table.Rows.IndexOf(viewRow)).Item(mCol).ToString()

            ' The tag is read from the SourceTable row at the position that the shown row has in
            ' its own table, so a sorted or filtered view keeps each row's tag; a DBNull tag
            ' reads as "". SourceTable must be set. A value starting "[$" picks colours from its
            ' next three letters in any case, e.g. "[$red..." gives a red back. Unknown tags keep
            ' the row colours. The tag stays in the drawn text.
            If Mid(CellText, 1, 2) = "[$" Then
                ' Letters three to five of the tag are compared, e.g. "[$dkb" gives "DKB". DKB and
                ' BLK also switch to white bold text, and a tag shorter than three letters matches
                ' no case.
                Dim addStyle As String = Mid(CellText, 3, 3).ToUpper
                Select Case addStyle
                    Case "RED"
                        backBrush = Brushes.Red
                        foreBrush = Brushes.Black
                    Case "YEL"
                        backBrush = Brushes.Yellow
                        foreBrush = Brushes.Black
                    Case "LAV"
                        backBrush = Brushes.Lavender
                        foreBrush = Brushes.Black
                    Case "LEM"
                        backBrush = Brushes.LemonChiffon
                        foreBrush = Brushes.Black
                    Case "DKB"
                        backBrush = Brushes.DarkBlue
                        foreBrush = Brushes.White
                        myFontstyle = FontStyle.Bold
                    Case "BLK"
                        backBrush = Brushes.Black
                        foreBrush = Brushes.White
                        myFontstyle = FontStyle.Bold
                    Case "PIN"
                        backBrush = Brushes.Pink
                        foreBrush = Brushes.Black
                    Case "GRE"
                        backBrush = Brushes.PaleGreen
                        foreBrush = Brushes.Black
                    Case "ORA"
                        backBrush = Brushes.Orange
                        foreBrush = Brushes.Black
                    Case "GRY"
                        backBrush = Brushes.Gainsboro
                        foreBrush = Brushes.Black
                    Case "TES"
                        backBrush = Brushes.Gainsboro
                        foreBrush = Brushes.Black
                End Select

            End If

            'text set aria
            If InStr(Format, ".0") <> 0 Then Alignment = HorizontalAlignment.Right

            '選択表示
            If HighlightSelectedRow And CType(TextBox.Parent, DataGrid).CurrentRowIndex = rowNum And Not CType(TextBox.Parent, DataGrid).Text = "UnSelect" Then
                backBrush = Brushes.LightSkyBlue
                foreBrush = Brushes.Black
            End If

            'Draw    
            g.FillRectangle(backBrush, bounds.X, bounds.Y, bounds.Width, bounds.Height)

            Dim strFormat As New StringFormat

            ' Alignment follows TextAlignment, which Edit also gives the edit TextBox.
            Select Case Me.TextAlignment
                Case HorizontalAlignment.Left
                    strFormat.Alignment = StringAlignment.Near
                Case HorizontalAlignment.Center
                    strFormat.Alignment = StringAlignment.Center
                Case HorizontalAlignment.Right
                    strFormat.Alignment = StringAlignment.Far
            End Select

            ' Keeps the text on one line within the cell.
            strFormat.FormatFlags = StringFormatFlags.NoWrap


            'Font

            Dim cellFont As New Font(Me.DataGridTableStyle.DataGrid.Font, myFontstyle)

            ' As with FormatPattern, the column's own Format is applied only when the text
            ' parses as a number, so plain text passes through.
            If Not Me.Format = "" And IsNumeric(strTmp) Then
                ' An example of the second formatting step is under FormatPattern.
                strTmp = Strings.Format(CDbl(strTmp), Me.Format)
            End If

            ' Right alignment anchors the text 4 pixels inside the right edge; for X 10 and width
            ' 100 the text ends at 106. Other alignments anchor 4 pixels inside the left edge.
            ' Both start 2 pixels below the top.
            Select Case Me.TextAlignment
                Case HorizontalAlignment.Right
                    g.DrawString(strTmp, _
                      cellFont, _
                        foreBrush, bounds.X + bounds.Width - 4!, bounds.Y + 2!, _
                       strFormat)
                Case Else
                    g.DrawString(strTmp, _
                      cellFont, _
                        foreBrush, bounds.X + 4!, bounds.Y + 2!, _
                       strFormat)
            End Select
            ' A new Font and StringFormat are created on every paint, so both are disposed here.
            cellFont.Dispose()
            strFormat.Dispose()

            ' DataView にアクセス
            Dim dataView1 As DataView = cm.List
            '新規行追加をさせない
            dataView1.AllowNew = False

        Catch ex As Exception
            ' The error is logged under the "FwClientUtil" source and not rethrown, so a failing
            ' cell may be left partly drawn while the rest of the grid keeps painting.
            System.Diagnostics.EventLog.WriteEntry("FwClientUtil", ex.ToString, System.Diagnostics.EventLogEntryType.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Fills the cell with the given back brush and draws an empty string, so only the background
    ''' shows. Its alignment comes from the edit TextBox's TextAlign, not from TextAlignment.
    ''' </summary>
    Protected Sub PaintPlainCell(ByVal g As Graphics, _
       ByVal bounds As Rectangle, _
       ByVal cm As CurrencyManager, _
       ByVal rowNum As Integer, _
       ByVal backBrush As Brush, _
       ByVal foreBrush As Brush, _
       ByVal alignToRight As Boolean)

        ' StringFormat オブジェクトの生成
        Dim strFormat As New StringFormat

        ' 書き込む文字列の配置を設定
        Select Case Me.TextBox.TextAlign
            Case HorizontalAlignment.Left
                strFormat.Alignment = StringAlignment.Near
            Case HorizontalAlignment.Center
                '中央に揃える
                strFormat.Alignment = StringAlignment.Center
            Case HorizontalAlignment.Right
                strFormat.Alignment = StringAlignment.Far
        End Select

        strFormat.FormatFlags = StringFormatFlags.NoWrap

        ' Adds right-to-left direction on top of NoWrap instead of replacing it.
        If alignToRight Then
            strFormat.FormatFlags = strFormat.FormatFlags _
                Or StringFormatFlags.DirectionRightToLeft

        End If

        ' 背景指定色で塗りつぶし
        g.FillRectangle(backBrush, bounds)

        ' 表示領域の設定
        Dim rectF As New RectangleF( _
            bounds.X, _
            bounds.Y, _
            bounds.Width, _
            bounds.Height)

        ' 文字の表示
        g.DrawString("", _
            Me.DataGridTableStyle.DataGrid.Font, _
            foreBrush, _
            rectF, _
            strFormat)

        ' StringFormat オブジェクトの開放
        strFormat.Dispose()

    End Sub

End Class
