''' <summary>
''' Watches a running session and, every 100 games, tests the counts held by AppState against linear
''' threshold lines to decide whether to stop it with a reason. Refresh pushes the current game,
''' bonus and role counts into a ProbabilityModel and keeps the percentage lists it returns.
''' CheckAlerts reads those lists in its low-candidate test, so Refresh must run before CheckAlerts
''' from game 400 on. The first alert to fire goes through ReportAlert, which writes a K row via
''' WriteRecord and sets _reported, after which every check is skipped. GenerateDigits separately
''' fills _digits with a shuffled digit sequence.
''' </summary>
Public Class SessionMonitor

    Private _alertReason As String

    Private _form As MainForm     ' まど情報

    Public _status As String

    Public _digits As New ArrayList

    ''' <summary>
    ''' Once True, CheckAlerts tests nothing more; only ReportAlert sets it.
    ''' </summary>
    Public _reported As Boolean

    Public _combinedProbabilities As ArrayList
    Public _bigProbabilities As ArrayList
    Public _regProbabilities As ArrayList
    Public _symbolProbabilities As ArrayList

    Public _model As New ProbabilityModel

    ''' <summary>
    ''' _bonusWarnings and _lossCount accumulate across CheckAlerts calls.
    ''' </summary>
    Public _retryCount, _bonusWarnings, _lossCount As Integer

    Public Sub New(ByRef form As MainForm, count As Integer)

        Try

            _form = form

            Call Me.GenerateDigits(count)

        Catch ex As Exception
            Call HandleError(ex)
        End Try

    End Sub

    ' *
    ' *  ゲーム数からRND値情報を生成する
    ' *
    Public Sub GenerateDigits(ByVal count As Integer)

        ' Six digits appear twice each. Swapping positions keeps that multiset, so every block of
        ' twelve appended below contains each of 1 to 6 exactly twice.
        Dim digits As String = "112233445566"
        Dim length As Integer = digits.Length

        Dim first, second As Integer
        Dim firstChar, secondChar As String
        Dim swaps As Integer
        Dim start, pos As Integer

        Call _digits.Clear()

        ' count / length is floating division; for example, count 24 gives 0 To 3, which is four
        ' rounds and 48 digits, so the list can exceed count.
        For round As Integer = 0 To count / length + 1

            ' The first round mixes harder. Because 0 To swaps is inclusive, that means 61 swaps
            ' and then 13 per round, and the string carries its order over from the previous
            ' round.
            If round = 0 Then swaps = length * 5 Else swaps = length

            For swap As Integer = 0 To swaps

                first = Int(Rnd() * length)
                second = Int(Rnd() * length)

                firstChar = Mid(digits, first + 1, 1)
                secondChar = Mid(digits, second + 1, 1)

                Mid(digits, first + 1, 1) = secondChar
                Mid(digits, second + 1, 1) = firstChar

            Next swap

            start = 1

            For pos = 1 To digits.Length
                Call _digits.Add(CInt(Mid(digits, pos, 1)))
            Next pos

        Next round

    End Sub

    ''' <summary>
    ''' Every block repeats the _reported test, so the first alert in a call stops the rest; all
    ''' blocks except the last run only on game numbers that are multiples of 100.
    ''' </summary>
    Public Sub CheckAlerts()

        Dim grapeLimit As Double
        Dim grapeCount As Double

        Dim bonusLimit As Double
        Dim bonusCount As Double

        Try

            _alertReason = ""

            ' *
            ' * ブドウ判定
            ' *
            If _reported = False And (AppState.GameNo Mod 100 = 0) And AppState.GameNo >= 500 Then

                ' At game 500 this gives 62.848, so the alert fires when the count is below 53.42.
                grapeLimit = 0.1562 * AppState.GameNo - 15.252

                grapeCount = AppState.Engine.RoleCounts(AppState.Engine.RoleNames.IndexOf("B"))

                If grapeCount < grapeLimit * 0.85 Then

                    _alertReason = "ブドウ0"

                    _alertReason = "ブドウ"

                    Call ReportAlert(_alertReason)

                End If

            End If

            ' *
            ' * ブドウ判定
            ' *
            If _reported = False And (AppState.GameNo Mod 100 = 0) And AppState.GameNo >= 200 Then

                ' From game 200 the count must reach the line itself rather than 85% of it; at
                ' game 200 the line is 15.988. A REG count on or above its own line suppresses
                ' this alert.
                grapeLimit = 0.1562 * AppState.GameNo - 15.252

                grapeCount = AppState.Engine.RoleCounts(AppState.Engine.RoleNames.IndexOf("B"))

                If grapeCount < grapeLimit And HasHighRegRate() = False Then

                    _alertReason = "ブドウ1"

                    _alertReason = "ブドウ"

                    Call ReportAlert(_alertReason)

                End If

            End If

            ' *
            ' * REG判定
            ' *
            If _reported = False And (AppState.GameNo Mod 100 = 0) And AppState.GameNo >= 500 Then

                ' This line stays negative through game 1300, so the first checked game where it
                ' can fire is 1400: limit 0.2 × 0.82 = 0.164, which means zero REG.
                bonusLimit = 0.003 * AppState.GameNo - 4

                bonusCount = AppState.Engine.BonusCounts(AppState.Engine.PrizeNames.IndexOf("REG"))

                If bonusCount < bonusLimit * 0.82 Then

                    _alertReason = "BONUS0"

                    _alertReason = "高設定否定"

                    Call ReportAlert(_alertReason)

                End If

            End If

            ' *
            ' * BONUS判定
            ' *
            If _reported = False And (AppState.GameNo Mod 100 = 0) And AppState.GameNo >= 200 Then

                ' The BIG plus REG line is negative at game 700 and first positive at 800, where
                ' it is 0.5843; at game 1000 it is 1.8643.
                bonusLimit = 0.0064 * AppState.GameNo - 4.5357

                bonusCount = AppState.Engine.BonusCounts(AppState.Engine.PrizeNames.IndexOf("BIG")) + AppState.Engine.BonusCounts(AppState.Engine.PrizeNames.IndexOf("REG"))

                If bonusCount < bonusLimit And HasHighRegRate() = False Then

                    _alertReason = "BONUS1"

                    _alertReason = "高設定否定"

                    Call ReportAlert(_alertReason)

                End If

            End If

            ' *
            ' * BONUS判定
            ' *
            If _reported = False And (AppState.GameNo Mod 100 = 0) And AppState.GameNo >= 200 Then

                bonusLimit = 0.0064 * AppState.GameNo - 4.5357

                bonusCount = AppState.Engine.BonusCounts(AppState.Engine.PrizeNames.IndexOf("BIG")) + AppState.Engine.BonusCounts(AppState.Engine.PrizeNames.IndexOf("REG"))

                ' Being below the line here means the block above did not fire, so REG is on or
                ' above its line. The counter is tested before it is incremented (0, 1, then 2 >
                ' 1), so the alert comes on the third such miss.
                If bonusCount < bonusLimit Then

                    If _bonusWarnings > 1 Then

                        _alertReason = "BONUS2"

                        _alertReason = "高設定否定"

                        Call ReportAlert(_alertReason)

                    End If

                    _bonusWarnings += 1

                End If

            End If

            ' *
            ' * BONUS＋ブドウ判定
            ' *
            If _reported = False And (AppState.GameNo Mod 100 = 0) And AppState.GameNo >= 200 Then

                ' Reuses the limits and counts left by the second grape block and the BONUS2
                ' block, which run under the same game condition; fires when both counts are under
                ' 105% of their lines.
                If grapeCount < grapeLimit * 1.05 And bonusCount < bonusLimit * 1.05 Then

                    _alertReason = "高設定否定"

                    Call ReportAlert(_alertReason)

                End If

            End If

            ' *
            ' * 損切判定
            ' *
            If _reported = False And (AppState.GameNo Mod 100 = 0) And AppState.GameNo >= 600 Then

                Dim lossLimit As Double

                ' At game 600 this gives -40.64. Times 1.1 it becomes -44.704, a stricter bound.
                lossLimit = -0.0494 * AppState.GameNo - 11

                If AppState.Medals < lossLimit * 1.1 Then

                    ' Counts checked games under the bound, not necessarily consecutive ones; the
                    ' alert needs a seventh such game and a REG count below its line.
                    _lossCount += 1

                End If

                If _lossCount > 6 And HasHighRegRate() = False Then

                    _alertReason = "損切り"

                    Call ReportAlert(_alertReason)

                End If


            End If

            ' *
            ' * 低設定判定
            ' *
            If _reported = False And (AppState.GameNo Mod 100 = 0) And AppState.GameNo >= 400 Then

                ' Items 0 and 1 are candidates 1 and 2 of the combined estimate. If Refresh has
                ' not filled the list, it is Nothing and the exception goes to HandleError.
                If _combinedProbabilities.Item(0) + _combinedProbabilities.Item(1) > 62.5 Then

                    _alertReason = "低設定濃厚"

                    Call ReportAlert(_alertReason)

                End If

            End If

            ' Completion is reported at game 7000 only if no earlier alert has set _reported.
            If _reported = False And AppState.GameNo = 7000 Then

                _alertReason = "完走"

                Call ReportAlert(_alertReason)

            End If

        Catch ex As Exception

            Call HandleError(ex)

        End Try

    End Sub

    Private Function HasHighRegRate() As Boolean

        Dim regLimit As Double

        regLimit = 0.003 * AppState.GameNo - 4

        If AppState.Engine.BonusCounts(AppState.Engine.PrizeNames.IndexOf("REG")) >= regLimit Then Return True Else Return False

    End Function

    ''' <summary>
    ''' Builds one KAT insert row for P or K and sends it to the batch recorder or to the database,
    ''' depending on AppState.BatchMode.
    ''' </summary>
    Public Sub WriteRecord(ByVal player As String)

        Dim header As String
        Dim sql As String

        Try

            Select Case player

                Case "P"

                    ' The total is updated before the insert, so TCOIN includes this row's medals.
                    AppState.PlayerTotal += AppState.Medals

                    header = "INSERT INTO " & "KAT (" & "PLAYER," & "PNO," & "GNO," & "COIN," & "TCOIN," & _
                         "CONF," & "REASON," & "PARAM," & "C1" & ") VALUES "

                    ' GNO is GameNo - 1 here but GameNo in the "K" row.
                    sql = header & _
                    "(" & _
                    "'" & "P" & "'," & _
                    CStr(AppState.PlayNo) & "," & _
                    CStr(AppState.GameNo - 1) & "," & _
                    CStr(AppState.Medals) & "," & _
                    CStr(AppState.PlayerTotal) & "," & _
                    AppState.Engine.CurrentConfig & "," & _
                    "'" & _alertReason & "'" & "," & _
                    "0" & "," & _
                    "'" & "0" & "'" & _
                    ")"

                Case "K"

                    ' A K row is built, and the rival total advanced, only at this license status.
                    If _form._licenseStatus = 114 Then

                        AppState.RivalTotal += AppState.Medals

                        header = "INSERT INTO " & "KAT (" & "PLAYER," & "PNO," & "GNO," & "COIN," & "TCOIN," & _
                        "CONF," & "REASON," & "PARAM," & "C1" & ") VALUES "

                        ' PARAM carries the loop index here (0 in the P row), and the status text
                        ' has its single quotes doubled so they stay inside the SQL literal.
                        sql = header & _
                        "(" & _
                        "'" & "K" & "'," & _
                        CStr(AppState.PlayNo) & "," & _
                        CStr(AppState.GameNo) & "," & _
                        CStr(AppState.Medals) & "," & _
                        CStr(AppState.RivalTotal) & "," & _
                        AppState.Engine.CurrentConfig & "," & _
                        "'" & _alertReason & "'" & "," & _
                        CStr(AppState.LoopIndex) & "," & _
                        "'" & Replace(_form._statusText, "'", "''") & "'" & _
                        ")"

                    End If

            End Select

            If AppState.BatchMode = True Then _form._sqlRecorder.ExecuteUpdate(sql) Else _form._database.ExecuteNonQuery(sql)

        Catch ex As Exception
            Call HandleError(ex)
        End Try

    End Sub

    ' *
    ' * 結果表示文字列生成
    ' *
    Public Function Refresh() As String

        Try

            ' The model fields must be set before the Get calls below, because those calls read
            ' them.
            _model._gameCount = AppState.GameNo

            _model._bigCount = AppState.Engine.BonusCounts(AppState.Engine.PrizeNames.IndexOf("BIG"))
            _model._regCount = AppState.Engine.BonusCounts(AppState.Engine.PrizeNames.IndexOf("REG"))

            _model._bValue = AppState.Engine.RoleCounts(AppState.Engine.RoleNames.IndexOf("B"))
            _model._cValue = AppState.Engine.RoleCounts(AppState.Engine.RoleNames.IndexOf("C"))

            _combinedProbabilities = _model.GetCombinedProbabilities()
            _bigProbabilities = _model.GetBigProbabilities()
            _regProbabilities = _model.GetRegProbabilities()

            _symbolProbabilities = _model.GetSymbolProbabilities("B", AppState.GameNo, _model._bValue)

            ' Returns an empty string on success. If a step throws, the error is shown and the
            ' function ends without a Return, giving Nothing.
            Return ""

        Catch ex As Exception
            Call HandleError(ex)
        End Try

    End Function

    ' *
    ' * ログ表示文字列生成
    ' *
    Public Function GetNotes() As String

    End Function

    ''' <summary>
    ''' Marks the status text as N/A when it contains 非, writes a K row carrying the reason, then
    ''' sets _reported. WriteRecord catches its own errors, so _reported is set even if the insert
    ''' fails.
    ''' </summary>
    Private Sub ReportAlert(ByVal reason As String)

        Try
            If InStr(_form._statusText.ToString, "非", CompareMethod.Binary) > 0 Then _form._statusText = "N/A"

            Call WriteRecord("K")

            _reported = True

        Catch ex As Exception
            Call HandleError(ex)
        End Try

    End Sub

    Private Function GetSummary() As String


    End Function

    ' *
    ' *  スルーゲーム情報を文字列に変換する
    ' *
    Public Function GetStatus() As String

    End Function

    ' *
    ' * 例外処理
    ' *
    Private Sub HandleError(ByVal ex As Exception)

        ' Debug mode shows the full exception text; otherwise a fixed message asks the user to try
        ' again.
        If AppState.DebugMode Then MsgBox(ex.ToString, MsgBoxStyle.Exclamation, "エラー") Else _
        MsgBox("エラーが発生しました。" & vbCrLf & "お手数ですがやり直してください。", MsgBoxStyle.Exclamation, "エラー")

    End Sub

    Private Function IsAvailable(ByVal value As Object) As Boolean

        ' This is the same 非 test ReportAlert applies to the status text; a Nothing value throws
        ' on ToString.
        If InStr(value.ToString, "非", CompareMethod.Binary) > 0 Then Return False Else Return True

    End Function

End Class
