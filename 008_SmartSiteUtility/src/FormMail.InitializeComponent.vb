Partial Class FormMail
	Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナで生成されたコード "

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.TabControl1 = New System.Windows.Forms.TabControl
		Me.TabPage1 = New System.Windows.Forms.TabPage
		Me.GroupDataMail = New System.Windows.Forms.GroupBox
		Me.DtOffset = New System.Windows.Forms.DateTimePicker
		Me.LabelOffset = New System.Windows.Forms.Label
		Me.Label7 = New System.Windows.Forms.Label
		Me.ComboInterval = New System.Windows.Forms.ComboBox
		Me.Label6 = New System.Windows.Forms.Label
		Me._Frame1_3 = New System.Windows.Forms.GroupBox
		Me.TextConAdr4 = New System.Windows.Forms.TextBox
		Me.TextConAdr3 = New System.Windows.Forms.TextBox
		Me.TextConAdr2 = New System.Windows.Forms.TextBox
		Me.TextConAdr1 = New System.Windows.Forms.TextBox
		Me._Label1_9 = New System.Windows.Forms.Label
		Me._Frame1_1 = New System.Windows.Forms.GroupBox
		Me.Label4 = New System.Windows.Forms.Label
		Me.ControlGateway = New Brilavel.SmartSite.LibForm.ControlIpAddress
		Me.Label3 = New System.Windows.Forms.Label
		Me.ControlDNS = New Brilavel.SmartSite.LibForm.ControlIpAddress
		Me._Label1_4 = New System.Windows.Forms.Label
		Me._Frame1_0 = New System.Windows.Forms.GroupBox
		Me.Label8 = New System.Windows.Forms.Label
		Me.GroupAuth = New System.Windows.Forms.GroupBox
		Me.RadioAuthPopBefore = New System.Windows.Forms.RadioButton
		Me.RadioAuthSmtp = New System.Windows.Forms.RadioButton
		Me.RadioAuthOff = New System.Windows.Forms.RadioButton
		Me.PanelUserPassword = New System.Windows.Forms.Panel
		Me.TextPassword = New System.Windows.Forms.TextBox
		Me.TextUserName = New System.Windows.Forms.TextBox
		Me._Label1_8 = New System.Windows.Forms.Label
		Me._Label1_7 = New System.Windows.Forms.Label
		Me.PanelPop = New System.Windows.Forms.Panel
		Me.Label9 = New System.Windows.Forms.Label
		Me.NumPopPortNo = New System.Windows.Forms.NumericUpDown
		Me.TextPopServer = New System.Windows.Forms.TextBox
		Me.LabelPopPortNo = New System.Windows.Forms.Label
		Me._Label1_5 = New System.Windows.Forms.Label
		Me.NumSmtpPortNo = New System.Windows.Forms.NumericUpDown
		Me.TextMailTitle = New System.Windows.Forms.TextBox
		Me.TextMailAdr2353 = New System.Windows.Forms.TextBox
		Me.TextSmtpServer = New System.Windows.Forms.TextBox
		Me._Label1_3 = New System.Windows.Forms.Label
		Me._Label1_2 = New System.Windows.Forms.Label
		Me.LabelSmtpPortNo = New System.Windows.Forms.Label
		Me._Label1_0 = New System.Windows.Forms.Label
		Me.TabPage2 = New System.Windows.Forms.TabPage
		Me.ComboDispMember = New System.Windows.Forms.ComboBox
		Me.ListViewMember = New System.Windows.Forms.ListView
		Me.Label1 = New System.Windows.Forms.Label
		Me.TreeViewMember = New System.Windows.Forms.TreeView
		Me.GroupDetail = New System.Windows.Forms.GroupBox
		Me.ListSendAdr = New System.Windows.Forms.ListView
		Me.ControlIp = New Brilavel.SmartSite.LibForm.ControlIpAddress
		Me.ButtonRecovery = New System.Windows.Forms.Button
		Me.ButtonOccur = New System.Windows.Forms.Button
		Me.TextRshRecovery = New System.Windows.Forms.TextBox
		Me.TextRshOccur = New System.Windows.Forms.TextBox
		Me.CheckLight = New System.Windows.Forms.CheckBox
		Me.GroupAlarmKind = New System.Windows.Forms.GroupBox
		Me.CheckDataMail = New System.Windows.Forms.CheckBox
		Me.CheckOccur = New System.Windows.Forms.CheckBox
		Me.CheckRecovery = New System.Windows.Forms.CheckBox
		Me.TextMailComment = New System.Windows.Forms.TextBox
		Me.LabelRshRecovery = New System.Windows.Forms.Label
		Me.LabelRshOccur = New System.Windows.Forms.Label
		Me.LabelLightIpAddress = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.LabelMailAdr = New System.Windows.Forms.Label
		Me.LabelMailComment = New System.Windows.Forms.Label
		Me.GroupAlarmKind2321 = New System.Windows.Forms.GroupBox
		Me.Label5 = New System.Windows.Forms.Label
		Me.LabelModule = New System.Windows.Forms.Label
		Me.LabelMember = New System.Windows.Forms.Label
		Me.CmdTest = New System.Windows.Forms.Button
		Me.FrameMailAdr = New System.Windows.Forms.GroupBox
		Me.ListViewAdr = New System.Windows.Forms.ListView
		Me.CmdDeleteMailAdr = New System.Windows.Forms.Button
		Me.CmdAddMailAdr = New System.Windows.Forms.Button
		Me.CmdCancel = New System.Windows.Forms.Button
		Me.CmdOk = New System.Windows.Forms.Button
		Me.TabControl1.SuspendLayout()
		Me.TabPage1.SuspendLayout()
		Me.GroupDataMail.SuspendLayout()
		Me._Frame1_3.SuspendLayout()
		Me._Frame1_1.SuspendLayout()
		Me._Frame1_0.SuspendLayout()
		Me.GroupAuth.SuspendLayout()
		Me.PanelUserPassword.SuspendLayout()
		Me.PanelPop.SuspendLayout()
		CType(Me.NumPopPortNo, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.NumSmtpPortNo, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TabPage2.SuspendLayout()
		Me.GroupDetail.SuspendLayout()
		Me.GroupAlarmKind.SuspendLayout()
		Me.GroupAlarmKind2321.SuspendLayout()
		Me.FrameMailAdr.SuspendLayout()
		Me.SuspendLayout()
		'
		'TabControl1
		'
		Me.TabControl1.Controls.Add(Me.TabPage1)
		Me.TabControl1.Controls.Add(Me.TabPage2)
		Me.TabControl1.Location = New System.Drawing.Point(9, 10)
		Me.TabControl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.TabControl1.Name = "TabControl1"
		Me.TabControl1.SelectedIndex = 0
		Me.TabControl1.Size = New System.Drawing.Size(700, 820)
		Me.TabControl1.TabIndex = MAX_SEND_ADR
		'
		'TabPage1
		'
		Me.TabPage1.AllowDrop = True
		Me.TabPage1.Controls.Add(Me.GroupDataMail)
		Me.TabPage1.Controls.Add(Me._Frame1_3)
		Me.TabPage1.Controls.Add(Me._Frame1_1)
		Me.TabPage1.Controls.Add(Me._Frame1_0)
		Me.TabPage1.Location = New System.Drawing.Point(4, 24)
		Me.TabPage1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.TabPage1.Name = "TabPage1"
		Me.TabPage1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.TabPage1.Size = New System.Drawing.Size(692, 792)
		Me.TabPage1.TabIndex = 0
		Me.TabPage1.Text = "メール基本設定"
		Me.TabPage1.UseVisualStyleBackColor = True
		'
		'GroupDataMail
		'
		Me.GroupDataMail.Controls.Add(Me.DtOffset)
		Me.GroupDataMail.Controls.Add(Me.LabelOffset)
		Me.GroupDataMail.Controls.Add(Me.Label7)
		Me.GroupDataMail.Controls.Add(Me.ComboInterval)
		Me.GroupDataMail.Controls.Add(Me.Label6)
		Me.GroupDataMail.Location = New System.Drawing.Point(47, 695)
		Me.GroupDataMail.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.GroupDataMail.Name = "GroupDataMail"
		Me.GroupDataMail.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.GroupDataMail.Size = New System.Drawing.Size(598, 86)
		Me.GroupDataMail.TabIndex = 7
		Me.GroupDataMail.TabStop = False
		Me.GroupDataMail.Text = "定期データメール"
		'
		'DtOffset
		'
		Me.DtOffset.CustomFormat = "HH:mm"
		Me.DtOffset.Format = System.Windows.Forms.DateTimePickerFormat.Custom
		Me.DtOffset.Location = New System.Drawing.Point(436, 51)
		Me.DtOffset.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.DtOffset.MaxDate = New Date(2000, 1, 1, 23, 59, 0, 0)
		Me.DtOffset.MinDate = New Date(2000, 1, 1, 0, 0, 0, 0)
		Me.DtOffset.Name = "DtOffset"
		Me.DtOffset.ShowUpDown = True
		Me.DtOffset.Size = New System.Drawing.Size(96, 23)
		Me.DtOffset.TabIndex = 4
		Me.DtOffset.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
		'
		'LabelOffset
		'
		Me.LabelOffset.Location = New System.Drawing.Point(339, 55)
		Me.LabelOffset.Name = "LabelOffset"
		Me.LabelOffset.Size = New System.Drawing.Size(90, 15)
		Me.LabelOffset.TabIndex = 3
		Me.LabelOffset.Text = "オフセット"
		Me.LabelOffset.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label7
		'
		Me.Label7.Location = New System.Drawing.Point(342, 25)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(87, 15)
		Me.Label7.TabIndex = 2
		Me.Label7.Text = "送信周期"
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'ComboInterval
		'
		Me.ComboInterval.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.ComboInterval.FormattingEnabled = True
		Me.ComboInterval.Location = New System.Drawing.Point(436, 21)
		Me.ComboInterval.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.ComboInterval.Name = "ComboInterval"
		Me.ComboInterval.Size = New System.Drawing.Size(96, 23)
		Me.ComboInterval.TabIndex = 1
		'
		'Label6
		'
		Me.Label6.Location = New System.Drawing.Point(19, 25)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(324, 50)
		Me.Label6.TabIndex = 0
		Me.Label6.Text = "定期的に現在値を送信する周期を設定します" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "送信する測定項目は [アラーム通知リスト] タブ" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "で設定してください"
		'
		'_Frame1_3
		'
		Me._Frame1_3.BackColor = System.Drawing.SystemColors.Control
		Me._Frame1_3.Controls.Add(Me.TextConAdr4)
		Me._Frame1_3.Controls.Add(Me.TextConAdr3)
		Me._Frame1_3.Controls.Add(Me.TextConAdr2)
		Me._Frame1_3.Controls.Add(Me.TextConAdr1)
		Me._Frame1_3.Controls.Add(Me._Label1_9)
		Me._Frame1_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Frame1_3.Location = New System.Drawing.Point(47, 531)
		Me._Frame1_3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me._Frame1_3.Name = "_Frame1_3"
		Me._Frame1_3.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me._Frame1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Frame1_3.Size = New System.Drawing.Size(598, 154)
		Me._Frame1_3.TabIndex = 6
		Me._Frame1_3.TabStop = False
		Me._Frame1_3.Text = "モジュール数が変化したときの、送信先メールアドレス1-4"
		'
		'TextConAdr4
		'
		Me.TextConAdr4.AllowDrop = True
		Me.TextConAdr4.BackColor = System.Drawing.SystemColors.Window
		Me.TextConAdr4.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.TextConAdr4.Location = New System.Drawing.Point(131, 116)
		Me.TextConAdr4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.TextConAdr4.MaxLength = 50
		Me.TextConAdr4.Name = "TextConAdr4"
		Me.TextConAdr4.ReadOnly = True
		Me.TextConAdr4.Size = New System.Drawing.Size(318, 23)
		Me.TextConAdr4.TabIndex = 64
		Me.TextConAdr4.TabStop = False
		'
		'TextConAdr3
		'
		Me.TextConAdr3.AllowDrop = True
		Me.TextConAdr3.BackColor = System.Drawing.SystemColors.Window
		Me.TextConAdr3.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.TextConAdr3.Location = New System.Drawing.Point(131, 94)
		Me.TextConAdr3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.TextConAdr3.MaxLength = 50
		Me.TextConAdr3.Name = "TextConAdr3"
		Me.TextConAdr3.ReadOnly = True
		Me.TextConAdr3.Size = New System.Drawing.Size(318, 23)
		Me.TextConAdr3.TabIndex = 63
		Me.TextConAdr3.TabStop = False
		'
		'TextConAdr2
		'
		Me.TextConAdr2.AllowDrop = True
		Me.TextConAdr2.BackColor = System.Drawing.SystemColors.Window
		Me.TextConAdr2.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.TextConAdr2.Location = New System.Drawing.Point(131, 71)
		Me.TextConAdr2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.TextConAdr2.MaxLength = 50
		Me.TextConAdr2.Name = "TextConAdr2"
		Me.TextConAdr2.ReadOnly = True
		Me.TextConAdr2.Size = New System.Drawing.Size(318, 23)
		Me.TextConAdr2.TabIndex = 62
		Me.TextConAdr2.TabStop = False
		'
		'TextConAdr1
		'
		Me.TextConAdr1.AllowDrop = True
		Me.TextConAdr1.BackColor = System.Drawing.SystemColors.Window
		Me.TextConAdr1.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.TextConAdr1.Location = New System.Drawing.Point(131, 49)
		Me.TextConAdr1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.TextConAdr1.MaxLength = 50
		Me.TextConAdr1.Name = "TextConAdr1"
		Me.TextConAdr1.ReadOnly = True
		Me.TextConAdr1.Size = New System.Drawing.Size(318, 23)
		Me.TextConAdr1.TabIndex = 61
		Me.TextConAdr1.TabStop = False
		'
		'_Label1_9
		'
		Me._Label1_9.AutoSize = True
		Me._Label1_9.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_9.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_9.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_9.Location = New System.Drawing.Point(19, 30)
		Me._Label1_9.Name = "_Label1_9"
		Me._Label1_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_9.Size = New System.Drawing.Size(281, 15)
		Me._Label1_9.TabIndex = 60
		Me._Label1_9.Text = "右のアドレスリストからDrag && Dropしてください "
		'
		'_Frame1_1
		'
		Me._Frame1_1.BackColor = System.Drawing.SystemColors.Control
		Me._Frame1_1.Controls.Add(Me.Label4)
		Me._Frame1_1.Controls.Add(Me.ControlGateway)
		Me._Frame1_1.Controls.Add(Me.Label3)
		Me._Frame1_1.Controls.Add(Me.ControlDNS)
		Me._Frame1_1.Controls.Add(Me._Label1_4)
		Me._Frame1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Frame1_1.Location = New System.Drawing.Point(47, 385)
		Me._Frame1_1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me._Frame1_1.Name = "_Frame1_1"
		Me._Frame1_1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me._Frame1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Frame1_1.Size = New System.Drawing.Size(598, 116)
		Me._Frame1_1.TabIndex = 3
		Me._Frame1_1.TabStop = False
		Me._Frame1_1.Text = "デフォルトゲートウェイ / DNS設定"
		'
		'Label4
		'
		Me.Label4.AutoSize = True
		Me.Label4.Location = New System.Drawing.Point(388, 68)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(114, 30)
		Me.Label4.TabIndex = 60
		Me.Label4.Text = "SMTP/POPサーバが" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "名前の場合、必須"
		'
		'ControlGateway
		'
		Me.ControlGateway.Location = New System.Drawing.Point(215, 30)
		Me.ControlGateway.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.ControlGateway.Name = "ControlGateway"
		Me.ControlGateway.Size = New System.Drawing.Size(167, 35)
		Me.ControlGateway.TabIndex = 11
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(48, 36)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(155, 15)
		Me.Label3.TabIndex = 58
		Me.Label3.Text = "デフォルトゲートウェイ"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'ControlDNS
		'
		Me.ControlDNS.Location = New System.Drawing.Point(215, 68)
		Me.ControlDNS.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.ControlDNS.Name = "ControlDNS"
		Me.ControlDNS.Size = New System.Drawing.Size(167, 35)
		Me.ControlDNS.TabIndex = 12
		'
		'_Label1_4
		'
		Me._Label1_4.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_4.Location = New System.Drawing.Point(45, 74)
		Me._Label1_4.Name = "_Label1_4"
		Me._Label1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_4.Size = New System.Drawing.Size(157, 15)
		Me._Label1_4.TabIndex = 56
		Me._Label1_4.Text = "DNSサーバアドレス"
		Me._Label1_4.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_Frame1_0
		'
		Me._Frame1_0.BackColor = System.Drawing.SystemColors.Control
		Me._Frame1_0.Controls.Add(Me.Label8)
		Me._Frame1_0.Controls.Add(Me.GroupAuth)
		Me._Frame1_0.Controls.Add(Me.NumSmtpPortNo)
		Me._Frame1_0.Controls.Add(Me.TextMailTitle)
		Me._Frame1_0.Controls.Add(Me.TextMailAdr2353)
		Me._Frame1_0.Controls.Add(Me.TextSmtpServer)
		Me._Frame1_0.Controls.Add(Me._Label1_3)
		Me._Frame1_0.Controls.Add(Me._Label1_2)
		Me._Frame1_0.Controls.Add(Me.LabelSmtpPortNo)
		Me._Frame1_0.Controls.Add(Me._Label1_0)
		Me._Frame1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Frame1_0.Location = New System.Drawing.Point(47, 15)
		Me._Frame1_0.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me._Frame1_0.Name = "_Frame1_0"
		Me._Frame1_0.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me._Frame1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Frame1_0.Size = New System.Drawing.Size(598, 362)
		Me._Frame1_0.TabIndex = 2
		Me._Frame1_0.TabStop = False
		Me._Frame1_0.Text = "送信設定 (SMTP設定)"
		'
		'Label8
		'
		Me.Label8.AutoSize = True
		Me.Label8.Location = New System.Drawing.Point(306, 61)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(208, 15)
		Me.Label8.TabIndex = 58
		Me.Label8.Text = "※ 25 または 587(SMTP認証) が一般的"
		'
		'GroupAuth
		'
		Me.GroupAuth.Controls.Add(Me.RadioAuthPopBefore)
		Me.GroupAuth.Controls.Add(Me.RadioAuthSmtp)
		Me.GroupAuth.Controls.Add(Me.RadioAuthOff)
		Me.GroupAuth.Controls.Add(Me.PanelUserPassword)
		Me.GroupAuth.Controls.Add(Me.PanelPop)
		Me.GroupAuth.Location = New System.Drawing.Point(7, 169)
		Me.GroupAuth.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.GroupAuth.Name = "GroupAuth"
		Me.GroupAuth.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.GroupAuth.Size = New System.Drawing.Size(583, 186)
		Me.GroupAuth.TabIndex = 57
		Me.GroupAuth.TabStop = False
		Me.GroupAuth.Text = "認証設定"
		'
		'RadioAuthPopBefore
		'
		Me.RadioAuthPopBefore.AutoSize = True
		Me.RadioAuthPopBefore.Location = New System.Drawing.Point(371, 19)
		Me.RadioAuthPopBefore.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.RadioAuthPopBefore.Name = "RadioAuthPopBefore"
		Me.RadioAuthPopBefore.Size = New System.Drawing.Size(143, 19)
		Me.RadioAuthPopBefore.TabIndex = 56
		Me.RadioAuthPopBefore.Text = "POP Before SMTP認証"
		Me.RadioAuthPopBefore.UseVisualStyleBackColor = True
		'
		'RadioAuthSmtp
		'
		Me.RadioAuthSmtp.AutoSize = True
		Me.RadioAuthSmtp.Location = New System.Drawing.Point(208, 19)
		Me.RadioAuthSmtp.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.RadioAuthSmtp.Name = "RadioAuthSmtp"
		Me.RadioAuthSmtp.Size = New System.Drawing.Size(80, 19)
		Me.RadioAuthSmtp.TabIndex = 55
		Me.RadioAuthSmtp.Text = "SMTP認証"
		Me.RadioAuthSmtp.UseVisualStyleBackColor = True
		'
		'RadioAuthOff
		'
		Me.RadioAuthOff.AutoSize = True
		Me.RadioAuthOff.Checked = True
		Me.RadioAuthOff.Location = New System.Drawing.Point(44, 19)
		Me.RadioAuthOff.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.RadioAuthOff.Name = "RadioAuthOff"
		Me.RadioAuthOff.Size = New System.Drawing.Size(73, 19)
		Me.RadioAuthOff.TabIndex = 54
		Me.RadioAuthOff.TabStop = True
		Me.RadioAuthOff.Text = "認証なし"
		Me.RadioAuthOff.UseVisualStyleBackColor = True
		'
		'PanelUserPassword
		'
		Me.PanelUserPassword.Controls.Add(Me.TextPassword)
		Me.PanelUserPassword.Controls.Add(Me.TextUserName)
		Me.PanelUserPassword.Controls.Add(Me._Label1_8)
		Me.PanelUserPassword.Controls.Add(Me._Label1_7)
		Me.PanelUserPassword.Enabled = False
		Me.PanelUserPassword.Location = New System.Drawing.Point(7, 44)
		Me.PanelUserPassword.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.PanelUserPassword.Name = "PanelUserPassword"
		Me.PanelUserPassword.Size = New System.Drawing.Size(549, 69)
		Me.PanelUserPassword.TabIndex = 52
		'
		'TextPassword
		'
		Me.TextPassword.AcceptsReturn = True
		Me.TextPassword.BackColor = System.Drawing.SystemColors.Window
		Me.TextPassword.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextPassword.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TextPassword.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.TextPassword.Location = New System.Drawing.Point(201, 39)
		Me.TextPassword.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.TextPassword.MaxLength = MAX_SEND_ADR
		Me.TextPassword.Name = "TextPassword"
		Me.TextPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.TextPassword.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TextPassword.Size = New System.Drawing.Size(327, 23)
		Me.TextPassword.TabIndex = 16
		'
		'TextUserName
		'
		Me.TextUserName.AcceptsReturn = True
		Me.TextUserName.BackColor = System.Drawing.SystemColors.Window
		Me.TextUserName.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextUserName.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TextUserName.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.TextUserName.Location = New System.Drawing.Point(201, 8)
		Me.TextUserName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.TextUserName.MaxLength = MAX_SEND_ADR
		Me.TextUserName.Name = "TextUserName"
		Me.TextUserName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TextUserName.Size = New System.Drawing.Size(327, 23)
		Me.TextUserName.TabIndex = 15
		'
		'_Label1_8
		'
		Me._Label1_8.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_8.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_8.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_8.Location = New System.Drawing.Point(8, 42)
		Me._Label1_8.Name = "_Label1_8"
		Me._Label1_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_8.Size = New System.Drawing.Size(184, 15)
		Me._Label1_8.TabIndex = 50
		Me._Label1_8.Text = "パスワード"
		Me._Label1_8.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_Label1_7
		'
		Me._Label1_7.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_7.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_7.Location = New System.Drawing.Point(8, 11)
		Me._Label1_7.Name = "_Label1_7"
		Me._Label1_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_7.Size = New System.Drawing.Size(184, 15)
		Me._Label1_7.TabIndex = 49
		Me._Label1_7.Text = "ユーザ名"
		Me._Label1_7.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'PanelPop
		'
		Me.PanelPop.Controls.Add(Me.Label9)
		Me.PanelPop.Controls.Add(Me.NumPopPortNo)
		Me.PanelPop.Controls.Add(Me.TextPopServer)
		Me.PanelPop.Controls.Add(Me.LabelPopPortNo)
		Me.PanelPop.Controls.Add(Me._Label1_5)
		Me.PanelPop.Enabled = False
		Me.PanelPop.Location = New System.Drawing.Point(7, 116)
		Me.PanelPop.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.PanelPop.Name = "PanelPop"
		Me.PanelPop.Size = New System.Drawing.Size(551, 62)
		Me.PanelPop.TabIndex = 51
		'
		'Label9
		'
		Me.Label9.AutoSize = True
		Me.Label9.Location = New System.Drawing.Point(292, 38)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(88, 15)
		Me.Label9.TabIndex = 59
		Me.Label9.Text = "※ 110が一般的"
		'
		'NumPopPortNo
		'
		Me.NumPopPortNo.Location = New System.Drawing.Point(199, 35)
		Me.NumPopPortNo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.NumPopPortNo.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
		Me.NumPopPortNo.Name = "NumPopPortNo"
		Me.NumPopPortNo.ReadOnly = True
		Me.NumPopPortNo.Size = New System.Drawing.Size(63, 23)
		Me.NumPopPortNo.TabIndex = 14
		Me.NumPopPortNo.Value = New Decimal(New Integer() {65535, 0, 0, 0})
		'
		'TextPopServer
		'
		Me.TextPopServer.AcceptsReturn = True
		Me.TextPopServer.BackColor = System.Drawing.SystemColors.Window
		Me.TextPopServer.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextPopServer.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TextPopServer.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.TextPopServer.Location = New System.Drawing.Point(201, 4)
		Me.TextPopServer.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.TextPopServer.MaxLength = 46
		Me.TextPopServer.Name = "TextPopServer"
		Me.TextPopServer.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TextPopServer.Size = New System.Drawing.Size(327, 23)
		Me.TextPopServer.TabIndex = 13
		'
		'LabelPopPortNo
		'
		Me.LabelPopPortNo.BackColor = System.Drawing.SystemColors.Control
		Me.LabelPopPortNo.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabelPopPortNo.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LabelPopPortNo.Location = New System.Drawing.Point(8, 38)
		Me.LabelPopPortNo.Name = "LabelPopPortNo"
		Me.LabelPopPortNo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabelPopPortNo.Size = New System.Drawing.Size(184, 15)
		Me.LabelPopPortNo.TabIndex = 48
		Me.LabelPopPortNo.Text = "POPサーバポート番号"
		Me.LabelPopPortNo.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_Label1_5
		'
		Me._Label1_5.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_5.Location = New System.Drawing.Point(8, 8)
		Me._Label1_5.Name = "_Label1_5"
		Me._Label1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_5.Size = New System.Drawing.Size(184, 15)
		Me._Label1_5.TabIndex = 47
		Me._Label1_5.Text = "POPメールサーバ名"
		Me._Label1_5.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'NumSmtpPortNo
		'
		Me.NumSmtpPortNo.Location = New System.Drawing.Point(216, 59)
		Me.NumSmtpPortNo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.NumSmtpPortNo.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
		Me.NumSmtpPortNo.Name = "NumSmtpPortNo"
		Me.NumSmtpPortNo.Size = New System.Drawing.Size(63, 23)
		Me.NumSmtpPortNo.TabIndex = 8
		Me.NumSmtpPortNo.Value = New Decimal(New Integer() {65535, 0, 0, 0})
		'
		'TextMailTitle
		'
		Me.TextMailTitle.AcceptsReturn = True
		Me.TextMailTitle.BackColor = System.Drawing.SystemColors.Window
		Me.TextMailTitle.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextMailTitle.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TextMailTitle.Location = New System.Drawing.Point(215, 121)
		Me.TextMailTitle.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.TextMailTitle.MaxLength = 23
		Me.TextMailTitle.Name = "TextMailTitle"
		Me.TextMailTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TextMailTitle.Size = New System.Drawing.Size(327, 23)
		Me.TextMailTitle.TabIndex = 10
		'
		'TextMailAdr2353
		'
		Me.TextMailAdr2353.AcceptsReturn = True
		Me.TextMailAdr2353.BackColor = System.Drawing.SystemColors.Window
		Me.TextMailAdr2353.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextMailAdr2353.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TextMailAdr2353.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.TextMailAdr2353.Location = New System.Drawing.Point(215, 90)
		Me.TextMailAdr2353.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.TextMailAdr2353.MaxLength = 50
		Me.TextMailAdr2353.Name = "TextMailAdr2353"
		Me.TextMailAdr2353.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TextMailAdr2353.Size = New System.Drawing.Size(327, 23)
		Me.TextMailAdr2353.TabIndex = 9
		'
		'TextSmtpServer
		'
		Me.TextSmtpServer.AcceptsReturn = True
		Me.TextSmtpServer.BackColor = System.Drawing.SystemColors.Window
		Me.TextSmtpServer.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextSmtpServer.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TextSmtpServer.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.TextSmtpServer.Location = New System.Drawing.Point(215, 28)
		Me.TextSmtpServer.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.TextSmtpServer.MaxLength = 46
		Me.TextSmtpServer.Name = "TextSmtpServer"
		Me.TextSmtpServer.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TextSmtpServer.Size = New System.Drawing.Size(327, 23)
		Me.TextSmtpServer.TabIndex = 7
		'
		'_Label1_3
		'
		Me._Label1_3.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_3.Location = New System.Drawing.Point(19, 125)
		Me._Label1_3.Name = "_Label1_3"
		Me._Label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_3.Size = New System.Drawing.Size(184, 15)
		Me._Label1_3.TabIndex = 45
		Me._Label1_3.Text = "メールの題名"
		Me._Label1_3.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_Label1_2
		'
		Me._Label1_2.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_2.Location = New System.Drawing.Point(19, 94)
		Me._Label1_2.Name = "_Label1_2"
		Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_2.Size = New System.Drawing.Size(184, 15)
		Me._Label1_2.TabIndex = 44
		Me._Label1_2.Text = "通信モジュールのメールアドレス"
		Me._Label1_2.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'LabelSmtpPortNo
		'
		Me.LabelSmtpPortNo.BackColor = System.Drawing.SystemColors.Control
		Me.LabelSmtpPortNo.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabelSmtpPortNo.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LabelSmtpPortNo.Location = New System.Drawing.Point(19, 61)
		Me.LabelSmtpPortNo.Name = "LabelSmtpPortNo"
		Me.LabelSmtpPortNo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabelSmtpPortNo.Size = New System.Drawing.Size(184, 15)
		Me.LabelSmtpPortNo.TabIndex = 43
		Me.LabelSmtpPortNo.Text = "SMTPサーバポート番号"
		Me.LabelSmtpPortNo.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_Label1_0
		'
		Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_0.Location = New System.Drawing.Point(19, 30)
		Me._Label1_0.Name = "_Label1_0"
		Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_0.Size = New System.Drawing.Size(184, 15)
		Me._Label1_0.TabIndex = 42
		Me._Label1_0.Text = "SMTPサーバ名"
		Me._Label1_0.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'TabPage2
		'
		Me.TabPage2.AllowDrop = True
		Me.TabPage2.Controls.Add(Me.ComboDispMember)
		Me.TabPage2.Controls.Add(Me.ListViewMember)
		Me.TabPage2.Controls.Add(Me.Label1)
		Me.TabPage2.Controls.Add(Me.TreeViewMember)
		Me.TabPage2.Controls.Add(Me.GroupDetail)
		Me.TabPage2.Controls.Add(Me.LabelModule)
		Me.TabPage2.Controls.Add(Me.LabelMember)
		Me.TabPage2.Location = New System.Drawing.Point(4, 22)
		Me.TabPage2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.TabPage2.Name = "TabPage2"
		Me.TabPage2.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.TabPage2.Size = New System.Drawing.Size(692, 794)
		Me.TabPage2.TabIndex = 1
		Me.TabPage2.Text = "通知リスト"
		Me.TabPage2.UseVisualStyleBackColor = True
		'
		'ComboDispMember
		'
		Me.ComboDispMember.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.ComboDispMember.FormattingEnabled = True
		Me.ComboDispMember.Location = New System.Drawing.Point(14, 58)
		Me.ComboDispMember.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.ComboDispMember.Name = "ComboDispMember"
		Me.ComboDispMember.Size = New System.Drawing.Size(280, 23)
		Me.ComboDispMember.TabIndex = 67
		'
		'ListViewMember
		'
		Me.ListViewMember.AllowDrop = True
		Me.ListViewMember.FullRowSelect = True
		Me.ListViewMember.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
		Me.ListViewMember.HideSelection = False
		Me.ListViewMember.Location = New System.Drawing.Point(313, 35)
		Me.ListViewMember.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.ListViewMember.MultiSelect = False
		Me.ListViewMember.Name = "ListViewMember"
		Me.ListViewMember.Size = New System.Drawing.Size(363, 260)
		Me.ListViewMember.TabIndex = 1
		Me.ListViewMember.TabStop = False
		Me.ListViewMember.UseCompatibleStateImageBehavior = False
		Me.ListViewMember.View = System.Windows.Forms.View.Details
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Location = New System.Drawing.Point(14, 35)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(242, 15)
		Me.Label1.TabIndex = 66
		Me.Label1.Text = "右の測定項目欄にDrag && Dropしてください"
		'
		'TreeViewMember
		'
		Me.TreeViewMember.AllowDrop = True
		Me.TreeViewMember.Location = New System.Drawing.Point(14, 86)
		Me.TreeViewMember.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.TreeViewMember.Name = "TreeViewMember"
		Me.TreeViewMember.Size = New System.Drawing.Size(280, 698)
		Me.TreeViewMember.TabIndex = 0
		Me.TreeViewMember.TabStop = False
		'
		'GroupDetail
		'
		Me.GroupDetail.BackColor = System.Drawing.SystemColors.Control
		Me.GroupDetail.Controls.Add(Me.ListSendAdr)
		Me.GroupDetail.Controls.Add(Me.ControlIp)
		Me.GroupDetail.Controls.Add(Me.ButtonRecovery)
		Me.GroupDetail.Controls.Add(Me.ButtonOccur)
		Me.GroupDetail.Controls.Add(Me.TextRshRecovery)
		Me.GroupDetail.Controls.Add(Me.TextRshOccur)
		Me.GroupDetail.Controls.Add(Me.CheckLight)
		Me.GroupDetail.Controls.Add(Me.GroupAlarmKind)
		Me.GroupDetail.Controls.Add(Me.TextMailComment)
		Me.GroupDetail.Controls.Add(Me.LabelRshRecovery)
		Me.GroupDetail.Controls.Add(Me.LabelRshOccur)
		Me.GroupDetail.Controls.Add(Me.LabelLightIpAddress)
		Me.GroupDetail.Controls.Add(Me.Label2)
		Me.GroupDetail.Controls.Add(Me.LabelMailAdr)
		Me.GroupDetail.Controls.Add(Me.LabelMailComment)
		Me.GroupDetail.Controls.Add(Me.GroupAlarmKind2321)
		Me.GroupDetail.ForeColor = System.Drawing.SystemColors.ControlText
		Me.GroupDetail.Location = New System.Drawing.Point(311, 304)
		Me.GroupDetail.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.GroupDetail.Name = "GroupDetail"
		Me.GroupDetail.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.GroupDetail.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.GroupDetail.Size = New System.Drawing.Size(365, 481)
		Me.GroupDetail.TabIndex = 2
		Me.GroupDetail.TabStop = False
		Me.GroupDetail.Text = "詳細設定"
		'
		'ListSendAdr
		'
		Me.ListSendAdr.AllowDrop = True
		Me.ListSendAdr.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
		Me.ListSendAdr.Location = New System.Drawing.Point(21, 196)
		Me.ListSendAdr.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.ListSendAdr.Name = "ListSendAdr"
		Me.ListSendAdr.Size = New System.Drawing.Size(315, 139)
		Me.ListSendAdr.TabIndex = 77
		Me.ListSendAdr.TabStop = False
		Me.ListSendAdr.UseCompatibleStateImageBehavior = False
		Me.ListSendAdr.View = System.Windows.Forms.View.List
		'
		'ControlIp
		'
		Me.ControlIp.Enabled = False
		Me.ControlIp.Location = New System.Drawing.Point(111, 391)
		Me.ControlIp.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.ControlIp.Name = "ControlIp"
		Me.ControlIp.Size = New System.Drawing.Size(169, 28)
		Me.ControlIp.TabIndex = 24
		'
		'ButtonRecovery
		'
		Me.ButtonRecovery.BackColor = System.Drawing.SystemColors.Control
		Me.ButtonRecovery.Cursor = System.Windows.Forms.Cursors.Default
		Me.ButtonRecovery.Enabled = False
		Me.ButtonRecovery.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ButtonRecovery.Location = New System.Drawing.Point(288, 450)
		Me.ButtonRecovery.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.ButtonRecovery.Name = "ButtonRecovery"
		Me.ButtonRecovery.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ButtonRecovery.Size = New System.Drawing.Size(70, 25)
		Me.ButtonRecovery.TabIndex = 26
		Me.ButtonRecovery.Text = "変更..."
		Me.ButtonRecovery.UseVisualStyleBackColor = False
		'
		'ButtonOccur
		'
		Me.ButtonOccur.BackColor = System.Drawing.SystemColors.Control
		Me.ButtonOccur.Cursor = System.Windows.Forms.Cursors.Default
		Me.ButtonOccur.Enabled = False
		Me.ButtonOccur.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ButtonOccur.Location = New System.Drawing.Point(288, 422)
		Me.ButtonOccur.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.ButtonOccur.Name = "ButtonOccur"
		Me.ButtonOccur.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ButtonOccur.Size = New System.Drawing.Size(70, 25)
		Me.ButtonOccur.TabIndex = 25
		Me.ButtonOccur.Text = "変更..."
		Me.ButtonOccur.UseVisualStyleBackColor = False
		'
		'TextRshRecovery
		'
		Me.TextRshRecovery.AcceptsReturn = True
		Me.TextRshRecovery.BackColor = System.Drawing.SystemColors.Control
		Me.TextRshRecovery.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextRshRecovery.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TextRshRecovery.Location = New System.Drawing.Point(112, 450)
		Me.TextRshRecovery.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.TextRshRecovery.MaxLength = 40
		Me.TextRshRecovery.Name = "TextRshRecovery"
		Me.TextRshRecovery.ReadOnly = True
		Me.TextRshRecovery.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TextRshRecovery.Size = New System.Drawing.Size(168, 23)
		Me.TextRshRecovery.TabIndex = 74
		Me.TextRshRecovery.TabStop = False
		'
		'TextRshOccur
		'
		Me.TextRshOccur.AcceptsReturn = True
		Me.TextRshOccur.BackColor = System.Drawing.SystemColors.Control
		Me.TextRshOccur.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextRshOccur.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TextRshOccur.Location = New System.Drawing.Point(112, 422)
		Me.TextRshOccur.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.TextRshOccur.MaxLength = 40
		Me.TextRshOccur.Name = "TextRshOccur"
		Me.TextRshOccur.ReadOnly = True
		Me.TextRshOccur.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TextRshOccur.Size = New System.Drawing.Size(168, 23)
		Me.TextRshOccur.TabIndex = 73
		Me.TextRshOccur.TabStop = False
		'
		'CheckLight
		'
		Me.CheckLight.BackColor = System.Drawing.SystemColors.Control
		Me.CheckLight.Cursor = System.Windows.Forms.Cursors.Default
		Me.CheckLight.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CheckLight.Location = New System.Drawing.Point(17, 370)
		Me.CheckLight.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.CheckLight.Name = "CheckLight"
		Me.CheckLight.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CheckLight.Size = New System.Drawing.Size(300, 21)
		Me.CheckLight.TabIndex = 23
		Me.CheckLight.Text = "ネットワーク警告灯を制御する"
		Me.CheckLight.UseVisualStyleBackColor = False
		'
		'GroupAlarmKind
		'
		Me.GroupAlarmKind.BackColor = System.Drawing.SystemColors.Control
		Me.GroupAlarmKind.Controls.Add(Me.CheckDataMail)
		Me.GroupAlarmKind.Controls.Add(Me.CheckOccur)
		Me.GroupAlarmKind.Controls.Add(Me.CheckRecovery)
		Me.GroupAlarmKind.ForeColor = System.Drawing.SystemColors.ControlText
		Me.GroupAlarmKind.Location = New System.Drawing.Point(19, 22)
		Me.GroupAlarmKind.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.GroupAlarmKind.Name = "GroupAlarmKind"
		Me.GroupAlarmKind.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.GroupAlarmKind.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.GroupAlarmKind.Size = New System.Drawing.Size(328, 81)
		Me.GroupAlarmKind.TabIndex = 21
		Me.GroupAlarmKind.TabStop = False
		Me.GroupAlarmKind.Text = "通知する現象"
		'
		'CheckDataMail
		'
		Me.CheckDataMail.AutoSize = True
		Me.CheckDataMail.Location = New System.Drawing.Point(167, MAX_SEND_ADR)
		Me.CheckDataMail.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.CheckDataMail.Name = "CheckDataMail"
		Me.CheckDataMail.Size = New System.Drawing.Size(122, 19)
		Me.CheckDataMail.TabIndex = 12
		Me.CheckDataMail.Text = "定期データメール"
		Me.CheckDataMail.UseVisualStyleBackColor = True
		'
		'CheckOccur
		'
		Me.CheckOccur.BackColor = System.Drawing.SystemColors.Control
		Me.CheckOccur.Checked = True
		Me.CheckOccur.CheckState = System.Windows.Forms.CheckState.Checked
		Me.CheckOccur.Cursor = System.Windows.Forms.Cursors.Default
		Me.CheckOccur.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CheckOccur.Location = New System.Drawing.Point(19, MAX_SEND_ADR)
		Me.CheckOccur.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.CheckOccur.Name = "CheckOccur"
		Me.CheckOccur.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CheckOccur.Size = New System.Drawing.Size(132, 21)
		Me.CheckOccur.TabIndex = 10
		Me.CheckOccur.Text = "アラーム発生時"
		Me.CheckOccur.UseVisualStyleBackColor = False
		'
		'CheckRecovery
		'
		Me.CheckRecovery.BackColor = System.Drawing.SystemColors.Control
		Me.CheckRecovery.Checked = True
		Me.CheckRecovery.CheckState = System.Windows.Forms.CheckState.Checked
		Me.CheckRecovery.Cursor = System.Windows.Forms.Cursors.Default
		Me.CheckRecovery.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CheckRecovery.Location = New System.Drawing.Point(19, 49)
		Me.CheckRecovery.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.CheckRecovery.Name = "CheckRecovery"
		Me.CheckRecovery.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CheckRecovery.Size = New System.Drawing.Size(132, 21)
		Me.CheckRecovery.TabIndex = 11
		Me.CheckRecovery.Text = "アラーム解除時"
		Me.CheckRecovery.UseVisualStyleBackColor = False
		'
		'TextMailComment
		'
		Me.TextMailComment.AcceptsReturn = True
		Me.TextMailComment.BackColor = System.Drawing.SystemColors.Window
		Me.TextMailComment.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextMailComment.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TextMailComment.Location = New System.Drawing.Point(19, 139)
		Me.TextMailComment.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.TextMailComment.MaxLength = MAX_SEND_ADR
		Me.TextMailComment.Name = "TextMailComment"
		Me.TextMailComment.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TextMailComment.Size = New System.Drawing.Size(318, 23)
		Me.TextMailComment.TabIndex = 22
		'
		'LabelRshRecovery
		'
		Me.LabelRshRecovery.BackColor = System.Drawing.SystemColors.Control
		Me.LabelRshRecovery.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabelRshRecovery.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LabelRshRecovery.Location = New System.Drawing.Point(10, 446)
		Me.LabelRshRecovery.Name = "LabelRshRecovery"
		Me.LabelRshRecovery.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabelRshRecovery.Size = New System.Drawing.Size(94, 30)
		Me.LabelRshRecovery.TabIndex = 76
		Me.LabelRshRecovery.Text = "解除時コマンド"
		Me.LabelRshRecovery.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'LabelRshOccur
		'
		Me.LabelRshOccur.BackColor = System.Drawing.SystemColors.Control
		Me.LabelRshOccur.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabelRshOccur.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LabelRshOccur.Location = New System.Drawing.Point(8, 420)
		Me.LabelRshOccur.Name = "LabelRshOccur"
		Me.LabelRshOccur.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabelRshOccur.Size = New System.Drawing.Size(97, 30)
		Me.LabelRshOccur.TabIndex = 75
		Me.LabelRshOccur.Text = "発生時コマンド"
		Me.LabelRshOccur.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'LabelLightIpAddress
		'
		Me.LabelLightIpAddress.BackColor = System.Drawing.SystemColors.Control
		Me.LabelLightIpAddress.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabelLightIpAddress.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LabelLightIpAddress.Location = New System.Drawing.Point(7, 396)
		Me.LabelLightIpAddress.Name = "LabelLightIpAddress"
		Me.LabelLightIpAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabelLightIpAddress.Size = New System.Drawing.Size(97, 21)
		Me.LabelLightIpAddress.TabIndex = 64
		Me.LabelLightIpAddress.Text = "IPアドレス"
		Me.LabelLightIpAddress.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(19, 340)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(278, 15)
		Me.Label2.TabIndex = 61
		Me.Label2.Text = "右のアドレスリストからDrag && Dropしてください"
		'
		'LabelMailAdr
		'
		Me.LabelMailAdr.AutoSize = True
		Me.LabelMailAdr.BackColor = System.Drawing.SystemColors.Control
		Me.LabelMailAdr.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabelMailAdr.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LabelMailAdr.Location = New System.Drawing.Point(19, 178)
		Me.LabelMailAdr.Name = "LabelMailAdr"
		Me.LabelMailAdr.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabelMailAdr.Size = New System.Drawing.Size(144, 15)
		Me.LabelMailAdr.TabIndex = 38
		Me.LabelMailAdr.Text = "送信先メールアドレス1-4"
		'
		'LabelMailComment
		'
		Me.LabelMailComment.AutoSize = True
		Me.LabelMailComment.BackColor = System.Drawing.SystemColors.Control
		Me.LabelMailComment.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabelMailComment.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LabelMailComment.Location = New System.Drawing.Point(19, 119)
		Me.LabelMailComment.Name = "LabelMailComment"
		Me.LabelMailComment.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabelMailComment.Size = New System.Drawing.Size(139, 15)
		Me.LabelMailComment.TabIndex = 37
		Me.LabelMailComment.Text = "メールに付けるコメント"
		'
		'GroupAlarmKind2321
		'
		Me.GroupAlarmKind2321.BackColor = System.Drawing.SystemColors.Control
		Me.GroupAlarmKind2321.Controls.Add(Me.Label5)
		Me.GroupAlarmKind2321.ForeColor = System.Drawing.SystemColors.ControlText
		Me.GroupAlarmKind2321.Location = New System.Drawing.Point(19, 22)
		Me.GroupAlarmKind2321.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.GroupAlarmKind2321.Name = "GroupAlarmKind2321"
		Me.GroupAlarmKind2321.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.GroupAlarmKind2321.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.GroupAlarmKind2321.Size = New System.Drawing.Size(328, 81)
		Me.GroupAlarmKind2321.TabIndex = 63
		Me.GroupAlarmKind2321.TabStop = False
		Me.GroupAlarmKind2321.Text = "通知する現象"
		'
		'Label5
		'
		Me.Label5.AutoSize = True
		Me.Label5.Location = New System.Drawing.Point(19, 36)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(283, 15)
		Me.Label5.TabIndex = 0
		Me.Label5.Text = "2321波形モジュールは、トリガ発生時に通知します"
		'
		'LabelModule
		'
		Me.LabelModule.AutoSize = True
		Me.LabelModule.BackColor = System.Drawing.SystemColors.Control
		Me.LabelModule.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabelModule.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LabelModule.Location = New System.Drawing.Point(14, 15)
		Me.LabelModule.Name = "LabelModule"
		Me.LabelModule.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabelModule.Size = New System.Drawing.Size(91, 15)
		Me.LabelModule.TabIndex = 64
		Me.LabelModule.Text = "測定項目リスト"
		'
		'LabelMember
		'
		Me.LabelMember.AutoSize = True
		Me.LabelMember.BackColor = System.Drawing.SystemColors.Control
		Me.LabelMember.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabelMember.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LabelMember.Location = New System.Drawing.Point(322, 15)
		Me.LabelMember.Name = "LabelMember"
		Me.LabelMember.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabelMember.Size = New System.Drawing.Size(151, 15)
		Me.LabelMember.TabIndex = 63
		Me.LabelMember.Text = "アラーム通知する測定項目"
		'
		'CmdTest
		'
		Me.CmdTest.BackColor = System.Drawing.SystemColors.Control
		Me.CmdTest.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdTest.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdTest.Location = New System.Drawing.Point(751, 235)
		Me.CmdTest.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.CmdTest.Name = "CmdTest"
		Me.CmdTest.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmdTest.Size = New System.Drawing.Size(141, 31)
		Me.CmdTest.TabIndex = 17
		Me.CmdTest.Text = "メール送信のテスト"
		Me.CmdTest.UseVisualStyleBackColor = False
		'
		'FrameMailAdr
		'
		Me.FrameMailAdr.BackColor = System.Drawing.SystemColors.Control
		Me.FrameMailAdr.Controls.Add(Me.ListViewAdr)
		Me.FrameMailAdr.Controls.Add(Me.CmdDeleteMailAdr)
		Me.FrameMailAdr.Controls.Add(Me.CmdAddMailAdr)
		Me.FrameMailAdr.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FrameMailAdr.Location = New System.Drawing.Point(726, 309)
		Me.FrameMailAdr.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.FrameMailAdr.Name = "FrameMailAdr"
		Me.FrameMailAdr.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.FrameMailAdr.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrameMailAdr.Size = New System.Drawing.Size(253, 511)
		Me.FrameMailAdr.TabIndex = 3
		Me.FrameMailAdr.TabStop = False
		Me.FrameMailAdr.Text = "メールアドレスリスト"
		'
		'ListViewAdr
		'
		Me.ListViewAdr.AllowDrop = True
		Me.ListViewAdr.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
		Me.ListViewAdr.Location = New System.Drawing.Point(10, 22)
		Me.ListViewAdr.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.ListViewAdr.Name = "ListViewAdr"
		Me.ListViewAdr.Size = New System.Drawing.Size(233, 440)
		Me.ListViewAdr.TabIndex = 35
		Me.ListViewAdr.TabStop = False
		Me.ListViewAdr.UseCompatibleStateImageBehavior = False
		Me.ListViewAdr.View = System.Windows.Forms.View.List
		'
		'CmdDeleteMailAdr
		'
		Me.CmdDeleteMailAdr.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.CmdDeleteMailAdr.BackColor = System.Drawing.SystemColors.Control
		Me.CmdDeleteMailAdr.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdDeleteMailAdr.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdDeleteMailAdr.Location = New System.Drawing.Point(159, 472)
		Me.CmdDeleteMailAdr.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.CmdDeleteMailAdr.Name = "CmdDeleteMailAdr"
		Me.CmdDeleteMailAdr.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmdDeleteMailAdr.Size = New System.Drawing.Size(85, 31)
		Me.CmdDeleteMailAdr.TabIndex = 19
		Me.CmdDeleteMailAdr.Text = "削除"
		Me.CmdDeleteMailAdr.UseVisualStyleBackColor = False
		'
		'CmdAddMailAdr
		'
		Me.CmdAddMailAdr.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.CmdAddMailAdr.BackColor = System.Drawing.SystemColors.Control
		Me.CmdAddMailAdr.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdAddMailAdr.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdAddMailAdr.Location = New System.Drawing.Point(9, 472)
		Me.CmdAddMailAdr.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.CmdAddMailAdr.Name = "CmdAddMailAdr"
		Me.CmdAddMailAdr.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmdAddMailAdr.Size = New System.Drawing.Size(85, 31)
		Me.CmdAddMailAdr.TabIndex = 18
		Me.CmdAddMailAdr.Text = "追加"
		Me.CmdAddMailAdr.UseVisualStyleBackColor = False
		'
		'CmdCancel
		'
		Me.CmdCancel.BackColor = System.Drawing.SystemColors.Control
		Me.CmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdCancel.Location = New System.Drawing.Point(863, 51)
		Me.CmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.CmdCancel.Name = "CmdCancel"
		Me.CmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmdCancel.Size = New System.Drawing.Size(85, 31)
		Me.CmdCancel.TabIndex = 0
		Me.CmdCancel.Text = "閉じる"
		Me.CmdCancel.UseVisualStyleBackColor = False
		'
		'CmdOk
		'
		Me.CmdOk.BackColor = System.Drawing.SystemColors.Control
		Me.CmdOk.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdOk.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdOk.Location = New System.Drawing.Point(751, 51)
		Me.CmdOk.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.CmdOk.Name = "CmdOk"
		Me.CmdOk.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmdOk.Size = New System.Drawing.Size(85, 31)
		Me.CmdOk.TabIndex = 1
		Me.CmdOk.Text = "送信"
		Me.CmdOk.UseVisualStyleBackColor = False
		'
		'FormMail
		'
		Me.AllowDrop = True
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(995, 835)
		Me.Controls.Add(Me.CmdTest)
		Me.Controls.Add(Me.FrameMailAdr)
		Me.Controls.Add(Me.CmdCancel)
		Me.Controls.Add(Me.CmdOk)
		Me.Controls.Add(Me.TabControl1)
		Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormMail"
		Me.ShowIcon = False
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "アラーム通知の設定 (メール送信 / ネットワーク警告灯)"
		Me.TabControl1.ResumeLayout(False)
		Me.TabPage1.ResumeLayout(False)
		Me.GroupDataMail.ResumeLayout(False)
		Me._Frame1_3.ResumeLayout(False)
		Me._Frame1_3.PerformLayout()
		Me._Frame1_1.ResumeLayout(False)
		Me._Frame1_1.PerformLayout()
		Me._Frame1_0.ResumeLayout(False)
		Me._Frame1_0.PerformLayout()
		Me.GroupAuth.ResumeLayout(False)
		Me.GroupAuth.PerformLayout()
		Me.PanelUserPassword.ResumeLayout(False)
		Me.PanelUserPassword.PerformLayout()
		Me.PanelPop.ResumeLayout(False)
		Me.PanelPop.PerformLayout()
		CType(Me.NumPopPortNo, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.NumSmtpPortNo, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TabPage2.ResumeLayout(False)
		Me.TabPage2.PerformLayout()
		Me.GroupDetail.ResumeLayout(False)
		Me.GroupDetail.PerformLayout()
		Me.GroupAlarmKind.ResumeLayout(False)
		Me.GroupAlarmKind.PerformLayout()
		Me.GroupAlarmKind2321.ResumeLayout(False)
		Me.GroupAlarmKind2321.PerformLayout()
		Me.FrameMailAdr.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
#End Region
End Class
