''' <summary>
''' The rules the simulations rest on: the payout table and its draws, the setting
''' probabilities, and the rival's list of machine settings.
''' </summary>
Public Class EngineTests

    ''' <summary>
    ''' Each test takes a fresh engine loaded from data/JugEX.dat under the working folder, so
    ''' counts never carry over between tests.
    ''' </summary>
    Private Function Loaded() As SlotStatistics
        Dim engine As New SlotStatistics()
        engine.LoadFile("data/JugEX.dat")
        Return engine
    End Function

    <Fact>
    Public Sub TheTableFillsOneCellPerWeightAndEndsInNormalPlay()
        Dim engine As SlotStatistics = Loaded()
        Assert.Equal("JugEX", engine.Title)
        Assert.Equal("N", engine.CurrentPlayer)
        Assert.Equal(330, engine.GetPrizeValue("BIG"))
        Assert.Equal(90, engine.GetPrizeValue("REG"))
        Assert.ThrowsAny(Of Exception)(Function() engine.GetPrizeValue("X"))

        Dim counts As New Dictionary(Of String, Integer)
        ' Cells 0 to 65535 form the draw table of player index 0 at setting "6". An entry's cell
        ' count is its weight out of 65536, so 10599 grape cells is about one in 6.18.
        For cell As Integer = 0 To 65535
            Dim entry As String = engine.Slots(0, engine.ConfigNames.IndexOf("6"), cell)
            If entry <> "" Then counts(entry) = If(counts.ContainsKey(entry), counts(entry), 0) + 1
        Next
        Assert.Equal(244, counts("X:BIG:0"))
        Assert.Equal(244, counts("X:REG:0"))
        Assert.Equal(10599, counts("B:X:7"))
        Assert.Equal(1984, counts("C:X:2"))
        ' One past the last cell is expected to give Nothing rather than throw.
        Assert.Equal(Nothing, engine.Slots(0, 0, 65536))
    End Sub

    <Fact>
    Public Sub SpinsAreCountedByRoleAndBonusInNormalPlayAndApartInBonusPlay()
        Dim engine As SlotStatistics = Loaded()
        engine.CurrentPlayer = "N"
        engine.CurrentConfig = "6"
        Dim role, bonus As String
        Dim payout, misses As Integer
        ' The test expects each spin to be counted once, as a role, a bonus or a miss paying 0, so
        ' the three tallies must add up to the 30000 spins.
        For spin As Integer = 1 To 30000
            engine.RecordSpin(spin, role, bonus, payout)
            If role = "X" And bonus = "X" Then
                Assert.Equal(0, payout)
                misses += 1
            End If
        Next
        Assert.Equal(30000, engine.RoleCounts.Sum() + engine.BonusCounts.Sum() + misses)
        ' Grapes are drawn 10599 times in 65536: about 4852 in 30000 spins, give or take 63.
        Assert.InRange(engine.RoleCounts(engine.RoleNames.IndexOf("B")), 4852 - 320, 4852 + 320)
        Assert.Equal(0, engine.FlagCounts.Sum())

        Dim normal() As Integer = CType(engine.RoleCounts.Clone(), Integer())
        ' With player "B", the spins go to FlagCounts and leave RoleCounts as they were, and 850
        ' to 980 of 1000 spins are expected to be grapes.
        engine.CurrentPlayer = "B"
        For spin As Integer = 1 To 1000
            engine.RecordSpin(spin, role, bonus, payout)
        Next
        Assert.Equal(normal, engine.RoleCounts)
        Assert.InRange(engine.FlagCounts(engine.RoleNames.IndexOf("B")), 850, 980)

        engine.ClearCounts()
        Assert.Equal(0, engine.RoleCounts.Sum() + engine.BonusCounts.Sum() + engine.FlagCounts.Sum())

        ' A player the table does not hold is an error, not a repeat of the last spin.
        engine.CurrentPlayer = "Z"
        Assert.ThrowsAny(Of Exception)(Sub() engine.RecordSpin(1, role, bonus, payout))
    End Sub

    <Fact>
    Public Sub ALaterTableReplacesTheNamesAndIsReadToItsThousandthLine()
        Dim engine As SlotStatistics = Loaded()
        Dim path As String = IO.Path.GetTempFileName()
        ' 1100 records are written so that RecordCount can be shown stopping at 1000.
        Dim lines As New List(Of String) From {"T", "1,1,1,1", "Q", "9", "R", "BIG", "10"}
        For record As Integer = 1 To 1100
            lines.Add(record & ",Q,9,R,,0,0,1,1")
        Next
        IO.File.WriteAllLines(path, lines)
        engine.LoadFile(path)

        ' Only the new table's player is left, so loading replaces names rather than adding to
        ' them.
        Assert.Equal(New Object() {"Q"}, engine.PlayerNames.ToArray())
        Assert.Equal(10, engine.GetPrizeValue("BIG"))
        Assert.Equal(1000, engine.RecordCount)
        Dim filled As Integer = 0
        For cell As Integer = 0 To 65535
            If engine.Slots(0, 0, cell) <> "" Then filled += 1
        Next
        Assert.Equal(993, filled)
        IO.File.Delete(path)
    End Sub

    <Fact>
    Public Sub SettingProbabilitiesFollowTheCounts()
        Dim model As New ProbabilityModel()
        model._gameCount = 8000
        model._bigCount = 32    ' one in 250: more than any setting draws
        model._regCount = 16    ' one in 500: fewer than any setting draws
        Dim big As ArrayList = model.GetBigProbabilities()
        Dim reg As ArrayList = model.GetRegProbabilities()
        ' Each list spreads 100 percent over the settings, within 0.001. A BIG rate above every
        ' setting's rate peaks at the last index, and a REG rate below all of them peaks at the
        ' first.
        Assert.InRange(big.Cast(Of Double)().Sum(), 99.999, 100.001)
        Assert.Equal(5, big.IndexOf(big.Cast(Of Double)().Max()))
        Assert.Equal(0, reg.IndexOf(reg.Cast(Of Double)().Max()))
        Dim combined As ArrayList = model.GetCombinedProbabilities()
        Assert.InRange(combined.Cast(Of Double)().Sum(), 99.999, 100.001)

        ' 6000 games with 970 grapes is about one in 6.19 and is expected to point to the last
        ' setting. A symbol "R" is expected to give NaN.
        Dim grapes As ArrayList = model.GetSymbolProbabilities("B", 6000, 970)
        Assert.Equal(5, grapes.IndexOf(grapes.Cast(Of Double)().Max()))
        Assert.True(Double.IsNaN(CDbl(model.GetSymbolProbabilities("R", 6000, 970)(0))))

        ' Past 10000 games, both lists are expected to be Nothing.
        model._gameCount = 10001
        Assert.Null(model.GetBigProbabilities())
        Assert.Null(model.GetCombinedProbabilities())
    End Sub

    <Fact>
    Public Sub EveryTwelveMachinesHoldEachSettingTwice()
        Using form As MainForm = StartMain()
            ' The monitor built for 100 is expected to hold 101 to 200 settings. Each whole block
            ' of 12 holds every setting from 1 to 6 twice, while a trailing partial block is not
            ' checked: 150 entries give 12 blocks and leave 6 unchecked.
            Dim monitor As New SessionMonitor(form, 100)
            Assert.InRange(monitor._digits.Count, 101, 200)
            For block As Integer = 0 To monitor._digits.Count \ 12 - 1
                Dim settings As List(Of Integer) = monitor._digits.GetRange(block * 12, 12).Cast(Of Integer)().ToList()
                For setting As Integer = 1 To 6
                    Assert.Equal(2, settings.Where(Function(s) s = setting).Count())
                Next
            Next
        End Using
    End Sub

End Class
