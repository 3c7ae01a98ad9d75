Public Class TermsForm

    Private Sub TermsForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim terms As String
        terms = vbCrLf

        terms = terms & "　■ ご利用規約 ■" & vbCrLf & vbCrLf
        terms = terms & "　　・本プログラムは、設定推測のトレーニング・研究を行うためのものです。" & vbCrLf & vbCrLf
        terms = terms & "　　・本プログラムは、実戦での設定推測を行うものではありません。" & vbCrLf & vbCrLf
        terms = terms & "　　・本プログラムの利用について、作者はいかなる責任も負いません。" & vbCrLf & vbCrLf
        TermsTextBox.Text = terms

    End Sub

    Private Sub AcceptButton_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles AcceptButton.Click
        ' The choice is stored before closing so the caller can read it once the dialog ends.
        ' Closing from the title bar sets neither value, so AppState.TermsAccepted keeps its previous state.
        AppState.TermsAccepted = True
        Me.Close()
    End Sub

    Private Sub DeclineButton_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles DeclineButton.Click
        AppState.TermsAccepted = False
        Me.Close()
    End Sub


End Class
