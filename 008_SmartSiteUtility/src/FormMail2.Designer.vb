<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMail2
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CmdTest = New System.Windows.Forms.Button()
        Me.FrameMailAdr = New System.Windows.Forms.GroupBox()
        Me.ListViewAdr = New System.Windows.Forms.ListView()
        Me.CmdDeleteMailAdr = New System.Windows.Forms.Button()
        Me.CmdAddMailAdr = New System.Windows.Forms.Button()
        Me.CmdCancel = New System.Windows.Forms.Button()
        Me.CmdOk = New System.Windows.Forms.Button()
        Me.TabPageAlarm = New System.Windows.Forms.TabPage()
        Me.Control2300Mail1 = New SmartSiteUtility.Control2300Mail()
        Me.TabPageStandard = New System.Windows.Forms.TabPage()
        Me.GroupDataMail = New System.Windows.Forms.GroupBox()
        Me.DtOffset = New System.Windows.Forms.DateTimePicker()
        Me.LabelOffset = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ComboInterval = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me._Frame1_3 = New System.Windows.Forms.GroupBox()
        Me.TextConAdr4 = New System.Windows.Forms.TextBox()
        Me.TextConAdr3 = New System.Windows.Forms.TextBox()
        Me.TextConAdr2 = New System.Windows.Forms.TextBox()
        Me.TextConAdr1 = New System.Windows.Forms.TextBox()
        Me._Label1_9 = New System.Windows.Forms.Label()
        Me.GroupDNS = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ControlGateway = New Brilavel.SmartSite.LibForm.ControlIpAddress()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ControlDNS = New Brilavel.SmartSite.LibForm.ControlIpAddress()
        Me._Label1_4 = New System.Windows.Forms.Label()
        Me._Frame1_0 = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.GroupAuth = New System.Windows.Forms.GroupBox()
        Me.RadioAuthPopBefore = New System.Windows.Forms.RadioButton()
        Me.RadioAuthSmtp = New System.Windows.Forms.RadioButton()
        Me.RadioAuthOff = New System.Windows.Forms.RadioButton()
        Me.PanelUserPassword = New System.Windows.Forms.Panel()
        Me.TextPassword = New System.Windows.Forms.TextBox()
        Me.TextUserName = New System.Windows.Forms.TextBox()
        Me._Label1_8 = New System.Windows.Forms.Label()
        Me._Label1_7 = New System.Windows.Forms.Label()
        Me.PanelPop = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.NumPopPortNo = New System.Windows.Forms.NumericUpDown()
        Me.TextPopServer = New System.Windows.Forms.TextBox()
        Me.LabelPopPortNo = New System.Windows.Forms.Label()
        Me._Label1_5 = New System.Windows.Forms.Label()
        Me.NumSmtpPortNo = New System.Windows.Forms.NumericUpDown()
        Me.TextMailTitle = New System.Windows.Forms.TextBox()
        Me.TextMailAdr2353 = New System.Windows.Forms.TextBox()
        Me.TextSmtpServer = New System.Windows.Forms.TextBox()
        Me._Label1_3 = New System.Windows.Forms.Label()
        Me._Label1_2 = New System.Windows.Forms.Label()
        Me.LabelSmtpPortNo = New System.Windows.Forms.Label()
        Me._Label1_0 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.FrameMailAdr.SuspendLayout()
        Me.TabPageAlarm.SuspendLayout()
        Me.TabPageStandard.SuspendLayout()
        Me.GroupDataMail.SuspendLayout()
        Me._Frame1_3.SuspendLayout()
        Me.GroupDNS.SuspendLayout()
        Me._Frame1_0.SuspendLayout()
        Me.GroupAuth.SuspendLayout()
        Me.PanelUserPassword.SuspendLayout()
        Me.PanelPop.SuspendLayout()
        CType(Me.NumPopPortNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumSmtpPortNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CmdTest
        '
        Me.CmdTest.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdTest.BackColor = System.Drawing.SystemColors.Control
        Me.CmdTest.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdTest.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdTest.Location = New System.Drawing.Point(961, 235)
        Me.CmdTest.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CmdTest.Name = "CmdTest"
        Me.CmdTest.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdTest.Size = New System.Drawing.Size(141, 31)
        Me.CmdTest.TabIndex = 4
        Me.CmdTest.Text = "メール送信のテスト"
        Me.CmdTest.UseVisualStyleBackColor = False
        '
        'FrameMailAdr
        '
        Me.FrameMailAdr.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FrameMailAdr.BackColor = System.Drawing.SystemColors.Control
        Me.FrameMailAdr.Controls.Add(Me.ListViewAdr)
        Me.FrameMailAdr.Controls.Add(Me.CmdDeleteMailAdr)
        Me.FrameMailAdr.Controls.Add(Me.CmdAddMailAdr)
        Me.FrameMailAdr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameMailAdr.Location = New System.Drawing.Point(936, 309)
        Me.FrameMailAdr.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.FrameMailAdr.Name = "FrameMailAdr"
        Me.FrameMailAdr.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.FrameMailAdr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameMailAdr.Size = New System.Drawing.Size(253, 511)
        Me.FrameMailAdr.TabIndex = 2
        Me.FrameMailAdr.TabStop = False
        Me.FrameMailAdr.Text = "メールアドレスリスト (Drag && Drop可能)"
        '
        'ListViewAdr
        '
        Me.ListViewAdr.AllowDrop = True
        Me.ListViewAdr.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ListViewAdr.Location = New System.Drawing.Point(10, 22)
        Me.ListViewAdr.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ListViewAdr.MultiSelect = False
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
        Me.CmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.CmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdCancel.Location = New System.Drawing.Point(1073, 51)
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
        Me.CmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmdOk.BackColor = System.Drawing.SystemColors.Control
        Me.CmdOk.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdOk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdOk.Location = New System.Drawing.Point(961, 51)
        Me.CmdOk.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CmdOk.Name = "CmdOk"
        Me.CmdOk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdOk.Size = New System.Drawing.Size(85, 31)
        Me.CmdOk.TabIndex = 3
        Me.CmdOk.Text = "送信"
        Me.CmdOk.UseVisualStyleBackColor = False
        '
        'TabPageAlarm
        '
        Me.TabPageAlarm.Controls.Add(Me.Control2300Mail1)
        Me.TabPageAlarm.Location = New System.Drawing.Point(4, 22)
        Me.TabPageAlarm.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabPageAlarm.Name = "TabPageAlarm"
        Me.TabPageAlarm.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabPageAlarm.Size = New System.Drawing.Size(890, 794)
        Me.TabPageAlarm.TabIndex = 2
        Me.TabPageAlarm.Text = "アラーム"
        Me.TabPageAlarm.UseVisualStyleBackColor = True
        '
        'Control2300Mail1
        '
        Me.Control2300Mail1.AllowDrop = True
        Me.Control2300Mail1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Control2300Mail1.Location = New System.Drawing.Point(3, 4)
        Me.Control2300Mail1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Control2300Mail1.Name = "Control2300Mail1"
        Me.Control2300Mail1.Size = New System.Drawing.Size(884, 786)
        Me.Control2300Mail1.TabIndex = 0
        '
        'TabPageStandard
        '
        Me.TabPageStandard.AllowDrop = True
        Me.TabPageStandard.Controls.Add(Me.GroupDataMail)
        Me.TabPageStandard.Controls.Add(Me._Frame1_3)
        Me.TabPageStandard.Controls.Add(Me.GroupDNS)
        Me.TabPageStandard.Controls.Add(Me._Frame1_0)
        Me.TabPageStandard.Location = New System.Drawing.Point(4, 24)
        Me.TabPageStandard.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabPageStandard.Name = "TabPageStandard"
        Me.TabPageStandard.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabPageStandard.Size = New System.Drawing.Size(890, 792)
        Me.TabPageStandard.TabIndex = 0
        Me.TabPageStandard.Text = "メール基本設定"
        Me.TabPageStandard.UseVisualStyleBackColor = True
        '
        'GroupDataMail
        '
        Me.GroupDataMail.Controls.Add(Me.DtOffset)
        Me.GroupDataMail.Controls.Add(Me.LabelOffset)
        Me.GroupDataMail.Controls.Add(Me.Label7)
        Me.GroupDataMail.Controls.Add(Me.ComboInterval)
        Me.GroupDataMail.Controls.Add(Me.Label6)
        Me.GroupDataMail.Location = New System.Drawing.Point(9, 691)
        Me.GroupDataMail.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupDataMail.Name = "GroupDataMail"
        Me.GroupDataMail.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupDataMail.Size = New System.Drawing.Size(598, 86)
        Me.GroupDataMail.TabIndex = 3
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
        Me.Label7.TabIndex = 1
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
        Me.ComboInterval.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(19, 25)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(324, 50)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "定期的に現在値を送信する周期を設定します" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "送信する測定項目は [アラーム通知リス" &
    "ト] タブ" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "で設定してください"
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
        Me._Frame1_3.Location = New System.Drawing.Point(9, 528)
        Me._Frame1_3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._Frame1_3.Name = "_Frame1_3"
        Me._Frame1_3.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._Frame1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame1_3.Size = New System.Drawing.Size(598, 154)
        Me._Frame1_3.TabIndex = 2
        Me._Frame1_3.TabStop = False
        Me._Frame1_3.Text = "機器数が変化したときの、送信先メールアドレス1-4"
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
        Me.TextConAdr4.TabIndex = 4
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
        Me.TextConAdr3.TabIndex = 3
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
        Me.TextConAdr2.TabIndex = 2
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
        Me.TextConAdr1.TabIndex = 1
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
        Me._Label1_9.TabIndex = 0
        Me._Label1_9.Text = "右のアドレスリストからDrag && Dropしてください "
        '
        'GroupDNS
        '
        Me.GroupDNS.BackColor = System.Drawing.SystemColors.Control
        Me.GroupDNS.Controls.Add(Me.Label4)
        Me.GroupDNS.Controls.Add(Me.ControlGateway)
        Me.GroupDNS.Controls.Add(Me.Label3)
        Me.GroupDNS.Controls.Add(Me.ControlDNS)
        Me.GroupDNS.Controls.Add(Me._Label1_4)
        Me.GroupDNS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupDNS.Location = New System.Drawing.Point(9, 381)
        Me.GroupDNS.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupDNS.Name = "GroupDNS"
        Me.GroupDNS.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupDNS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupDNS.Size = New System.Drawing.Size(598, 116)
        Me.GroupDNS.TabIndex = 1
        Me.GroupDNS.TabStop = False
        Me.GroupDNS.Text = "デフォルトゲートウェイ / DNS設定"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(388, 68)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(114, 30)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "SMTP/POPサーバが" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "名前の場合、必須"
        '
        'ControlGateway
        '
        Me.ControlGateway.Location = New System.Drawing.Point(215, 30)
        Me.ControlGateway.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ControlGateway.Name = "ControlGateway"
        Me.ControlGateway.Size = New System.Drawing.Size(167, 35)
        Me.ControlGateway.TabIndex = 1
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
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "デフォルトゲートウェイ"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ControlDNS
        '
        Me.ControlDNS.Location = New System.Drawing.Point(215, 68)
        Me.ControlDNS.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ControlDNS.Name = "ControlDNS"
        Me.ControlDNS.Size = New System.Drawing.Size(167, 35)
        Me.ControlDNS.TabIndex = 3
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
        Me._Label1_4.TabIndex = 2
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
        Me._Frame1_0.Location = New System.Drawing.Point(9, 11)
        Me._Frame1_0.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._Frame1_0.Name = "_Frame1_0"
        Me._Frame1_0.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me._Frame1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame1_0.Size = New System.Drawing.Size(598, 362)
        Me._Frame1_0.TabIndex = 0
        Me._Frame1_0.TabStop = False
        Me._Frame1_0.Text = "送信設定 (SMTP設定)"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(306, 61)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(208, 15)
        Me.Label8.TabIndex = 4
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
        Me.GroupAuth.TabIndex = 9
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
        Me.RadioAuthPopBefore.TabIndex = 2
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
        Me.RadioAuthSmtp.TabIndex = 1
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
        Me.RadioAuthOff.TabIndex = 0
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
        Me.PanelUserPassword.TabIndex = 3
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
        Me.TextPassword.MaxLength = 20
        Me.TextPassword.Name = "TextPassword"
        Me.TextPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextPassword.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextPassword.Size = New System.Drawing.Size(327, 23)
        Me.TextPassword.TabIndex = 3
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
        Me.TextUserName.MaxLength = 20
        Me.TextUserName.Name = "TextUserName"
        Me.TextUserName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextUserName.Size = New System.Drawing.Size(327, 23)
        Me.TextUserName.TabIndex = 1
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
        Me._Label1_8.TabIndex = 2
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
        Me._Label1_7.TabIndex = 0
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
        Me.PanelPop.TabIndex = 4
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(292, 38)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(88, 15)
        Me.Label9.TabIndex = 4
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
        Me.NumPopPortNo.TabIndex = 3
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
        Me.TextPopServer.TabIndex = 1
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
        Me.LabelPopPortNo.TabIndex = 2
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
        Me._Label1_5.TabIndex = 0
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
        Me.NumSmtpPortNo.TabIndex = 3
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
        Me.TextMailTitle.TabIndex = 8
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
        Me.TextMailAdr2353.TabIndex = 6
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
        Me.TextSmtpServer.TabIndex = 1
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
        Me._Label1_3.TabIndex = 7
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
        Me._Label1_2.TabIndex = 5
        Me._Label1_2.Text = "通信機器のメールアドレス"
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
        Me.LabelSmtpPortNo.TabIndex = 2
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
        Me._Label1_0.TabIndex = 0
        Me._Label1_0.Text = "SMTPサーバ名"
        Me._Label1_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPageStandard)
        Me.TabControl1.Controls.Add(Me.TabPageAlarm)
        Me.TabControl1.Location = New System.Drawing.Point(14, 15)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(898, 820)
        Me.TabControl1.TabIndex = 1
        '
        'FormMail2
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1210, 835)
        Me.Controls.Add(Me.CmdTest)
        Me.Controls.Add(Me.FrameMailAdr)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.CmdOk)
        Me.Controls.Add(Me.TabControl1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MinimizeBox = False
        Me.Name = "FormMail2"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "アラーム通知の設定 (メール送信 / ネットワーク警告灯)"
        Me.FrameMailAdr.ResumeLayout(False)
        Me.TabPageAlarm.ResumeLayout(False)
        Me.TabPageStandard.ResumeLayout(False)
        Me.GroupDataMail.ResumeLayout(False)
        Me._Frame1_3.ResumeLayout(False)
        Me._Frame1_3.PerformLayout()
        Me.GroupDNS.ResumeLayout(False)
        Me.GroupDNS.PerformLayout()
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
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents CmdTest As System.Windows.Forms.Button
    Public WithEvents FrameMailAdr As System.Windows.Forms.GroupBox
    Public WithEvents CmdDeleteMailAdr As System.Windows.Forms.Button
    Public WithEvents CmdAddMailAdr As System.Windows.Forms.Button
    Public WithEvents CmdCancel As System.Windows.Forms.Button
    Public WithEvents CmdOk As System.Windows.Forms.Button
    Friend WithEvents ListViewAdr As System.Windows.Forms.ListView
    Friend WithEvents TabPageAlarm As System.Windows.Forms.TabPage
    Friend WithEvents Control2300Mail1 As SmartSiteUtility.Control2300Mail
    Friend WithEvents TabPageStandard As System.Windows.Forms.TabPage
    Friend WithEvents GroupDataMail As System.Windows.Forms.GroupBox
    Friend WithEvents DtOffset As System.Windows.Forms.DateTimePicker
    Friend WithEvents LabelOffset As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ComboInterval As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents _Frame1_3 As System.Windows.Forms.GroupBox
    Friend WithEvents TextConAdr4 As System.Windows.Forms.TextBox
    Friend WithEvents TextConAdr3 As System.Windows.Forms.TextBox
    Friend WithEvents TextConAdr2 As System.Windows.Forms.TextBox
    Friend WithEvents TextConAdr1 As System.Windows.Forms.TextBox
    Public WithEvents _Label1_9 As System.Windows.Forms.Label
    Public WithEvents GroupDNS As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ControlGateway As Brilavel.SmartSite.LibForm.ControlIpAddress
    Public WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ControlDNS As Brilavel.SmartSite.LibForm.ControlIpAddress
    Public WithEvents _Label1_4 As System.Windows.Forms.Label
    Public WithEvents _Frame1_0 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupAuth As System.Windows.Forms.GroupBox
    Friend WithEvents RadioAuthPopBefore As System.Windows.Forms.RadioButton
    Friend WithEvents RadioAuthSmtp As System.Windows.Forms.RadioButton
    Friend WithEvents RadioAuthOff As System.Windows.Forms.RadioButton
    Friend WithEvents PanelUserPassword As System.Windows.Forms.Panel
    Public WithEvents TextPassword As System.Windows.Forms.TextBox
    Public WithEvents TextUserName As System.Windows.Forms.TextBox
    Public WithEvents _Label1_8 As System.Windows.Forms.Label
    Public WithEvents _Label1_7 As System.Windows.Forms.Label
    Friend WithEvents PanelPop As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents NumPopPortNo As System.Windows.Forms.NumericUpDown
    Public WithEvents TextPopServer As System.Windows.Forms.TextBox
    Public WithEvents LabelPopPortNo As System.Windows.Forms.Label
    Public WithEvents _Label1_5 As System.Windows.Forms.Label
    Friend WithEvents NumSmtpPortNo As System.Windows.Forms.NumericUpDown
    Public WithEvents TextMailTitle As System.Windows.Forms.TextBox
    Public WithEvents TextMailAdr2353 As System.Windows.Forms.TextBox
    Public WithEvents TextSmtpServer As System.Windows.Forms.TextBox
    Public WithEvents _Label1_3 As System.Windows.Forms.Label
    Public WithEvents _Label1_2 As System.Windows.Forms.Label
    Public WithEvents LabelSmtpPortNo As System.Windows.Forms.Label
    Public WithEvents _Label1_0 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
End Class
