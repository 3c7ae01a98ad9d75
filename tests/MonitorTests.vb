''' <summary>
''' The rival's alerts: SessionMonitor.CheckAlerts on the counts of the machine in play, each
''' report written as the rival's KAT row with its reason.
''' </summary>
Public Class MonitorTests

    Private _form As MainForm
    Private _monitor As SessionMonitor

    Private Sub Start()
        _form = StartMain()
        _form._licenseStatus = 114
        _monitor = New SessionMonitor(_form, 100)
        _monitor._combinedProbabilities = New ArrayList(New Double() {10, 10, 20, 20, 20, 20})
        ' A machine in play, as StartMachine leaves it.
        AppState.Engine.CurrentConfig = "3"
        AppState.Engine.ClearCounts()
        AppState.Medals = 0
    End Sub

    ''' <summary>Sets the counts at game games, checks, and gives the reasons reported so far.</summary>
    Private Function Check(ByVal games As Integer, ByVal grape As Integer, ByVal big As Integer, ByVal reg As Integer) As String
        AppState.GameNo = games
        AppState.Engine.RoleCounts(AppState.Engine.RoleNames.IndexOf("B")) = grape
        AppState.Engine.BonusCounts(AppState.Engine.PrizeNames.IndexOf("BIG")) = big
        AppState.Engine.BonusCounts(AppState.Engine.PrizeNames.IndexOf("REG")) = reg
        _monitor.CheckAlerts()
        Return String.Join(",", _form._database.QueryTable("SELECT REASON FROM KAT WHERE PLAYER='K'").Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))))
    End Function

    <Fact>
    Public Sub FewGrapesAreReportedAtHundredGameMarksOnceAMachine()
        Start()
        Using _form
            Assert.Equal("", Check(499, 20, 0, 0))
            Assert.Equal("", Check(501, 20, 0, 0))
            Assert.Equal("ブドウ", Check(500, 53, 0, 0))
            Assert.True(_monitor._reported)
            Assert.Equal("ブドウ", Check(600, 0, 0, 0))
            Assert.Empty(Boxes)
        End Using
    End Sub

    <Fact>
    Public Sub FewBonusesDenyAHighSetting()
        Start()
        Using _form
            ' Enough grapes and bonuses at 1300 games; at 1400 no REG is below the REG bound.
            Assert.Equal("", Check(1300, 230, 5, 0))
            Assert.Equal("高設定否定", Check(1400, 230, 5, 0))
        End Using
        Start()
        Using _form
            ' No bonus by game 800: reported at the third mark below the bound, not before.
            Assert.Equal("", Check(800, 200, 0, 0))
            Assert.Equal("", Check(900, 200, 0, 0))
            Assert.Equal("高設定否定", Check(1000, 200, 0, 0))
        End Using
    End Sub

    <Fact>
    Public Sub LossesLowSettingsAndAFullRunAreReported()
        Start()
        Using _form
            AppState.Medals = -500
            For mark As Integer = 1 To 6
                Assert.Equal("", Check(5000, 800, 20, 10))
            Next
            Assert.Equal("損切り", Check(5000, 800, 20, 10))
        End Using
        Start()
        Using _form
            _monitor._combinedProbabilities = New ArrayList(New Double() {40, 23, 10, 10, 10, 7})
            Assert.Equal("低設定濃厚", Check(400, 80, 1, 1))
        End Using
        Start()
        Using _form
            Assert.Equal("", Check(6900, 1100, 25, 20))
            Assert.Equal("完走", Check(7000, 1100, 25, 20))
        End Using
    End Sub

End Class
