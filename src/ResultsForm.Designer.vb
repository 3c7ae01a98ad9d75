Partial Class ResultsForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer
    Friend WithEvents PlayerGrid As System.Windows.Forms.DataGrid
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents OpponentGrid As System.Windows.Forms.DataGrid
    Friend WithEvents PlayerRateBox As System.Windows.Forms.TextBox
    Friend WithEvents OpponentRateBox As System.Windows.Forms.TextBox
    Friend WithEvents OpponentNameLabel As System.Windows.Forms.Label
    Friend WithEvents CoinsPerGameLabel As System.Windows.Forms.Label
    Friend WithEvents CoinsPerSpinLabel As System.Windows.Forms.Label
    Friend WithEvents PlayerLabel As System.Windows.Forms.Label
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないで下さい。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.PlayerGrid = New System.Windows.Forms.DataGrid
        Me.CloseButton = New System.Windows.Forms.Button
        Me.OpponentGrid = New System.Windows.Forms.DataGrid
        Me.PlayerRateBox = New System.Windows.Forms.TextBox
        Me.OpponentRateBox = New System.Windows.Forms.TextBox
        Me.OpponentNameLabel = New System.Windows.Forms.Label
        Me.CoinsPerGameLabel = New System.Windows.Forms.Label
        Me.CoinsPerSpinLabel = New System.Windows.Forms.Label
        Me.PlayerLabel = New System.Windows.Forms.Label
        CType(Me.PlayerGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OpponentGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGrid1
        '
        Me.PlayerGrid.CaptionText = "Player"
        Me.PlayerGrid.DataMember = ""
        Me.PlayerGrid.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.PlayerGrid.Location = New System.Drawing.Point(16, 40)
        Me.PlayerGrid.Name = "DataGrid1"
        Me.PlayerGrid.Size = New System.Drawing.Size(450, 136)
        Me.PlayerGrid.TabIndex = 0
        Me.PlayerGrid.TabStop = False
        '
        'Button1
        '
        Me.CloseButton.Location = New System.Drawing.Point(392, 344)
        Me.CloseButton.Name = "Button1"
        Me.CloseButton.TabIndex = 2
        Me.CloseButton.Text = "閉じる"
        '
        'DataGrid2
        '
        Me.OpponentGrid.CaptionText = "勝男くん"
        Me.OpponentGrid.DataMember = ""
        Me.OpponentGrid.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.OpponentGrid.Location = New System.Drawing.Point(16, 200)
        Me.OpponentGrid.Name = "DataGrid2"
        Me.OpponentGrid.Size = New System.Drawing.Size(450, 136)
        Me.OpponentGrid.TabIndex = 3
        Me.OpponentGrid.TabStop = False
        '
        'TextBox1
        '
        Me.PlayerRateBox.Location = New System.Drawing.Point(65, 12)
        Me.PlayerRateBox.Name = "TextBox1"
        Me.PlayerRateBox.Size = New System.Drawing.Size(63, 19)
        Me.PlayerRateBox.TabIndex = 4
        Me.PlayerRateBox.TabStop = False
        Me.PlayerRateBox.Text = ""
        Me.PlayerRateBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox2
        '
        Me.OpponentRateBox.Location = New System.Drawing.Point(264, 12)
        Me.OpponentRateBox.Name = "TextBox2"
        Me.OpponentRateBox.Size = New System.Drawing.Size(64, 19)
        Me.OpponentRateBox.TabIndex = 5
        Me.OpponentRateBox.TabStop = False
        Me.OpponentRateBox.Text = ""
        Me.OpponentRateBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.OpponentNameLabel.Location = New System.Drawing.Point(216, 18)
        Me.OpponentNameLabel.Name = "Label1"
        Me.OpponentNameLabel.Size = New System.Drawing.Size(48, 23)
        Me.OpponentNameLabel.TabIndex = 6
        Me.OpponentNameLabel.Text = "勝男くん"
        '
        'Label2
        '
        Me.CoinsPerGameLabel.Location = New System.Drawing.Point(136, 19)
        Me.CoinsPerGameLabel.Name = "Label2"
        Me.CoinsPerGameLabel.Size = New System.Drawing.Size(48, 23)
        Me.CoinsPerGameLabel.TabIndex = 6
        Me.CoinsPerGameLabel.Text = "枚/台"
        '
        'Label3
        '
        Me.CoinsPerSpinLabel.Location = New System.Drawing.Point(334, 19)
        Me.CoinsPerSpinLabel.Name = "Label3"
        Me.CoinsPerSpinLabel.Size = New System.Drawing.Size(48, 23)
        Me.CoinsPerSpinLabel.TabIndex = 6
        Me.CoinsPerSpinLabel.Text = "枚/台"
        '
        'Label4
        '
        Me.PlayerLabel.Location = New System.Drawing.Point(24, 16)
        Me.PlayerLabel.Name = "Label4"
        Me.PlayerLabel.Size = New System.Drawing.Size(48, 23)
        Me.PlayerLabel.TabIndex = 6
        Me.PlayerLabel.Text = "Player"
        '
        'seiseki
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(488, 373)
        Me.Controls.Add(Me.OpponentRateBox)
        Me.Controls.Add(Me.PlayerRateBox)
        Me.Controls.Add(Me.OpponentGrid)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.PlayerGrid)
        Me.Controls.Add(Me.OpponentNameLabel)
        Me.Controls.Add(Me.PlayerLabel)
        Me.Controls.Add(Me.CoinsPerGameLabel)
        Me.Controls.Add(Me.CoinsPerSpinLabel)
        Me.Name = "seiseki"
        Me.Text = "立回り成績表"
        CType(Me.PlayerGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OpponentGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
