<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RegistrationDialog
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

    Friend WithEvents CodeLabel As System.Windows.Forms.Label
    Friend WithEvents CodeBox As System.Windows.Forms.TextBox
    Friend WithEvents KeyLabel As System.Windows.Forms.Label
    Friend WithEvents KeyBox As System.Windows.Forms.TextBox
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend WithEvents RegisterButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CodeLabel = New System.Windows.Forms.Label
        Me.CodeBox = New System.Windows.Forms.TextBox
        Me.KeyLabel = New System.Windows.Forms.Label
        Me.KeyBox = New System.Windows.Forms.TextBox
        Me.NoteLabel = New System.Windows.Forms.Label
        Me.RegisterButton = New System.Windows.Forms.Button
        Me.CloseButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'CodeLabel
        '
        Me.CodeLabel.Location = New System.Drawing.Point(16, 16)
        Me.CodeLabel.Name = "CodeLabel"
        Me.CodeLabel.Size = New System.Drawing.Size(96, 16)
        Me.CodeLabel.TabIndex = 0
        Me.CodeLabel.Text = "マシンコード"
        '
        'CodeBox
        '
        Me.CodeBox.Location = New System.Drawing.Point(112, 12)
        Me.CodeBox.Name = "CodeBox"
        Me.CodeBox.ReadOnly = True
        Me.CodeBox.Size = New System.Drawing.Size(232, 19)
        Me.CodeBox.TabIndex = 1
        Me.CodeBox.TabStop = False
        '
        'KeyLabel
        '
        Me.KeyLabel.Location = New System.Drawing.Point(16, 44)
        Me.KeyLabel.Name = "KeyLabel"
        Me.KeyLabel.Size = New System.Drawing.Size(96, 16)
        Me.KeyLabel.TabIndex = 2
        Me.KeyLabel.Text = "登録キー"
        '
        'KeyBox
        '
        Me.KeyBox.Location = New System.Drawing.Point(112, 40)
        Me.KeyBox.Name = "KeyBox"
        Me.KeyBox.Size = New System.Drawing.Size(232, 19)
        Me.KeyBox.TabIndex = 3
        '
        'NoteLabel
        '
        Me.NoteLabel.Location = New System.Drawing.Point(16, 68)
        Me.NoteLabel.Name = "NoteLabel"
        Me.NoteLabel.Size = New System.Drawing.Size(328, 28)
        Me.NoteLabel.TabIndex = 4
        Me.NoteLabel.Text = "マシンコードを作者に送ると登録キーが届きます。登録は次回の起動から有効です。"
        '
        'RegisterButton
        '
        Me.RegisterButton.Location = New System.Drawing.Point(188, 104)
        Me.RegisterButton.Name = "RegisterButton"
        Me.RegisterButton.TabIndex = 5
        Me.RegisterButton.Text = "登録"
        '
        'CloseButton
        '
        Me.CloseButton.Location = New System.Drawing.Point(268, 104)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.TabIndex = 6
        Me.CloseButton.Text = "閉じる"
        '
        'RegistrationDialog
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(360, 136)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.RegisterButton)
        Me.Controls.Add(Me.NoteLabel)
        Me.Controls.Add(Me.KeyBox)
        Me.Controls.Add(Me.KeyLabel)
        Me.Controls.Add(Me.CodeBox)
        Me.Controls.Add(Me.CodeLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RegistrationDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "シェアウェア登録"
        Me.ResumeLayout(False)

    End Sub

End Class
