<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProbabilityTableForm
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

    Friend WithEvents OddsGrid As System.Windows.Forms.DataGrid
    Friend WithEvents CloseButton As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.OddsGrid = New System.Windows.Forms.DataGrid
        Me.CloseButton = New System.Windows.Forms.Button
        CType(Me.OddsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OddsGrid
        '
        Me.OddsGrid.CaptionText = "設定別確率"
        Me.OddsGrid.DataMember = ""
        Me.OddsGrid.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.OddsGrid.Location = New System.Drawing.Point(16, 16)
        Me.OddsGrid.Name = "OddsGrid"
        Me.OddsGrid.Size = New System.Drawing.Size(360, 176)
        Me.OddsGrid.TabIndex = 0
        Me.OddsGrid.TabStop = False
        '
        'CloseButton
        '
        Me.CloseButton.Location = New System.Drawing.Point(300, 200)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.TabIndex = 1
        Me.CloseButton.Text = "閉じる"
        '
        'ProbabilityTableForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(392, 232)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.OddsGrid)
        Me.Name = "ProbabilityTableForm"
        Me.Text = "確率表"
        CType(Me.OddsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
