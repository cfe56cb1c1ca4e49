<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Main
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Me.btnExecute = New System.Windows.Forms.Button()
        Me.nudSpace = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.nudRadius = New System.Windows.Forms.NumericUpDown()
        Me.btnSettings = New System.Windows.Forms.Button()
        Me.lblUnitSpace = New System.Windows.Forms.Label()
        Me.lblUnitRadius = New System.Windows.Forms.Label()
        Me.CMS1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmiTopMost = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmiRefresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmiHelp = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.nudSpace, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudRadius, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CMS1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnExecute
        '
        Me.btnExecute.Location = New System.Drawing.Point(212, 7)
        Me.btnExecute.Name = "btnExecute"
        Me.btnExecute.Size = New System.Drawing.Size(75, 22)
        Me.btnExecute.TabIndex = 4
        Me.btnExecute.Text = "配置"
        Me.btnExecute.UseVisualStyleBackColor = True
        '
        'nudSpace
        '
        Me.nudSpace.DecimalPlaces = 4
        Me.nudSpace.Location = New System.Drawing.Point(66, 9)
        Me.nudSpace.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudSpace.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.nudSpace.Name = "nudSpace"
        Me.nudSpace.Size = New System.Drawing.Size(105, 19)
        Me.nudSpace.TabIndex = 2
        Me.nudSpace.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "配置間隔:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(11, 33)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "円の半径:"
        '
        'nudRadius
        '
        Me.nudRadius.DecimalPlaces = 4
        Me.nudRadius.Location = New System.Drawing.Point(66, 30)
        Me.nudRadius.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudRadius.Minimum = New Decimal(New Integer() {1, 0, 0, 262144})
        Me.nudRadius.Name = "nudRadius"
        Me.nudRadius.Size = New System.Drawing.Size(105, 19)
        Me.nudRadius.TabIndex = 3
        Me.nudRadius.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'btnSettings
        '
        Me.btnSettings.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSettings.Image = CType(resources.GetObject("btnSettings.Image"), System.Drawing.Image)
        Me.btnSettings.Location = New System.Drawing.Point(261, 30)
        Me.btnSettings.Name = "btnSettings"
        Me.btnSettings.Size = New System.Drawing.Size(24, 22)
        Me.btnSettings.TabIndex = 5
        Me.btnSettings.UseVisualStyleBackColor = True
        '
        'lblUnitSpace
        '
        Me.lblUnitSpace.AutoSize = True
        Me.lblUnitSpace.Location = New System.Drawing.Point(174, 12)
        Me.lblUnitSpace.Name = "lblUnitSpace"
        Me.lblUnitSpace.Size = New System.Drawing.Size(23, 12)
        Me.lblUnitSpace.TabIndex = 7
        Me.lblUnitSpace.Text = "mm"
        '
        'lblUnitRadius
        '
        Me.lblUnitRadius.AutoSize = True
        Me.lblUnitRadius.Location = New System.Drawing.Point(174, 33)
        Me.lblUnitRadius.Name = "lblUnitRadius"
        Me.lblUnitRadius.Size = New System.Drawing.Size(23, 12)
        Me.lblUnitRadius.TabIndex = 8
        Me.lblUnitRadius.Text = "mm"
        '
        'CMS1
        '
        Me.CMS1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmiTopMost, Me.cmiRefresh, Me.ToolStripMenuItem1, Me.cmiHelp})
        Me.CMS1.Name = "CMS1"
        Me.CMS1.Size = New System.Drawing.Size(173, 76)
        '
        'cmiTopMost
        '
        Me.cmiTopMost.Checked = True
        Me.cmiTopMost.CheckOnClick = True
        Me.cmiTopMost.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cmiTopMost.Name = "cmiTopMost"
        Me.cmiTopMost.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.cmiTopMost.Size = New System.Drawing.Size(172, 22)
        Me.cmiTopMost.Text = "常に手前に表示"
        '
        'cmiRefresh
        '
        Me.cmiRefresh.Name = "cmiRefresh"
        Me.cmiRefresh.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.cmiRefresh.Size = New System.Drawing.Size(172, 22)
        Me.cmiRefresh.Text = "リフレッシュ"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(169, 6)
        '
        'cmiHelp
        '
        Me.cmiHelp.Name = "cmiHelp"
        Me.cmiHelp.Size = New System.Drawing.Size(172, 22)
        Me.cmiHelp.Text = "ヘルプ"
        '
        'Main
        '
        Me.AcceptButton = Me.btnExecute
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(294, 58)
        Me.ContextMenuStrip = Me.CMS1
        Me.Controls.Add(Me.lblUnitRadius)
        Me.Controls.Add(Me.lblUnitSpace)
        Me.Controls.Add(Me.btnSettings)
        Me.Controls.Add(Me.nudRadius)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.nudSpace)
        Me.Controls.Add(Me.btnExecute)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Main"
        Me.Text = "コーン"
        Me.TopMost = True
        CType(Me.nudSpace, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudRadius, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CMS1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnExecute As System.Windows.Forms.Button
    Friend WithEvents nudSpace As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents nudRadius As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnSettings As System.Windows.Forms.Button
    Friend WithEvents lblUnitSpace As System.Windows.Forms.Label
    Friend WithEvents lblUnitRadius As System.Windows.Forms.Label
    Friend WithEvents CMS1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmiTopMost As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmiHelp As System.Windows.Forms.ToolStripMenuItem

End Class
