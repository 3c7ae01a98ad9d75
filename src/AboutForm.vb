''' <summary>
''' Fills the about dialog when it loads: a fixed title, registration wording chosen by whether the
''' owning MainForm's license status equals 114, and that form's license key shown only in the
''' registered case, plus contact labels. Clicking the link opens the same site with the system's
''' default handler. The form expects a MainForm as its Owner before Load runs.
''' </summary>
Public Class AboutForm

    Private Sub AboutForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        TitleLabel.Text = "設定推測トレーナ　Lanravik Ver1.01 2008/08/05"
        Dim f1 As MainForm = Me.Owner

        If f1._licenseStatus = 114 Then
            RegistrationLabel.Text = "シェアウェア登録済み  "
            NoteTextBox.Text = f1._licenseKey
        Else
            RegistrationLabel.Text = "シェアウェア未登録"
        End If
        WebsiteLink.Text = "http://www.slot-trainer.example/index.htm"
        EmailLabel.Text = "info@slot-trainer.example"

    End Sub

    Private Sub WebsiteLink_LinkClicked(ByVal sender As Object, _
                                       ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) _
                                       Handles WebsiteLink.LinkClicked
        System.Diagnostics.Process.Start("http://www.slot-trainer.example/index.htm")
    End Sub

End Class
