''' <summary>
''' Holds one loaded payout table and the hit tallies drawn from it. Each Slots cell is either empty
''' or "roleA:roleS:payout". A record written into N of the 65536 cells is hit with chance N/65536
''' per spin, so 655 cells give about 1%.
''' </summary>
Public Class SlotStatistics

    Public ConfigCount As Integer    'メーカーの数
    Public PlayerCount As Integer    '機種の数
    Public PrizeCount As Integer    '設定の数
    Public RoleCount As Integer    'モードの数
    Public PlayerIndex As Integer    '機種コード
    Public ConfigIndex As Integer    'モードコード
    Public RecordCount As Integer '全データ数
    Public Title As String  '型式
    Public PlayerName As String    '機種
    ''' <summary>
    ''' Bounds are inclusive, giving 7 players, 9 modes and 65537 cells. Only cells 0 to 65535 are
    ''' ever written or read.
    ''' </summary>
    Public Slots(6, 8, 65536) As String  '固定データ'"R", "10", ":", "BIG"
    ''' <summary>
    ''' RoleCounts and FlagCounts are indexed by position in RoleNames, and BonusCounts by
    ''' position in PrizeNames, so those lists must fit these arrays.
    ''' </summary>
    Public BonusCounts(4) As Integer    '押し順分類別合算（ｽｲｶ・リプレイ・ベル）
    Public RoleCounts(6) As Integer    'BIG合計ステップ数に対する出現構成比率
    Public FlagCounts(4) As Integer    'ｽｲｶ合計ステップ数に対する出現構成比率

    '表示パラメータ
    Private _encodedText As String = "RCUTH1XUKJ\THHUEE"
    Private _currentConfig As String    '対応モード

    Public Property CurrentPlayer() As String
        Get
            Return PlayerName
        End Get
        Set(ByVal value As String)
            PlayerName = value
            ' A name not in PlayerNames leaves PlayerIndex at -1.
            PlayerIndex = PlayerNames.IndexOf(PlayerName)
        End Set
    End Property

    Public Property CurrentConfig() As String
        Get
            Return _currentConfig
        End Get
        Set(ByVal value As String)
            _currentConfig = value
            ConfigIndex = ConfigNames.IndexOf(_currentConfig)
        End Set
    End Property

    Public PlayerNames As New ArrayList()
    Public ConfigNames As New ArrayList()
    Public RoleNames As New ArrayList()
    Public PrizeNames As New ArrayList()
    Public BonusNames As New ArrayList()
    Private _prizeValues As New ArrayList()

    'データ整形
    Public IsLoaded As Boolean = False
    Public Comment As String
    Public RivalMode As Boolean     '立ち回り中

    ''' <summary>
    ''' Resets only the tallies; the table in Slots stays loaded.
    ''' </summary>
    Public Sub ClearCounts()
        Array.Clear(RoleCounts, 0, RoleCounts.Length)
        Array.Clear(BonusCounts, 0, BonusCounts.Length)
        Array.Clear(FlagCounts, 0, FlagCounts.Length)
    End Sub

    ''' <summary>
    ''' Draws one random cell for the current player and mode and returns its parts through the
    ''' ByRef arguments. An empty cell returns "X", "X", 0.
    ''' </summary>
    Public Sub RecordSpin(ByVal spin As Integer, ByRef role As String, ByRef prize As String, ByRef payout As Integer)
        Dim index As Integer
        Dim entry As String
        Dim parts() As String

        Try

            'style ランダム抽出 文字アクセス用ランダム
            index = 65535 - CType(Int((Rnd() * 65536)), Integer)

            'spin回目の配列に型式ごとにデータを登録 二次元までは動的割り当てOK
            ConfigIndex = ConfigNames.IndexOf(_currentConfig)
            ' Index runs from 0 to 65535. The mode index is looked up again on each spin, so a
            ' changed CurrentConfig applies at once.
            entry = Slots(PlayerIndex, ConfigIndex, index)

            If entry = "" Then
                role = "X"
                prize = "X"
                payout = 0
            Else
                parts = Split(entry, ":")
                role = parts(0)
                prize = parts(1)
                payout = CInt(parts(2))

                '並び分布(時短中を除外）
                If Not (PlayerName = "B") And Not (role = "X") Then
                    ' For player "B", role hits go to FlagCounts instead and prize hits
                    ' are not counted. "X" means no result in that part.
                    RoleCounts(RoleNames.IndexOf(role)) += 1
                End If

                If Not (PlayerName = "B") And Not (prize = "X") Then
                    BonusCounts(PrizeNames.IndexOf(prize)) += 1
                End If

                If (PlayerName = "B") And Not (role = "X") Then
                    FlagCounts(RoleNames.IndexOf(role)) += 1
                End If

            End If
        Catch ex As Exception
            ' The caller reports it: the ByRef results would otherwise be the last spin's.
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Prize values come from the line after the prize names, with the same count, so index i of
    ''' both lists refers to the same prize. An unknown name gives -1 and throws.
    ''' </summary>
    Public Function GetPrizeValue(ByVal prizeName As String) As Integer
        Return CInt(_prizeValues(PrizeNames.IndexOf(prizeName)))
    End Function

    Public Sub LoadFile(ByVal path As String)

        Dim j As Integer
        Dim playerIdx As Integer
        Dim config As String
        Dim fileNo, row, slot As Integer
        Dim configIdx As Integer

        'FALS用
        Dim hitCount As Integer    'MAX行数
        Dim payout As Integer    'MAX列数
        Dim roleA As String     '小役A
        Dim roleS As String     '小役S
        Dim fields() As String
        Dim cell As String

        'ヘッダー
        Dim dt As DataTable = New DataTable()

        'style csv読み込み用
        Dim lines(1000) As String

        'style 全体初期化
        Array.Clear(Slots, 0, Slots.Length)
        ' The name lists are filled anew, so a second load does not keep the first one's names.
        PlayerNames.Clear()
        ConfigNames.Clear()
        RoleNames.Clear()
        PrizeNames.Clear()
        _prizeValues.Clear()
        fileNo = FreeFile()

        'style CSV読み込み 型式ごとに最大row回
        FileOpen(fileNo, path, OpenMode.Input, OpenAccess.Read)
        row = 0
        ' At most 1000 lines are read. RecordCount counts the lines stored, including the last one
        ' before end of file.
        Do
            lines(row) = LineInput(fileNo)
            ' All spaces are removed, including those inside names, so split fields need no
            ' trimming.
            lines(row) = Replace(lines(row), " ", "")
            If EOF(fileNo) = True Then
                Exit Do
            End If
            row += 1
        Loop While row <= 999
        FileClose(fileNo)

        'FALS用
        ' Past the 1000th line, row is already one past the last line stored.
        RecordCount = Math.Min(row + 1, 1000)

        'style 型式
        Title = lines(0)

        'style メーカー
        fields = Split(lines(1), ",")
        PlayerCount = CInt(fields(0))
        ConfigCount = CInt(fields(1))
        RoleCount = CInt(fields(2))
        PrizeCount = CInt(fields(3))

        '機種 対応モード 小役 設定
        fields = Split(lines(2), ",")
        For row = 0 To PlayerCount - 1
            PlayerNames.Add(fields(row))
        Next row

        fields = Split(lines(3), ",")
        For row = 0 To ConfigCount - 1
            ConfigNames.Add(fields(row))
        Next row

        fields = Split(lines(4), ",")
        For row = 0 To RoleCount - 1
            RoleNames.Add(fields(row))
        Next row

        fields = Split(lines(5), ",")
        For row = 0 To PrizeCount - 1
            PrizeNames.Add(fields(row))
        Next row

        fields = Split(lines(6), ",")
        For row = 0 To PrizeCount - 1
            _prizeValues.Add(fields(row))
        Next row


        For row = 7 To RecordCount - 1
            fields = Split(lines(row), ",")
            ' This writes the field, not CurrentPlayer, so PlayerIndex is not updated. Set
            ' CurrentPlayer after loading and before any spins.
            PlayerName = fields(1)               'style 機種
            config = fields(2)                      'style 対応モード
            roleA = fields(3)                      'style 小役A
            roleS = fields(4)                        'style 小役S
            ' Field 7 is the number of cells this record fills, i.e. its weight out of 65536.
            hitCount = CInt(fields(7))          'style 行数
            payout = CInt(fields(8))          'style 列数
            ' An empty role becomes "X", which RecordSpin treats as no hit for that part.
            If roleA = "" Then
                roleA = "X"
            End If
            If roleS = "" Then
                roleS = "X"
            End If
            '区切りスラッシュ区切り　M : S : node
            cell = roleA & ":" & roleS & ":" & CStr(payout)
            'style 機種コードとモードコードに該当する配列に全設定を登録
            playerIdx = PlayerNames.IndexOf(PlayerName)
            configIdx = ConfigNames.IndexOf(config)
            For j = 0 To hitCount - 1
                ' Retries until an empty cell is found, so each record fills exactly hitCount
                ' distinct cells. The counts for one player and mode must total no more than
                ' 65536, since this loop has no other exit.
                Do
                    slot = CInt(Int((Rnd() * 65536)))
                    If (Slots(playerIdx, configIdx, slot) = "") Then
                        Exit Do
                    End If
                Loop
                Slots(playerIdx, configIdx, slot) = cell
            Next j
        Next row


    End Sub


End Class
