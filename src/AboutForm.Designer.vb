<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AboutForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents RegistrationLabel As System.Windows.Forms.Label
    Friend WithEvents NoticeLabel As System.Windows.Forms.Label
    Friend WithEvents WebsiteLink As System.Windows.Forms.LinkLabel
    Friend WithEvents NoteTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FooterLabel As System.Windows.Forms.Label
    Friend WithEvents EmailLabel As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.RegistrationLabel = New System.Windows.Forms.Label
        Me.NoticeLabel = New System.Windows.Forms.Label
        Me.NoteTextBox = New System.Windows.Forms.TextBox
        Me.WebsiteLink = New System.Windows.Forms.LinkLabel
        Me.EmailLabel = New System.Windows.Forms.Label
        Me.FooterLabel = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'TitleLabel
        '
        Me.TitleLabel.Location = New System.Drawing.Point(16, 12)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(320, 16)
        Me.TitleLabel.TabIndex = 0
        '
        'RegistrationLabel
        '
        Me.RegistrationLabel.Location = New System.Drawing.Point(16, 36)
        Me.RegistrationLabel.Name = "RegistrationLabel"
        Me.RegistrationLabel.Size = New System.Drawing.Size(320, 16)
        Me.RegistrationLabel.TabIndex = 1
        '
        'NoticeLabel
        '
        Me.NoticeLabel.Location = New System.Drawing.Point(16, 60)
        Me.NoticeLabel.Name = "NoticeLabel"
        Me.NoticeLabel.Size = New System.Drawing.Size(320, 28)
        Me.NoticeLabel.TabIndex = 2
        Me.NoticeLabel.Text = "本プログラムはシェアウェアです。登録すると勝男くんが動作します。"
        '
        'NoteTextBox
        '
        Me.NoteTextBox.Location = New System.Drawing.Point(16, 92)
        Me.NoteTextBox.Name = "NoteTextBox"
        Me.NoteTextBox.ReadOnly = True
        Me.NoteTextBox.Size = New System.Drawing.Size(320, 19)
        Me.NoteTextBox.TabIndex = 3
        Me.NoteTextBox.TabStop = False
        '
        'WebsiteLink
        '
        Me.WebsiteLink.Location = New System.Drawing.Point(16, 120)
        Me.WebsiteLink.Name = "WebsiteLink"
        Me.WebsiteLink.Size = New System.Drawing.Size(320, 16)
        Me.WebsiteLink.TabIndex = 4
        '
        'EmailLabel
        '
        Me.EmailLabel.Location = New System.Drawing.Point(16, 140)
        Me.EmailLabel.Name = "EmailLabel"
        Me.EmailLabel.Size = New System.Drawing.Size(320, 16)
        Me.EmailLabel.TabIndex = 5
        '
        'FooterLabel
        '
        Me.FooterLabel.Location = New System.Drawing.Point(16, 164)
        Me.FooterLabel.Name = "FooterLabel"
        Me.FooterLabel.Size = New System.Drawing.Size(320, 16)
        Me.FooterLabel.TabIndex = 6
        Me.FooterLabel.Text = "ご意見・ご感想はメールでお寄せください。"
        '
        'AboutForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(352, 192)
        Me.Controls.Add(Me.FooterLabel)
        Me.Controls.Add(Me.EmailLabel)
        Me.Controls.Add(Me.WebsiteLink)
        Me.Controls.Add(Me.NoteTextBox)
        Me.Controls.Add(Me.NoticeLabel)
        Me.Controls.Add(Me.RegistrationLabel)
        Me.Controls.Add(Me.TitleLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AboutForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "バージョン情報"
        Me.ResumeLayout(False)

    End Sub

End Class
