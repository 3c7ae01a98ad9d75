''' <summary>
''' Main window of a slot-machine simulator with three modes kept in mMode: a plain run of a chosen
''' number of games ("SIM"), a trainer where the user guesses a hidden machine setting ("TR"), and a
''' strategy mode where the player's machines are stored beside a rival's ("KA"). Every mode plays
''' through PlayGames, which advances the shared AppState game by game, charges the bet, credits
''' payouts from AppState.Engine and hands each drawn bonus to RunBonusSequence. StartMachine must
''' run before a machine is played, because it numbers the play and clears all counters.
''' UpdateDisplay, mPainter and mMonitor read the state PlayGames leaves behind, and results are
''' written to the Access database or, in batch runs, to _sqlRecorder.
''' </summary>
Public Class MainForm

    ''' <summary>
    ''' Win32 call used by DsimuDataSave to place the Notepad window that shows the log; a nonzero
    ''' last argument asks the window to repaint after it moves.
    ''' </summary>
    Private Declare Function MoveWindow Lib "user32" Alias "MoveWindow" (ByVal hwnd As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal bRePaint As Integer) As Integer
    '----- 定数
    Private Const Dlimit As Integer = 8000

    ''' <summary>
    ''' Current mode, "SIM", "TR" or "KA", set by RunSimulation, NextGameButton_Click and
    ''' GameStartButton_Click. PlayGames, UpdateDisplay and the +N buttons branch on it; until one
    ''' of those setters runs it matches none of the three.
    ''' </summary>
    Private mMode As String
    ''' <summary>
    ''' Running trainer score. It is loaded from the TOTAL column of the latest GAME row, raised by
    ''' mPoints on a correct guess, written into each GAME row and averaged over PlayNo.
    ''' </summary>
    Private mTotalScore As Integer
    Private mHitCnt As Integer
    Private mBackCnt As Integer
    ''' <summary>
    ''' Points still on offer for the current trainer guess. Each machine starts at 100, every 100
    ''' games played costs one point, and a wrong guess sets it to 0. Example: one +500 press and
    ''' one +1000 press leave 100 - 5 - 10 = 85.
    ''' </summary>
    Private mPoints As Integer
    ''' <summary>
    ''' Batch size in games. The +N buttons, FinishKatSession and LoopButton pass it to PlayGames,
    ''' and UpdateDisplay draws only when GameNo is a multiple of mGameStep / 10.
    ''' </summary>
    Private mGameStep As Integer
    ''' <summary>
    ''' Field initializers run in declaration order, so this is already set when the _database
    ''' initializer below decodes it with DecodeSettingsString and passes the result as the second
    ''' AccessDatabase argument.
    ''' </summary>
    Private mKeyCode As String = "ENCODED_DB_PASSWORD"

    ''' <summary>
    ''' Taken from StartButton, which is never recolored, and used as the neutral color for the six
    ''' setting buttons after one of them was painted red to show the answer.
    ''' </summary>
    Private mDefaultButtonColor As Color
    ''' <summary>
    ''' True once a guess has been entered for the current machine. While it is true, the +N buttons
    ''' leave the setting buttons as they are; NextGameButton_Click clears it for the next round.
    ''' </summary>
    Private mGuessMade As Boolean = False
    ''' <summary>
    ''' One formatter per grid. Each is reset from the table it styles before ApplyTableStyle runs,
    ''' so the style always matches the freshly loaded rows.
    ''' </summary>
    Private mHistoryFormatter As GridFormatter = New GridFormatter()
    Private mPlayerFormatter As GridFormatter = New GridFormatter()
    Private mRivalFormatter As GridFormatter = New GridFormatter()
    ''' <summary>
    ''' Data source for SettingCombo, listed from 6 down to 1. RunSimulation converts the selected
    ''' item with CInt, so only these digits reach StartMachine from the combo.
    ''' </summary>
    Private mSettingList As ArrayList = New ArrayList()

    ''' <summary>
    ''' Detail log for one PlayGames call. It is emptied at the start of every call and filled only
    ''' while SaveLog is set, so the file DsimuDataSave writes holds the games of the latest call,
    ''' bonus games included.
    ''' </summary>
    Private Dbuf As System.Text.StringBuilder = New System.Text.StringBuilder()
    Public _statusText As String = ""
    ''' <summary>
    ''' 323 is the unregistered state. While it holds, the +N buttons, GameStartButton and
    ''' NextMachineButton set mMonitor._reported, which skips the rival's move check in PlayGames
    ''' and makes FinishKatSession's rival loop exit before its first batch; ShowRivalGrid also
    ''' shows an unregistered caption. check sets it to 114 only when the license file matches.
    ''' </summary>
    Public _licenseStatus As Integer = 323          'シェアウェア登録状態
    ''' <summary>
    ''' First line of the license file as read by check, before decoding.
    ''' </summary>
    Public _licenseKey As String
    Public _lastPayout As Integer
    ''' <summary>
    ''' Created during field initialization, before the constructor body runs, so the relative path
    ''' is resolved against the process's working directory and not necessarily the executable's
    ''' folder.
    ''' </summary>
    Public _database As AccessDatabase = New AccessDatabase(".\data\JugEX22.mdb", DecodeSettingsString(mKeyCode))
    ''' <summary>
    ''' Second store used by batch runs. PlayGames inserts DEME snapshots here, LoopButton truncates
    ''' KAT here, and FinishKatSession and KatResetHistoryButton use it instead of _database while
    ''' BatchMode is set. MainForm_Load sets its connection.
    ''' </summary>
    Public _sqlRecorder As SqlHelper = New SqlHelper()

#Region " ツールウィンドウ生成処理"
    ''' <summary>
    ''' Monitor given this form. PlayGames refreshes its probability arrays and calls CheckAlerts on
    ''' it; its _reported and _status fields steer the strategy loops, and its _digits array
    ''' supplies the setting for each strategy play.
    ''' </summary>
    Private mMonitor As SessionMonitor = New SessionMonitor(Me, 100000)
    Private mPainter As ChartPainter

#End Region

    <STAThread()> _
    Public Shared Sub StartApplication()
        ' Runs the message loop on a new MainForm and returns when that form closes.
        Application.Run(New MainForm())
    End Sub

    Public Sub New()
        MyBase.New()

        'Windows フォーム デザイナ サポートに必要です。
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Shows the terms dialog, then prepares the painter, the license state, the engine, the random
    ''' seeds, the setting combo, the default game count and the three grids. An exception in any
    ''' step is reported by DExceptionWrite and the steps after it are skipped, so for example
    ''' SeedBase or the combo may be left unset.
    ''' </summary>
    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim termsForm As New TermsForm()

        Try
            termsForm.StartPosition = FormStartPosition.CenterScreen
            ' Modal, so AppState.TermsAccepted is read only after the dialog has closed.
            termsForm.ShowDialog(Me)
            If AppState.TermsAccepted = False Then
                ' Close does not end this handler, so the rest of the setup still runs before
                ' the form closes. It is posted: closing while Load runs leaves the window half made.
                Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
            End If
            ' Every chart redraw goes through this painter, so it must exist before the first
            ' UpdateDisplay or Paint that draws.
            mPainter = New ChartPainter(Me.CreateGraphics())
            ' Must run before the grids are filled: ShowRivalGrid reads the _licenseStatus that
            ' check may change.
            check()

            ' Sets the connection every later _sqlRecorder call uses.
            _sqlRecorder.SetConnectionString("SILK", "SLOT")
            If AppState.DebugMode Then
                Rnd(-1)
                Randomize(123)
            End If

            ' Loaded once here, before any mode can play a game.
            AppState.Engine.LoadFile(".\data\JugEX.dat")
            '----- 乱数初期化
            Randomize()
            ' Base seed from 0 to 9999. PlayGames adds PlayNo to it, so each play number
            ' replays its own sequence within this session.
            AppState.SeedBase = CInt(Rnd() * 10000)

            '----- 設定モードの選択
            mSettingList.Add("6")
            mSettingList.Add("5")
            mSettingList.Add("4")
            mSettingList.Add("3")
            mSettingList.Add("2")
            mSettingList.Add("1")
            ' Bound after the list is filled; the first item, 6, is selected initially.
            SettingCombo.DataSource = mSettingList

            '----- 初期化
            GameCountBox.Text = CStr(8000)

            mDefaultButtonColor = StartButton.BackColor

            '----- シミュレートのデフォルト設定
            AppState.PlayNo = 0

            ShowHistoryGrid()      ' DataGrid1（履歴）の読み込み
            ShowPlayerGrid()      ' DataGrid2（Player）の読み込み
            ShowRivalGrid()      ' DataGrid3（勝男くん）の読み込み

            LoopButton.Visible = AppState.DebugMode

            ' The separator lines in MainForm_Paint use fixed pixel positions that assume this
            ' placement and size.
            Me.Location = New System.Drawing.Point(0, 0)
            Me.Size = New System.Drawing.Size(1024, 740)
            If AppState.BatchMode Then
                LoopButton.Visible = True
            End If
            Me.Refresh()

        Catch ex As Exception
            DExceptionWrite(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Runs a plain simulation with the rival off. QuietMode is cleared after RunSimulation, so the
    ''' UpdateDisplay that follows always draws the final state even if an earlier batch run left
    ''' quiet mode set.
    ''' </summary>
    Private Sub StartButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartButton.Click
        '----------------------------------------------------
        '   機能    : シミュレーションを開始する 
        '----------------------------------------------------

        Try
            '----- カーソル 
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            '----- メイン処理
            AppState.Engine.RivalMode = False
            ' RunSimulation sets up a fresh machine itself through StartMachine, so every Start
            ' begins at game 1 with 0 medals.
            RunSimulation()
            AppState.QuietMode = False
            UpdateDisplay()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            Me.Refresh()    ' メインウィンドウを再描画する

            ' Drawn after Refresh, since Refresh repaints the form and would erase anything drawn
            ' earlier through CreateGraphics.
            mPainter.DrawAmplitudeChart(True)

            mPainter.DrawStatusGrid()

        Catch ex As Exception
            DExceptionWrite(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the setting and game count, starts a fresh machine, plays all target games in one
    ''' PlayGames call and saves the log if asked. A non-numeric count returns before any state
    ''' changes.
    ''' </summary>
    Private Sub RunSimulation()
        '----------------------------------------------------
        '   機能    : 指定ゲーム数のシミュレーションを行う
        '----------------------------------------------------

        Dim setting As Integer     ' 選択された設定

        Try
            If IsNumeric(GameCountBox.Text) = False Then Return

            '----- 初期条件の取得

            mMode = "SIM"
            setting = CInt(SettingCombo.SelectedValue)
            AppState.TargetGames = CInt(GameCountBox.Text)
            ' Sets the display step used by UpdateDisplay. "8000" has 4 digits, giving 1000, so the
            ' screen updates every 100 games.
            mGameStep = CInt(10 ^ (GameCountBox.Text.Length - 1))
            ' Read before PlayGames, which writes Dbuf entries only while SaveLog is set.
            AppState.SaveLog = DetailLogCheckBox.Checked
            ' This also raises PlayNo by one, which changes the seed PlayGames uses.
            StartMachine(setting)

            Me.Refresh()    ' メインウィンドウを再描画する

            mPainter.DrawAmplitudeChart(True)
            mPainter.DrawStatusGrid()
            '----- Simulation処理
            PlayGames(1, AppState.TargetGames)

            '----- Simulationに基づく出力
            If AppState.SaveLog Then DsimuDataSave()

            ' Sounds once the run and any log saving are done.
            Beep()

        Catch ex As Exception
            DExceptionWrite(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Plays Dadd_game games from the current AppState.GameNo. Each game takes the bet, asks the
    ''' engine for role, bonus and payout, credits the payout, runs a drawn bonus through
    ''' RunBonusSequence and records the medal curve. After a full batch GameNo is one past the last
    ''' game played, so the next call continues from there; after the trainer limit or a rival
    ''' report it stays at the game that stopped the loop.
    ''' </summary>
    Private Sub PlayGames(ByVal Dgame_st As Integer, ByVal Dadd_game As Integer)
        '----------------------------------------------------
        '   機能     : メイン処理
        '   説明     : 現在のゲーム数から指定ゲーム数だけ回す
        '----------------------------------------------------

        Dim Dgame_end As Integer

        Dim role As String
        Dim bonus As String
        Dim payout As Integer    ' 払い出し数

        Try

            ' Only a fresh machine (GameNo 1) reseeds, so later batches on the same machine
            ' continue the existing sequence. With SeedBase 4321 and PlayNo 5 the seed is 4326.
            If AppState.GameNo = 1 Then
                ' Rnd with a negative argument must come before Randomize with a number; without
                ' it, Randomize with the same number does not repeat the sequence, and the same
                ' play would not replay the same games.
                Rnd(-1)                             ' ゲーム単位で乱数を初期化
                Randomize(AppState.SeedBase + AppState.PlayNo)
            End If

            ' Inclusive last game: starting at 1 with 1000 to add gives 1000; starting at 1001
            ' gives 2000.
            Dgame_end = AppState.GameNo + Dadd_game - 1

            '----- 立ち回りであれば、8000Gまでにする
            If mMode = "KA" And Dgame_end > Dlimit Then
                ' From GameNo 7501 with 1000 to add, the end becomes 8000 instead of 8500.
                Dgame_end = Dlimit
            End If

            '----- ログをクリアする
            Dbuf.Remove(0, Dbuf.Length)

            ' Dbuf was just emptied, so a saved log always starts with this marker.
            If AppState.SaveLog Then Dbuf.Append("---- START ----" & vbCrLf)

            ' The loop variable is AppState.GameNo itself, so every method called inside sees the
            ' game being played.
            For AppState.GameNo = AppState.GameNo To Dgame_end

                ' In trainer mode, reaching one past TargetGames stops the run with a message.
                ' GameNo is left at TargetGames + 1. Strategy mode, whose TargetGames is Dlimit,
                ' ends at the cap above first.
                If (mMode = "TR" Or mMode = "KA") And AppState.GameNo = AppState.TargetGames + 1 Then
                    MsgBox(CStr(AppState.TargetGames) & "Gまでです。", MsgBoxStyle.Information, "GameEnd")
                    Return
                End If

                '----- 表示
                If AppState.SaveLog Then
                    ' Negative balances use the pattern "00000", which adds its own minus sign,
                    ' and others use "+00000", so the sign column lines up: -42 prints -00042 and
                    ' 42 prints +00042.
                    If AppState.Medals < 0 Then
                        Dbuf.Append(Format(AppState.GameNo, "0000:  ") & Format(AppState.GameNo - AppState.LastBonusGame, "0000  ") & Format(AppState.Medals, "00000  "))
                    Else
                        Dbuf.Append(Format(AppState.GameNo, "0000:  ") & Format(AppState.GameNo - AppState.LastBonusGame, "0000  ") & Format(AppState.Medals, "+00000  "))
                    End If
                End If

                ' The 3-medal bet is taken before the spin, so a payout of 15 nets 12 and a miss
                ' nets -3.
                AppState.Medals -= 3

                '----- 1G分の処理
                AppState.Engine.RecordSpin(AppState.GameNo, role, bonus, payout)

                ' A role of "X" adds nothing, whatever payout holds.
                If role <> "X" Then AppState.Medals = AppState.Medals + payout

                If AppState.SaveLog Then
                    ' A role code outside these six writes no label, only the payout.
                    Select Case role
                        Case "X"
                            Dbuf.Append("ハズレ")
                        Case "R"
                            Dbuf.Append("リプ　")
                        Case "B"
                            Dbuf.Append("ブドウ")
                        Case "C"
                            Dbuf.Append("チェリ")
                        Case "P"
                            Dbuf.Append("ピエロ")
                        Case "BL"
                            Dbuf.Append("ベル　")
                    End Select
                    Dbuf.Append(" " & payout & vbCrLf)
                End If


                ' And binds tighter than Or, so a DEME row is inserted on every multiple of 10000
                ' in batch mode, and at game 9000 in any mode. The row is taken before this game's
                ' bonus is played.
                If AppState.BatchMode And AppState.GameNo Mod 10000 = 0 Or AppState.GameNo = 9000 Then

                    '---- 設定確率を更新する
                    mMonitor.Refresh()

                    '----- 設定確率
                    Dim setprib As Object = mMonitor._symbolProbabilities(5)

                    '----- 合算確率
                    Dim setPointb As Object = mMonitor._combinedProbabilities(5)

                    Dim setZero As Object = 0

                    ' The row holds the play, setting, title, game, games since the last bonus,
                    ' this spin, medals, the engine's role, flag and bonus counts, the bonus game
                    ' total and element 5 of two monitor arrays. String values are wrapped in
                    ' single quotes.
                    Dim sql1 As String = "INSERT INTO DEME VALUES (" & AppState.PlayNo & ",'" & AppState.Engine.CurrentConfig & "','" & AppState.Engine.Title & "', " & _
                    AppState.GameNo & "," & AppState.GameNo - AppState.LastBonusGame & ",'" & role & "','" & bonus & "'," & payout & "," & AppState.Medals & ","

                    sql1 = sql1 & AppState.Engine.RoleCounts(0) & "," & AppState.Engine.RoleCounts(1) & "," & AppState.Engine.RoleCounts(2) & "," & AppState.Engine.RoleCounts(3) & "," & AppState.BonusGameCount & ","

                    sql1 = sql1 & AppState.Engine.FlagCounts(0) & "," & AppState.Engine.FlagCounts(1) & _
                    "," & AppState.Engine.FlagCounts(2) & "," & AppState.Engine.FlagCounts(3) & ","

                    sql1 = sql1 & AppState.Engine.BonusCounts(0) & "," & AppState.Engine.BonusCounts(1) & _
                    "," & AppState.Engine.BonusCounts(2) & "," & AppState.Engine.BonusCounts(3) & ","

                    sql1 = sql1 + (setprib & "," & setPointb & "," & setZero & ")")

                    _sqlRecorder.ExecuteUpdate(sql1)

                End If

                ' A bonus was drawn this game when bonus is not "X".
                If bonus <> "X" Then
                    '----- 当選履歴の更新
                    If AppState.GameNo <= 10000 Then
                        ' Histories are kept newest first and only for the first 10000 games. The
                        ' interval is stored in whole hundreds by integer division: a bonus 257
                        ' games after the previous one stores 2.
                        AppState.BonusHistory.Insert(0, bonus)
                        AppState.BonusIntervals.Insert(0, (AppState.GameNo - AppState.LastBonusGame) \ 100)
                    End If

                    mPainter.DrawStatusGrid()

                    ' Set before the bonus is played so later games count their gap from this one.
                    ' The bonus games advance only BonusGameCount, never GameNo.
                    AppState.LastBonusGame = AppState.GameNo
                    mBackCnt = 0
                    RunBonusSequence(bonus, 1)

                    ' Drawn after the bonus so the display includes its medals.
                    UpdateDisplay()

                End If

                '----- 得点グラフの更新
                If AppState.GameNo <= 10000 Then AppState.MedalHistory(AppState.GameNo) = AppState.Medals

                '----- 立ち回りであれば、移動の判定をする
                If mMode = "KA" And Not mMonitor._reported Then
                    ' Checked only until the first report. After that it stays off until
                    ' StartMachine clears _reported for the next machine.
                    mMonitor.CheckAlerts()

                    '----- 移動フラグが設定されていれば、ループを中止する
                    If mMonitor._reported And mMonitor._status = "K" Then
                        ' Leaving here skips this game's probability refresh and display update;
                        ' FinishKatSession's rival loop then ends as well, since _reported is set.
                        Exit For
                    End If
                End If

                ' Probabilities are refreshed every 100 games up to 10000. This comes before
                ' UpdateDisplay so that the display on the same game shows the new values.
                If AppState.GameNo <= 10000 And AppState.GameNo Mod 100 = 0 Then

                    '---- 設定確率を更新する
                    mMonitor.Refresh()

                End If

                ' Every 100th game, also past 10000; UpdateDisplay then decides by mGameStep
                ' whether anything is drawn.
                If AppState.GameNo Mod 100 = 0 Then UpdateDisplay()

            Next

            ' The footer names TargetGames even when the loop stopped earlier.
            If AppState.SaveLog Then Dbuf.Append("---- " & CStr(AppState.TargetGames) & "G End----" & vbCrLf)

        Catch ex As Exception
            DExceptionWrite(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Plays one bonus until the payout collected in it exceeds GetPrizeValue. costPerGame is the
    ''' medal cost of each bonus game.
    ''' </summary>
    Public Sub RunBonusSequence(ByVal bonus As String, ByVal costPerGame As Integer)     'ボーナス消化

        Dim role As String
        Dim spinBonus As String     ' the spin's own bonus part, so that bonus still names the one being played
        Dim payout As Integer
        Dim payoutLimit As Integer
        Dim bonusPayout, bonusNet As Integer

        Try

            '----- タイトル
            If AppState.SaveLog Then
                Select Case bonus
                    Case "BIG"
                        Dbuf.Append("---- BIG ----" & vbCrLf)
                    Case "REG"
                        Dbuf.Append("---- REG ----" & vbCrLf)
                End Select
            End If

            '----- 得点処理
            AppState.Engine.CurrentPlayer = "B"
            bonusPayout = 0
            bonusNet = 0

            ' Limit read once per bonus, from the bonus name.
            payoutLimit = AppState.Engine.GetPrizeValue(bonus)

            ' The test sits at the end, so at least one bonus game is always played, and the loop
            ' stops only when the total strictly exceeds the limit: with a limit of 30 and payouts
            ' of 15, the third game (total 45) ends it, since 30 is not more than 30.
            Do
                ' The cost comes off first, so the balance logged below is after the cost but
                ' before this game's payout.
                AppState.Medals -= costPerGame

                ' Spins are numbered by BonusGameCount, which runs across all bonuses of the
                ' machine and is cleared only by StartMachine.
                AppState.Engine.RecordSpin(AppState.BonusGameCount, role, spinBonus, payout)

                If AppState.Medals < 0 Then
                    If AppState.SaveLog Then Dbuf.Append("--> " & Format(AppState.Medals, "00000  "))
                Else
                    If AppState.SaveLog Then Dbuf.Append("--> " & Format(AppState.Medals, "+00000  "))
                End If

                bonusPayout += payout
                ' Net gain within the bonus. Payouts of 15 and 15 at a cost of 1 each give
                ' bonusPayout 30 and bonusNet 28.
                bonusNet += (payout - costPerGame)

                If AppState.SaveLog Then
                    Select Case role
                        Case "X"
                            Dbuf.Append("ハズレ")
                        Case "R"
                            Dbuf.Append("リプ　")
                        Case "B"
                            Dbuf.Append("ブドウ")
                        Case "C"
                            Dbuf.Append("チェリ")
                        Case "P"
                            Dbuf.Append("ピエロ")
                        Case "BL"
                            Dbuf.Append("ベル　")
                    End Select
                    Dbuf.Append(" " & Format(payout, "#0") & " " & bonusPayout & " " & bonusNet & vbCrLf)
                End If

                AppState.Medals = AppState.Medals + payout
                AppState.BonusGameCount += 1
                ' Bonus games are credited and counted before this test, so the game that crosses
                ' the limit is still counted.
                If bonusPayout > payoutLimit Then Exit Do
            Loop


            If AppState.SaveLog Then
                Select Case bonus
                    Case "BIG"
                        Dbuf.Append("---- BIG End ----" & vbCrLf)
                    Case "REG"
                        Dbuf.Append("---- REG End----" & vbCrLf)
                End Select
            End If


            ' Reached only on normal completion; after an exception CurrentPlayer stays "B".
            AppState.Engine.CurrentPlayer = "N"

        Catch ex As Exception
            DExceptionWrite(ex)
        End Try

    End Sub

    Private Sub DsimuDataSave()
        '----------------------------------------------------
        '   機能     : シミュレータのログをFileに出力する
        '----------------------------------------------------

        Dim iFileNo As Int32

        Try
            ' FreeFile returns an unused file number; Output mode replaces any earlier
            ' demelog.txt.
            iFileNo = FreeFile()
            FileOpen(iFileNo, ".\data\demelog.txt", OpenMode.Output, OpenAccess.Write)
            Print(iFileNo, Dbuf.ToString())
            FileClose(iFileNo)
            Dim notepad As System.Diagnostics.Process = System.Diagnostics.Process.Start("notepad.exe", ".\data\demelog.txt")
            ' Waits until Notepad is idle so MainWindowHandle refers to a created window before
            ' MoveWindow uses it.
            notepad.WaitForInputIdle()
            MoveWindow(notepad.MainWindowHandle, 300, 10, 300, 600, 1)
        Catch ex As Exception
            DExceptionWrite(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Copies counters, rates and monitor probabilities into the text boxes, repaints each box at
    ''' once and redraws the chart. In QuietMode nothing is drawn.
    ''' </summary>
    Private Sub UpdateDisplay()
        '-------------------------------------------------------------------------------
        '   機能    : 表示を更新する
        '   説明    : ゲーム数・メダル数・ボーナス/小役・設定確率の表示
        '-------------------------------------------------------------------------------

        Dim dispFlag As Boolean = False

        Try
            If AppState.QuietMode Then Exit Sub

            '表示フラグのセット
            If AppState.GameNo Mod (mGameStep / 10) = 0 Or AppState.GameNo Mod 10000 = 0 Or AppState.GameNo = AppState.TargetGames Then dispFlag = True

            ' Draws when GameNo is a multiple of mGameStep / 10, a multiple of 10000, or equal to
            ' TargetGames. With mGameStep 1000 the divisor is 100, so a call after a bonus at game
            ' 257 draws nothing while the call at game 300 draws.
            If dispFlag Then
                GameNumberBox.Text = CStr(AppState.GameNo)
                MedalBox.Text = CStr(AppState.Medals)
                BigCountBox.Text = CStr(AppState.Engine.BonusCounts(0))
                RegCountBox.Text = CStr(AppState.Engine.BonusCounts(1))
                ' A zero count makes the division give infinity or NaN instead of throwing.
                ' BlankInvalidRate blanks the text those format to.
                BigRateBox.Text = BlankInvalidRate(Format(AppState.GameNo * 1.0 / AppState.Engine.BonusCounts(0) * 1.0, "0.0"))
                RegRateBox.Text = BlankInvalidRate(Format(AppState.GameNo * 1.0 / AppState.Engine.BonusCounts(1) * 1.0, "0.0"))
                GrapeCountBox.Text = CStr(AppState.Engine.RoleCounts(1))
                CherryCountBox.Text = CStr(AppState.Engine.RoleCounts(2))
                ' Rates are games per hit: 8000 games with 1400 grapes shows 5.71.
                GrapeRateBox.Text = BlankInvalidRate(Format(AppState.GameNo * 1.0 / AppState.Engine.RoleCounts(1) * 1.0, "0.00"))
                CherryRateBox.Text = BlankInvalidRate(Format(AppState.GameNo * 1.0 / AppState.Engine.RoleCounts(2) * 1.0, "0.00"))
                ' Payout rate in percent, counting 3 medals per game as the stake: at game 1000
                ' with +150 medals, (3000 + 150) * 100 / 3000 gives 105.00.
                RateTextBox.Text = Format((AppState.GameNo * 3.0 + AppState.Medals) * 100.0 / (AppState.GameNo * 3.0), "0.00")
                PlayerTotalBox.Text = CStr(AppState.PlayerTotal)
                RivalTotalBox.Text = CStr(AppState.RivalTotal)
                If AppState.GameNo > 0 Then
                    ' Projects the current pace to 8000 games: +150 at game 1000 shows 1200.
                    MedalEstimateBox.Text = CStr(CInt(AppState.Medals / AppState.GameNo * 8000))
                Else
                    MedalEstimateBox.Text = CStr(0)
                End If

                ' In strategy mode the chart button is enabled once PlayNo reaches 20.
                If mMode = "KA" And AppState.QuietMode = False Then
                    PlayerTotalBox.Text = CStr(AppState.PlayerTotal)
                    RivalTotalBox.Text = CStr(AppState.RivalTotal)
                    If AppState.PlayNo >= 20 Then
                        ChartButton.Enabled = True
                    Else
                        ChartButton.Enabled = False
                    End If
                End If

                '----- 設定確率
                If AppState.GameNo <= 10000 And AppState.GameNo > 0 Then

                    ' Probability boxes change only on multiples of 100 up to game 10000, when
                    ' PlayGames has just refreshed the monitor, and only once the monitor has
                    ' built its arrays.
                    If (AppState.GameNo Mod 100) = 0 And Not IsNothing(mMonitor._combinedProbabilities) Then

                        ProbA1Box.Text = Format(mMonitor._bigProbabilities(0), "0.0")
                        ProbA2Box.Text = Format(mMonitor._bigProbabilities(1), "0.0")
                        ProbA3Box.Text = Format(mMonitor._bigProbabilities(2), "0.0")
                        ProbA4Box.Text = Format(mMonitor._bigProbabilities(3), "0.0")
                        ProbA5Box.Text = Format(mMonitor._bigProbabilities(4), "0.0")
                        ProbA6Box.Text = Format(mMonitor._bigProbabilities(5), "0.0")

                        ProbB1Box.Text = Format(mMonitor._regProbabilities(0), "0.0")
                        ProbB2Box.Text = Format(mMonitor._regProbabilities(1), "0.0")
                        ProbB3Box.Text = Format(mMonitor._regProbabilities(2), "0.0")
                        ProbB4Box.Text = Format(mMonitor._regProbabilities(3), "0.0")
                        ProbB5Box.Text = Format(mMonitor._regProbabilities(4), "0.0")
                        ProbB6Box.Text = Format(mMonitor._regProbabilities(5), "0.0")

                        ProbC1Box.Text = Format(mMonitor._combinedProbabilities(0), "0.0")
                        ProbC2Box.Text = Format(mMonitor._combinedProbabilities(1), "0.0")
                        ProbC3Box.Text = Format(mMonitor._combinedProbabilities(2), "0.0")
                        ProbC4Box.Text = Format(mMonitor._combinedProbabilities(3), "0.0")
                        ProbC5Box.Text = Format(mMonitor._combinedProbabilities(4), "0.0")
                        ProbC6Box.Text = Format(mMonitor._combinedProbabilities(5), "0.0")

                        ProbD1Box.Text = Format(mMonitor._symbolProbabilities(0), "0.0")
                        ProbD2Box.Text = Format(mMonitor._symbolProbabilities(1), "0.0")
                        ProbD3Box.Text = Format(mMonitor._symbolProbabilities(2), "0.0")
                        ProbD4Box.Text = Format(mMonitor._symbolProbabilities(3), "0.0")
                        ProbD5Box.Text = Format(mMonitor._symbolProbabilities(4), "0.0")
                        ProbD6Box.Text = Format(mMonitor._symbolProbabilities(5), "0.0")

                    End If
                End If

                ' Each box is repainted immediately because PlayGames keeps the UI thread busy,
                ' and queued paints would otherwise wait until the run ends.
                MedalBox.Refresh()
                BigCountBox.Refresh()
                RegCountBox.Refresh()
                RateTextBox.Refresh()
                BigRateBox.Refresh()
                RegRateBox.Refresh()
                GameNumberBox.Refresh()
                GrapeCountBox.Refresh()
                CherryCountBox.Refresh()
                GrapeRateBox.Refresh()
                CherryRateBox.Refresh()
                MedalEstimateBox.Refresh()
                ProbA1Box.Refresh()
                ProbA2Box.Refresh()
                ProbA3Box.Refresh()
                ProbA4Box.Refresh()
                ProbA5Box.Refresh()
                ProbA6Box.Refresh()
                ProbB6Box.Refresh()
                ProbB5Box.Refresh()
                ProbB4Box.Refresh()
                ProbB3Box.Refresh()
                ProbB2Box.Refresh()
                ProbB1Box.Refresh()
                ProbC6Box.Refresh()
                ProbC5Box.Refresh()
                ProbC4Box.Refresh()
                ProbC3Box.Refresh()
                ProbC2Box.Refresh()
                ProbC1Box.Refresh()
                ProbD1Box.Refresh()
                ProbD2Box.Refresh()
                ProbD3Box.Refresh()
                ProbD4Box.Refresh()
                ProbD5Box.Refresh()
                ProbD6Box.Refresh()

                mPainter.DrawAmplitudeChart(True)

            End If

        Catch ex As Exception
            DExceptionWrite(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Maps the text of an infinite or NaN rate to an empty string and returns any other value as
    ''' text. It checks both fixed Japanese-locale strings and the current culture's symbols, so
    ''' either form is caught.
    ''' </summary>
    Private Function BlankInvalidRate(ByVal str As Object) As String
        '-------------------------------------------------------------------------------
        '   機能    : 変換用（無限大・非数値は空文字にする）
        '-------------------------------------------------------------------------------

        Try
            Select Case str
                Case "+∞", "NaN (非数値)", Globalization.NumberFormatInfo.CurrentInfo.PositiveInfinitySymbol, Globalization.NumberFormatInfo.CurrentInfo.NaNSymbol
                    Return ""
                Case Else
                    Return CStr(str)
            End Select

        Catch ex As Exception
            ' After an error is shown, the function returns Nothing.
            DExceptionWrite(ex)
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Starts a trainer round: draws a hidden setting, starts a fresh machine with it, re-enables
    ''' the guess buttons and clears the history grid and the medal curve. Play number and running
    ''' total resume from the highest PNO in GAME.
    ''' </summary>
    Private Sub NextGameButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextGameButton.Click
        '----------------------------------------------------
        '   機能    : 設定推測トレーナの次のゲームをスタート 
        '----------------------------------------------------

        Try
            mMode = "TR"
            mGuessMade = False
            AppState.Engine.RivalMode = False
            NextGameButton.Enabled = False
            Add100Button.Enabled = True
            Add500Button.Enabled = True
            Add1000Button.Enabled = True
            ProbabilityGroup.Visible = True
            Dim DpNoMaxSelectSql As String = "SELECT MAX(PNO) FROM GAME "
            ' StartMachine below adds one, so the new play is numbered one past the highest PNO
            ' stored.
            AppState.PlayNo = CInt(_database.QueryScalar(DpNoMaxSelectSql))

            '----- 総得点の取得
            Dim DtotalsGameSelectSql As String = "SELECT TOTAL FROM GAME WHERE PNO=" & CStr(AppState.PlayNo)
            ' Resuming from the stored total lets scores carry across sessions.
            mTotalScore = CInt(_database.QueryScalar(DtotalsGameSelectSql))
            AppState.TargetGames = 8000

            '----- 得点の初期値をコントロールに置く
            mPoints = 100
            ' Each machine starts with 100 points on offer.
            SpinCountBox.Text = CStr(mPoints)

            ' 台の設定を決める
            Select Case CInt(Int(Rnd() * 30))
                ' Int(Rnd() * 30) gives 0 to 29 with equal chance, so the 30 values split as 3 for
                ' setting 6, 3 for 5, 4 for 4, 5 for 3, 6 for 2 and 9 for 1; setting 1 comes up 9
                ' times in 30.
                Case 1, 2, 3
                    AppState.Engine.CurrentConfig = CStr(6)
                Case 4, 5, 6
                    AppState.Engine.CurrentConfig = CStr(5)
                Case 0, 7, 8, 9
                    AppState.Engine.CurrentConfig = CStr(4)
                Case 10, 11, 12, 13, 14
                    AppState.Engine.CurrentConfig = CStr(3)
                Case 15, 16, 17, 18, 19, 20
                    AppState.Engine.CurrentConfig = CStr(2)
                Case 21, 22, 23, 24, 25, 26, 27, 28, 29
                    AppState.Engine.CurrentConfig = CStr(1)
            End Select

            ' Clears every counter, so the round begins at game 1 with 0 medals.
            StartMachine(CInt(AppState.Engine.CurrentConfig))

            If mGuessMade = False Then
                ' Neutral color again, so the red answer from the previous round disappears.
                Setting1Button.BackColor = mDefaultButtonColor
                Setting2Button.BackColor = mDefaultButtonColor
                Setting3Button.BackColor = mDefaultButtonColor

                Setting4Button.BackColor = mDefaultButtonColor
                Setting5Button.BackColor = mDefaultButtonColor
                Setting6Button.BackColor = mDefaultButtonColor

                Setting1Button.Enabled = True
                Setting2Button.Enabled = True
                Setting3Button.Enabled = True
                Setting4Button.Enabled = True
                Setting5Button.Enabled = True
                Setting6Button.Enabled = True

            End If

            ShowHistoryGrid()        ' 履歴の更新
            ' StartMachine does not clear the medal curve, so it is emptied here for the new
            ' machine.
            Array.Clear(AppState.MedalHistory, 0, AppState.MedalHistory.Length)

            Me.Refresh()
        Catch ex As Exception
            DExceptionWrite(ex)
        End Try

    End Sub

    ''' <summary>
    ''' After a Yes answer, deletes every GAME row with PNO above 0, zeroes play number, medals and
    ''' total, and disables the guess buttons until the next round.
    ''' </summary>
    Private Sub ResetHistoryButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetHistoryButton.Click
        '----------------------------------------------------
        '   機能    : 設定推測トレーナの履歴をリセットする
        '----------------------------------------------------

        Dim DheaderdelSql As String

        Try

            Dim DmsgboxResult As MsgBoxResult = MsgBox("ゲームの履歴を消去しますか？", CType(MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal, MsgBoxStyle), "履歴削除")
            If DmsgboxResult = MsgBoxResult.Yes Then

                AppState.PlayNo = 0
                AppState.Medals = 0

                mTotalScore = 0

                DheaderdelSql = "DELETE FROM GAME WHERE PNO>0"
                _database.ExecuteNonQuery(DheaderdelSql)

                UpdateDisplay()

                ShowHistoryGrid()        ' 履歴の更新

                SpinCountBox.Text = "0"
                AverageScoreBox.Text = "0.0"

                Setting1Button.BackColor = mDefaultButtonColor
                Setting2Button.BackColor = mDefaultButtonColor
                Setting3Button.BackColor = mDefaultButtonColor

                Setting4Button.BackColor = mDefaultButtonColor
                Setting5Button.BackColor = mDefaultButtonColor
                Setting6Button.BackColor = mDefaultButtonColor

                Setting1Button.Enabled = False
                Setting2Button.Enabled = False
                Setting3Button.Enabled = False
                Setting4Button.Enabled = False
                Setting5Button.Enabled = False
                Setting6Button.Enabled = False

            End If
        Catch ex As Exception
            DExceptionWrite(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Shared by the trainer and strategy panels. mGameStep becomes 100, so the display step is
    ''' 10 games.
    ''' </summary>
    Private Sub Add100Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Add100Button.Click, KatAdd100Button.Click
        '----------------------------------------------------
        '   機能    : +100ボタン
        '----------------------------------------------------

        Try
            mGameStep = 100
            ' Unregistered: the rival move check in PlayGames is skipped.
            If _licenseStatus = 323 Then mMonitor._reported = True
            ' Continues the current machine from GameNo. In trainer mode reaching game 8001 shows
            ' the end message; in strategy mode play stops at Dlimit.
            PlayGames(1, mGameStep)
            ' One point per 100 games in every mode, though only the trainer shows it.
            mPoints = mPoints - 1
            If mMode = "TR" Then
                SpinCountBox.Text = CStr(mPoints)
            End If
            ' FinishKatSession disabled moving on; playing re-enables it.
            If mMode = "KA" Then
                NextMachineButton.Enabled = True
                Me.ProbabilityGroup.Visible = True
            End If
            ' Once a guess is in, the buttons keep the revealed answer.
            If mGuessMade = False Then
                Setting1Button.BackColor = mDefaultButtonColor
                Setting2Button.BackColor = mDefaultButtonColor
                Setting3Button.BackColor = mDefaultButtonColor

                Setting4Button.BackColor = mDefaultButtonColor
                Setting5Button.BackColor = mDefaultButtonColor
                Setting6Button.BackColor = mDefaultButtonColor

                Setting1Button.Enabled = True
                Setting2Button.Enabled = True
                Setting3Button.Enabled = True
                Setting4Button.Enabled = True
                Setting5Button.Enabled = True
                Setting6Button.Enabled = True
            End If
            Me.Refresh()
        Catch ex As Exception
            DExceptionWrite(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same as the +100 handler with 500 games and 5 points; mGameStep 500 makes UpdateDisplay draw
    ''' every 50 games.
    ''' </summary>
    Private Sub Add500Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Add500Button.Click, KatAdd500Button.Click
        '----------------------------------------------------
        '   機能    : +500ボタン
        '----------------------------------------------------

        Try
            mGameStep = 500
            If _licenseStatus = 323 Then mMonitor._reported = True
            PlayGames(1, mGameStep)
            mPoints = mPoints - 5
            If mMode = "TR" Then
                SpinCountBox.Text = CStr(mPoints)
            End If
            If mMode = "KA" Then
                NextMachineButton.Enabled = True
                Me.ProbabilityGroup.Visible = True
            End If
            If mGuessMade = False Then
                Setting1Button.BackColor = mDefaultButtonColor
                Setting2Button.BackColor = mDefaultButtonColor
                Setting3Button.BackColor = mDefaultButtonColor

                Setting4Button.BackColor = mDefaultButtonColor
                Setting5Button.BackColor = mDefaultButtonColor
                Setting6Button.BackColor = mDefaultButtonColor

                Setting1Button.Enabled = True
                Setting2Button.Enabled = True
                Setting3Button.Enabled = True
                Setting4Button.Enabled = True
                Setting5Button.Enabled = True
                Setting6Button.Enabled = True
            End If
            Me.Refresh()
        Catch ex As Exception
            DExceptionWrite(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same as the +100 handler with 1000 games and 10 points; the display draws every 100 games.
    ''' </summary>
    Private Sub Add1000Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Add1000Button.Click, KatAdd1000Button.Click
        '----------------------------------------------------
        '   機能    : +1000ボタン
        '----------------------------------------------------

        Try
            mGameStep = 1000
            If _licenseStatus = 323 Then mMonitor._reported = True
            PlayGames(1, mGameStep)
            mPoints = mPoints - 10
            If mMode = "TR" Then
                SpinCountBox.Text = CStr(mPoints)
            End If
            If mMode = "KA" Then
                NextMachineButton.Enabled = True
                Me.ProbabilityGroup.Visible = True
            End If
            If mGuessMade = False Then
                Setting1Button.BackColor = mDefaultButtonColor
                Setting2Button.BackColor = mDefaultButtonColor
                Setting3Button.BackColor = mDefaultButtonColor

                Setting4Button.BackColor = mDefaultButtonColor
                Setting5Button.BackColor = mDefaultButtonColor
                Setting6Button.BackColor = mDefaultButtonColor

                Setting1Button.Enabled = True
                Setting2Button.Enabled = True
                Setting3Button.Enabled = True
                Setting4Button.Enabled = True
                Setting5Button.Enabled = True
                Setting6Button.Enabled = True
            End If
            Me.Refresh()
        Catch ex As Exception
            DExceptionWrite(ex)
        End Try
    End Sub

#Region "予想設定を登録する"

    ''' <summary>
    ''' Scores a guess: paints the true setting red, compares the guess with CurrentConfig, adds
    ''' mPoints to the total on a match or sets mPoints to 0 otherwise, stores the round as a GAME
    ''' row and locks the buttons until the next round.
    ''' </summary>
    Private Sub SettingButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Setting1Button.Click, Setting2Button.Click, Setting3Button.Click, Setting4Button.Click, Setting5Button.Click, Setting6Button.Click
        '----------------------------------------------------
        '   機能     : 予想した設定を登録し、正解を表示する
        '   説明     : 正解なら得点を総得点に加える
        '----------------------------------------------------

        Dim strSql2 As String   '履歴EntrySql文
        Dim guess As Integer

        Try
            ' Nothing has been played at game 1, so a guess there is ignored.
            If AppState.GameNo = 1 Then Return
            Me.ProbabilityGroup.Visible = True
            Select Case AppState.Engine.CurrentConfig
                Case CStr(1)
                    Setting1Button.BackColor = Color.Red
                Case CStr(2)
                    Setting2Button.BackColor = Color.Red
                Case CStr(3)
                    Setting3Button.BackColor = Color.Red
                Case CStr(4)
                    Setting4Button.BackColor = Color.Red
                Case CStr(5)
                    Setting5Button.BackColor = Color.Red
                Case CStr(6)
                    Setting6Button.BackColor = Color.Red
            End Select
            guess = CInt(Mid(CType(sender, Button).Name, 7, 1)) - 1
            '-------------------------------------------------
            '履歴への登録
            '-------------------------------------------------
            If guess = AppState.Engine.CurrentConfig Then
                mTotalScore = mTotalScore + mPoints
            Else
                mPoints = 0
            End If

            ' GameNo - 1 is the last game played, since PlayGames leaves GameNo one past it.
            strSql2 = "INSERT INTO GAME VALUES (" & AppState.PlayNo & "," & _
                AppState.GameNo - 1 & "," & _
                guess & "," & _
                AppState.Engine.CurrentConfig & "," & _
                mPoints & "," & _
                mTotalScore & ")"

            _database.ExecuteNonQuery(strSql2)
            Setting1Button.Enabled = False
            Setting2Button.Enabled = False
            Setting3Button.Enabled = False
            Setting4Button.Enabled = False
            Setting5Button.Enabled = False
            Setting6Button.Enabled = False
            NextGameButton.Enabled = True
            mGuessMade = True
            SpinCountBox.Text = CStr(mPoints)
            ' Average over the current play number: a total of 270 after play 3 shows 90.0.
            If AppState.PlayNo > 0 Then
                AverageScoreBox.Text = Format(mTotalScore * 1.0 / AppState.PlayNo, "0.0")
            Else
                AverageScoreBox.Text = "0.0"
            End If
            ShowHistoryGrid()        ' DataGrid1（履歴）の更新
        Catch ex As Exception
            DExceptionWrite(ex)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Loads every GAME row with PNO above 0, newest first, into HistoryGrid and applies fixed
    ''' headers and widths. Skipped in QuietMode.
    ''' </summary>
    Private Sub ShowHistoryGrid()
        '-------------------------------------------------------------------------------
        '   機能    : 履歴用データグリッド
        '-------------------------------------------------------------------------------

        Dim dtgrid1 As System.Data.DataTable = New DataTable()  ' 履歴datatable
        Dim strSql1 As String   ' datatable用
        Dim aligns, headers As String()
        Dim widths As Integer()

        Try

            If AppState.QuietMode Then Exit Sub

            strSql1 = "SELECT * FROM GAME WHERE PNO>0 ORDER BY PNO DESC"
            dtgrid1 = _database.QueryTable(strSql1) '--- datatableに読み込む
            mHistoryFormatter.ResetFromTable(dtgrid1)
            HistoryGrid.DataSource = dtgrid1

            If CType(dtgrid1.Rows, System.Data.DataRowCollection).Count > 12 Then
                HistoryGrid.Width = 270 + 16
            Else
                HistoryGrid.Width = 270
            End If

            '-------------------------------------------------
            '---グリッドの書式を設定する
            '-------------------------------------------------
            headers = New String() {"NO", "Ｇ数", "予想設定", "正解", "得点", "総得点"}
            aligns = New String() {"L", "L", "L", "L", "L", "L"}
            widths = New Integer() {30, 40, 40, 40, 40, 40}
            mHistoryFormatter.IsEditable = False
            ' The six headers follow the six values SettingButton_Click inserts per row: play,
            ' games, guess, answer, points and total.
            mHistoryFormatter.ApplyTableStyle(HistoryGrid, "GOMI1", headers, aligns, widths)

            '-------------------------------------------------

        Catch ex As Exception
            DExceptionWrite(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Draws two vertical separators and the charts on every paint. Runs with TargetGames above
    ''' 10000 skip drawing until the last game, and QuietMode skips it entirely.
    ''' </summary>
    Private Sub MainForm_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        '----------------------------------------------------
        '   機能     : 区切り線とグラフを描画する
        '   説明     : フォームがPaintされるたびに呼び出される
        '----------------------------------------------------

        Try
            If AppState.QuietMode Then Exit Sub
            If AppState.TargetGames > 10000 And AppState.GameNo <> AppState.TargetGames Then Exit Sub
            Dim g As Graphics = Me.CreateGraphics()
            g.DrawLine(Pens.Black, 389, 15, 389, 460)
            g.DrawLine(Pens.Black, 705, 15, 705, 650)
            g.Dispose()
            mPainter.DrawAmplitudeChart(True)
            mPainter.DrawStatusGrid()
        Catch ex As Exception
            DExceptionWrite(ex)
        End Try
    End Sub

    Private Sub ExitMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitMenuItem.Click
        '----------------------------------------------------
        '   機能    : ゲームを終了する
        '----------------------------------------------------

        Me.Close()

    End Sub

    Private Sub ProbabilityTableMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProbabilityTableMenuItem.Click
        '----------------------------------------------------
        '   機能    : MENU 確率表
        '----------------------------------------------------
        Try
            Dim DtableForm As ProbabilityTableForm = New ProbabilityTableForm()

            DtableForm.StartPosition = FormStartPosition.CenterScreen
            ' Shown modelessly, so the simulator stays usable while it is open.
            DtableForm.Show()

        Catch ex As Exception
            DExceptionWrite(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Starts strategy mode: optionally reseeds, has the monitor generate its digits, resumes the
    ''' play number and both running totals from the latest KAT rows, and starts the first machine
    ''' with the digit for that play.
    ''' </summary>
    Private Sub GameStartButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GameStartButton.Click
        '----------------------------------------------------
        '   機能    : 立ち回りシミュレータを開始する
        '----------------------------------------------------
        Try
            If AppState.DebugMode Then
                Rnd(-1)
                Randomize(1)                        'デバッグ中は乱数を固定する
            End If
            ' Unless FixedSeed is set, the generator is reset and reseeded from the clock before
            ' the monitor generates its digits; with FixedSeed that reseed is skipped.
            If AppState.FixedSeed = False Then
                Rnd(-1)                             'ゲーム単位で乱数を初期化
                Randomize()
                mMonitor.GenerateDigits(10000)
            Else
                mMonitor.GenerateDigits(10000)
            End If
            AppState.TargetGames = Dlimit
            AppState.PlayNo = 0
            AppState.PlayerTotal = 0
            AppState.RivalTotal = 0
            mMode = "KA"

            AppState.Engine.RivalMode = True
            Dim rowCount As Integer
            Dim strSql As String = "SELECT COUNT(*) FROM KAT"
            ' COUNT first, because MAX over an empty KAT table has no value to convert.
            rowCount = CInt(_database.QueryScalar(strSql))
            If rowCount > 0 Then

                strSql = "SELECT MAX(PNO) FROM KAT"
                AppState.PlayNo = CInt(_database.QueryScalar(strSql))
                ' Totals are the TCOIN values of the latest play's 'P' and 'K' rows, so the
                ' session carries on from them.
                strSql = "SELECT TCOIN FROM KAT WHERE PLAYER='P' AND PNO=" & AppState.PlayNo
                AppState.PlayerTotal = CInt(_database.QueryScalar(strSql))
                strSql = "SELECT TCOIN FROM KAT WHERE PLAYER='K' AND PNO=" & AppState.PlayNo
                AppState.RivalTotal = CInt(_database.QueryScalar(strSql))
            Else
                AppState.PlayNo = 0            'デフォルト分岐
                AppState.PlayerTotal = 0
                AppState.RivalTotal = 0
            End If

            If AppState.PlayNo >= 20 Then
                ChartButton.Enabled = True
            Else
                ChartButton.Enabled = False
            End If
            ' StartMachine raises PlayNo after the digit is picked, so resuming after play 7 uses
            ' _digits(7) for play 8.
            StartMachine(CInt(mMonitor._digits(AppState.PlayNo)))
            GameStartButton.Enabled = False
            KatAdd100Button.Enabled = True
            KatAdd500Button.Enabled = True
            KatAdd1000Button.Enabled = True
            NextMachineButton.Enabled = True
            ChartButton.Enabled = False
            Me.ProbabilityGroup.Visible = True
            ShowPlayerGrid()
            ShowRivalGrid()
            mMonitor._reported = False
            If _licenseStatus = 323 Then mMonitor._reported = True         '未登録なら勝男くんは動かない
        Catch ex As Exception
            DExceptionWrite(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Ends the player's current machine through FinishKatSession and shows the rival's updated
    ''' total.
    ''' </summary>
    Private Sub NextMachineButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NextMachineButton.Click
        '----------------------------------------------------
        '   機能    : 「次の台へ」ボタン
        '----------------------------------------------------

        Try

            ProbabilityGroup.Visible = True
            If _licenseStatus = 323 Then mMonitor._reported = True
            FinishKatSession()
            RivalTotalBox.Text = CStr(AppState.RivalTotal)

        Catch ex As Exception
            DExceptionWrite(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Stores the player's machine as a 'P' row, lets the rival play on the same machine in up to
    ''' 11 batches of 1000 games, then starts the next machine with the setting from _digits.
    ''' </summary>
    Public Sub FinishKatSession()
        '----------------------------------------------------
        '   機能    : 「次の台へ」処理
        '   説明    : 今の台の結果を登録し、勝男くんを打たせてから次の台を用意する
        '----------------------------------------------------

        Dim kai1 As Integer     ' 回転数
        Dim reason As String
        Dim sql As String

        Try
            ' Status "K" marks the rival's turn; PlayGames leaves its loop once the monitor
            ' reports with this status.
            mMonitor._status = "K"
            ' A machine played to the end leaves GameNo at 8001, which counts as finished.
            If AppState.GameNo >= Dlimit Then
                reason = "完走"
            Else
                reason = "台移動"
            End If
            ' Added before the row is written, so TCOIN holds the total including this machine.
            AppState.PlayerTotal = AppState.PlayerTotal + AppState.Medals
            sql = "INSERT INTO KAT (PLAYER,PNO,GNO,COIN,TCOIN,CONF,REASON,PARAM,C1) VALUES "
            sql = sql & "('P'," & AppState.PlayNo & "," & AppState.GameNo - 1 & "," & AppState.Medals & "," & _
                AppState.PlayerTotal & "," & _
                AppState.Engine.CurrentConfig & ",'" & reason & "',0,'0')"
            ' Batch runs write to the SQL recorder and other runs to the Access file;
            ' ShowPlayerGrid reads only the Access file.
            If AppState.BatchMode Then
                _sqlRecorder.ExecuteUpdate(sql)
            Else
                _database.ExecuteNonQuery(sql)  'データーinsert
            End If

            ShowPlayerGrid()

            NextMachineButton.Enabled = False

            kai1 = 0

            ' The rival continues from the player's game count. The loop exits before any batch
            ' when _reported is already set, as it is when unregistered, and otherwise after the
            ' batch in which the monitor reports.
            Do
                If mMonitor._reported Then
                    Exit Do
                End If

                mGameStep = 1000

                ' While mMode is "KA", PlayGames caps at game 8000, so passes after that point
                ' play nothing.
                PlayGames(1, mGameStep)

                kai1 = kai1 + 1
            Loop While kai1 <= 10
            mMonitor._reported = False
            mMonitor._status = "P"
            If AppState.QuietMode = False Then
                ShowRivalGrid()
                Me.Refresh()
            End If
            ' Uses PlayNo before StartMachine raises it: after play 4 the next machine, play 5,
            ' gets _digits(4).
            StartMachine(CInt(mMonitor._digits(AppState.PlayNo)))
        Catch ex As Exception
            DExceptionWrite(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Begins a new machine: numbers the play, sets the engine's setting and clears counters,
    ''' streaks, bonus histories and monitor flags. GameNo becomes 1, which makes the next PlayGames
    ''' call reseed; MedalHistory is left unchanged.
    ''' </summary>
    Private Sub StartMachine(ByVal setting As Int32)
        '----------------------------------------------------
        '   機能     : 台を初期化する
        '   説明     : 設定を決めて、ゲーム数・メダル数・履歴をクリアする
        '----------------------------------------------------

        Try
            AppState.PlayNo += 1
            AppState.Engine.CurrentConfig = CStr(setting)

            AppState.Engine.ClearCounts()

            AppState.GameNo = 1
            AppState.Medals = 0
            AppState.LastBonusGame = 0
            AppState.BonusGameCount = 0
            AppState.BonusMedals = 0
            mHitCnt = 0
            mBackCnt = 0
            AppState.HitStreak = 0
            AppState.MissStreak = 0

            AppState.BonusHistory.Clear()              ' ボーナス履歴はクリアする
            AppState.BonusIntervals.Clear()
            mMonitor._retryCount = 0
            mMonitor._bonusWarnings = 0
            mMonitor._lossCount = 0
            mMonitor._status = "P"
            mMonitor._reported = False

        Catch ex As Exception
            DExceptionWrite(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Runs the strategy cycle 6000 times without display: truncates KAT in the SQL store, sets
    ''' batch and quiet mode, and on each pass sets the setting from _digits, plays 100 games and
    ''' calls FinishKatSession. Both flags are cleared at the end; an exception skips that step.
    ''' </summary>
    Private Sub LoopButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoopButton.Click
        '----------------------------------------------------
        '   機能    : 立ち回りを連続で検証する
        '----------------------------------------------------

        Dim kai1 As Integer
        Dim Dsound As SoundPlayer = New SoundPlayer()

        Try
            _sqlRecorder.ExecuteUpdate("TRUNCATE TABLE KAT")
            _statusText = "0"
            AppState.BatchMode = True
            ' A single pass, whose index is kept in AppState.LoopIndex.
            For Dloop As Double = 1 To 1
                Rnd(-1)
                Randomize(7)
                AppState.LoopIndex = Dloop
                AppState.PlayNo = 1
                AppState.Medals = 0
                AppState.LastBonusGame = 0
                AppState.BonusGameCount = 0
                AppState.BonusMedals = 0
                AppState.Engine.ClearCounts()
                mHitCnt = 0
                AppState.PlayerTotal = 0
                AppState.RivalTotal = 0
                AppState.QuietMode = True
                For kai1 = 1 To 6000
                    ' GameNo 1 makes PlayGames reseed with SeedBase + PlayNo, so each pass replays
                    ' the sequence tied to its play number.
                    AppState.GameNo = 1
                    AppState.HitStreak = 0
                    AppState.MissStreak = 0
                    mGameStep = 100
                    ' The setting is set directly here. The reset of counters comes from
                    ' StartMachine at the end of FinishKatSession.
                    AppState.Engine.CurrentConfig = CStr(mMonitor._digits(kai1))
                    PlayGames(1, mGameStep)
                    FinishKatSession()
                Next
                Beep()
            Next
            Dsound.PlayRepeatedSound(SoundPlayer.SoundKind.Complete, 1)
            Dsound.PlayRepeatedSound(SoundPlayer.SoundKind.Notify, 5)
            AppState.BatchMode = False
            AppState.QuietMode = False
        Catch ex As Exception
            DExceptionWrite(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the player's KAT rows, newest LNO first, into PlayerGrid; the six headers follow the
    ''' six selected columns. Skipped in QuietMode, so batch runs leave the grid as it was.
    ''' </summary>
    Private Sub ShowPlayerGrid()
        '-------------------------------------------------------------------------------
        '   機能    : Playerデータグリッド
        '-------------------------------------------------------------------------------

        Dim dtgrid2 As System.Data.DataTable = New DataTable()
        Dim strSql1 As String
        Dim aligns, headers As String()
        Dim widths As Integer()

        Try
            '-------------------------------------------------
            '---datatableに読み込む
            '-------------------------------------------------
            If AppState.QuietMode Then Exit Sub

            strSql1 = "SELECT PNO,GNO,COIN,TCOIN,CONF,REASON FROM KAT WHERE PLAYER='P' ORDER BY LNO DESC"
            dtgrid2 = _database.QueryTable(strSql1)
            mPlayerFormatter.ResetFromTable(dtgrid2)
            PlayerGrid.DataSource = dtgrid2

            If CType(dtgrid2.Rows, System.Data.DataRowCollection).Count > 12 Then
                PlayerGrid.Width = 270 + 16
            Else
                PlayerGrid.Width = 270
            End If

            '-------------------------------------------------
            '---グリッドの書式を設定する
            '-------------------------------------------------
            headers = New String() {"NO", "Ｇ数", "メダル", "保有数", "設定", "理由"}
            aligns = New String() {"L", "L", "L", "L", "L", "L"}
            widths = New Integer() {28, 37, 37, 38, 38, 52}
            mPlayerFormatter.IsEditable = False
            mPlayerFormatter.ApplyTableStyle(PlayerGrid, "GOMI1", headers, aligns, widths)
            '-------------------------------------------------

        Catch ex As Exception
            DExceptionWrite(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same layout for the rival's 'K' rows. When unregistered, only the caption is set and the
    ''' grid's data stays as it was.
    ''' </summary>
    Private Sub ShowRivalGrid()
        '-------------------------------------------------------------------------------
        '   機能    : 勝男くんデータグリッド
        '-------------------------------------------------------------------------------

        Dim dtgrid3 As System.Data.DataTable = New DataTable()
        Dim strSql1 As String
        Dim aligns, headers As String()
        Dim widths As Integer()

        Try
            '-------------------------------------------------
            '---datatableに読み込む
            '-------------------------------------------------
            If AppState.QuietMode Then Exit Sub

            If _licenseStatus = 323 Then
                RivalGrid.CaptionText = "勝男くん：シェアウェア未登録のため動作しません"
                Exit Sub
            End If

            RivalGrid.CaptionText = "勝男くん"
            strSql1 = "SELECT PNO,GNO,COIN,TCOIN,CONF,REASON FROM KAT WHERE PLAYER='K' ORDER BY LNO DESC"
            dtgrid3 = _database.QueryTable(strSql1)
            mRivalFormatter.ResetFromTable(dtgrid3)
            RivalGrid.DataSource = dtgrid3

            If CType(dtgrid3.Rows, System.Data.DataRowCollection).Count > 12 Then
                RivalGrid.Width = 270 + 16
            Else
                RivalGrid.Width = 270
            End If

            '----- 20行以上なら、成績表を表示可
            If CType(dtgrid3.Rows, System.Data.DataRowCollection).Count >= 20 Then
                ChartButton.Enabled = True
            End If

            '-------------------------------------------------
            '---グリッドの書式を設定する
            '-------------------------------------------------
            headers = New String() {"NO", "Ｇ数", "メダル", "保有数", "設定", "理由"}
            aligns = New String() {"L", "L", "L", "L", "L", "L"}
            widths = New Integer() {28, 37, 37, 38, 38, 52}
            mRivalFormatter.IsEditable = False
            mRivalFormatter.ApplyTableStyle(RivalGrid, "GOMI1", headers, aligns, widths)
            '-------------------------------------------------

        Catch ex As Exception
            DExceptionWrite(ex)
        End Try

    End Sub

    ''' <summary>
    ''' After a Yes answer, deletes all KAT rows in the store for the current mode, resets play
    ''' number and totals, and re-enables GameStartButton.
    ''' </summary>
    Private Sub KatResetHistoryButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KatResetHistoryButton.Click
        '----------------------------------------------------
        '   機能    : 立ち回りの履歴削除処理
        '----------------------------------------------------

        Dim DheaderdelSql As String

        Try

            Dim DmsgboxResult As MsgBoxResult = MsgBox("履歴を消去しますか？", CType(MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal, MsgBoxStyle), "履歴削除")
            If DmsgboxResult = MsgBoxResult.Yes Then
                DheaderdelSql = "DELETE FROM KAT"
                If AppState.BatchMode Then
                    _sqlRecorder.ExecuteUpdate(DheaderdelSql)
                Else
                    _database.ExecuteNonQuery(DheaderdelSql)
                End If
                AppState.PlayNo = 1            'デフォルト分岐
                AppState.PlayerTotal = 0
                AppState.RivalTotal = 0
                GameStartButton.Enabled = True
                ShowPlayerGrid()        ' DataGrid2（Player）の更新
                ShowRivalGrid()        ' DataGrid3（勝男くん）の更新
            End If

        Catch ex As Exception
            DExceptionWrite(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the first line of gt.dll beside the executable, decodes it and compares it with the
    ''' value from mac.AdapterInfo.GetMac. _licenseStatus becomes 114 only when the decoded text has
    ''' "JEX" at characters 3 to 5 and the rest from character 6 equals that value; any other
    ''' outcome, including a missing file, leaves it unchanged.
    ''' </summary>
    Private Sub check()
        '------------------------------------------------------------
        '   機能    : シェアウェア登録の確認（MACアドレス）
        '------------------------------------------------------------

        Dim fileNo As Integer
        Dim fileName As String
        Dim Dtampa As String
        Dim Ddvice As String
        Dim devva As mac.AdapterInfo = New mac.AdapterInfo()
        Dim DmachinaiStr As String

        Try
            Dtampa = mac.AdapterInfo.GetMac("MINT")

            fileName = Replace(Application.ExecutablePath, "Gets6_JugEx.exe", "gt.dll")
            fileNo = FreeFile()
            FileOpen(fileNo, fileName, OpenMode.Input, OpenAccess.Read)
            _licenseKey = LineInput(fileNo)
            FileClose(fileNo)

            DmachinaiStr = DecodeSettingsString(_licenseKey)
            ' Fewer than 6 characters cannot hold the prefix and a value, so the status is left
            ' unchanged.
            If DmachinaiStr.Length < 6 Then Exit Sub

            ' Everything from character 6 on: a 10-character text gives characters 6 to 10.
            Ddvice = Mid(DmachinaiStr, 6, DmachinaiStr.Length - 5)

            If Dtampa = Ddvice And Mid(DmachinaiStr, 3, 3) = "JEX" Then
                _licenseStatus = 114
            End If

        Catch Dyoriget6ex As Exception
            DExceptionWrite(Dyoriget6ex)
        End Try


    End Sub

    ''' <summary>
    ''' Lowers each character's code by its 1-based position Mod 4, then returns only what follows
    ''' the sixth character. The three loops visit positions 1, 4, 7…, then 2, 5, 8…, then 3, 6, 9…,
    ''' so each position is shifted exactly once: code 68 at position 5 becomes 67, while position 8
    ''' is unchanged. The argument is ByVal, so the Mid statement changes only the local copy. On an
    ''' exception the error is shown and Nothing is returned.
    ''' </summary>
    Public Function DecodeSettingsString(ByVal mojiretsu As String) As String
        '----------------------------------------------------
        '   機能     : 文字列を復号する
        '----------------------------------------------------

        Dim mach As Char
        Dim machinai As Integer

        Try

            '----- 文字コードの変換
            For j As Integer = 1 To mojiretsu.Length Step 3
                mach = CType(Mid(mojiretsu, j, 1), Char)
                machinai = Asc(mach) - j Mod 4
                Mid(mojiretsu, j, 1) = Chr(machinai)
            Next j

            '----- 文字コードの変換
            For j As Integer = 2 To mojiretsu.Length Step 3
                mach = CType(Mid(mojiretsu, j, 1), Char)
                machinai = Asc(mach) - j Mod 4
                Mid(mojiretsu, j, 1) = Chr(machinai)
            Next j

            '----- 文字コードの変換
            For j As Integer = 3 To mojiretsu.Length Step 3
                mach = CType(Mid(mojiretsu, j, 1), Char)
                machinai = Asc(mach) - j Mod 4
                Mid(mojiretsu, j, 1) = Chr(machinai)
            Next j

            Return Mid(mojiretsu, 7)

        Catch Dyoriget6ex As Exception
            DExceptionWrite(Dyoriget6ex)
        End Try


    End Function

    Private Sub RegistrationMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RegistrationMenuItem.Click
        '------------------------------------------------------------
        '   機能    : MENU シェアウェア登録
        '------------------------------------------------------------
        Try
            Dim DregForm As RegistrationDialog = New RegistrationDialog()
            DregForm.ShowDialog(Me)
        Catch ex As Exception
            DExceptionWrite(ex)
        End Try
    End Sub

    Private Sub RandomSeedMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RandomSeedMenuItem.Click
        '----------------------------------------------------
        '   機能    : 乱数シード設定用モーダルを立ち上げる
        '----------------------------------------------------
        Try
            Dim DseedForm As RandomSeedDialog = New RandomSeedDialog()
            DseedForm.ShowDialog(Me)
        Catch ex As Exception
            DExceptionWrite(ex)
        End Try
    End Sub

    Private Sub AboutMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutMenuItem.Click
        '------------------------------------------------------------
        '   機能    : MENU　バージョン情報
        '------------------------------------------------------------

        Try
            Dim aboutForm As AboutForm = New AboutForm()
            aboutForm.ShowDialog(Me)
        Catch ex As Exception
            DExceptionWrite(ex)
        End Try
    End Sub

    Private Sub ExplanationMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExplanationMenuItem.Click
        '------------------------------------------------------------
        '   機能    : MENU 解説（マニュアルを開く）
        '------------------------------------------------------------

        Try
            Dim manualPath As String
            manualPath = Replace(Application.ExecutablePath, "Gets6_JugEx.exe", "\man\menu.htm")
            ' Process.Start opens the .htm file with the shell's default program for that type.
            Process.Start(manualPath)
        Catch ex As Exception
            DExceptionWrite(ex)
        End Try
    End Sub

    Private Sub ChartButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChartButton.Click
        '------------------------------------------------------------
        '   機能    : 成績表を表示する
        '------------------------------------------------------------

        Try
            Dim DresultForm As ResultsForm = New ResultsForm()
            DresultForm.ShowDialog(Me)
        Catch ex As Exception
            DExceptionWrite(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Error sink for the form's handlers: in debug mode it shows the full exception text,
    ''' otherwise a generic retry message. It only informs the user; each caller carries on after
    ''' its Catch.
    ''' </summary>
    Private Sub DExceptionWrite(ByVal ex As Exception)
        ' 例外をユーザに通知する
        ' デバッグ中は詳細を表示する
        If AppState.DebugMode Then
            MsgBox(ex.ToString(), MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "エラー")
        Else
            MsgBox("エラーが発生しました。" & vbCrLf & "お手数ですがやり直してください。", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "エラー")
        End If

    End Sub

End Class
