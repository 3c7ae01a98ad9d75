''' <summary>
''' Runs the simulator from the main window's Start button and checks the counts, rates, medal
''' figures and setting probabilities it shows against AppState and AppState.Engine after the run.
''' Other tests cover bonus counts still at zero, the detail log in data/demelog.txt, the single
''' recorder row of a 10000-game run, and the seed dialog. Fixing AppState.SeedBase, or resetting
''' AppState.PlayNo to replay a play, is how these tests get repeatable games.
''' </summary>
Public Class SimulatorTests

    <Fact>
    Public Sub StartSimulatesTheChosenSettingAndShowsTheResults()
        Using form As MainForm = StartMain()
            ' Choosing setting 4 here is checked afterwards as the engine's CurrentConfig.
            form.SettingCombo.SelectedItem = "4"
            form.GameCountBox.Text = "1000"
            form.StartButton.PerformClick()

            Dim engine As SlotStatistics = AppState.Engine
            Assert.Equal("4", engine.CurrentConfig)
            Assert.Equal("1000", form.GameNumberBox.Text)
            Assert.Equal(CStr(engine.BonusCounts(0)), form.BigCountBox.Text)
            Assert.Equal(CStr(engine.BonusCounts(1)), form.RegCountBox.Text)
            Assert.Equal(CStr(engine.RoleCounts(1)), form.GrapeCountBox.Text)
            ' The grape rate is games per grape to two places; for example, 1000 games with 160
            ' grapes shows 6.25.
            Assert.Equal(Format(1000 / engine.RoleCounts(1), "0.00"), form.GrapeRateBox.Text)
            Assert.Equal(CStr(AppState.Medals), form.MedalBox.Text)
            Assert.Equal(AppState.Medals, AppState.MedalHistory(1000))
            ' The estimate scales the medals from 1000 games to 8000; for example, -120 medals
            ' shows -960.
            Assert.Equal(CStr(CInt(AppState.Medals / 1000 * 8000)), form.MedalEstimateBox.Text)
            ' The rate is measured against a 3000-medal stake; for example, -120 medals gives
            ' (3000 - 120) * 100 / 3000 = 96.00.
            Assert.Equal(Format((3000 + AppState.Medals) * 100 / 3000, "0.00"), form.RateTextBox.Text)
            ' The bonus chart lists every bonus, and the setting probabilities add up to 100.
            Assert.Equal(engine.BonusCounts(0) + engine.BonusCounts(1), AppState.BonusHistory.Count)
            Dim total As Double = 0
            For Each box As TextBox In New TextBox() {form.ProbC1Box, form.ProbC2Box, form.ProbC3Box, form.ProbC4Box, form.ProbC5Box, form.ProbC6Box}
                total += CDbl(box.Text)
            Next
            ' Each box holds a rounded percentage, so the six can add up to a little more or less
            ' than 100; the range allows 0.4 either way.
            Assert.InRange(total, 99.6, 100.4)
            Assert.Empty(Boxes)

            ' A count that is not a number does nothing.
            Dim playNo As Integer = AppState.PlayNo
            form.GameCountBox.Text = "abc"
            form.StartButton.PerformClick()
            ' The play number has not moved, so no play was started, and the game number box still
            ' shows the last run.
            Assert.Equal(playNo, AppState.PlayNo)
            Assert.Equal("1000", form.GameNumberBox.Text)
        End Using
    End Sub

    <Fact>
    Public Sub RatesOfACountStillAtZeroAreBlank()
        Using form As MainForm = StartMain()
            ' A fixed seed base with only 10 games makes the run repeatable and leaves at least
            ' one bonus count at 0, which zeroSeen confirms.
            AppState.SeedBase = 1
            form.GameCountBox.Text = "10"
            form.StartButton.PerformClick()
            Dim zeroSeen As Boolean = False
            For Each pair As TextBox() In New TextBox()() {New TextBox() {form.BigCountBox, form.BigRateBox}, New TextBox() {form.RegCountBox, form.RegRateBox}}
                If pair(0).Text = "0" Then
                    Assert.Equal("", pair(1).Text)
                    zeroSeen = True
                End If
            Next
            Assert.True(zeroSeen)
        End Using
    End Sub

    <Fact>
    Public Sub TheDetailLogHoldsEveryGameAndGoesToNotepad()
        Using form As MainForm = StartMain()
            AppState.SeedBase = 1
            form.DetailLogCheckBox.Checked = True
            form.GameCountBox.Text = "1000"
            form.StartButton.PerformClick()
            Dim log As String = IO.File.ReadAllText("data/demelog.txt")
            Assert.StartsWith("---- START ----", log)
            Assert.Contains("1000:  ", log)
            Assert.Contains("---- 1000G End----", log)
            ' Every bonus in the log is closed by its end line.
            Assert.Contains("---- BIG ----", log)
            ' Splitting on a marker gives one more piece than there are markers, so equal lengths
            ' mean as many starts as ends; the REG end marker is matched with its own spacing.
            Assert.Equal(Split(log, "---- BIG ----").Length, Split(log, "---- BIG End ----").Length)
            Assert.Equal(Split(log, "---- REG ----").Length, Split(log, "---- REG End----").Length)
            ' Joining the boxes makes a failure show their text.
            Assert.Equal("", String.Join(vbLf, Boxes))
        End Using
    End Sub

    <Fact>
    Public Sub Game9000IsRecordedInTheRecorder()
        Using form As MainForm = StartMain()
            form.SettingCombo.SelectedItem = "4"
            form.GameCountBox.Text = "10000"
            form.StartButton.PerformClick()
            Assert.Equal("10000", form.GameNumberBox.Text)
            Dim rows As DataTable = form._sqlRecorder.SelectTable("SELECT PNO, CONF, KIND, GNO FROM DEME")
            ' A 10000-game run leaves exactly one row, and its GNO of 9000 shows that the row is
            ' written at that game, not at the end of the run.
            Assert.Equal(1, rows.Rows.Count)
            Assert.Equal("4", rows.Rows(0)("CONF"))
            Assert.Equal("JugEX", rows.Rows(0)("KIND"))
            Assert.Equal(9000L, rows.Rows(0)("GNO"))
            Assert.Empty(Boxes)
        End Using
    End Sub

    <Fact>
    Public Sub TheSeedDialogSetsTheSeedThatEachPlayIsReplayedFrom()
        Using form As MainForm = StartMain()
            Dim seed As Integer = AppState.SeedBase
            OnOpen(Of RandomSeedDialog)(Sub(dialog)
                                           Assert.Equal(CStr(seed), dialog.SeedBox.Text)
                                           ' With non-numeric text and the fixed box checked, OK
                                           ' leaves the seed base as it was and the fixed flag
                                           ' off.
                                           dialog.SeedBox.Text = "abc"
                                           dialog.FixedSeedCheckBox.Checked = True
                                           dialog.OkButton.PerformClick()
                                       End Sub)
            form.RandomSeedMenuItem.PerformClick()
            Assert.Equal(seed, AppState.SeedBase)
            Assert.False(AppState.FixedSeed)

            OnOpen(Of RandomSeedDialog)(Sub(dialog)
                                           dialog.SeedBox.Text = "4321"
                                           dialog.FixedSeedCheckBox.Checked = True
                                           dialog.OkButton.PerformClick()
                                       End Sub)
            form.RandomSeedMenuItem.PerformClick()
            Assert.Equal(4321, AppState.SeedBase)
            Assert.True(AppState.FixedSeed)

            form.GameCountBox.Text = "2000"
            form.StartButton.PerformClick()
            ' The array is cloned so the first run's values are kept for comparison, whatever the
            ' next Start does to the array.
            Dim first() As Integer = CType(AppState.MedalHistory.Clone(), Integer())
            ' Play number 1 again, with the same seed: the same games.
            AppState.PlayNo = 0
            form.StartButton.PerformClick()
            Assert.Equal(first, AppState.MedalHistory)
            AppState.PlayNo = 0
            ' Raising the seed base by one for the same play number gives a different medal
            ' history.
            AppState.SeedBase = 4322
            form.StartButton.PerformClick()
            Assert.NotEqual(first, AppState.MedalHistory)
        End Using
    End Sub

End Class
