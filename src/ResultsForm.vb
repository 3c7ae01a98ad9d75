''' <summary>
''' When the form loads it positions itself and takes its owner as the MainForm. It then fills two
''' grids from table KAT with one row per CONF value: one grid for PLAYER 'P', the other for PLAYER
''' 'K'. Each grid has a coins-per-play figure beside it. The 'K' half is filled only for one
''' license status. Any exception in loading or querying goes to ShowError, so the form opens even
''' when data cannot be shown.
''' </summary>
Public Class ResultsForm

    ''' <summary>
    ''' Set from Owner at Load, and every query in ShowResults goes through its _database, so the
    ''' form needs a MainForm owner.
    ''' </summary>
    Private _mainForm As MainForm
    ''' <summary>
    ''' Each grid has its own formatter, so each keeps the state from its own ResetFromTable call.
    ''' </summary>
    Private _playerFormatter As New GridFormatter
    Private _opponentFormatter As New GridFormatter

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
    End Sub

    Private Sub ResultsForm_Load(ByVal myObject As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ex As System.Exception
        Try
            Me.Location = New System.Drawing.Point(180, 200)
            ' A null Owner casts to Nothing, and the first query then throws inside ShowResults,
            ' where its own Catch reports it.
            _mainForm = CType(Me.Owner, MainForm)
            ShowResults()
        Catch ex
            ShowError(ex)
        End Try
    End Sub

    Private Sub CloseButton_Click(ByVal myObject As Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub


    Private Sub ShowResults()
        Dim sql As String
        Dim playerTable As DataTable = New DataTable()
        Dim opponentTable As DataTable = New DataTable()
        Dim lastPlayNo As Integer
        Dim rowCount As Integer
        Dim coins As Integer
        Dim headers() As String
        Dim formats() As String
        Dim widths() As Integer


        Try

            'メダル収支

            '設定別最終総ゲーム数を調べる（枚数＝回数）
            '最終ゲーム数はテーブルの中の３つ目のデータを使う
            sql = "SELECT COUNT(*) FROM KAT"
            rowCount = CInt(_mainForm._database.QueryScalar(sql))
            ' With no rows, returns before lastPlayNo is used as a divisor, leaving the grids
            ' empty.
            If rowCount = 0 Then
                Exit Sub
            End If
            sql = "SELECT MAX(PNO) FROM KAT"
            ' Taken over both players, this is the divisor for both rate boxes.
            lastPlayNo = CInt(_mainForm._database.QueryScalar(sql))

            ' The last column is each CONF's share of all 'P' rows; 100.0 keeps the division real,
            ' so 30 of 120 rows gives 25.0.
            sql = "select CONF,AVG(GNO),AVG(COIN),COUNT(*),COUNT(*)*100.0/(SELECT COUNT(*) FROM KAT WHERE PLAYER='P') from KAT WHERE PLAYER='P' GROUP BY CONF order by CONF"
            playerTable = _mainForm._database.QueryTable(sql)
            _playerFormatter.ResetFromTable(playerTable)
            Me.PlayerGrid.DataSource = playerTable
            headers = New String() {"設定", "平均Ｇ数", "メダル収支", "台数", "構成比率(%)"}
            ' There are five entries each in headers, formats and widths, one per column of the
            ' query, in select order.
            formats = New String() {"R", "R0", "R0", "R", "R1"}
            widths = New Integer() {50, 90, 90, 90, 90}
            _playerFormatter.IsEditable = False
            _playerFormatter.ApplyTableStyle(Me.PlayerGrid, "GOMI1", headers, formats, widths)


            ' lastPlayNo is taken over both players, so each player's TCOIN is read at that
            ' same last PNO.
            sql = "SELECT TCOIN FROM KAT WHERE PLAYER='P' AND PNO=" & lastPlayNo
            coins = CInt(_mainForm._database.QueryScalar(sql))
            ' VB's / gives a Double here, so 450 coins over 300 plays shows as "1.5".
            Me.PlayerRateBox.Text = Format(coins / lastPlayNo, "0.0")

            ' Any status other than 114 leaves the opponent grid unbound and its rate box
            ' unchanged.
            If _mainForm._licenseStatus <> 114 Then
                Me.OpponentGrid.CaptionText = "勝男くん：シェアウェア未登録"
            Else
                sql = "select CONF,AVG(GNO),AVG(COIN),COUNT(*),COUNT(*)*100.0/(SELECT COUNT(*) FROM KAT WHERE PLAYER='K') from KAT WHERE PLAYER='K' GROUP BY CONF order by CONF"
                opponentTable = _mainForm._database.QueryTable(sql)
                _opponentFormatter.ResetFromTable(opponentTable)
                Me.OpponentGrid.DataSource = opponentTable
                headers = New String() {"設定", "平均Ｇ数", "メダル収支", "台数", "構成比率(%)"}
                formats = New String() {"R", "R0", "R0", "R", "R1"}
                widths = New Integer() {50, 90, 90, 90, 90}
                _opponentFormatter.IsEditable = False
                _opponentFormatter.ApplyTableStyle(Me.OpponentGrid, "GOMI2", headers, formats, widths)


                sql = "SELECT TCOIN FROM KAT WHERE PLAYER='K' AND PNO=" & lastPlayNo
                coins = CInt(_mainForm._database.QueryScalar(sql))
                Me.OpponentRateBox.Text = Format(coins / lastPlayNo, "0.0")
            End If
        Catch ex As Exception
            ShowError(ex)
        End Try



    End Sub

    ''' <summary>
    ''' In debug mode it shows the exception text; otherwise it shows a fixed retry message. Style
    ''' 48 is the exclamation icon.
    ''' </summary>
    Private Sub ShowError(ByVal ex As Exception)
        If AppState.DebugMode Then
            MsgBox(ex.Message, 48, "エラー")
        Else
            MsgBox("エラーが発生しました。" & vbCrLf & "お手数ですがやり直してください。", 48, "エラー")
        End If

    End Sub

End Class
