''' <summary>
''' Plays the setting-guessing trainer through the main window: a new machine, games added in steps
''' of 100, 500 and 1000, then a guess on one of six setting buttons. Each guess is scored, stored
''' as a GAME row, and shown in the history grid and the average score. The reset test answers the
''' confirmation through Answer, first with No and then with Yes.
''' </summary>
Public Class TrainerTests

    Private Function SettingButton(ByVal form As MainForm, ByVal setting As Integer) As Button
        ' The setting, 1 to 6, picks one of the six buttons, counting from index 0.
        Return New Button() {form.Setting1Button, form.Setting2Button, form.Setting3Button, form.Setting4Button, form.Setting5Button, form.Setting6Button}(setting - 1)
    End Function

    <Fact>
    Public Sub AGuessIsScoredShownAndStored()
        Using form As MainForm = StartMain()
            form.NextGameButton.PerformClick()
            Dim setting As Integer = CInt(AppState.Engine.CurrentConfig)
            Assert.InRange(setting, 1, 6)
            Assert.Equal("100", form.SpinCountBox.Text)
            form.Add100Button.PerformClick()
            ' Each 100 games takes one from the count: 100 - 1 - 5 - 10 leaves 84 after adding
            ' 100, 500 and 1000 games, 1600 in all.
            Assert.Equal("99", form.SpinCountBox.Text)
            form.Add500Button.PerformClick()
            Assert.Equal("94", form.SpinCountBox.Text)
            form.Add1000Button.PerformClick()
            Assert.Equal("84", form.SpinCountBox.Text)
            Assert.Equal("1600", form.GameNumberBox.Text)

            SettingButton(form, setting).PerformClick()
            Assert.Equal(Color.Red, SettingButton(form, setting).BackColor)
            Assert.False(form.Setting1Button.Enabled)
            Assert.Equal(1, Rows(form.HistoryGrid))
            Dim row As DataRow = form._database.QueryTable("SELECT * FROM GAME WHERE PNO=1").Rows(0)
            ' A right guess scores the 84 left, and the running total starts at that same 84.
            Assert.Equal(New Object() {1L, 1600L, CLng(setting), CLng(setting), 84L, 84L}, row.ItemArray)
            Assert.Equal("84.0", form.AverageScoreBox.Text)

            ' The next machine is play 2; a wrong guess scores 0 and keeps the total.
            form.NextGameButton.PerformClick()
            Assert.Equal(2, AppState.PlayNo)
            form.Add100Button.PerformClick()
            ' Any setting other than the machine's own counts as a wrong guess.
            Dim wrong As Integer = If(AppState.Engine.CurrentConfig = "1", 2, 1)
            SettingButton(form, wrong).PerformClick()
            Assert.Equal(New Object() {0L, 84L}, form._database.QueryTable("SELECT POINT, TOTAL FROM GAME WHERE PNO=2").Rows(0).ItemArray)
            ' The average is the total over the plays: 84 / 2 = 42.0.
            Assert.Equal("42.0", form.AverageScoreBox.Text)
            Assert.Equal(2, Rows(form.HistoryGrid))
            Assert.Empty(Boxes)
        End Using
    End Sub

    <Fact>
    Public Sub ResetDeletesTheHistoryButTheStartingRow()
        Using form As MainForm = StartMain()
            form.NextGameButton.PerformClick()
            form.Add100Button.PerformClick()
            form.Setting1Button.PerformClick()
            Assert.Equal(1, Rows(form.HistoryGrid))

            Answer = DialogResult.No
            form.ResetHistoryButton.PerformClick()
            ' Answering No keeps the history.
            Assert.Equal(1, Rows(form.HistoryGrid))

            Answer = DialogResult.Yes
            form.ResetHistoryButton.PerformClick()
            Assert.Equal(0, Rows(form.HistoryGrid))
            ' The highest PNO left is 0, so the reset keeps the starting row, which the grid does
            ' not show.
            Assert.Equal(0L, form._database.QueryScalar("SELECT MAX(PNO) FROM GAME"))
            Assert.Equal(2, Boxes.Count)
            Assert.StartsWith("履歴削除", Boxes(1))
        End Using
    End Sub

End Class
