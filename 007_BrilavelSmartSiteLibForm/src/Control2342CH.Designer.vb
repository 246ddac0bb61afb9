<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Control2342CH
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
        Me.GroupMode = New System.Windows.Forms.GroupBox
        Me.GroupWatch = New System.Windows.Forms.GroupBox
        Me.GroupOut = New System.Windows.Forms.GroupBox
        Me.ComboAlarmOut = New System.Windows.Forms.ComboBox
        Me.LabelPriorityCH = New System.Windows.Forms.Label
        Me.CheckPriCH7 = New System.Windows.Forms.CheckBox
        Me.CheckPriCH6 = New System.Windows.Forms.CheckBox
        Me.CheckPriCH5 = New System.Windows.Forms.CheckBox
        Me.CheckPriCH4 = New System.Windows.Forms.CheckBox
        Me.CheckPriCH3 = New System.Windows.Forms.CheckBox
        Me.CheckPriCH2 = New System.Windows.Forms.CheckBox
        Me.CheckPriCH1 = New System.Windows.Forms.CheckBox
        Me.LabelAlarmOut = New System.Windows.Forms.Label
        Me.GroupAlarm = New System.Windows.Forms.GroupBox
        Me.NumFilter1 = New System.Windows.Forms.NumericUpDown
        Me.LabelFilter2 = New System.Windows.Forms.Label
        Me.LabelFilter1 = New System.Windows.Forms.Label
        Me.LabelLoUnit = New System.Windows.Forms.Label
        Me.LabelHiUnit = New System.Windows.Forms.Label
        Me.LabelLo = New System.Windows.Forms.Label
        Me.LabelHi = New System.Windows.Forms.Label
        Me.TextLo = New System.Windows.Forms.TextBox
        Me.TextHi = New System.Windows.Forms.TextBox
        Me.LabelMember = New System.Windows.Forms.Label
        Me.ComboMember = New System.Windows.Forms.ComboBox
        Me.ComboModule = New System.Windows.Forms.ComboBox
        Me.LabelModule = New System.Windows.Forms.Label
        Me.RadioWatch = New System.Windows.Forms.RadioButton
        Me.RadioPC = New System.Windows.Forms.RadioButton
        Me.Group2341 = New System.Windows.Forms.GroupBox
        Me.NumFilter2 = New System.Windows.Forms.NumericUpDown
        Me.LabelFilter4 = New System.Windows.Forms.Label
        Me.LabelFilter3 = New System.Windows.Forms.Label
        Me.LabelLogicCH = New System.Windows.Forms.Label
        Me.RadioAND = New System.Windows.Forms.RadioButton
        Me.RadioOR = New System.Windows.Forms.RadioButton
        Me.CheckCH8 = New System.Windows.Forms.CheckBox
        Me.CheckCH7 = New System.Windows.Forms.CheckBox
        Me.CheckCH6 = New System.Windows.Forms.CheckBox
        Me.CheckCH5 = New System.Windows.Forms.CheckBox
        Me.CheckCH4 = New System.Windows.Forms.CheckBox
        Me.CheckCH3 = New System.Windows.Forms.CheckBox
        Me.CheckCH2 = New System.Windows.Forms.CheckBox
        Me.CheckCH1 = New System.Windows.Forms.CheckBox
        Me.GroupNoReset = New System.Windows.Forms.GroupBox
        Me.CheckLockResetSW = New System.Windows.Forms.CheckBox
        Me.GroupPC = New System.Windows.Forms.GroupBox
        Me.GroupOneShot = New System.Windows.Forms.GroupBox
        Me.CheckOutPON = New System.Windows.Forms.CheckBox
        Me.LabelPulse1 = New System.Windows.Forms.Label
        Me.LabelDelay2 = New System.Windows.Forms.Label
        Me.NumPulseWidth = New System.Windows.Forms.NumericUpDown
        Me.LabelDelay1 = New System.Windows.Forms.Label
        Me.LabelPulse2 = New System.Windows.Forms.Label
        Me.NumOneShotDelay = New System.Windows.Forms.NumericUpDown
        Me.GroupNormal = New System.Windows.Forms.GroupBox
        Me.RadioON = New System.Windows.Forms.RadioButton
        Me.RadioOFF = New System.Windows.Forms.RadioButton
        Me.RadioOneShot = New System.Windows.Forms.RadioButton
        Me.RadioNormal = New System.Windows.Forms.RadioButton
        Me.ControlCH = New Brilavel.SmartSite.LibForm.ControlIoCH
        Me.GroupMode.SuspendLayout()
        Me.GroupWatch.SuspendLayout()
        Me.GroupOut.SuspendLayout()
        Me.GroupAlarm.SuspendLayout()
        CType(Me.NumFilter1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Group2341.SuspendLayout()
        CType(Me.NumFilter2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupNoReset.SuspendLayout()
        Me.GroupPC.SuspendLayout()
        Me.GroupOneShot.SuspendLayout()
        CType(Me.NumPulseWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumOneShotDelay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupNormal.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupMode
        '
        Me.GroupMode.Controls.Add(Me.GroupWatch)
        Me.GroupMode.Controls.Add(Me.RadioWatch)
        Me.GroupMode.Controls.Add(Me.RadioPC)
        Me.GroupMode.Location = New System.Drawing.Point(3, 115)
        Me.GroupMode.Name = "GroupMode"
        Me.GroupMode.Size = New System.Drawing.Size(529, 297)
        Me.GroupMode.TabIndex = 1
        Me.GroupMode.TabStop = False
        Me.GroupMode.Text = "動作モード設定"
        Me.GroupMode.Visible = False
        '
        'GroupWatch
        '
        Me.GroupWatch.Controls.Add(Me.GroupOut)
        Me.GroupWatch.Controls.Add(Me.GroupAlarm)
        Me.GroupWatch.Controls.Add(Me.LabelMember)
        Me.GroupWatch.Controls.Add(Me.ComboMember)
        Me.GroupWatch.Controls.Add(Me.ComboModule)
        Me.GroupWatch.Controls.Add(Me.LabelModule)
        Me.GroupWatch.Location = New System.Drawing.Point(8, 41)
        Me.GroupWatch.Name = "GroupWatch"
        Me.GroupWatch.Size = New System.Drawing.Size(515, 245)
        Me.GroupWatch.TabIndex = 2
        Me.GroupWatch.TabStop = False
        Me.GroupWatch.Text = "監視設定"
        Me.GroupWatch.Visible = False
        '
        'GroupOut
        '
        Me.GroupOut.Controls.Add(Me.ComboAlarmOut)
        Me.GroupOut.Controls.Add(Me.LabelPriorityCH)
        Me.GroupOut.Controls.Add(Me.CheckPriCH7)
        Me.GroupOut.Controls.Add(Me.CheckPriCH6)
        Me.GroupOut.Controls.Add(Me.CheckPriCH5)
        Me.GroupOut.Controls.Add(Me.CheckPriCH4)
        Me.GroupOut.Controls.Add(Me.CheckPriCH3)
        Me.GroupOut.Controls.Add(Me.CheckPriCH2)
        Me.GroupOut.Controls.Add(Me.CheckPriCH1)
        Me.GroupOut.Controls.Add(Me.LabelAlarmOut)
        Me.GroupOut.Location = New System.Drawing.Point(7, 166)
        Me.GroupOut.Name = "GroupOut"
        Me.GroupOut.Size = New System.Drawing.Size(501, 68)
        Me.GroupOut.TabIndex = 4
        Me.GroupOut.TabStop = False
        Me.GroupOut.Text = "出力設定"
        Me.GroupOut.Visible = False
        '
        'ComboAlarmOut
        '
        Me.ComboAlarmOut.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboAlarmOut.FormattingEnabled = True
        Me.ComboAlarmOut.Location = New System.Drawing.Point(9, 40)
        Me.ComboAlarmOut.Name = "ComboAlarmOut"
        Me.ComboAlarmOut.Size = New System.Drawing.Size(162, 20)
        Me.ComboAlarmOut.TabIndex = 19
        '
        'LabelPriorityCH
        '
        Me.LabelPriorityCH.AutoSize = True
        Me.LabelPriorityCH.Location = New System.Drawing.Point(309, 15)
        Me.LabelPriorityCH.Name = "LabelPriorityCH"
        Me.LabelPriorityCH.Size = New System.Drawing.Size(82, 12)
        Me.LabelPriorityCH.TabIndex = 18
        Me.LabelPriorityCH.Text = "アラーム優先CH"
        '
        'CheckPriCH7
        '
        Me.CheckPriCH7.AutoSize = True
        Me.CheckPriCH7.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CheckPriCH7.Location = New System.Drawing.Point(440, 30)
        Me.CheckPriCH7.Name = "CheckPriCH7"
        Me.CheckPriCH7.Size = New System.Drawing.Size(31, 30)
        Me.CheckPriCH7.TabIndex = 8
        Me.CheckPriCH7.Text = "CH7"
        Me.CheckPriCH7.UseVisualStyleBackColor = True
        '
        'CheckPriCH6
        '
        Me.CheckPriCH6.AutoSize = True
        Me.CheckPriCH6.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CheckPriCH6.Location = New System.Drawing.Point(403, 30)
        Me.CheckPriCH6.Name = "CheckPriCH6"
        Me.CheckPriCH6.Size = New System.Drawing.Size(31, 30)
        Me.CheckPriCH6.TabIndex = 7
        Me.CheckPriCH6.Text = "CH6"
        Me.CheckPriCH6.UseVisualStyleBackColor = True
        '
        'CheckPriCH5
        '
        Me.CheckPriCH5.AutoSize = True
        Me.CheckPriCH5.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CheckPriCH5.Location = New System.Drawing.Point(366, 30)
        Me.CheckPriCH5.Name = "CheckPriCH5"
        Me.CheckPriCH5.Size = New System.Drawing.Size(31, 30)
        Me.CheckPriCH5.TabIndex = 6
        Me.CheckPriCH5.Text = "CH5"
        Me.CheckPriCH5.UseVisualStyleBackColor = True
        '
        'CheckPriCH4
        '
        Me.CheckPriCH4.AutoSize = True
        Me.CheckPriCH4.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CheckPriCH4.Location = New System.Drawing.Point(331, 30)
        Me.CheckPriCH4.Name = "CheckPriCH4"
        Me.CheckPriCH4.Size = New System.Drawing.Size(31, 30)
        Me.CheckPriCH4.TabIndex = 5
        Me.CheckPriCH4.Text = "CH4"
        Me.CheckPriCH4.UseVisualStyleBackColor = True
        '
        'CheckPriCH3
        '
        Me.CheckPriCH3.AutoSize = True
        Me.CheckPriCH3.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CheckPriCH3.Location = New System.Drawing.Point(294, 30)
        Me.CheckPriCH3.Name = "CheckPriCH3"
        Me.CheckPriCH3.Size = New System.Drawing.Size(31, 30)
        Me.CheckPriCH3.TabIndex = 4
        Me.CheckPriCH3.Text = "CH3"
        Me.CheckPriCH3.UseVisualStyleBackColor = True
        '
        'CheckPriCH2
        '
        Me.CheckPriCH2.AutoSize = True
        Me.CheckPriCH2.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CheckPriCH2.Location = New System.Drawing.Point(257, 30)
        Me.CheckPriCH2.Name = "CheckPriCH2"
        Me.CheckPriCH2.Size = New System.Drawing.Size(31, 30)
        Me.CheckPriCH2.TabIndex = 3
        Me.CheckPriCH2.Text = "CH2"
        Me.CheckPriCH2.UseVisualStyleBackColor = True
        '
        'CheckPriCH1
        '
        Me.CheckPriCH1.AutoSize = True
        Me.CheckPriCH1.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CheckPriCH1.Location = New System.Drawing.Point(220, 30)
        Me.CheckPriCH1.Name = "CheckPriCH1"
        Me.CheckPriCH1.Size = New System.Drawing.Size(31, 30)
        Me.CheckPriCH1.TabIndex = 2
        Me.CheckPriCH1.Text = "CH1"
        Me.CheckPriCH1.UseVisualStyleBackColor = True
        '
        'LabelAlarmOut
        '
        Me.LabelAlarmOut.AutoSize = True
        Me.LabelAlarmOut.Location = New System.Drawing.Point(7, 22)
        Me.LabelAlarmOut.Name = "LabelAlarmOut"
        Me.LabelAlarmOut.Size = New System.Drawing.Size(90, 12)
        Me.LabelAlarmOut.TabIndex = 20
        Me.LabelAlarmOut.Text = "アラーム端子出力"
        '
        'GroupAlarm
        '
        Me.GroupAlarm.Controls.Add(Me.NumFilter1)
        Me.GroupAlarm.Controls.Add(Me.LabelFilter2)
        Me.GroupAlarm.Controls.Add(Me.LabelFilter1)
        Me.GroupAlarm.Controls.Add(Me.LabelLoUnit)
        Me.GroupAlarm.Controls.Add(Me.LabelHiUnit)
        Me.GroupAlarm.Controls.Add(Me.LabelLo)
        Me.GroupAlarm.Controls.Add(Me.LabelHi)
        Me.GroupAlarm.Controls.Add(Me.TextLo)
        Me.GroupAlarm.Controls.Add(Me.TextHi)
        Me.GroupAlarm.Location = New System.Drawing.Point(7, 68)
        Me.GroupAlarm.Name = "GroupAlarm"
        Me.GroupAlarm.Size = New System.Drawing.Size(501, 90)
        Me.GroupAlarm.TabIndex = 2
        Me.GroupAlarm.TabStop = False
        Me.GroupAlarm.Text = "アラーム設定"
        Me.GroupAlarm.Visible = False
        '
        'NumFilter1
        '
        Me.NumFilter1.Location = New System.Drawing.Point(385, 21)
        Me.NumFilter1.Maximum = New Decimal(New Integer() {32, 0, 0, 0})
        Me.NumFilter1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumFilter1.Name = "NumFilter1"
        Me.NumFilter1.Size = New System.Drawing.Size(55, 19)
        Me.NumFilter1.TabIndex = 25
        Me.NumFilter1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumFilter1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'LabelFilter2
        '
        Me.LabelFilter2.AutoSize = True
        Me.LabelFilter2.Location = New System.Drawing.Point(446, 23)
        Me.LabelFilter2.Name = "LabelFilter2"
        Me.LabelFilter2.Size = New System.Drawing.Size(17, 12)
        Me.LabelFilter2.TabIndex = 24
        Me.LabelFilter2.Text = "秒"
        Me.LabelFilter2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelFilter1
        '
        Me.LabelFilter1.Location = New System.Drawing.Point(280, 22)
        Me.LabelFilter1.Name = "LabelFilter1"
        Me.LabelFilter1.Size = New System.Drawing.Size(102, 14)
        Me.LabelFilter1.TabIndex = 23
        Me.LabelFilter1.Text = "フィルタ時間幅"
        Me.LabelFilter1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelLoUnit
        '
        Me.LabelLoUnit.AutoSize = True
        Me.LabelLoUnit.Location = New System.Drawing.Point(177, 61)
        Me.LabelLoUnit.Name = "LabelLoUnit"
        Me.LabelLoUnit.Size = New System.Drawing.Size(65, 12)
        Me.LabelLoUnit.TabIndex = 17
        Me.LabelLoUnit.Text = "ああああああ"
        '
        'LabelHiUnit
        '
        Me.LabelHiUnit.AutoSize = True
        Me.LabelHiUnit.Location = New System.Drawing.Point(177, 23)
        Me.LabelHiUnit.Name = "LabelHiUnit"
        Me.LabelHiUnit.Size = New System.Drawing.Size(38, 12)
        Me.LabelHiUnit.TabIndex = 16
        Me.LabelHiUnit.Text = "Label1"
        '
        'LabelLo
        '
        Me.LabelLo.Location = New System.Drawing.Point(30, 60)
        Me.LabelLo.Name = "LabelLo"
        Me.LabelLo.Size = New System.Drawing.Size(50, 14)
        Me.LabelLo.TabIndex = 15
        Me.LabelLo.Text = "下限値"
        Me.LabelLo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelHi
        '
        Me.LabelHi.Location = New System.Drawing.Point(30, 22)
        Me.LabelHi.Name = "LabelHi"
        Me.LabelHi.Size = New System.Drawing.Size(50, 14)
        Me.LabelHi.TabIndex = 14
        Me.LabelHi.Text = "上限値"
        Me.LabelHi.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextLo
        '
        Me.TextLo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextLo.Location = New System.Drawing.Point(83, 58)
        Me.TextLo.MaxLength = 15
        Me.TextLo.Name = "TextLo"
        Me.TextLo.Size = New System.Drawing.Size(88, 19)
        Me.TextLo.TabIndex = 1
        '
        'TextHi
        '
        Me.TextHi.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextHi.Location = New System.Drawing.Point(83, 20)
        Me.TextHi.MaxLength = 15
        Me.TextHi.Name = "TextHi"
        Me.TextHi.Size = New System.Drawing.Size(88, 19)
        Me.TextHi.TabIndex = 0
        '
        'LabelMember
        '
        Me.LabelMember.AutoSize = True
        Me.LabelMember.Location = New System.Drawing.Point(273, 20)
        Me.LabelMember.Name = "LabelMember"
        Me.LabelMember.Size = New System.Drawing.Size(96, 12)
        Me.LabelMember.TabIndex = 11
        Me.LabelMember.Text = "監視する測定項目"
        Me.LabelMember.Visible = False
        '
        'ComboMember
        '
        Me.ComboMember.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboMember.FormattingEnabled = True
        Me.ComboMember.Location = New System.Drawing.Point(275, 37)
        Me.ComboMember.Name = "ComboMember"
        Me.ComboMember.Size = New System.Drawing.Size(232, 20)
        Me.ComboMember.TabIndex = 1
        Me.ComboMember.Visible = False
        '
        'ComboModule
        '
        Me.ComboModule.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboModule.FormattingEnabled = True
        Me.ComboModule.Location = New System.Drawing.Point(7, 37)
        Me.ComboModule.Name = "ComboModule"
        Me.ComboModule.Size = New System.Drawing.Size(232, 20)
        Me.ComboModule.TabIndex = 0
        '
        'LabelModule
        '
        Me.LabelModule.AutoSize = True
        Me.LabelModule.Location = New System.Drawing.Point(5, 20)
        Me.LabelModule.Name = "LabelModule"
        Me.LabelModule.Size = New System.Drawing.Size(76, 12)
        Me.LabelModule.TabIndex = 10
        Me.LabelModule.Text = "監視モジュール"
        '
        'RadioWatch
        '
        Me.RadioWatch.AutoSize = True
        Me.RadioWatch.Location = New System.Drawing.Point(206, 18)
        Me.RadioWatch.Name = "RadioWatch"
        Me.RadioWatch.Size = New System.Drawing.Size(256, 16)
        Me.RadioWatch.TabIndex = 1
        Me.RadioWatch.Text = "監視モード (同一バス内の計測モジュールを監視)"
        Me.RadioWatch.UseVisualStyleBackColor = True
        '
        'RadioPC
        '
        Me.RadioPC.AutoSize = True
        Me.RadioPC.Checked = True
        Me.RadioPC.Location = New System.Drawing.Point(76, 18)
        Me.RadioPC.Name = "RadioPC"
        Me.RadioPC.Size = New System.Drawing.Size(90, 16)
        Me.RadioPC.TabIndex = 0
        Me.RadioPC.TabStop = True
        Me.RadioPC.Text = "PC制御モード"
        Me.RadioPC.UseVisualStyleBackColor = True
        '
        'Group2341
        '
        Me.Group2341.Controls.Add(Me.NumFilter2)
        Me.Group2341.Controls.Add(Me.LabelFilter4)
        Me.Group2341.Controls.Add(Me.LabelFilter3)
        Me.Group2341.Controls.Add(Me.LabelLogicCH)
        Me.Group2341.Controls.Add(Me.RadioAND)
        Me.Group2341.Controls.Add(Me.RadioOR)
        Me.Group2341.Controls.Add(Me.CheckCH8)
        Me.Group2341.Controls.Add(Me.CheckCH7)
        Me.Group2341.Controls.Add(Me.CheckCH6)
        Me.Group2341.Controls.Add(Me.CheckCH5)
        Me.Group2341.Controls.Add(Me.CheckCH4)
        Me.Group2341.Controls.Add(Me.CheckCH3)
        Me.Group2341.Controls.Add(Me.CheckCH2)
        Me.Group2341.Controls.Add(Me.CheckCH1)
        Me.Group2341.Location = New System.Drawing.Point(17, 441)
        Me.Group2341.Name = "Group2341"
        Me.Group2341.Size = New System.Drawing.Size(501, 90)
        Me.Group2341.TabIndex = 3
        Me.Group2341.TabStop = False
        Me.Group2341.Text = "アラーム設定"
        Me.Group2341.Visible = False
        '
        'NumFilter2
        '
        Me.NumFilter2.Location = New System.Drawing.Point(116, 65)
        Me.NumFilter2.Maximum = New Decimal(New Integer() {32, 0, 0, 0})
        Me.NumFilter2.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumFilter2.Name = "NumFilter2"
        Me.NumFilter2.Size = New System.Drawing.Size(55, 19)
        Me.NumFilter2.TabIndex = 26
        Me.NumFilter2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumFilter2.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'LabelFilter4
        '
        Me.LabelFilter4.AutoSize = True
        Me.LabelFilter4.Location = New System.Drawing.Point(177, 67)
        Me.LabelFilter4.Name = "LabelFilter4"
        Me.LabelFilter4.Size = New System.Drawing.Size(17, 12)
        Me.LabelFilter4.TabIndex = 21
        Me.LabelFilter4.Text = "秒"
        Me.LabelFilter4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelFilter3
        '
        Me.LabelFilter3.Location = New System.Drawing.Point(9, 67)
        Me.LabelFilter3.Name = "LabelFilter3"
        Me.LabelFilter3.Size = New System.Drawing.Size(102, 12)
        Me.LabelFilter3.TabIndex = 19
        Me.LabelFilter3.Text = "フィルタ時間幅"
        Me.LabelFilter3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelLogicCH
        '
        Me.LabelLogicCH.AutoSize = True
        Me.LabelLogicCH.Location = New System.Drawing.Point(330, 23)
        Me.LabelLogicCH.Name = "LabelLogicCH"
        Me.LabelLogicCH.Size = New System.Drawing.Size(45, 12)
        Me.LabelLogicCH.TabIndex = 18
        Me.LabelLogicCH.Text = "監視CH"
        '
        'RadioAND
        '
        Me.RadioAND.AutoSize = True
        Me.RadioAND.Location = New System.Drawing.Point(9, 40)
        Me.RadioAND.Name = "RadioAND"
        Me.RadioAND.Size = New System.Drawing.Size(187, 16)
        Me.RadioAND.TabIndex = 1
        Me.RadioAND.Text = "AND (すべてのCHがONでアラーム)"
        Me.RadioAND.UseVisualStyleBackColor = True
        '
        'RadioOR
        '
        Me.RadioOR.AutoSize = True
        Me.RadioOR.Checked = True
        Me.RadioOR.Location = New System.Drawing.Point(9, 18)
        Me.RadioOR.Name = "RadioOR"
        Me.RadioOR.Size = New System.Drawing.Size(191, 16)
        Me.RadioOR.TabIndex = 0
        Me.RadioOR.TabStop = True
        Me.RadioOR.Text = "OR (いずれかのCHがONでアラーム)"
        Me.RadioOR.UseVisualStyleBackColor = True
        '
        'CheckCH8
        '
        Me.CheckCH8.AutoSize = True
        Me.CheckCH8.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CheckCH8.Location = New System.Drawing.Point(463, 38)
        Me.CheckCH8.Name = "CheckCH8"
        Me.CheckCH8.Size = New System.Drawing.Size(31, 30)
        Me.CheckCH8.TabIndex = 9
        Me.CheckCH8.Text = "CH8"
        Me.CheckCH8.UseVisualStyleBackColor = True
        '
        'CheckCH7
        '
        Me.CheckCH7.AutoSize = True
        Me.CheckCH7.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CheckCH7.Location = New System.Drawing.Point(426, 38)
        Me.CheckCH7.Name = "CheckCH7"
        Me.CheckCH7.Size = New System.Drawing.Size(31, 30)
        Me.CheckCH7.TabIndex = 8
        Me.CheckCH7.Text = "CH7"
        Me.CheckCH7.UseVisualStyleBackColor = True
        '
        'CheckCH6
        '
        Me.CheckCH6.AutoSize = True
        Me.CheckCH6.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CheckCH6.Location = New System.Drawing.Point(389, 38)
        Me.CheckCH6.Name = "CheckCH6"
        Me.CheckCH6.Size = New System.Drawing.Size(31, 30)
        Me.CheckCH6.TabIndex = 7
        Me.CheckCH6.Text = "CH6"
        Me.CheckCH6.UseVisualStyleBackColor = True
        '
        'CheckCH5
        '
        Me.CheckCH5.AutoSize = True
        Me.CheckCH5.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CheckCH5.Location = New System.Drawing.Point(352, 38)
        Me.CheckCH5.Name = "CheckCH5"
        Me.CheckCH5.Size = New System.Drawing.Size(31, 30)
        Me.CheckCH5.TabIndex = 6
        Me.CheckCH5.Text = "CH5"
        Me.CheckCH5.UseVisualStyleBackColor = True
        '
        'CheckCH4
        '
        Me.CheckCH4.AutoSize = True
        Me.CheckCH4.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CheckCH4.Location = New System.Drawing.Point(317, 38)
        Me.CheckCH4.Name = "CheckCH4"
        Me.CheckCH4.Size = New System.Drawing.Size(31, 30)
        Me.CheckCH4.TabIndex = 5
        Me.CheckCH4.Text = "CH4"
        Me.CheckCH4.UseVisualStyleBackColor = True
        '
        'CheckCH3
        '
        Me.CheckCH3.AutoSize = True
        Me.CheckCH3.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CheckCH3.Location = New System.Drawing.Point(280, 38)
        Me.CheckCH3.Name = "CheckCH3"
        Me.CheckCH3.Size = New System.Drawing.Size(31, 30)
        Me.CheckCH3.TabIndex = 4
        Me.CheckCH3.Text = "CH3"
        Me.CheckCH3.UseVisualStyleBackColor = True
        '
        'CheckCH2
        '
        Me.CheckCH2.AutoSize = True
        Me.CheckCH2.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CheckCH2.Location = New System.Drawing.Point(243, 38)
        Me.CheckCH2.Name = "CheckCH2"
        Me.CheckCH2.Size = New System.Drawing.Size(31, 30)
        Me.CheckCH2.TabIndex = 3
        Me.CheckCH2.Text = "CH2"
        Me.CheckCH2.UseVisualStyleBackColor = True
        '
        'CheckCH1
        '
        Me.CheckCH1.AutoSize = True
        Me.CheckCH1.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CheckCH1.Location = New System.Drawing.Point(206, 38)
        Me.CheckCH1.Name = "CheckCH1"
        Me.CheckCH1.Size = New System.Drawing.Size(31, 30)
        Me.CheckCH1.TabIndex = 2
        Me.CheckCH1.Text = "CH1"
        Me.CheckCH1.UseVisualStyleBackColor = True
        '
        'GroupNoReset
        '
        Me.GroupNoReset.Controls.Add(Me.CheckLockResetSW)
        Me.GroupNoReset.Location = New System.Drawing.Point(271, 5)
        Me.GroupNoReset.Name = "GroupNoReset"
        Me.GroupNoReset.Size = New System.Drawing.Size(261, 98)
        Me.GroupNoReset.TabIndex = 2
        Me.GroupNoReset.TabStop = False
        Me.GroupNoReset.Text = "出力リセット設定"
        Me.GroupNoReset.Visible = False
        '
        'CheckLockResetSW
        '
        Me.CheckLockResetSW.Location = New System.Drawing.Point(8, 34)
        Me.CheckLockResetSW.Name = "CheckLockResetSW"
        Me.CheckLockResetSW.Size = New System.Drawing.Size(247, 40)
        Me.CheckLockResetSW.TabIndex = 0
        Me.CheckLockResetSW.Text = "通信モジュール本体のALARM RESETスイッチによる、出力リセットを禁止する"
        Me.CheckLockResetSW.UseVisualStyleBackColor = True
        '
        'GroupPC
        '
        Me.GroupPC.Controls.Add(Me.GroupOneShot)
        Me.GroupPC.Controls.Add(Me.GroupNormal)
        Me.GroupPC.Controls.Add(Me.RadioOneShot)
        Me.GroupPC.Controls.Add(Me.RadioNormal)
        Me.GroupPC.Location = New System.Drawing.Point(538, 177)
        Me.GroupPC.Name = "GroupPC"
        Me.GroupPC.Size = New System.Drawing.Size(515, 245)
        Me.GroupPC.TabIndex = 3
        Me.GroupPC.TabStop = False
        Me.GroupPC.Text = "出力設定"
        Me.GroupPC.Visible = False
        '
        'GroupOneShot
        '
        Me.GroupOneShot.Controls.Add(Me.CheckOutPON)
        Me.GroupOneShot.Controls.Add(Me.LabelPulse1)
        Me.GroupOneShot.Controls.Add(Me.LabelDelay2)
        Me.GroupOneShot.Controls.Add(Me.NumPulseWidth)
        Me.GroupOneShot.Controls.Add(Me.LabelDelay1)
        Me.GroupOneShot.Controls.Add(Me.LabelPulse2)
        Me.GroupOneShot.Controls.Add(Me.NumOneShotDelay)
        Me.GroupOneShot.Location = New System.Drawing.Point(173, 126)
        Me.GroupOneShot.Name = "GroupOneShot"
        Me.GroupOneShot.Size = New System.Drawing.Size(267, 104)
        Me.GroupOneShot.TabIndex = 13
        Me.GroupOneShot.TabStop = False
        '
        'CheckOutPON
        '
        Me.CheckOutPON.Location = New System.Drawing.Point(97, 72)
        Me.CheckOutPON.Name = "CheckOutPON"
        Me.CheckOutPON.Size = New System.Drawing.Size(167, 30)
        Me.CheckOutPON.TabIndex = 10
        Me.CheckOutPON.Text = "電源投入時、1回出力する"
        Me.CheckOutPON.UseVisualStyleBackColor = True
        '
        'LabelPulse1
        '
        Me.LabelPulse1.Location = New System.Drawing.Point(6, 19)
        Me.LabelPulse1.Name = "LabelPulse1"
        Me.LabelPulse1.Size = New System.Drawing.Size(85, 16)
        Me.LabelPulse1.TabIndex = 5
        Me.LabelPulse1.Text = "パルス幅"
        Me.LabelPulse1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelDelay2
        '
        Me.LabelDelay2.Location = New System.Drawing.Point(152, 45)
        Me.LabelDelay2.Name = "LabelDelay2"
        Me.LabelDelay2.Size = New System.Drawing.Size(110, 20)
        Me.LabelDelay2.TabIndex = 9
        Me.LabelDelay2.Text = "秒  (範囲: 0～99)"
        Me.LabelDelay2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NumPulseWidth
        '
        Me.NumPulseWidth.Location = New System.Drawing.Point(97, 19)
        Me.NumPulseWidth.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.NumPulseWidth.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumPulseWidth.Name = "NumPulseWidth"
        Me.NumPulseWidth.Size = New System.Drawing.Size(53, 19)
        Me.NumPulseWidth.TabIndex = 4
        Me.NumPulseWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumPulseWidth.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'LabelDelay1
        '
        Me.LabelDelay1.Location = New System.Drawing.Point(6, 49)
        Me.LabelDelay1.Name = "LabelDelay1"
        Me.LabelDelay1.Size = New System.Drawing.Size(85, 14)
        Me.LabelDelay1.TabIndex = 8
        Me.LabelDelay1.Text = "出力までの遅延"
        Me.LabelDelay1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelPulse2
        '
        Me.LabelPulse2.Location = New System.Drawing.Point(152, 17)
        Me.LabelPulse2.Name = "LabelPulse2"
        Me.LabelPulse2.Size = New System.Drawing.Size(110, 20)
        Me.LabelPulse2.TabIndex = 6
        Me.LabelPulse2.Text = "秒  (範囲: 1～99)"
        Me.LabelPulse2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NumOneShotDelay
        '
        Me.NumOneShotDelay.Location = New System.Drawing.Point(97, 47)
        Me.NumOneShotDelay.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.NumOneShotDelay.Name = "NumOneShotDelay"
        Me.NumOneShotDelay.Size = New System.Drawing.Size(53, 19)
        Me.NumOneShotDelay.TabIndex = 7
        Me.NumOneShotDelay.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupNormal
        '
        Me.GroupNormal.Controls.Add(Me.RadioON)
        Me.GroupNormal.Controls.Add(Me.RadioOFF)
        Me.GroupNormal.Location = New System.Drawing.Point(173, 18)
        Me.GroupNormal.Name = "GroupNormal"
        Me.GroupNormal.Size = New System.Drawing.Size(267, 89)
        Me.GroupNormal.TabIndex = 12
        Me.GroupNormal.TabStop = False
        '
        'RadioON
        '
        Me.RadioON.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioON.BackColor = System.Drawing.SystemColors.Control
        Me.RadioON.Cursor = System.Windows.Forms.Cursors.Default
        Me.RadioON.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RadioON.Location = New System.Drawing.Point(163, 32)
        Me.RadioON.Name = "RadioON"
        Me.RadioON.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RadioON.Size = New System.Drawing.Size(42, 36)
        Me.RadioON.TabIndex = 1
        Me.RadioON.TabStop = True
        Me.RadioON.Text = "ON"
        Me.RadioON.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RadioON.UseVisualStyleBackColor = False
        '
        'RadioOFF
        '
        Me.RadioOFF.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioOFF.BackColor = System.Drawing.SystemColors.Control
        Me.RadioOFF.Cursor = System.Windows.Forms.Cursors.Default
        Me.RadioOFF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RadioOFF.Location = New System.Drawing.Point(61, 32)
        Me.RadioOFF.Name = "RadioOFF"
        Me.RadioOFF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RadioOFF.Size = New System.Drawing.Size(42, 36)
        Me.RadioOFF.TabIndex = 0
        Me.RadioOFF.TabStop = True
        Me.RadioOFF.Text = "OFF"
        Me.RadioOFF.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RadioOFF.UseVisualStyleBackColor = False
        '
        'RadioOneShot
        '
        Me.RadioOneShot.AutoSize = True
        Me.RadioOneShot.Location = New System.Drawing.Point(24, 173)
        Me.RadioOneShot.Name = "RadioOneShot"
        Me.RadioOneShot.Size = New System.Drawing.Size(125, 16)
        Me.RadioOneShot.TabIndex = 3
        Me.RadioOneShot.TabStop = True
        Me.RadioOneShot.Text = "ワンショットパルス出力"
        Me.RadioOneShot.UseVisualStyleBackColor = True
        '
        'RadioNormal
        '
        Me.RadioNormal.AutoSize = True
        Me.RadioNormal.Location = New System.Drawing.Point(24, 60)
        Me.RadioNormal.Name = "RadioNormal"
        Me.RadioNormal.Size = New System.Drawing.Size(83, 16)
        Me.RadioNormal.TabIndex = 2
        Me.RadioNormal.TabStop = True
        Me.RadioNormal.Text = "設定値出力"
        Me.RadioNormal.UseVisualStyleBackColor = True
        '
        'ControlCH
        '
        Me.ControlCH.Comment = ""
        Me.ControlCH.Location = New System.Drawing.Point(3, 5)
        Me.ControlCH.Name = "ControlCH"
        Me.ControlCH.Size = New System.Drawing.Size(262, 103)
        Me.ControlCH.TabIndex = 0
        '
        'Control2342CH
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupPC)
        Me.Controls.Add(Me.Group2341)
        Me.Controls.Add(Me.GroupNoReset)
        Me.Controls.Add(Me.GroupMode)
        Me.Controls.Add(Me.ControlCH)
        Me.Name = "Control2342CH"
        Me.Size = New System.Drawing.Size(1077, 611)
        Me.GroupMode.ResumeLayout(False)
        Me.GroupMode.PerformLayout()
        Me.GroupWatch.ResumeLayout(False)
        Me.GroupWatch.PerformLayout()
        Me.GroupOut.ResumeLayout(False)
        Me.GroupOut.PerformLayout()
        Me.GroupAlarm.ResumeLayout(False)
        Me.GroupAlarm.PerformLayout()
        CType(Me.NumFilter1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Group2341.ResumeLayout(False)
        Me.Group2341.PerformLayout()
        CType(Me.NumFilter2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupNoReset.ResumeLayout(False)
        Me.GroupPC.ResumeLayout(False)
        Me.GroupPC.PerformLayout()
        Me.GroupOneShot.ResumeLayout(False)
        CType(Me.NumPulseWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumOneShotDelay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupNormal.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents LabelLogicCH As System.Windows.Forms.Label
    Private WithEvents LabelLoUnit As System.Windows.Forms.Label
    Private WithEvents LabelHiUnit As System.Windows.Forms.Label
    Private WithEvents LabelLo As System.Windows.Forms.Label
    Private WithEvents LabelHi As System.Windows.Forms.Label
    Private WithEvents TextLo As System.Windows.Forms.TextBox
    Private WithEvents TextHi As System.Windows.Forms.TextBox
    Private WithEvents LabelPriorityCH As System.Windows.Forms.Label
    Private WithEvents LabelAlarmOut As System.Windows.Forms.Label
    Private WithEvents LabelFilter4 As System.Windows.Forms.Label
    Private WithEvents LabelFilter3 As System.Windows.Forms.Label
    Private WithEvents LabelFilter2 As System.Windows.Forms.Label
    Private WithEvents LabelFilter1 As System.Windows.Forms.Label
    Private WithEvents CheckOutPON As System.Windows.Forms.CheckBox
    Private WithEvents ControlCH As Brilavel.SmartSite.LibForm.ControlIoCH
    Private WithEvents GroupMode As System.Windows.Forms.GroupBox
    Private WithEvents GroupNoReset As System.Windows.Forms.GroupBox
    Private WithEvents CheckLockResetSW As System.Windows.Forms.CheckBox
    Private WithEvents RadioWatch As System.Windows.Forms.RadioButton
    Private WithEvents RadioPC As System.Windows.Forms.RadioButton
    Private WithEvents GroupWatch As System.Windows.Forms.GroupBox
    Private WithEvents LabelMember As System.Windows.Forms.Label
    Private WithEvents ComboMember As System.Windows.Forms.ComboBox
    Private WithEvents LabelModule As System.Windows.Forms.Label
    Private WithEvents ComboModule As System.Windows.Forms.ComboBox
    Private WithEvents Group2341 As System.Windows.Forms.GroupBox
    Private WithEvents RadioAND As System.Windows.Forms.RadioButton
    Private WithEvents RadioOR As System.Windows.Forms.RadioButton
    Private WithEvents CheckCH7 As System.Windows.Forms.CheckBox
    Private WithEvents CheckCH6 As System.Windows.Forms.CheckBox
    Private WithEvents CheckCH5 As System.Windows.Forms.CheckBox
    Private WithEvents CheckCH4 As System.Windows.Forms.CheckBox
    Private WithEvents CheckCH3 As System.Windows.Forms.CheckBox
    Private WithEvents CheckCH2 As System.Windows.Forms.CheckBox
    Private WithEvents CheckCH1 As System.Windows.Forms.CheckBox
    Private WithEvents GroupAlarm As System.Windows.Forms.GroupBox
    Private WithEvents GroupOut As System.Windows.Forms.GroupBox
    Private WithEvents CheckPriCH7 As System.Windows.Forms.CheckBox
    Private WithEvents CheckPriCH6 As System.Windows.Forms.CheckBox
    Private WithEvents CheckPriCH5 As System.Windows.Forms.CheckBox
    Private WithEvents CheckPriCH4 As System.Windows.Forms.CheckBox
    Private WithEvents CheckPriCH3 As System.Windows.Forms.CheckBox
    Private WithEvents CheckPriCH2 As System.Windows.Forms.CheckBox
    Private WithEvents CheckPriCH1 As System.Windows.Forms.CheckBox
    Private WithEvents GroupPC As System.Windows.Forms.GroupBox
    Private WithEvents RadioOFF As System.Windows.Forms.RadioButton
    Private WithEvents RadioON As System.Windows.Forms.RadioButton
    Private WithEvents ComboAlarmOut As System.Windows.Forms.ComboBox
    Private WithEvents CheckCH8 As System.Windows.Forms.CheckBox
    Private WithEvents RadioNormal As System.Windows.Forms.RadioButton
    Private WithEvents LabelPulse1 As System.Windows.Forms.Label
    Private WithEvents NumPulseWidth As System.Windows.Forms.NumericUpDown
    Private WithEvents RadioOneShot As System.Windows.Forms.RadioButton
    Private WithEvents LabelPulse2 As System.Windows.Forms.Label
    Private WithEvents LabelDelay2 As System.Windows.Forms.Label
    Private WithEvents LabelDelay1 As System.Windows.Forms.Label
    Private WithEvents NumOneShotDelay As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupNormal As System.Windows.Forms.GroupBox
    Friend WithEvents GroupOneShot As System.Windows.Forms.GroupBox
    Friend WithEvents NumFilter1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumFilter2 As System.Windows.Forms.NumericUpDown
End Class
