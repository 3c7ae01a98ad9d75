''' <summary>
''' Plays the machine-moving game against the rival through the main window's buttons and checks the
''' KAT rows, grids and totals left in form._database. Each NextMachineButton click writes the
''' player's row with its reason and starts the next play. A rival row with PLAYER 'K' appears when
''' _licenseStatus is 114 but not at the unregistered 323. Other tests cover emptying KAT, the
''' results chart over 24 plays, and the batch run that writes 6000 machines to the recorder instead
''' of the database.
''' </summary>
Public Class StrategyTests

    <Fact>
    Public Sub TheUnregisteredRivalDoesNotPlay()
        Using form As MainForm = StartMain()
            form.GameStartButton.PerformClick()
            form.KatAdd1000Button.PerformClick()
            Dim medals As Integer = AppState.Medals
            form.NextMachineButton.PerformClick()

            Dim row As DataRow = form._database.QueryTable("SELECT PNO, GNO, COIN, TCOIN, REASON FROM KAT").Rows(0)
            ' COIN and TCOIN are equal because this first play is the whole total so far; a move
            ' is recorded with the reason 台移動.
            Assert.Equal(New Object() {1L, 1000L, CLng(medals), CLng(medals), "台移動"}, row.ItemArray)
            Assert.Equal(0L, form._database.QueryScalar("SELECT COUNT(*) FROM KAT WHERE PLAYER='K'"))
            Assert.Equal(1, Rows(form.PlayerGrid))
            Assert.Contains("未登録", form.RivalGrid.CaptionText)
            ' Moving on makes this play 2 and restarts the game count at 1.
            Assert.Equal(2, AppState.PlayNo)
            Assert.Equal(1, AppState.GameNo)

            ' Played on to the 8000-game cap, the machine is recorded as a finished run.
            For press As Integer = 1 To 9
                form.KatAdd1000Button.PerformClick()
            Next
            form.NextMachineButton.PerformClick()
            Assert.Equal(New Object() {8000L, "完走"}, form._database.QueryTable("SELECT GNO, REASON FROM KAT WHERE PNO=2").Rows(0).ItemArray)
            Assert.Empty(Boxes)
        End Using
    End Sub

    <Fact>
    Public Sub TheRegisteredRivalPlaysOnUntilItsMonitorReports()
        Using form As MainForm = StartMain()
            ' What check() sets for a key that matches this machine.
            form._licenseStatus = 114
            form.GameStartButton.PerformClick()
            form.KatAdd1000Button.PerformClick()
            form.NextMachineButton.PerformClick()

            ' ORDER BY PLAYER DESC puts P before K, which fixes the order of the expected array.
            Assert.Equal(New Object() {"P", "K"}, form._database.QueryTable("SELECT PLAYER FROM KAT ORDER BY PLAYER DESC").Rows.Cast(Of DataRow)().Select(Function(r) r(0)).ToArray())
            Assert.Equal("勝男くん", form.RivalGrid.CaptionText)
            Assert.Equal(1, Rows(form.RivalGrid))
            Assert.Equal(CStr(AppState.RivalTotal), form.RivalTotalBox.Text)
            ' The rival's running total on screen matches its TCOIN in KAT.
            Assert.Equal(CLng(AppState.RivalTotal), form._database.QueryScalar("SELECT TCOIN FROM KAT WHERE PLAYER='K'"))
            Assert.Empty(Boxes)
        End Using
    End Sub

    <Fact>
    Public Sub ResetEmptiesKat()
        Using form As MainForm = StartMain()
            form._licenseStatus = 114
            form.GameStartButton.PerformClick()
            form.KatAdd100Button.PerformClick()
            form.NextMachineButton.PerformClick()
            Assert.Equal(1, Rows(form.PlayerGrid))

            form.KatResetHistoryButton.PerformClick()
            Assert.Equal(0L, form._database.QueryScalar("SELECT COUNT(*) FROM KAT"))
            Assert.Equal(0, Rows(form.PlayerGrid))
            Assert.Equal(0, Rows(form.RivalGrid))
            ' After the reset, the game can be started again.
            Assert.True(form.GameStartButton.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub TheResultsChartShowsThePlaysBySetting()
        Using form As MainForm = StartMain()
            form.GameStartButton.PerformClick()
            For play As Integer = 1 To 24
                form.KatAdd100Button.PerformClick()
                form.NextMachineButton.PerformClick()
            Next
            Assert.True(form.ChartButton.Enabled)
            ' The machines are set from the shuffled list: each 12 hold every setting twice.
            For Each block As String In New String() {"PNO BETWEEN 1 AND 12", "PNO BETWEEN 13 AND 24"}
                ' In each block of 12 plays, six setting groups of two plays each show that every
                ' setting was dealt exactly twice.
                Dim counts As DataTable = form._database.QueryTable("SELECT CONF, COUNT(*) FROM KAT WHERE " & block & " GROUP BY CONF")
                Assert.Equal(6, counts.Rows.Count)
                Assert.All(counts.Rows.Cast(Of DataRow)(), Sub(r) Assert.Equal(2L, r(1)))
            Next

            Dim settings, rate, rival As String
            OnOpen(Of ResultsForm)(Sub(chart)
                                      Dim table As DataTable = CType(chart.PlayerGrid.DataSource, DataTable)
                                      settings = String.Join(",", table.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))))
                                      rate = chart.PlayerRateBox.Text
                                      rival = chart.OpponentGrid.CaptionText
                                  End Sub)
            form.ChartButton.PerformClick()

            Dim expected As DataTable = form._database.QueryTable("SELECT DISTINCT CONF FROM KAT ORDER BY CONF")
            Assert.Equal(String.Join(",", expected.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0)))), settings)
            Dim total As Long = CLng(form._database.QueryScalar("SELECT TCOIN FROM KAT WHERE PNO=24"))
            ' The player rate is the total after play 24 divided by the 24 plays, to one place;
            ' for example, a TCOIN of -240 shows -10.0.
            Assert.Equal(Format(total / 24, "0.0"), rate)
            Assert.Contains("未登録", rival)
            Assert.Empty(Boxes)
        End Using
    End Sub

    <Fact>
    Public Sub TheBatchCheckRecordsSixThousandMachines()
        Using form As MainForm = StartMain()
            Assert.True(form.LoopButton.Visible)
            ' The first machine starts from its own counts, not those of a simulation before it.
            form.GameCountBox.Text = "10000"
            ' This 10000-game run leaves large counts on the engine just before the batch starts.
            form.StartButton.PerformClick()
            form.LoopButton.PerformClick()
            ' The 6000 player rows go to the recorder, while the game's own KAT table stays empty.
            Assert.Equal(6000L, form._sqlRecorder.ExecuteScalar("SELECT COUNT(*) FROM KAT WHERE PLAYER='P'"))
            Assert.Equal(0L, form._database.QueryScalar("SELECT COUNT(*) FROM KAT"))
            ' BatchMode is off again once the loop returns.
            Assert.False(AppState.BatchMode)
            Assert.Empty(Boxes)
            ' The screen is updated again afterwards.
            form.NextGameButton.PerformClick()
            form.Add100Button.PerformClick()
            form.Setting1Button.PerformClick()
            ' A new history row after a guess shows that the screen updates again.
            Assert.Equal(1, Rows(form.HistoryGrid))
        End Using
    End Sub

End Class
