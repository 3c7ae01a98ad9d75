Public Class ProbabilityTableForm

    Private _formatter As New GridFormatter

    ''' <summary>
    ''' One row per setting with the "one in N" odds of BIG, REG, grape and cherry that
    ''' ProbabilityModel weighs the settings by.
    ''' </summary>
    Private Sub ProbabilityTableForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim model As New ProbabilityModel()
        Dim odds As New DataTable("ODDS")

        For Each column As String In New String() {"CONF", "BIG", "REG", "B", "C"}
            odds.Columns.Add(column)
        Next
        For i As Integer = 1 To 6
            odds.Rows.Add(i, "1/" & model._bigRates(i), "1/" & model._regRates(i), "1/" & model._bRates(i), "1/" & model._cRates(i))
        Next

        _formatter.ResetFromTable(odds)
        OddsGrid.DataSource = odds
        _formatter.IsEditable = False
        _formatter.ApplyTableStyle(OddsGrid, "GOMI1", New String() {"設定", "BIG", "REG", "ブドウ", "チェリー"}, _
            New String() {"L", "L", "L", "L", "L"}, New Integer() {40, 70, 70, 70, 70})
    End Sub

    Private Sub CloseButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

End Class
