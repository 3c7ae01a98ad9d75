''' <summary>
''' Drives the main window's menu items through StartMain and checks what each one opens or changes:
''' the manual file beside the executable, the probability table's six rows of odds, the
''' registration dialog that saves a key, and the About window's texts. Dialogs are inspected
''' through OnOpen callbacks, which are set before the menu click that opens them. The registration
''' test rewrites the shared key file and copies gt.dll back over it in its Finally block, so later
''' tests start from the same file.
''' </summary>
Public Class MenuTests

    <Fact>
    Public Sub TheManualIsBesideTheExe()
        Using form As MainForm = StartMain()
            form.ExplanationMenuItem.PerformClick()
            ' The manual's path is built by replacing the executable's file name inside its full
            ' path with man/menu.htm, so it only finds the file when the executable is named
            ' Gets6_JugEx.exe.
            Assert.True(IO.File.Exists(Replace(Application.ExecutablePath, "Gets6_JugEx.exe", "man/menu.htm")))
        End Using
    End Sub

    <Fact>
    Public Sub TheProbabilityTableListsTheOddsOfEachSetting()
        Using form As MainForm = StartMain()
            form.ProbabilityTableMenuItem.PerformClick()
            ' Single fails if the click opened no table or more than one.
            Dim table As ProbabilityTableForm = Application.OpenForms.OfType(Of ProbabilityTableForm)().Single()
            Dim odds As DataTable = CType(table.OddsGrid.DataSource, DataTable)
            Assert.Equal(6, odds.Rows.Count)
            ' Row 0 holds setting 1 and row 5 holds setting 6, and each row is compared as the
            ' strings shown rather than as numbers.
            Assert.Equal(New Object() {"1", "1/287.43", "1/455.11", "1/6.489", "1/33.574"}, odds.Rows(0).ItemArray)
            Assert.Equal(New Object() {"6", "1/268.59", "1/268.59", "1/6.183", "1/33.032"}, odds.Rows(5).ItemArray)
            ' The columns' tag table has a row for each row shown.
            Assert.Equal(6, CType(table.OddsGrid.TableStyles(0).GridColumnStyles(0), HighlightTextColumn).Table.Rows.Count)
            table.Close()
        End Using
    End Sub

    <Fact>
    Public Sub RegistrationSavesTheKeyThatTheNextStartChecks()
        Try
            Using form As MainForm = StartMain()
                Dim code As String = Nothing
                ' The callback is set before the menu click below, because that click is what
                ' opens the dialog; it reads the shown code, then registers with a typed key.
                OnOpen(Of RegistrationDialog)(Sub(dialog)
                                                 code = dialog.CodeBox.Text
                                                 dialog.KeyBox.Text = "QWJEXTYPEDKEY"
                                                 dialog.RegisterButton.PerformClick()
                                             End Sub)
                form.RegistrationMenuItem.PerformClick()
                Assert.NotEqual("", code)
                Assert.Equal(mac.AdapterInfo.GetMac("MINT"), code)
                Assert.StartsWith("シェアウェア登録", Boxes.Single())
                Assert.Equal(New String() {"QWJEXTYPEDKEY"}, IO.File.ReadAllLines(KeyFile))
                ' The status stays at 323, the same value StartTests sees for an unregistered
                ' copy, even though the typed key is now on disk.
                Assert.Equal(323, form._licenseStatus)
            End Using
            ' A second start reads the saved key back from the key file.
            Using form As MainForm = StartMain()
                Assert.Equal("QWJEXTYPEDKEY", form._licenseKey)
                Assert.Equal(323, form._licenseStatus)
            End Using
        Finally
            IO.File.Copy("gt.dll", KeyFile, True)
        End Try
    End Sub

    <Fact>
    Public Sub AboutShowsTheTitleAndTheRegistrationState()
        Using form As MainForm = StartMain()
            Dim texts As String() = Nothing
            ' All five texts are read inside the callback, while the About window is open.
            OnOpen(Of AboutForm)(Sub(about) texts = New String() {about.TitleLabel.Text, about.RegistrationLabel.Text, about.WebsiteLink.Text, about.EmailLabel.Text, about.NoteTextBox.Text})
            form.AboutMenuItem.PerformClick()
            Assert.Contains("設定推測トレーナ", texts(0))
            Assert.Equal("シェアウェア未登録", texts(1))
            Assert.StartsWith("http://", texts(2))
            Assert.Contains("@", texts(3))
            Assert.Equal("", texts(4))
        End Using
    End Sub

End Class
