<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RandomSeedDialog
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

    Friend WithEvents SeedLabel As System.Windows.Forms.Label
    Friend WithEvents SeedBox As System.Windows.Forms.TextBox
    Friend WithEvents FixedSeedCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SeedLabel = New System.Windows.Forms.Label
        Me.SeedBox = New System.Windows.Forms.TextBox
        Me.FixedSeedCheckBox = New System.Windows.Forms.CheckBox
        Me.OkButton = New System.Windows.Forms.Button
        Me.CloseButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'SeedLabel
        '
        Me.SeedLabel.Location = New System.Drawing.Point(16, 16)
        Me.SeedLabel.Name = "SeedLabel"
        Me.SeedLabel.Size = New System.Drawing.Size(80, 16)
        Me.SeedLabel.TabIndex = 0
        Me.SeedLabel.Text = "乱数シード"
        '
        'SeedBox
        '
        Me.SeedBox.Location = New System.Drawing.Point(96, 12)
        Me.SeedBox.Name = "SeedBox"
        Me.SeedBox.Size = New System.Drawing.Size(96, 19)
        Me.SeedBox.TabIndex = 1
        '
        'FixedSeedCheckBox
        '
        Me.FixedSeedCheckBox.Location = New System.Drawing.Point(16, 40)
        Me.FixedSeedCheckBox.Name = "FixedSeedCheckBox"
        Me.FixedSeedCheckBox.Size = New System.Drawing.Size(200, 20)
        Me.FixedSeedCheckBox.TabIndex = 2
        Me.FixedSeedCheckBox.Text = "立ち回りの乱数を固定する"
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(60, 72)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.TabIndex = 3
        Me.OkButton.Text = "OK"
        '
        'CloseButton
        '
        Me.CloseButton.Location = New System.Drawing.Point(140, 72)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.TabIndex = 4
        Me.CloseButton.Text = "キャンセル"
        '
        'RandomSeedDialog
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(232, 104)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.FixedSeedCheckBox)
        Me.Controls.Add(Me.SeedBox)
        Me.Controls.Add(Me.SeedLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RandomSeedDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "乱数シード設定"
        Me.ResumeLayout(False)

    End Sub

End Class
