Public Class RegistrationDialog

    Private Sub RegistrationDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The code a user sends to get a key: MainForm.check compares the key with it.
        CodeBox.Text = mac.AdapterInfo.GetMac("MINT")
    End Sub

    ''' <summary>
    ''' Writes the key as the single line of the key file beside the exe. check() reads it at
    ''' the next start; nothing here changes the registration state.
    ''' </summary>
    Private Sub RegisterButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RegisterButton.Click
        Dim fileNo As Integer

        Try
            fileNo = FreeFile()
            FileOpen(fileNo, Replace(Application.ExecutablePath, "Gets6_JugEx.exe", "gt.dll"), OpenMode.Output, OpenAccess.Write)
            PrintLine(fileNo, KeyBox.Text)
            FileClose(fileNo)
            MsgBox("登録キーを保存しました。次回の起動から有効になります。", MsgBoxStyle.Information, "シェアウェア登録")
            Me.Close()
        Catch ex As Exception
            MsgBox("エラーが発生しました。" & vbCrLf & "お手数ですがやり直してください。", MsgBoxStyle.Exclamation, "エラー")
        End Try
    End Sub

    Private Sub CloseButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

End Class
