''' <summary>
''' Checks the program's start-up through StartMain. Accepting the terms shows the main window and
''' its buttons, declining them ends the program, and the license status and key come from the key
''' file. The history test writes a GAME row in one window and reads it back in a second window
''' started with fresh:=False, so the row must survive between starts. The license test rewrites and
''' then deletes the key file, and copies gt.dll back over it in Finally.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub AcceptingTheTermsOpensTheMainWindowWithTheHistoryFromGame()
        Using form As MainForm = StartMain()
            Assert.True(AppState.TermsAccepted)
            Assert.True(form.Visible)
            Assert.True(form.StartButton.Visible And form.NextGameButton.Visible And form.GameStartButton.Visible)
            form._database.ExecuteNonQuery("INSERT INTO GAME VALUES (1, 300, 2, 2, 97, 97)")
            form.Close()
        End Using
        Using form As MainForm = StartMain(fresh:=False)
            ' The next start shows what GAME holds above PNO 0.
            Assert.Equal(1, Rows(form.HistoryGrid))
            ' Database integers come back as Long, so the expected row is written with Long
            ' values.
            Assert.Equal(New Object() {1L, 300L, 2L, 2L, 97L, 97L}, CType(form.HistoryGrid.DataSource, DataTable).Rows(0).ItemArray)
            Assert.Empty(Boxes)
        End Using
    End Sub

    <Fact>
    Public Sub DecliningTheTermsEndsTheProgramCleanly()
        Dim form As MainForm = StartMain(accept:=False)
        ' Pending window messages run first, so the declined start has finished disposing the form
        ' before it is checked.
        Application.DoEvents()
        Assert.False(AppState.TermsAccepted)
        Assert.True(form.IsDisposed)
        Assert.Empty(Boxes)
    End Sub

    <Fact>
    Public Sub AnUnregisteredCopyStaysUnregistered()
        Try
            Using form As MainForm = StartMain()
                Assert.Equal(323, form._licenseStatus)
                Assert.Contains("未登録", form.RivalGrid.CaptionText)
                Assert.Empty(Boxes)
            End Using
            ' A key made for another machine's adapter.
            IO.File.WriteAllText(KeyFile, "ABCJEX1234567890AB" & vbCrLf)
            Using form As MainForm = StartMain()
                Assert.Equal("ABCJEX1234567890AB", form._licenseKey)
                Assert.Equal(323, form._licenseStatus)
            End Using
            ' No key file at all: an error box, and still unregistered.
            IO.File.Delete(KeyFile)
            Using form As MainForm = StartMain()
                Assert.Equal(323, form._licenseStatus)
                ' With no key file, the start shows exactly one box, and it begins with the error
                ' text.
                Assert.StartsWith("エラー", Boxes.Single())
            End Using
        Finally
            IO.File.Copy("gt.dll", KeyFile, True)
        End Try
    End Sub

    <Fact>
    Public Sub ExitEndsTheProgram()
        Dim form As MainForm = StartMain()
        form.ExitMenuItem.PerformClick()
        Assert.True(form.IsDisposed)
    End Sub

End Class
