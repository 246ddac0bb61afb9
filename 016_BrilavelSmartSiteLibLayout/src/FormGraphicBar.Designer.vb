<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormGraphicBar
    Inherits System.Windows.Forms.Form

    'Form はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TextMax = New System.Windows.Forms.TextBox
        Me.TextMin = New System.Windows.Forms.TextBox
        Me.TextAlarmHi = New System.Windows.Forms.TextBox
        Me.TextAlarmLo = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.ButtonUpdate = New System.Windows.Forms.Button
        Me.ButtonClose = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.ComboMove = New System.Windows.Forms.ComboBox
        Me.CheckLimit = New System.Windows.Forms.CheckBox
        Me.ButtonLimitColor = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.TextWidth = New System.Windows.Forms.TextBox
        Me.TextHeight = New System.Windows.Forms.TextBox
        Me.CheckGauge = New System.Windows.Forms.CheckBox
        Me.ButtonGaugeLineColor = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.TextScale = New System.Windows.Forms.TextBox
        Me.ButtonGaugeBackColor = New System.Windows.Forms.Button
        Me.ButtonNormColor = New System.Windows.Forms.Button
        Me.ButtonAlarmColor = New System.Windows.Forms.Button
        Me.ButtonBackColor = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.TextAssistScale = New System.Windows.Forms.TextBox
        Me.GroupGauge = New System.Windows.Forms.GroupBox
        Me.GroupLimitLine = New System.Windows.Forms.GroupBox
        Me.GroupBar = New System.Windows.Forms.GroupBox
        Me.GroupDispRange = New System.Windows.Forms.GroupBox
        Me.LabelUnit4 = New System.Windows.Forms.Label
        Me.LabelUnit3 = New System.Windows.Forms.Label
        Me.LabelUnit2 = New System.Windows.Forms.Label
        Me.LabelUnit1 = New System.Windows.Forms.Label
        Me.GroupGauge.SuspendLayout()
        Me.GroupLimitLine.SuspendLayout()
        Me.GroupBar.SuspendLayout()
        Me.GroupDispRange.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextMax
        '
        Me.TextMax.Location = New System.Drawing.Point(145, 20)
        Me.TextMax.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TextMax.MaxLength = 15
        Me.TextMax.Name = "TextMax"
        Me.TextMax.Size = New System.Drawing.Size(111, 23)
        Me.TextMax.TabIndex = 0
        '
        'TextMin
        '
        Me.TextMin.Location = New System.Drawing.Point(145, 50)
        Me.TextMin.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TextMin.MaxLength = 15
        Me.TextMin.Name = "TextMin"
        Me.TextMin.Size = New System.Drawing.Size(111, 23)
        Me.TextMin.TabIndex = 1
        '
        'TextAlarmHi
        '
        Me.TextAlarmHi.Location = New System.Drawing.Point(145, 80)
        Me.TextAlarmHi.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TextAlarmHi.Name = "TextAlarmHi"
        Me.TextAlarmHi.ReadOnly = True
        Me.TextAlarmHi.Size = New System.Drawing.Size(111, 23)
        Me.TextAlarmHi.TabIndex = 2
        '
        'TextAlarmLo
        '
        Me.TextAlarmLo.Location = New System.Drawing.Point(145, 110)
        Me.TextAlarmLo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TextAlarmLo.Name = "TextAlarmLo"
        Me.TextAlarmLo.ReadOnly = True
        Me.TextAlarmLo.Size = New System.Drawing.Size(111, 23)
        Me.TextAlarmLo.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(115, 15)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "最大値"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(19, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(113, 15)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "最小値"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(19, 85)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(113, 15)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "上限値"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(19, 115)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(113, 15)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "下限値"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ButtonUpdate
        '
        Me.ButtonUpdate.Location = New System.Drawing.Point(205, 485)
        Me.ButtonUpdate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonUpdate.Name = "ButtonUpdate"
        Me.ButtonUpdate.Size = New System.Drawing.Size(78, 26)
        Me.ButtonUpdate.TabIndex = 4
        Me.ButtonUpdate.Text = "更新"
        Me.ButtonUpdate.UseVisualStyleBackColor = True
        '
        'ButtonClose
        '
        Me.ButtonClose.Location = New System.Drawing.Point(317, 485)
        Me.ButtonClose.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(78, 26)
        Me.ButtonClose.TabIndex = 5
        Me.ButtonClose.Text = "閉じる"
        Me.ButtonClose.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(19, 25)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(114, 15)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "動き方向"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboMove
        '
        Me.ComboMove.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboMove.FormattingEnabled = True
        Me.ComboMove.Location = New System.Drawing.Point(145, 20)
        Me.ComboMove.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ComboMove.Name = "ComboMove"
        Me.ComboMove.Size = New System.Drawing.Size(111, 23)
        Me.ComboMove.TabIndex = 0
        '
        'CheckLimit
        '
        Me.CheckLimit.AutoSize = True
        Me.CheckLimit.Location = New System.Drawing.Point(145, 22)
        Me.CheckLimit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CheckLimit.Name = "CheckLimit"
        Me.CheckLimit.Size = New System.Drawing.Size(50, 19)
        Me.CheckLimit.TabIndex = 0
        Me.CheckLimit.Text = "表示"
        Me.CheckLimit.UseVisualStyleBackColor = True
        '
        'ButtonLimitColor
        '
        Me.ButtonLimitColor.Location = New System.Drawing.Point(266, 20)
        Me.ButtonLimitColor.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonLimitColor.Name = "ButtonLimitColor"
        Me.ButtonLimitColor.Size = New System.Drawing.Size(112, 26)
        Me.ButtonLimitColor.TabIndex = 1
        Me.ButtonLimitColor.Text = "線色"
        Me.ButtonLimitColor.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(19, 54)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(113, 19)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "幅"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(19, 85)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(113, 15)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "高さ"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextWidth
        '
        Me.TextWidth.Location = New System.Drawing.Point(145, 50)
        Me.TextWidth.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TextWidth.MaxLength = 4
        Me.TextWidth.Name = "TextWidth"
        Me.TextWidth.Size = New System.Drawing.Size(111, 23)
        Me.TextWidth.TabIndex = 1
        '
        'TextHeight
        '
        Me.TextHeight.Location = New System.Drawing.Point(145, 80)
        Me.TextHeight.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TextHeight.MaxLength = 4
        Me.TextHeight.Name = "TextHeight"
        Me.TextHeight.Size = New System.Drawing.Size(111, 23)
        Me.TextHeight.TabIndex = 2
        '
        'CheckGauge
        '
        Me.CheckGauge.AutoSize = True
        Me.CheckGauge.Location = New System.Drawing.Point(145, 22)
        Me.CheckGauge.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CheckGauge.Name = "CheckGauge"
        Me.CheckGauge.Size = New System.Drawing.Size(50, 19)
        Me.CheckGauge.TabIndex = 2
        Me.CheckGauge.Text = "表示"
        Me.CheckGauge.UseVisualStyleBackColor = True
        '
        'ButtonGaugeLineColor
        '
        Me.ButtonGaugeLineColor.Location = New System.Drawing.Point(266, 50)
        Me.ButtonGaugeLineColor.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonGaugeLineColor.Name = "ButtonGaugeLineColor"
        Me.ButtonGaugeLineColor.Size = New System.Drawing.Size(112, 26)
        Me.ButtonGaugeLineColor.TabIndex = 5
        Me.ButtonGaugeLineColor.Text = "線色"
        Me.ButtonGaugeLineColor.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 45)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(125, 32)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "目盛の分割数"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextScale
        '
        Me.TextScale.Location = New System.Drawing.Point(145, 50)
        Me.TextScale.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TextScale.MaxLength = 2
        Me.TextScale.Name = "TextScale"
        Me.TextScale.Size = New System.Drawing.Size(111, 23)
        Me.TextScale.TabIndex = 3
        '
        'ButtonGaugeBackColor
        '
        Me.ButtonGaugeBackColor.Location = New System.Drawing.Point(266, 80)
        Me.ButtonGaugeBackColor.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonGaugeBackColor.Name = "ButtonGaugeBackColor"
        Me.ButtonGaugeBackColor.Size = New System.Drawing.Size(112, 26)
        Me.ButtonGaugeBackColor.TabIndex = 6
        Me.ButtonGaugeBackColor.Text = "背景色"
        Me.ButtonGaugeBackColor.UseVisualStyleBackColor = True
        '
        'ButtonNormColor
        '
        Me.ButtonNormColor.Location = New System.Drawing.Point(266, 20)
        Me.ButtonNormColor.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonNormColor.Name = "ButtonNormColor"
        Me.ButtonNormColor.Size = New System.Drawing.Size(112, 26)
        Me.ButtonNormColor.TabIndex = 6
        Me.ButtonNormColor.Text = "正常時の色"
        Me.ButtonNormColor.UseVisualStyleBackColor = True
        '
        'ButtonAlarmColor
        '
        Me.ButtonAlarmColor.Location = New System.Drawing.Point(266, 50)
        Me.ButtonAlarmColor.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonAlarmColor.Name = "ButtonAlarmColor"
        Me.ButtonAlarmColor.Size = New System.Drawing.Size(112, 26)
        Me.ButtonAlarmColor.TabIndex = 7
        Me.ButtonAlarmColor.Text = "アラーム時の色"
        Me.ButtonAlarmColor.UseVisualStyleBackColor = True
        '
        'ButtonBackColor
        '
        Me.ButtonBackColor.Location = New System.Drawing.Point(266, 80)
        Me.ButtonBackColor.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonBackColor.Name = "ButtonBackColor"
        Me.ButtonBackColor.Size = New System.Drawing.Size(112, 26)
        Me.ButtonBackColor.TabIndex = 8
        Me.ButtonBackColor.Text = "背景色"
        Me.ButtonBackColor.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(7, 75)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(127, 35)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "補助目盛の分割数"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextAssistScale
        '
        Me.TextAssistScale.Location = New System.Drawing.Point(145, 80)
        Me.TextAssistScale.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TextAssistScale.MaxLength = 2
        Me.TextAssistScale.Name = "TextAssistScale"
        Me.TextAssistScale.Size = New System.Drawing.Size(111, 23)
        Me.TextAssistScale.TabIndex = 4
        '
        'GroupGauge
        '
        Me.GroupGauge.Controls.Add(Me.ButtonGaugeLineColor)
        Me.GroupGauge.Controls.Add(Me.ButtonGaugeBackColor)
        Me.GroupGauge.Controls.Add(Me.CheckGauge)
        Me.GroupGauge.Controls.Add(Me.Label8)
        Me.GroupGauge.Controls.Add(Me.Label9)
        Me.GroupGauge.Controls.Add(Me.TextScale)
        Me.GroupGauge.Controls.Add(Me.TextAssistScale)
        Me.GroupGauge.Location = New System.Drawing.Point(19, 360)
        Me.GroupGauge.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupGauge.Name = "GroupGauge"
        Me.GroupGauge.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupGauge.Size = New System.Drawing.Size(392, 115)
        Me.GroupGauge.TabIndex = 2
        Me.GroupGauge.TabStop = False
        Me.GroupGauge.Text = "ゲージ設定"
        '
        'GroupLimitLine
        '
        Me.GroupLimitLine.Controls.Add(Me.ButtonLimitColor)
        Me.GroupLimitLine.Controls.Add(Me.CheckLimit)
        Me.GroupLimitLine.Location = New System.Drawing.Point(19, 295)
        Me.GroupLimitLine.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupLimitLine.Name = "GroupLimitLine"
        Me.GroupLimitLine.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupLimitLine.Size = New System.Drawing.Size(392, 54)
        Me.GroupLimitLine.TabIndex = 1
        Me.GroupLimitLine.TabStop = False
        Me.GroupLimitLine.Text = "上下限値設定"
        '
        'GroupBar
        '
        Me.GroupBar.Controls.Add(Me.ComboMove)
        Me.GroupBar.Controls.Add(Me.Label5)
        Me.GroupBar.Controls.Add(Me.Label6)
        Me.GroupBar.Controls.Add(Me.ButtonBackColor)
        Me.GroupBar.Controls.Add(Me.TextWidth)
        Me.GroupBar.Controls.Add(Me.ButtonAlarmColor)
        Me.GroupBar.Controls.Add(Me.TextHeight)
        Me.GroupBar.Controls.Add(Me.ButtonNormColor)
        Me.GroupBar.Controls.Add(Me.Label7)
        Me.GroupBar.Location = New System.Drawing.Point(19, 165)
        Me.GroupBar.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBar.Name = "GroupBar"
        Me.GroupBar.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBar.Size = New System.Drawing.Size(392, 116)
        Me.GroupBar.TabIndex = 0
        Me.GroupBar.TabStop = False
        Me.GroupBar.Text = "グラフィックバー設定"
        '
        'GroupDispRange
        '
        Me.GroupDispRange.Controls.Add(Me.LabelUnit4)
        Me.GroupDispRange.Controls.Add(Me.LabelUnit3)
        Me.GroupDispRange.Controls.Add(Me.LabelUnit2)
        Me.GroupDispRange.Controls.Add(Me.LabelUnit1)
        Me.GroupDispRange.Controls.Add(Me.TextMin)
        Me.GroupDispRange.Controls.Add(Me.TextAlarmHi)
        Me.GroupDispRange.Controls.Add(Me.Label3)
        Me.GroupDispRange.Controls.Add(Me.TextAlarmLo)
        Me.GroupDispRange.Controls.Add(Me.TextMax)
        Me.GroupDispRange.Controls.Add(Me.Label1)
        Me.GroupDispRange.Controls.Add(Me.Label2)
        Me.GroupDispRange.Controls.Add(Me.Label4)
        Me.GroupDispRange.Location = New System.Drawing.Point(19, 10)
        Me.GroupDispRange.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupDispRange.Name = "GroupDispRange"
        Me.GroupDispRange.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupDispRange.Size = New System.Drawing.Size(392, 145)
        Me.GroupDispRange.TabIndex = 3
        Me.GroupDispRange.TabStop = False
        Me.GroupDispRange.Text = "表示範囲設定"
        '
        'LabelUnit4
        '
        Me.LabelUnit4.AutoSize = True
        Me.LabelUnit4.Location = New System.Drawing.Point(266, 85)
        Me.LabelUnit4.Name = "LabelUnit4"
        Me.LabelUnit4.Size = New System.Drawing.Size(29, 15)
        Me.LabelUnit4.TabIndex = 10
        Me.LabelUnit4.Text = "Unit"
        '
        'LabelUnit3
        '
        Me.LabelUnit3.AutoSize = True
        Me.LabelUnit3.Location = New System.Drawing.Point(266, 115)
        Me.LabelUnit3.Name = "LabelUnit3"
        Me.LabelUnit3.Size = New System.Drawing.Size(29, 15)
        Me.LabelUnit3.TabIndex = 11
        Me.LabelUnit3.Text = "Unit"
        '
        'LabelUnit2
        '
        Me.LabelUnit2.AutoSize = True
        Me.LabelUnit2.Location = New System.Drawing.Point(266, 25)
        Me.LabelUnit2.Name = "LabelUnit2"
        Me.LabelUnit2.Size = New System.Drawing.Size(29, 15)
        Me.LabelUnit2.TabIndex = 8
        Me.LabelUnit2.Text = "Unit"
        '
        'LabelUnit1
        '
        Me.LabelUnit1.AutoSize = True
        Me.LabelUnit1.Location = New System.Drawing.Point(266, 55)
        Me.LabelUnit1.Name = "LabelUnit1"
        Me.LabelUnit1.Size = New System.Drawing.Size(29, 15)
        Me.LabelUnit1.TabIndex = 9
        Me.LabelUnit1.Text = "Unit"
        '
        'FormGraphicBar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(426, 519)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupDispRange)
        Me.Controls.Add(Me.GroupBar)
        Me.Controls.Add(Me.GroupLimitLine)
        Me.Controls.Add(Me.GroupGauge)
        Me.Controls.Add(Me.ButtonClose)
        Me.Controls.Add(Me.ButtonUpdate)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormGraphicBar"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "グラフィック設定"
        Me.GroupGauge.ResumeLayout(False)
        Me.GroupGauge.PerformLayout()
        Me.GroupLimitLine.ResumeLayout(False)
        Me.GroupLimitLine.PerformLayout()
        Me.GroupBar.ResumeLayout(False)
        Me.GroupBar.PerformLayout()
        Me.GroupDispRange.ResumeLayout(False)
        Me.GroupDispRange.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TextMax As System.Windows.Forms.TextBox
    Friend WithEvents TextMin As System.Windows.Forms.TextBox
    Friend WithEvents TextAlarmHi As System.Windows.Forms.TextBox
    Friend WithEvents TextAlarmLo As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ButtonUpdate As System.Windows.Forms.Button
    Friend WithEvents ButtonClose As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ComboMove As System.Windows.Forms.ComboBox
    Friend WithEvents CheckLimit As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonLimitColor As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextWidth As System.Windows.Forms.TextBox
    Friend WithEvents TextHeight As System.Windows.Forms.TextBox
    Friend WithEvents CheckGauge As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonGaugeLineColor As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextScale As System.Windows.Forms.TextBox
    Friend WithEvents ButtonGaugeBackColor As System.Windows.Forms.Button
    Friend WithEvents ButtonNormColor As System.Windows.Forms.Button
    Friend WithEvents ButtonAlarmColor As System.Windows.Forms.Button
    Friend WithEvents ButtonBackColor As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextAssistScale As System.Windows.Forms.TextBox
    Friend WithEvents GroupGauge As System.Windows.Forms.GroupBox
    Friend WithEvents GroupLimitLine As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBar As System.Windows.Forms.GroupBox
    Friend WithEvents GroupDispRange As System.Windows.Forms.GroupBox
    Friend WithEvents LabelUnit2 As System.Windows.Forms.Label
    Friend WithEvents LabelUnit1 As System.Windows.Forms.Label
    Friend WithEvents LabelUnit4 As System.Windows.Forms.Label
    Friend WithEvents LabelUnit3 As System.Windows.Forms.Label
End Class
