Public Class RandomSeedDialog

    Private Sub RandomSeedDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SeedBox.Text = CStr(AppState.SeedBase)
        FixedSeedCheckBox.Checked = AppState.FixedSeed
    End Sub

    ''' <summary>
    ''' Sets the base seed every simulated machine is seeded from, and whether GameStart keeps
    ''' the generator as it is. A seed that is not a number changes nothing.
    ''' </summary>
    Private Sub OkButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Try
            If IsNumeric(SeedBox.Text) = False Then Return
            AppState.SeedBase = CInt(SeedBox.Text)
            AppState.FixedSeed = FixedSeedCheckBox.Checked
            Me.Close()
        Catch ex As Exception
            MsgBox("エラーが発生しました。" & vbCrLf & "お手数ですがやり直してください。", MsgBoxStyle.Exclamation, "エラー")
        End Try
    End Sub

    Private Sub CloseButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

End Class
