Partial Class MainForm
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents StartButton As System.Windows.Forms.Button
    Friend WithEvents GameCountBox As System.Windows.Forms.TextBox
    Friend WithEvents MedalBox As System.Windows.Forms.TextBox
    Friend WithEvents SettingLabel As System.Windows.Forms.Label
    Friend WithEvents SettingCombo As System.Windows.Forms.ComboBox
    Friend WithEvents GameCountLabel As System.Windows.Forms.Label
    Friend WithEvents MedalLabel As System.Windows.Forms.Label
    Friend WithEvents BigLabel As System.Windows.Forms.Label
    Friend WithEvents RegLabel As System.Windows.Forms.Label
    Friend WithEvents GrapeLabel As System.Windows.Forms.Label
    Friend WithEvents CherryLabel As System.Windows.Forms.Label
    Friend WithEvents BigCountBox As System.Windows.Forms.TextBox
    Friend WithEvents RegCountBox As System.Windows.Forms.TextBox
    Friend WithEvents BigRateBox As System.Windows.Forms.TextBox
    Friend WithEvents RegRateBox As System.Windows.Forms.TextBox
    Friend WithEvents GameNumberBox As System.Windows.Forms.TextBox
    Friend WithEvents GrapeCountBox As System.Windows.Forms.TextBox
    Friend WithEvents CherryCountBox As System.Windows.Forms.TextBox
    Friend WithEvents GrapeRateBox As System.Windows.Forms.TextBox
    Friend WithEvents CherryRateBox As System.Windows.Forms.TextBox
    Friend WithEvents MedalEstimateBox As System.Windows.Forms.TextBox
    Friend WithEvents BaseCoinLabel As System.Windows.Forms.Label
    Friend WithEvents NextGameButton As System.Windows.Forms.Button
    Friend WithEvents Add100Button As System.Windows.Forms.Button
    Friend WithEvents Add500Button As System.Windows.Forms.Button
    Friend WithEvents Add1000Button As System.Windows.Forms.Button
    Friend WithEvents ResetHistoryButton As System.Windows.Forms.Button
    Friend WithEvents SpinCountBox As System.Windows.Forms.TextBox
    Friend WithEvents BonusGroup As System.Windows.Forms.GroupBox
    Friend WithEvents BonusGameLabel As System.Windows.Forms.Label
    Friend WithEvents AverageScoreBox As System.Windows.Forms.TextBox
    Friend WithEvents AverageScoreLabel As System.Windows.Forms.Label
    Friend WithEvents Setting1Button As System.Windows.Forms.Button
    Friend WithEvents Setting2Button As System.Windows.Forms.Button
    Friend WithEvents Setting3Button As System.Windows.Forms.Button
    Friend WithEvents Setting4Button As System.Windows.Forms.Button
    Friend WithEvents Setting5Button As System.Windows.Forms.Button
    Friend WithEvents Setting6Button As System.Windows.Forms.Button
    Friend WithEvents SettingGroup As System.Windows.Forms.GroupBox
    Friend WithEvents HistoryGrid As System.Windows.Forms.DataGrid
    Friend WithEvents ScoreLabel As System.Windows.Forms.Label
    Friend WithEvents DetailLogCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents MenuBar As System.Windows.Forms.MainMenu
    Friend WithEvents FileMenu As System.Windows.Forms.MenuItem
    Friend WithEvents ExitMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents HelpMenu As System.Windows.Forms.MenuItem
    Friend WithEvents ExplanationMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents ProbabilityTableMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents AboutMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents GameStartButton As System.Windows.Forms.Button
    Friend WithEvents KatAdd100Button As System.Windows.Forms.Button
    Friend WithEvents KatAdd500Button As System.Windows.Forms.Button
    Friend WithEvents KatAdd1000Button As System.Windows.Forms.Button
    Friend WithEvents KatResetHistoryButton As System.Windows.Forms.Button
    Friend WithEvents NextMachineButton As System.Windows.Forms.Button
    Friend WithEvents PlayerGrid As System.Windows.Forms.DataGrid
    Friend WithEvents RivalGrid As System.Windows.Forms.DataGrid
    Friend WithEvents ScoreUnitLabel As System.Windows.Forms.Label
    Friend WithEvents PlayerTotalBox As System.Windows.Forms.TextBox
    Friend WithEvents RivalTotalBox As System.Windows.Forms.TextBox
    Friend WithEvents PlayerLabel As System.Windows.Forms.Label
    Friend WithEvents RivalNameLabel As System.Windows.Forms.Label
    Friend WithEvents RivalUnitLabel As System.Windows.Forms.Label
    Friend WithEvents PlayerUnitLabel As System.Windows.Forms.Label
    Friend WithEvents LoopButton As System.Windows.Forms.Button
    Friend WithEvents ProbA1Box As System.Windows.Forms.TextBox
    Friend WithEvents ProbA2Box As System.Windows.Forms.TextBox
    Friend WithEvents ProbabilityGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ProbA3Box As System.Windows.Forms.TextBox
    Friend WithEvents ProbA4Box As System.Windows.Forms.TextBox
    Friend WithEvents ProbA5Box As System.Windows.Forms.TextBox
    Friend WithEvents ProbA6Box As System.Windows.Forms.TextBox
    Friend WithEvents Row1Label As System.Windows.Forms.Label
    Friend WithEvents Row2Label As System.Windows.Forms.Label
    Friend WithEvents Row3Label As System.Windows.Forms.Label
    Friend WithEvents Row4Label As System.Windows.Forms.Label
    Friend WithEvents Row5Label As System.Windows.Forms.Label
    Friend WithEvents Row6Label As System.Windows.Forms.Label
    Friend WithEvents ProbB6Box As System.Windows.Forms.TextBox
    Friend WithEvents ProbB5Box As System.Windows.Forms.TextBox
    Friend WithEvents ProbB4Box As System.Windows.Forms.TextBox
    Friend WithEvents ProbB3Box As System.Windows.Forms.TextBox
    Friend WithEvents ProbB2Box As System.Windows.Forms.TextBox
    Friend WithEvents ProbB1Box As System.Windows.Forms.TextBox
    Friend WithEvents ProbC6Box As System.Windows.Forms.TextBox
    Friend WithEvents ProbC5Box As System.Windows.Forms.TextBox
    Friend WithEvents ProbC4Box As System.Windows.Forms.TextBox
    Friend WithEvents ProbC3Box As System.Windows.Forms.TextBox
    Friend WithEvents ProbC2Box As System.Windows.Forms.TextBox
    Friend WithEvents ProbC1Box As System.Windows.Forms.TextBox
    Friend WithEvents ColumnHeaderLabel As System.Windows.Forms.Label
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents SettingTrainerLabel As System.Windows.Forms.Label
    Friend WithEvents StrategyLabel As System.Windows.Forms.Label
    Friend WithEvents RegistrationMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents SettingsMenu As System.Windows.Forms.MenuItem
    Friend WithEvents RandomSeedMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents ChartButton As System.Windows.Forms.Button
    Friend WithEvents RateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ProbD6Box As System.Windows.Forms.TextBox
    Friend WithEvents ProbD5Box As System.Windows.Forms.TextBox
    Friend WithEvents ProbD4Box As System.Windows.Forms.TextBox
    Friend WithEvents ProbD3Box As System.Windows.Forms.TextBox
    Friend WithEvents ProbD2Box As System.Windows.Forms.TextBox
    Friend WithEvents ProbD1Box As System.Windows.Forms.TextBox
    Friend WithEvents DebugTextBox As System.Windows.Forms.TextBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.StartButton = New System.Windows.Forms.Button
        Me.GameCountBox = New System.Windows.Forms.TextBox
        Me.MedalBox = New System.Windows.Forms.TextBox
        Me.SettingLabel = New System.Windows.Forms.Label
        Me.SettingCombo = New System.Windows.Forms.ComboBox
        Me.GameCountLabel = New System.Windows.Forms.Label
        Me.MedalLabel = New System.Windows.Forms.Label
        Me.BigLabel = New System.Windows.Forms.Label
        Me.RegLabel = New System.Windows.Forms.Label
        Me.GrapeLabel = New System.Windows.Forms.Label
        Me.CherryLabel = New System.Windows.Forms.Label
        Me.BigCountBox = New System.Windows.Forms.TextBox
        Me.RegCountBox = New System.Windows.Forms.TextBox
        Me.BigRateBox = New System.Windows.Forms.TextBox
        Me.RegRateBox = New System.Windows.Forms.TextBox
        Me.GameNumberBox = New System.Windows.Forms.TextBox
        Me.GrapeCountBox = New System.Windows.Forms.TextBox
        Me.CherryCountBox = New System.Windows.Forms.TextBox
        Me.GrapeRateBox = New System.Windows.Forms.TextBox
        Me.CherryRateBox = New System.Windows.Forms.TextBox
        Me.MedalEstimateBox = New System.Windows.Forms.TextBox
        Me.BaseCoinLabel = New System.Windows.Forms.Label
        Me.NextGameButton = New System.Windows.Forms.Button
        Me.Add100Button = New System.Windows.Forms.Button
        Me.Add500Button = New System.Windows.Forms.Button
        Me.Add1000Button = New System.Windows.Forms.Button
        Me.ResetHistoryButton = New System.Windows.Forms.Button
        Me.SpinCountBox = New System.Windows.Forms.TextBox
        Me.BonusGroup = New System.Windows.Forms.GroupBox
        Me.BonusGameLabel = New System.Windows.Forms.Label
        Me.AverageScoreBox = New System.Windows.Forms.TextBox
        Me.AverageScoreLabel = New System.Windows.Forms.Label
        Me.Setting1Button = New System.Windows.Forms.Button
        Me.Setting2Button = New System.Windows.Forms.Button
        Me.Setting3Button = New System.Windows.Forms.Button
        Me.Setting4Button = New System.Windows.Forms.Button
        Me.Setting5Button = New System.Windows.Forms.Button
        Me.Setting6Button = New System.Windows.Forms.Button
        Me.SettingGroup = New System.Windows.Forms.GroupBox
        Me.HistoryGrid = New System.Windows.Forms.DataGrid
        Me.ScoreLabel = New System.Windows.Forms.Label
        Me.DetailLogCheckBox = New System.Windows.Forms.CheckBox
        Me.MenuBar = New System.Windows.Forms.MainMenu
        Me.FileMenu = New System.Windows.Forms.MenuItem
        Me.ExitMenuItem = New System.Windows.Forms.MenuItem
        Me.SettingsMenu = New System.Windows.Forms.MenuItem
        Me.RandomSeedMenuItem = New System.Windows.Forms.MenuItem
        Me.HelpMenu = New System.Windows.Forms.MenuItem
        Me.ExplanationMenuItem = New System.Windows.Forms.MenuItem
        Me.ProbabilityTableMenuItem = New System.Windows.Forms.MenuItem
        Me.RegistrationMenuItem = New System.Windows.Forms.MenuItem
        Me.AboutMenuItem = New System.Windows.Forms.MenuItem
        Me.GameStartButton = New System.Windows.Forms.Button
        Me.KatAdd100Button = New System.Windows.Forms.Button
        Me.KatAdd500Button = New System.Windows.Forms.Button
        Me.KatAdd1000Button = New System.Windows.Forms.Button
        Me.KatResetHistoryButton = New System.Windows.Forms.Button
        Me.NextMachineButton = New System.Windows.Forms.Button
        Me.PlayerGrid = New System.Windows.Forms.DataGrid
        Me.RivalGrid = New System.Windows.Forms.DataGrid
        Me.ScoreUnitLabel = New System.Windows.Forms.Label
        Me.PlayerTotalBox = New System.Windows.Forms.TextBox
        Me.RivalTotalBox = New System.Windows.Forms.TextBox
        Me.PlayerLabel = New System.Windows.Forms.Label
        Me.RivalNameLabel = New System.Windows.Forms.Label
        Me.RivalUnitLabel = New System.Windows.Forms.Label
        Me.PlayerUnitLabel = New System.Windows.Forms.Label
        Me.LoopButton = New System.Windows.Forms.Button
        Me.ProbA1Box = New System.Windows.Forms.TextBox
        Me.ProbA2Box = New System.Windows.Forms.TextBox
        Me.ProbabilityGroup = New System.Windows.Forms.GroupBox
        Me.ProbD6Box = New System.Windows.Forms.TextBox
        Me.ProbD5Box = New System.Windows.Forms.TextBox
        Me.ProbD4Box = New System.Windows.Forms.TextBox
        Me.ProbD3Box = New System.Windows.Forms.TextBox
        Me.ProbD2Box = New System.Windows.Forms.TextBox
        Me.ProbD1Box = New System.Windows.Forms.TextBox
        Me.ProbC6Box = New System.Windows.Forms.TextBox
        Me.ProbC5Box = New System.Windows.Forms.TextBox
        Me.ProbC4Box = New System.Windows.Forms.TextBox
        Me.ProbC3Box = New System.Windows.Forms.TextBox
        Me.ProbC2Box = New System.Windows.Forms.TextBox
        Me.ProbC1Box = New System.Windows.Forms.TextBox
        Me.ProbB6Box = New System.Windows.Forms.TextBox
        Me.ProbB5Box = New System.Windows.Forms.TextBox
        Me.ProbB4Box = New System.Windows.Forms.TextBox
        Me.ProbB3Box = New System.Windows.Forms.TextBox
        Me.ProbB2Box = New System.Windows.Forms.TextBox
        Me.ProbB1Box = New System.Windows.Forms.TextBox
        Me.ProbA6Box = New System.Windows.Forms.TextBox
        Me.ProbA5Box = New System.Windows.Forms.TextBox
        Me.ProbA4Box = New System.Windows.Forms.TextBox
        Me.ProbA3Box = New System.Windows.Forms.TextBox
        Me.Row6Label = New System.Windows.Forms.Label
        Me.Row5Label = New System.Windows.Forms.Label
        Me.Row4Label = New System.Windows.Forms.Label
        Me.Row2Label = New System.Windows.Forms.Label
        Me.Row1Label = New System.Windows.Forms.Label
        Me.Row3Label = New System.Windows.Forms.Label
        Me.ColumnHeaderLabel = New System.Windows.Forms.Label
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.SettingTrainerLabel = New System.Windows.Forms.Label
        Me.StrategyLabel = New System.Windows.Forms.Label
        Me.ChartButton = New System.Windows.Forms.Button
        Me.RateTextBox = New System.Windows.Forms.TextBox
        Me.DebugTextBox = New System.Windows.Forms.TextBox
        Me.BonusGroup.SuspendLayout()
        Me.SettingGroup.SuspendLayout()
        CType(Me.HistoryGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PlayerGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RivalGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ProbabilityGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'StartButton
        '
        Me.StartButton.Location = New System.Drawing.Point(270, 48)
        Me.StartButton.Name = "Button1"
        Me.StartButton.TabIndex = 0
        Me.StartButton.Text = "Start"
        '
        'GameCountBox
        '
        Me.GameCountBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GameCountBox.Location = New System.Drawing.Point(206, 50)
        Me.GameCountBox.Name = "TextBox1"
        Me.GameCountBox.Size = New System.Drawing.Size(56, 19)
        Me.GameCountBox.TabIndex = 2
        Me.GameCountBox.Text = ""
        Me.GameCountBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'MedalBox
        '
        Me.MedalBox.Location = New System.Drawing.Point(64, 105)
        Me.MedalBox.Name = "TextBox2"
        Me.MedalBox.Size = New System.Drawing.Size(64, 19)
        Me.MedalBox.TabIndex = 3
        Me.MedalBox.Text = ""
        Me.MedalBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SettingLabel
        '
        Me.SettingLabel.Location = New System.Drawing.Point(33, 58)
        Me.SettingLabel.Name = "Label1"
        Me.SettingLabel.Size = New System.Drawing.Size(40, 16)
        Me.SettingLabel.TabIndex = 9
        Me.SettingLabel.Text = "設定"
        '
        'SettingCombo
        '
        Me.SettingCombo.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SettingCombo.Location = New System.Drawing.Point(64, 50)
        Me.SettingCombo.Name = "ComboBox1"
        Me.SettingCombo.Size = New System.Drawing.Size(56, 20)
        Me.SettingCombo.TabIndex = 10
        Me.SettingCombo.Text = "ComboBox1"
        '
        'GameCountLabel
        '
        Me.GameCountLabel.Location = New System.Drawing.Point(150, 58)
        Me.GameCountLabel.Name = "Label2"
        Me.GameCountLabel.Size = New System.Drawing.Size(48, 16)
        Me.GameCountLabel.TabIndex = 9
        Me.GameCountLabel.Text = "ゲーム数"
        '
        'MedalLabel
        '
        Me.MedalLabel.Location = New System.Drawing.Point(16, 113)
        Me.MedalLabel.Name = "Label3"
        Me.MedalLabel.Size = New System.Drawing.Size(48, 16)
        Me.MedalLabel.TabIndex = 9
        Me.MedalLabel.Text = "メダル数"
        '
        'BigLabel
        '
        Me.BigLabel.Location = New System.Drawing.Point(19, 16)
        Me.BigLabel.Name = "Label4"
        Me.BigLabel.Size = New System.Drawing.Size(48, 16)
        Me.BigLabel.TabIndex = 11
        Me.BigLabel.Text = "BIG"
        '
        'RegLabel
        '
        Me.RegLabel.Location = New System.Drawing.Point(76, 16)
        Me.RegLabel.Name = "Label5"
        Me.RegLabel.Size = New System.Drawing.Size(48, 16)
        Me.RegLabel.TabIndex = 12
        Me.RegLabel.Text = "REG"
        '
        'GrapeLabel
        '
        Me.GrapeLabel.Location = New System.Drawing.Point(124, 16)
        Me.GrapeLabel.Name = "Label8"
        Me.GrapeLabel.Size = New System.Drawing.Size(48, 16)
        Me.GrapeLabel.TabIndex = 15
        Me.GrapeLabel.Text = "ブドウ"
        '
        'CherryLabel
        '
        Me.CherryLabel.Location = New System.Drawing.Point(175, 16)
        Me.CherryLabel.Name = "Label9"
        Me.CherryLabel.Size = New System.Drawing.Size(48, 16)
        Me.CherryLabel.TabIndex = 16
        Me.CherryLabel.Text = "チェリー"
        '
        'BigCountBox
        '
        Me.BigCountBox.Location = New System.Drawing.Point(17, 32)
        Me.BigCountBox.Name = "TextBox3"
        Me.BigCountBox.Size = New System.Drawing.Size(40, 19)
        Me.BigCountBox.TabIndex = 21
        Me.BigCountBox.Text = ""
        Me.BigCountBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'RegCountBox
        '
        Me.RegCountBox.Location = New System.Drawing.Point(73, 32)
        Me.RegCountBox.Name = "TextBox4"
        Me.RegCountBox.Size = New System.Drawing.Size(40, 19)
        Me.RegCountBox.TabIndex = 21
        Me.RegCountBox.Text = ""
        Me.RegCountBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'BigRateBox
        '
        Me.BigRateBox.Location = New System.Drawing.Point(17, 56)
        Me.BigRateBox.Name = "TextBox7"
        Me.BigRateBox.Size = New System.Drawing.Size(40, 19)
        Me.BigRateBox.TabIndex = 24
        Me.BigRateBox.Text = ""
        Me.BigRateBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'RegRateBox
        '
        Me.RegRateBox.Location = New System.Drawing.Point(73, 56)
        Me.RegRateBox.Name = "TextBox8"
        Me.RegRateBox.Size = New System.Drawing.Size(40, 19)
        Me.RegRateBox.TabIndex = 25
        Me.RegRateBox.Text = ""
        Me.RegRateBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GameNumberBox
        '
        Me.GameNumberBox.Location = New System.Drawing.Point(64, 79)
        Me.GameNumberBox.Name = "TextBox11"
        Me.GameNumberBox.Size = New System.Drawing.Size(64, 19)
        Me.GameNumberBox.TabIndex = 26
        Me.GameNumberBox.Text = ""
        Me.GameNumberBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GrapeCountBox
        '
        Me.GrapeCountBox.Location = New System.Drawing.Point(124, 32)
        Me.GrapeCountBox.Name = "TextBox12"
        Me.GrapeCountBox.Size = New System.Drawing.Size(40, 19)
        Me.GrapeCountBox.TabIndex = 31
        Me.GrapeCountBox.Text = ""
        Me.GrapeCountBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CherryCountBox
        '
        Me.CherryCountBox.Location = New System.Drawing.Point(175, 32)
        Me.CherryCountBox.Name = "TextBox13"
        Me.CherryCountBox.Size = New System.Drawing.Size(40, 19)
        Me.CherryCountBox.TabIndex = 32
        Me.CherryCountBox.Text = ""
        Me.CherryCountBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GrapeRateBox
        '
        Me.GrapeRateBox.Location = New System.Drawing.Point(124, 56)
        Me.GrapeRateBox.Name = "TextBox15"
        Me.GrapeRateBox.Size = New System.Drawing.Size(40, 19)
        Me.GrapeRateBox.TabIndex = 27
        Me.GrapeRateBox.Text = ""
        Me.GrapeRateBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CherryRateBox
        '
        Me.CherryRateBox.Location = New System.Drawing.Point(175, 56)
        Me.CherryRateBox.Name = "TextBox16"
        Me.CherryRateBox.Size = New System.Drawing.Size(40, 19)
        Me.CherryRateBox.TabIndex = 28
        Me.CherryRateBox.Text = ""
        Me.CherryRateBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'MedalEstimateBox
        '
        Me.MedalEstimateBox.Location = New System.Drawing.Point(160, 105)
        Me.MedalEstimateBox.Name = "TextBox25"
        Me.MedalEstimateBox.Size = New System.Drawing.Size(56, 19)
        Me.MedalEstimateBox.TabIndex = 40
        Me.MedalEstimateBox.Text = ""
        Me.MedalEstimateBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'BaseCoinLabel
        '
        Me.BaseCoinLabel.Location = New System.Drawing.Point(216, 113)
        Me.BaseCoinLabel.Name = "Label14"
        Me.BaseCoinLabel.Size = New System.Drawing.Size(48, 16)
        Me.BaseCoinLabel.TabIndex = 9
        Me.BaseCoinLabel.Text = "@8000G"
        '
        'NextGameButton
        '
        Me.NextGameButton.Location = New System.Drawing.Point(405, 89)
        Me.NextGameButton.Name = "Button8"
        Me.NextGameButton.TabIndex = 41
        Me.NextGameButton.Text = "NextGame"
        '
        'Add100Button
        '
        Me.Add100Button.Enabled = False
        Me.Add100Button.Location = New System.Drawing.Point(405, 121)
        Me.Add100Button.Name = "Button9"
        Me.Add100Button.TabIndex = 42
        Me.Add100Button.Text = "+100G"
        '
        'Add500Button
        '
        Me.Add500Button.Enabled = False
        Me.Add500Button.Location = New System.Drawing.Point(405, 153)
        Me.Add500Button.Name = "Button10"
        Me.Add500Button.TabIndex = 43
        Me.Add500Button.Text = "+500G"
        '
        'Add1000Button
        '
        Me.Add1000Button.Enabled = False
        Me.Add1000Button.Location = New System.Drawing.Point(405, 185)
        Me.Add1000Button.Name = "Button11"
        Me.Add1000Button.TabIndex = 44
        Me.Add1000Button.Text = "+1000G"
        '
        'ResetHistoryButton
        '
        Me.ResetHistoryButton.Location = New System.Drawing.Point(589, 193)
        Me.ResetHistoryButton.Name = "Button12"
        Me.ResetHistoryButton.TabIndex = 45
        Me.ResetHistoryButton.Text = "履歴リセット"
        '
        'SpinCountBox
        '
        Me.SpinCountBox.Location = New System.Drawing.Point(437, 54)
        Me.SpinCountBox.Name = "TextBox26"
        Me.SpinCountBox.Size = New System.Drawing.Size(64, 19)
        Me.SpinCountBox.TabIndex = 46
        Me.SpinCountBox.Text = ""
        Me.SpinCountBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'BonusGroup
        '
        Me.BonusGroup.Controls.Add(Me.RegRateBox)
        Me.BonusGroup.Controls.Add(Me.BigRateBox)
        Me.BonusGroup.Controls.Add(Me.RegCountBox)
        Me.BonusGroup.Controls.Add(Me.BigCountBox)
        Me.BonusGroup.Controls.Add(Me.RegLabel)
        Me.BonusGroup.Controls.Add(Me.BigLabel)
        Me.BonusGroup.Controls.Add(Me.GrapeRateBox)
        Me.BonusGroup.Controls.Add(Me.CherryRateBox)
        Me.BonusGroup.Controls.Add(Me.GrapeCountBox)
        Me.BonusGroup.Controls.Add(Me.CherryCountBox)
        Me.BonusGroup.Controls.Add(Me.GrapeLabel)
        Me.BonusGroup.Controls.Add(Me.CherryLabel)
        Me.BonusGroup.Location = New System.Drawing.Point(16, 137)
        Me.BonusGroup.Name = "GroupBox1"
        Me.BonusGroup.Size = New System.Drawing.Size(240, 88)
        Me.BonusGroup.TabIndex = 47
        Me.BonusGroup.TabStop = False
        Me.BonusGroup.Text = "ボーナス･小役"
        '
        'BonusGameLabel
        '
        Me.BonusGameLabel.Location = New System.Drawing.Point(16, 84)
        Me.BonusGameLabel.Name = "Label15"
        Me.BonusGameLabel.Size = New System.Drawing.Size(48, 16)
        Me.BonusGameLabel.TabIndex = 9
        Me.BonusGameLabel.Text = "ゲーム数"
        '
        'AverageScoreBox
        '
        Me.AverageScoreBox.Location = New System.Drawing.Point(581, 54)
        Me.AverageScoreBox.Name = "TextBox27"
        Me.AverageScoreBox.Size = New System.Drawing.Size(56, 19)
        Me.AverageScoreBox.TabIndex = 50
        Me.AverageScoreBox.Text = ""
        Me.AverageScoreBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'AverageScoreLabel
        '
        Me.AverageScoreLabel.Location = New System.Drawing.Point(533, 62)
        Me.AverageScoreLabel.Name = "Label16"
        Me.AverageScoreLabel.Size = New System.Drawing.Size(48, 16)
        Me.AverageScoreLabel.TabIndex = 9
        Me.AverageScoreLabel.Text = "平均点"
        '
        'Setting1Button
        '
        Me.Setting1Button.BackColor = System.Drawing.SystemColors.Control
        Me.Setting1Button.Enabled = False
        Me.Setting1Button.Location = New System.Drawing.Point(16, 24)
        Me.Setting1Button.Name = "Button2"
        Me.Setting1Button.Size = New System.Drawing.Size(24, 23)
        Me.Setting1Button.TabIndex = 51
        Me.Setting1Button.Text = "1"
        '
        'Setting2Button
        '
        Me.Setting2Button.Enabled = False
        Me.Setting2Button.Location = New System.Drawing.Point(48, 24)
        Me.Setting2Button.Name = "Button3"
        Me.Setting2Button.Size = New System.Drawing.Size(24, 23)
        Me.Setting2Button.TabIndex = 51
        Me.Setting2Button.Text = "2"
        '
        'Setting3Button
        '
        Me.Setting3Button.Enabled = False
        Me.Setting3Button.Location = New System.Drawing.Point(80, 24)
        Me.Setting3Button.Name = "Button4"
        Me.Setting3Button.Size = New System.Drawing.Size(24, 23)
        Me.Setting3Button.TabIndex = 51
        Me.Setting3Button.Text = "3"
        '
        'Setting4Button
        '
        Me.Setting4Button.Enabled = False
        Me.Setting4Button.Location = New System.Drawing.Point(16, 56)
        Me.Setting4Button.Name = "Button5"
        Me.Setting4Button.Size = New System.Drawing.Size(24, 23)
        Me.Setting4Button.TabIndex = 51
        Me.Setting4Button.Text = "4"
        '
        'Setting5Button
        '
        Me.Setting5Button.Enabled = False
        Me.Setting5Button.Location = New System.Drawing.Point(48, 56)
        Me.Setting5Button.Name = "Button6"
        Me.Setting5Button.Size = New System.Drawing.Size(24, 23)
        Me.Setting5Button.TabIndex = 51
        Me.Setting5Button.Text = "5"
        '
        'Setting6Button
        '
        Me.Setting6Button.Enabled = False
        Me.Setting6Button.Location = New System.Drawing.Point(80, 56)
        Me.Setting6Button.Name = "Button7"
        Me.Setting6Button.Size = New System.Drawing.Size(24, 23)
        Me.Setting6Button.TabIndex = 51
        Me.Setting6Button.Text = "6"
        '
        'SettingGroup
        '
        Me.SettingGroup.Controls.Add(Me.Setting1Button)
        Me.SettingGroup.Controls.Add(Me.Setting5Button)
        Me.SettingGroup.Controls.Add(Me.Setting3Button)
        Me.SettingGroup.Controls.Add(Me.Setting2Button)
        Me.SettingGroup.Controls.Add(Me.Setting4Button)
        Me.SettingGroup.Controls.Add(Me.Setting6Button)
        Me.SettingGroup.Location = New System.Drawing.Point(541, 89)
        Me.SettingGroup.Name = "GroupBox4"
        Me.SettingGroup.Size = New System.Drawing.Size(120, 96)
        Me.SettingGroup.TabIndex = 52
        Me.SettingGroup.TabStop = False
        Me.SettingGroup.Text = "予想設定"
        '
        'HistoryGrid
        '
        Me.HistoryGrid.DataMember = ""
        Me.HistoryGrid.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.HistoryGrid.Location = New System.Drawing.Point(405, 225)
        Me.HistoryGrid.Name = "DataGrid1"
        Me.HistoryGrid.Size = New System.Drawing.Size(270, 224)
        Me.HistoryGrid.TabIndex = 53
        Me.HistoryGrid.TabStop = False
        '
        'ScoreLabel
        '
        Me.ScoreLabel.Location = New System.Drawing.Point(405, 62)
        Me.ScoreLabel.Name = "Label18"
        Me.ScoreLabel.Size = New System.Drawing.Size(32, 16)
        Me.ScoreLabel.TabIndex = 54
        Me.ScoreLabel.Text = "得点"
        '
        'DetailLogCheckBox
        '
        Me.DetailLogCheckBox.Location = New System.Drawing.Point(272, 79)
        Me.DetailLogCheckBox.Name = "CheckBox1"
        Me.DetailLogCheckBox.Size = New System.Drawing.Size(80, 24)
        Me.DetailLogCheckBox.TabIndex = 56
        Me.DetailLogCheckBox.Text = "出目ログ"
        '
        'MenuBar
        '
        Me.MenuBar.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.FileMenu, Me.SettingsMenu, Me.HelpMenu})
        '
        'FileMenu
        '
        Me.FileMenu.Index = 0
        Me.FileMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ExitMenuItem})
        Me.FileMenu.Text = "ファイル"
        '
        'ExitMenuItem
        '
        Me.ExitMenuItem.Index = 0
        Me.ExitMenuItem.Text = "終了"
        '
        'SettingsMenu
        '
        Me.SettingsMenu.Index = 1
        Me.SettingsMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.RandomSeedMenuItem})
        Me.SettingsMenu.Text = "設定"
        '
        'RandomSeedMenuItem
        '
        Me.RandomSeedMenuItem.Index = 0
        Me.RandomSeedMenuItem.Text = "乱数シード設定"
        '
        'HelpMenu
        '
        Me.HelpMenu.Index = 2
        Me.HelpMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ExplanationMenuItem, Me.ProbabilityTableMenuItem, Me.RegistrationMenuItem, Me.AboutMenuItem})
        Me.HelpMenu.Text = "ヘルプ"
        '
        'ExplanationMenuItem
        '
        Me.ExplanationMenuItem.Index = 0
        Me.ExplanationMenuItem.Text = "解説"
        '
        'ProbabilityTableMenuItem
        '
        Me.ProbabilityTableMenuItem.Index = 1
        Me.ProbabilityTableMenuItem.Text = "確率表"
        '
        'RegistrationMenuItem
        '
        Me.RegistrationMenuItem.Index = 2
        Me.RegistrationMenuItem.Text = "シェアウェア登録"
        '
        'AboutMenuItem
        '
        Me.AboutMenuItem.Index = 3
        Me.AboutMenuItem.Text = "バージョン情報"
        '
        'GameStartButton
        '
        Me.GameStartButton.Location = New System.Drawing.Point(719, 57)
        Me.GameStartButton.Name = "Button16"
        Me.GameStartButton.TabIndex = 62
        Me.GameStartButton.Text = "GameStart"
        '
        'KatAdd100Button
        '
        Me.KatAdd100Button.Enabled = False
        Me.KatAdd100Button.Location = New System.Drawing.Point(719, 89)
        Me.KatAdd100Button.Name = "Button17"
        Me.KatAdd100Button.TabIndex = 63
        Me.KatAdd100Button.Text = "+100G"
        '
        'KatAdd500Button
        '
        Me.KatAdd500Button.Enabled = False
        Me.KatAdd500Button.Location = New System.Drawing.Point(719, 121)
        Me.KatAdd500Button.Name = "Button18"
        Me.KatAdd500Button.TabIndex = 64
        Me.KatAdd500Button.Text = "+500G"
        '
        'KatAdd1000Button
        '
        Me.KatAdd1000Button.Enabled = False
        Me.KatAdd1000Button.Location = New System.Drawing.Point(719, 153)
        Me.KatAdd1000Button.Name = "Button19"
        Me.KatAdd1000Button.TabIndex = 65
        Me.KatAdd1000Button.Text = "+1000G"
        '
        'KatResetHistoryButton
        '
        Me.KatResetHistoryButton.Location = New System.Drawing.Point(719, 193)
        Me.KatResetHistoryButton.Name = "Button20"
        Me.KatResetHistoryButton.TabIndex = 66
        Me.KatResetHistoryButton.Text = "履歴リセット"
        '
        'NextMachineButton
        '
        Me.NextMachineButton.Enabled = False
        Me.NextMachineButton.Location = New System.Drawing.Point(831, 128)
        Me.NextMachineButton.Name = "Button22"
        Me.NextMachineButton.Size = New System.Drawing.Size(144, 23)
        Me.NextMachineButton.TabIndex = 67
        Me.NextMachineButton.Text = "次の台へ"
        '
        'PlayerGrid
        '
        Me.PlayerGrid.CaptionText = "Player"
        Me.PlayerGrid.DataMember = ""
        Me.PlayerGrid.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.PlayerGrid.Location = New System.Drawing.Point(719, 225)
        Me.PlayerGrid.Name = "DataGrid2"
        Me.PlayerGrid.Size = New System.Drawing.Size(270, 224)
        Me.PlayerGrid.TabIndex = 68
        Me.PlayerGrid.TabStop = False
        '
        'RivalGrid
        '
        Me.RivalGrid.CaptionText = "勝男くん"
        Me.RivalGrid.DataMember = ""
        Me.RivalGrid.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.RivalGrid.Location = New System.Drawing.Point(719, 461)
        Me.RivalGrid.Name = "DataGrid3"
        Me.RivalGrid.Size = New System.Drawing.Size(270, 224)
        Me.RivalGrid.TabIndex = 69
        Me.RivalGrid.TabStop = False
        '
        'ScoreUnitLabel
        '
        Me.ScoreUnitLabel.Location = New System.Drawing.Point(645, 62)
        Me.ScoreUnitLabel.Name = "Label17"
        Me.ScoreUnitLabel.Size = New System.Drawing.Size(32, 16)
        Me.ScoreUnitLabel.TabIndex = 70
        Me.ScoreUnitLabel.Text = "/G"
        '
        'PlayerTotalBox
        '
        Me.PlayerTotalBox.Location = New System.Drawing.Point(879, 64)
        Me.PlayerTotalBox.Name = "TextBox29"
        Me.PlayerTotalBox.Size = New System.Drawing.Size(64, 19)
        Me.PlayerTotalBox.TabIndex = 71
        Me.PlayerTotalBox.Text = ""
        Me.PlayerTotalBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'RivalTotalBox
        '
        Me.RivalTotalBox.Location = New System.Drawing.Point(879, 96)
        Me.RivalTotalBox.Name = "TextBox30"
        Me.RivalTotalBox.Size = New System.Drawing.Size(64, 19)
        Me.RivalTotalBox.TabIndex = 71
        Me.RivalTotalBox.Text = ""
        Me.RivalTotalBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PlayerLabel
        '
        Me.PlayerLabel.Location = New System.Drawing.Point(839, 72)
        Me.PlayerLabel.Name = "Label19"
        Me.PlayerLabel.Size = New System.Drawing.Size(40, 16)
        Me.PlayerLabel.TabIndex = 70
        Me.PlayerLabel.Text = "Player"
        '
        'RivalNameLabel
        '
        Me.RivalNameLabel.Location = New System.Drawing.Point(831, 104)
        Me.RivalNameLabel.Name = "Label20"
        Me.RivalNameLabel.Size = New System.Drawing.Size(48, 16)
        Me.RivalNameLabel.TabIndex = 72
        Me.RivalNameLabel.Text = "勝男くん"
        '
        'RivalUnitLabel
        '
        Me.RivalUnitLabel.Location = New System.Drawing.Point(951, 104)
        Me.RivalUnitLabel.Name = "Label21"
        Me.RivalUnitLabel.Size = New System.Drawing.Size(27, 16)
        Me.RivalUnitLabel.TabIndex = 72
        Me.RivalUnitLabel.Text = "枚"
        '
        'PlayerUnitLabel
        '
        Me.PlayerUnitLabel.Location = New System.Drawing.Point(951, 72)
        Me.PlayerUnitLabel.Name = "Label22"
        Me.PlayerUnitLabel.Size = New System.Drawing.Size(26, 16)
        Me.PlayerUnitLabel.TabIndex = 72
        Me.PlayerUnitLabel.Text = "枚"
        '
        'LoopButton
        '
        Me.LoopButton.Location = New System.Drawing.Point(831, 160)
        Me.LoopButton.Name = "Button21"
        Me.LoopButton.Size = New System.Drawing.Size(144, 23)
        Me.LoopButton.TabIndex = 73
        Me.LoopButton.Text = "1000回ループ"
        Me.LoopButton.Visible = False
        '
        'ProbA1Box
        '
        Me.ProbA1Box.Location = New System.Drawing.Point(24, 38)
        Me.ProbA1Box.Name = "TextBox31"
        Me.ProbA1Box.Size = New System.Drawing.Size(32, 19)
        Me.ProbA1Box.TabIndex = 74
        Me.ProbA1Box.Text = ""
        Me.ProbA1Box.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ProbA2Box
        '
        Me.ProbA2Box.Location = New System.Drawing.Point(24, 64)
        Me.ProbA2Box.Name = "TextBox32"
        Me.ProbA2Box.Size = New System.Drawing.Size(32, 19)
        Me.ProbA2Box.TabIndex = 74
        Me.ProbA2Box.Text = ""
        Me.ProbA2Box.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ProbabilityGroup
        '
        Me.ProbabilityGroup.Controls.Add(Me.ProbD6Box)
        Me.ProbabilityGroup.Controls.Add(Me.ProbD5Box)
        Me.ProbabilityGroup.Controls.Add(Me.ProbD4Box)
        Me.ProbabilityGroup.Controls.Add(Me.ProbD3Box)
        Me.ProbabilityGroup.Controls.Add(Me.ProbD2Box)
        Me.ProbabilityGroup.Controls.Add(Me.ProbD1Box)
        Me.ProbabilityGroup.Controls.Add(Me.ProbC6Box)
        Me.ProbabilityGroup.Controls.Add(Me.ProbC5Box)
        Me.ProbabilityGroup.Controls.Add(Me.ProbC4Box)
        Me.ProbabilityGroup.Controls.Add(Me.ProbC3Box)
        Me.ProbabilityGroup.Controls.Add(Me.ProbC2Box)
        Me.ProbabilityGroup.Controls.Add(Me.ProbC1Box)
        Me.ProbabilityGroup.Controls.Add(Me.ProbB6Box)
        Me.ProbabilityGroup.Controls.Add(Me.ProbB5Box)
        Me.ProbabilityGroup.Controls.Add(Me.ProbB4Box)
        Me.ProbabilityGroup.Controls.Add(Me.ProbB3Box)
        Me.ProbabilityGroup.Controls.Add(Me.ProbB2Box)
        Me.ProbabilityGroup.Controls.Add(Me.ProbB1Box)
        Me.ProbabilityGroup.Controls.Add(Me.ProbA6Box)
        Me.ProbabilityGroup.Controls.Add(Me.ProbA5Box)
        Me.ProbabilityGroup.Controls.Add(Me.ProbA4Box)
        Me.ProbabilityGroup.Controls.Add(Me.ProbA3Box)
        Me.ProbabilityGroup.Controls.Add(Me.ProbA1Box)
        Me.ProbabilityGroup.Controls.Add(Me.ProbA2Box)
        Me.ProbabilityGroup.Controls.Add(Me.Row6Label)
        Me.ProbabilityGroup.Controls.Add(Me.Row5Label)
        Me.ProbabilityGroup.Controls.Add(Me.Row4Label)
        Me.ProbabilityGroup.Controls.Add(Me.Row2Label)
        Me.ProbabilityGroup.Controls.Add(Me.Row1Label)
        Me.ProbabilityGroup.Controls.Add(Me.Row3Label)
        Me.ProbabilityGroup.Controls.Add(Me.ColumnHeaderLabel)
        Me.ProbabilityGroup.Location = New System.Drawing.Point(184, 241)
        Me.ProbabilityGroup.Name = "GroupBox5"
        Me.ProbabilityGroup.Size = New System.Drawing.Size(192, 200)
        Me.ProbabilityGroup.TabIndex = 75
        Me.ProbabilityGroup.TabStop = False
        Me.ProbabilityGroup.Text = "設定確率 (10000Gまで)"
        '
        'ProbD6Box
        '
        Me.ProbD6Box.Location = New System.Drawing.Point(144, 164)
        Me.ProbD6Box.Name = "TextBox66"
        Me.ProbD6Box.Size = New System.Drawing.Size(32, 19)
        Me.ProbD6Box.TabIndex = 100
        Me.ProbD6Box.Text = ""
        Me.ProbD6Box.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ProbD5Box
        '
        Me.ProbD5Box.Location = New System.Drawing.Point(144, 139)
        Me.ProbD5Box.Name = "TextBox65"
        Me.ProbD5Box.Size = New System.Drawing.Size(32, 19)
        Me.ProbD5Box.TabIndex = 99
        Me.ProbD5Box.Text = ""
        Me.ProbD5Box.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ProbD4Box
        '
        Me.ProbD4Box.Location = New System.Drawing.Point(144, 113)
        Me.ProbD4Box.Name = "TextBox64"
        Me.ProbD4Box.Size = New System.Drawing.Size(32, 19)
        Me.ProbD4Box.TabIndex = 98
        Me.ProbD4Box.Text = ""
        Me.ProbD4Box.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ProbD3Box
        '
        Me.ProbD3Box.Location = New System.Drawing.Point(144, 88)
        Me.ProbD3Box.Name = "TextBox63"
        Me.ProbD3Box.Size = New System.Drawing.Size(32, 19)
        Me.ProbD3Box.TabIndex = 97
        Me.ProbD3Box.Text = ""
        Me.ProbD3Box.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ProbD2Box
        '
        Me.ProbD2Box.Location = New System.Drawing.Point(144, 63)
        Me.ProbD2Box.Name = "TextBox62"
        Me.ProbD2Box.Size = New System.Drawing.Size(32, 19)
        Me.ProbD2Box.TabIndex = 95
        Me.ProbD2Box.Text = ""
        Me.ProbD2Box.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ProbD1Box
        '
        Me.ProbD1Box.Location = New System.Drawing.Point(144, 38)
        Me.ProbD1Box.Name = "TextBox61"
        Me.ProbD1Box.Size = New System.Drawing.Size(32, 19)
        Me.ProbD1Box.TabIndex = 96
        Me.ProbD1Box.Text = ""
        Me.ProbD1Box.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ProbC6Box
        '
        Me.ProbC6Box.Location = New System.Drawing.Point(104, 164)
        Me.ProbC6Box.Name = "TextBox43"
        Me.ProbC6Box.Size = New System.Drawing.Size(32, 19)
        Me.ProbC6Box.TabIndex = 94
        Me.ProbC6Box.Text = ""
        Me.ProbC6Box.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ProbC5Box
        '
        Me.ProbC5Box.Location = New System.Drawing.Point(104, 138)
        Me.ProbC5Box.Name = "TextBox44"
        Me.ProbC5Box.Size = New System.Drawing.Size(32, 19)
        Me.ProbC5Box.TabIndex = 93
        Me.ProbC5Box.Text = ""
        Me.ProbC5Box.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ProbC4Box
        '
        Me.ProbC4Box.Location = New System.Drawing.Point(104, 113)
        Me.ProbC4Box.Name = "TextBox45"
        Me.ProbC4Box.Size = New System.Drawing.Size(32, 19)
        Me.ProbC4Box.TabIndex = 92
        Me.ProbC4Box.Text = ""
        Me.ProbC4Box.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ProbC3Box
        '
        Me.ProbC3Box.Location = New System.Drawing.Point(104, 88)
        Me.ProbC3Box.Name = "TextBox46"
        Me.ProbC3Box.Size = New System.Drawing.Size(32, 19)
        Me.ProbC3Box.TabIndex = 91
        Me.ProbC3Box.Text = ""
        Me.ProbC3Box.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ProbC2Box
        '
        Me.ProbC2Box.Location = New System.Drawing.Point(104, 64)
        Me.ProbC2Box.Name = "TextBox47"
        Me.ProbC2Box.Size = New System.Drawing.Size(32, 19)
        Me.ProbC2Box.TabIndex = 89
        Me.ProbC2Box.Text = ""
        Me.ProbC2Box.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ProbC1Box
        '
        Me.ProbC1Box.Location = New System.Drawing.Point(104, 38)
        Me.ProbC1Box.Name = "TextBox48"
        Me.ProbC1Box.Size = New System.Drawing.Size(32, 19)
        Me.ProbC1Box.TabIndex = 90
        Me.ProbC1Box.Text = ""
        Me.ProbC1Box.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ProbB6Box
        '
        Me.ProbB6Box.Location = New System.Drawing.Point(64, 164)
        Me.ProbB6Box.Name = "TextBox37"
        Me.ProbB6Box.Size = New System.Drawing.Size(32, 19)
        Me.ProbB6Box.TabIndex = 88
        Me.ProbB6Box.Text = ""
        Me.ProbB6Box.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ProbB5Box
        '
        Me.ProbB5Box.Location = New System.Drawing.Point(64, 138)
        Me.ProbB5Box.Name = "TextBox38"
        Me.ProbB5Box.Size = New System.Drawing.Size(32, 19)
        Me.ProbB5Box.TabIndex = 87
        Me.ProbB5Box.Text = ""
        Me.ProbB5Box.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ProbB4Box
        '
        Me.ProbB4Box.Location = New System.Drawing.Point(64, 113)
        Me.ProbB4Box.Name = "TextBox39"
        Me.ProbB4Box.Size = New System.Drawing.Size(32, 19)
        Me.ProbB4Box.TabIndex = 86
        Me.ProbB4Box.Text = ""
        Me.ProbB4Box.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ProbB3Box
        '
        Me.ProbB3Box.Location = New System.Drawing.Point(64, 88)
        Me.ProbB3Box.Name = "TextBox40"
        Me.ProbB3Box.Size = New System.Drawing.Size(32, 19)
        Me.ProbB3Box.TabIndex = 85
        Me.ProbB3Box.Text = ""
        Me.ProbB3Box.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ProbB2Box
        '
        Me.ProbB2Box.Location = New System.Drawing.Point(64, 64)
        Me.ProbB2Box.Name = "TextBox41"
        Me.ProbB2Box.Size = New System.Drawing.Size(32, 19)
        Me.ProbB2Box.TabIndex = 83
        Me.ProbB2Box.Text = ""
        Me.ProbB2Box.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ProbB1Box
        '
        Me.ProbB1Box.Location = New System.Drawing.Point(64, 38)
        Me.ProbB1Box.Name = "TextBox42"
        Me.ProbB1Box.Size = New System.Drawing.Size(32, 19)
        Me.ProbB1Box.TabIndex = 84
        Me.ProbB1Box.Text = ""
        Me.ProbB1Box.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ProbA6Box
        '
        Me.ProbA6Box.Location = New System.Drawing.Point(24, 164)
        Me.ProbA6Box.Name = "TextBox36"
        Me.ProbA6Box.Size = New System.Drawing.Size(32, 19)
        Me.ProbA6Box.TabIndex = 78
        Me.ProbA6Box.Text = ""
        Me.ProbA6Box.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ProbA5Box
        '
        Me.ProbA5Box.Location = New System.Drawing.Point(24, 138)
        Me.ProbA5Box.Name = "TextBox35"
        Me.ProbA5Box.Size = New System.Drawing.Size(32, 19)
        Me.ProbA5Box.TabIndex = 77
        Me.ProbA5Box.Text = ""
        Me.ProbA5Box.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ProbA4Box
        '
        Me.ProbA4Box.Location = New System.Drawing.Point(24, 113)
        Me.ProbA4Box.Name = "TextBox34"
        Me.ProbA4Box.Size = New System.Drawing.Size(32, 19)
        Me.ProbA4Box.TabIndex = 76
        Me.ProbA4Box.Text = ""
        Me.ProbA4Box.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ProbA3Box
        '
        Me.ProbA3Box.Location = New System.Drawing.Point(24, 88)
        Me.ProbA3Box.Name = "TextBox33"
        Me.ProbA3Box.Size = New System.Drawing.Size(32, 19)
        Me.ProbA3Box.TabIndex = 75
        Me.ProbA3Box.Text = ""
        Me.ProbA3Box.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Row6Label
        '
        Me.Row6Label.Location = New System.Drawing.Point(8, 170)
        Me.Row6Label.Name = "Label28"
        Me.Row6Label.Size = New System.Drawing.Size(24, 16)
        Me.Row6Label.TabIndex = 82
        Me.Row6Label.Text = "６"
        '
        'Row5Label
        '
        Me.Row5Label.Location = New System.Drawing.Point(8, 143)
        Me.Row5Label.Name = "Label27"
        Me.Row5Label.Size = New System.Drawing.Size(24, 16)
        Me.Row5Label.TabIndex = 81
        Me.Row5Label.Text = "５"
        '
        'Row4Label
        '
        Me.Row4Label.Location = New System.Drawing.Point(8, 118)
        Me.Row4Label.Name = "Label26"
        Me.Row4Label.Size = New System.Drawing.Size(24, 16)
        Me.Row4Label.TabIndex = 80
        Me.Row4Label.Text = "４"
        '
        'Row2Label
        '
        Me.Row2Label.Location = New System.Drawing.Point(8, 70)
        Me.Row2Label.Name = "Label24"
        Me.Row2Label.Size = New System.Drawing.Size(24, 16)
        Me.Row2Label.TabIndex = 79
        Me.Row2Label.Text = "２"
        '
        'Row1Label
        '
        Me.Row1Label.Location = New System.Drawing.Point(8, 43)
        Me.Row1Label.Name = "Label23"
        Me.Row1Label.Size = New System.Drawing.Size(24, 16)
        Me.Row1Label.TabIndex = 9
        Me.Row1Label.Text = "１"
        '
        'Row3Label
        '
        Me.Row3Label.Location = New System.Drawing.Point(8, 94)
        Me.Row3Label.Name = "Label25"
        Me.Row3Label.Size = New System.Drawing.Size(24, 16)
        Me.Row3Label.TabIndex = 79
        Me.Row3Label.Text = "３"
        '
        'ColumnHeaderLabel
        '
        Me.ColumnHeaderLabel.Location = New System.Drawing.Point(26, 25)
        Me.ColumnHeaderLabel.Name = "Label29"
        Me.ColumnHeaderLabel.Size = New System.Drawing.Size(158, 16)
        Me.ColumnHeaderLabel.TabIndex = 82
        Me.ColumnHeaderLabel.Text = "BIG     REG    B+R     ブドウ"
        '
        'TitleLabel
        '
        Me.TitleLabel.Font = New System.Drawing.Font("MS UI Gothic", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(32, 9)
        Me.TitleLabel.Name = "Label30"
        Me.TitleLabel.Size = New System.Drawing.Size(208, 24)
        Me.TitleLabel.TabIndex = 80
        Me.TitleLabel.Text = "スロットシミュレータ"
        '
        'SettingTrainerLabel
        '
        Me.SettingTrainerLabel.Font = New System.Drawing.Font("MS UI Gothic", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SettingTrainerLabel.Location = New System.Drawing.Point(413, 9)
        Me.SettingTrainerLabel.Name = "Label31"
        Me.SettingTrainerLabel.Size = New System.Drawing.Size(208, 24)
        Me.SettingTrainerLabel.TabIndex = 80
        Me.SettingTrainerLabel.Text = "設定推測トレーナ"
        '
        'StrategyLabel
        '
        Me.StrategyLabel.Font = New System.Drawing.Font("MS UI Gothic", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StrategyLabel.Location = New System.Drawing.Point(719, 9)
        Me.StrategyLabel.Name = "Label32"
        Me.StrategyLabel.Size = New System.Drawing.Size(208, 24)
        Me.StrategyLabel.TabIndex = 80
        Me.StrategyLabel.Text = "立ち回りシミュレータ"
        '
        'ChartButton
        '
        Me.ChartButton.Enabled = False
        Me.ChartButton.Location = New System.Drawing.Point(831, 193)
        Me.ChartButton.Name = "Button13"
        Me.ChartButton.Size = New System.Drawing.Size(144, 23)
        Me.ChartButton.TabIndex = 82
        Me.ChartButton.Text = "成績表 (20回以上)"
        '
        'RateTextBox
        '
        Me.RateTextBox.Location = New System.Drawing.Point(272, 145)
        Me.RateTextBox.Name = "TextBox5"
        Me.RateTextBox.Size = New System.Drawing.Size(72, 19)
        Me.RateTextBox.TabIndex = 83
        Me.RateTextBox.Text = ""
        Me.RateTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.RateTextBox.Visible = False
        '
        'DebugTextBox
        '
        Me.DebugTextBox.Location = New System.Drawing.Point(280, 185)
        Me.DebugTextBox.Name = "TextBox6"
        Me.DebugTextBox.TabIndex = 84
        Me.DebugTextBox.Text = "TextBox6"
        Me.DebugTextBox.Visible = False
        '
        'MainForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(1016, 729)
        Me.Controls.Add(Me.DebugTextBox)
        Me.Controls.Add(Me.RateTextBox)
        Me.Controls.Add(Me.ChartButton)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.ProbabilityGroup)
        Me.Controls.Add(Me.LoopButton)
        Me.Controls.Add(Me.RivalNameLabel)
        Me.Controls.Add(Me.PlayerTotalBox)
        Me.Controls.Add(Me.RivalGrid)
        Me.Controls.Add(Me.PlayerGrid)
        Me.Controls.Add(Me.KatResetHistoryButton)
        Me.Controls.Add(Me.KatAdd1000Button)
        Me.Controls.Add(Me.KatAdd500Button)
        Me.Controls.Add(Me.KatAdd100Button)
        Me.Controls.Add(Me.GameStartButton)
        Me.Controls.Add(Me.DetailLogCheckBox)
        Me.Controls.Add(Me.ScoreLabel)
        Me.Controls.Add(Me.HistoryGrid)
        Me.Controls.Add(Me.SettingGroup)
        Me.Controls.Add(Me.AverageScoreBox)
        Me.Controls.Add(Me.BonusGroup)
        Me.Controls.Add(Me.SpinCountBox)
        Me.Controls.Add(Me.ResetHistoryButton)
        Me.Controls.Add(Me.Add1000Button)
        Me.Controls.Add(Me.Add500Button)
        Me.Controls.Add(Me.Add100Button)
        Me.Controls.Add(Me.NextGameButton)
        Me.Controls.Add(Me.MedalEstimateBox)
        Me.Controls.Add(Me.GameNumberBox)
        Me.Controls.Add(Me.SettingCombo)
        Me.Controls.Add(Me.SettingLabel)
        Me.Controls.Add(Me.MedalBox)
        Me.Controls.Add(Me.GameCountBox)
        Me.Controls.Add(Me.StartButton)
        Me.Controls.Add(Me.GameCountLabel)
        Me.Controls.Add(Me.MedalLabel)
        Me.Controls.Add(Me.BaseCoinLabel)
        Me.Controls.Add(Me.BonusGameLabel)
        Me.Controls.Add(Me.AverageScoreLabel)
        Me.Controls.Add(Me.NextMachineButton)
        Me.Controls.Add(Me.ScoreUnitLabel)
        Me.Controls.Add(Me.RivalTotalBox)
        Me.Controls.Add(Me.PlayerLabel)
        Me.Controls.Add(Me.RivalUnitLabel)
        Me.Controls.Add(Me.PlayerUnitLabel)
        Me.Controls.Add(Me.SettingTrainerLabel)
        Me.Controls.Add(Me.StrategyLabel)
        Me.Menu = Me.MenuBar
        Me.Name = "JugEX"
        Me.Text = "設定判別トレーナー Gets6 for JugEx"
        Me.BonusGroup.ResumeLayout(False)
        Me.SettingGroup.ResumeLayout(False)
        CType(Me.HistoryGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PlayerGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RivalGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ProbabilityGroup.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
