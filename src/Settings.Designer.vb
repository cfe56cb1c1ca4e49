<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Settings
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.cboLevel = New System.Windows.Forms.ComboBox
        Me.cboColor = New System.Windows.Forms.ComboBox
        Me.cboLStyle = New System.Windows.Forms.ComboBox
        Me.cboWeight = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.cboFillMode = New System.Windows.Forms.ComboBox
        Me.cboFillColor = New System.Windows.Forms.ComboBox
        Me.chkIsActive = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(37, 43)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "レイヤ:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(53, 67)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(19, 12)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "色:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(41, 91)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(31, 12)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "線種:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(41, 115)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(31, 12)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "線幅:"
        '
        'cboLevel
        '
        Me.cboLevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLevel.FormattingEnabled = True
        Me.cboLevel.Location = New System.Drawing.Point(75, 39)
        Me.cboLevel.MaxDropDownItems = 25
        Me.cboLevel.Name = "cboLevel"
        Me.cboLevel.Size = New System.Drawing.Size(150, 20)
        Me.cboLevel.TabIndex = 7
        '
        'cboColor
        '
        Me.cboColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboColor.FormattingEnabled = True
        Me.cboColor.Location = New System.Drawing.Point(75, 63)
        Me.cboColor.MaxDropDownItems = 25
        Me.cboColor.Name = "cboColor"
        Me.cboColor.Size = New System.Drawing.Size(75, 20)
        Me.cboColor.TabIndex = 8
        '
        'cboLStyle
        '
        Me.cboLStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLStyle.FormattingEnabled = True
        Me.cboLStyle.Location = New System.Drawing.Point(75, 87)
        Me.cboLStyle.MaxDropDownItems = 25
        Me.cboLStyle.Name = "cboLStyle"
        Me.cboLStyle.Size = New System.Drawing.Size(150, 20)
        Me.cboLStyle.TabIndex = 9
        '
        'cboWeight
        '
        Me.cboWeight.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWeight.FormattingEnabled = True
        Me.cboWeight.Location = New System.Drawing.Point(75, 111)
        Me.cboWeight.MaxDropDownItems = 25
        Me.cboWeight.Name = "cboWeight"
        Me.cboWeight.Size = New System.Drawing.Size(75, 20)
        Me.cboWeight.TabIndex = 10
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 139)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(66, 12)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "塗潰しタイプ:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 163)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(62, 12)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "塗潰しの色:"
        '
        'cboFillMode
        '
        Me.cboFillMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFillMode.FormattingEnabled = True
        Me.cboFillMode.Location = New System.Drawing.Point(75, 135)
        Me.cboFillMode.MaxDropDownItems = 25
        Me.cboFillMode.Name = "cboFillMode"
        Me.cboFillMode.Size = New System.Drawing.Size(150, 20)
        Me.cboFillMode.TabIndex = 11
        '
        'cboFillColor
        '
        Me.cboFillColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFillColor.FormattingEnabled = True
        Me.cboFillColor.Location = New System.Drawing.Point(75, 159)
        Me.cboFillColor.MaxDropDownItems = 25
        Me.cboFillColor.Name = "cboFillColor"
        Me.cboFillColor.Size = New System.Drawing.Size(150, 20)
        Me.cboFillColor.TabIndex = 12
        '
        'chkIsActive
        '
        Me.chkIsActive.AutoSize = True
        Me.chkIsActive.Location = New System.Drawing.Point(75, 14)
        Me.chkIsActive.Name = "chkIsActive"
        Me.chkIsActive.Size = New System.Drawing.Size(133, 16)
        Me.chkIsActive.TabIndex = 6
        Me.chkIsActive.Text = "アクティブな属性を使用"
        Me.chkIsActive.UseVisualStyleBackColor = True
        '
        'Settings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(235, 187)
        Me.Controls.Add(Me.chkIsActive)
        Me.Controls.Add(Me.cboFillColor)
        Me.Controls.Add(Me.cboFillMode)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cboWeight)
        Me.Controls.Add(Me.cboLStyle)
        Me.Controls.Add(Me.cboColor)
        Me.Controls.Add(Me.cboLevel)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Settings"
        Me.ShowInTaskbar = False
        Me.Text = "詳細設定"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboLevel As System.Windows.Forms.ComboBox
    Friend WithEvents cboColor As System.Windows.Forms.ComboBox
    Friend WithEvents cboLStyle As System.Windows.Forms.ComboBox
    Friend WithEvents cboWeight As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cboFillMode As System.Windows.Forms.ComboBox
    Friend WithEvents cboFillColor As System.Windows.Forms.ComboBox
    Friend WithEvents chkIsActive As System.Windows.Forms.CheckBox
End Class
