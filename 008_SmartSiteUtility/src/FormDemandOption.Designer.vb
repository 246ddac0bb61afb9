<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormDemandOption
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
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabDemandSet = New System.Windows.Forms.TabPage
        Me.PanelDemandSet = New System.Windows.Forms.Panel
        Me.DemandValue = New System.Windows.Forms.GroupBox
        Me.GroupExtend = New System.Windows.Forms.GroupBox
        Me.Button30min = New System.Windows.Forms.Button
        Me.Radio30min = New System.Windows.Forms.RadioButton
        Me.RadioTimeSpan = New System.Windows.Forms.RadioButton
        Me.RadioNormal = New System.Windows.Forms.RadioButton
        Me.PanelTimeSpan1 = New System.Windows.Forms.Panel
        Me.LabelTimeSpan3 = New System.Windows.Forms.Label
        Me.LabelTimeSpan2 = New System.Windows.Forms.Label
        Me.ComboTimeSpan2 = New System.Windows.Forms.ComboBox
        Me.ComboTimeSpan1 = New System.Windows.Forms.ComboBox
        Me.LabelTimeSpan1 = New System.Windows.Forms.Label
        Me.Demand2Use = New System.Windows.Forms.CheckBox
        Me.LabelDemand1 = New System.Windows.Forms.Label
        Me.LabelDemand2 = New System.Windows.Forms.Label
        Me.DemandValue1 = New System.Windows.Forms.TextBox
        Me.DemandValue2 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.DemandSetting = New System.Windows.Forms.GroupBox
        Me.PanelDemandInterval = New System.Windows.Forms.Panel
        Me.ComboDemandInterval = New System.Windows.Forms.ComboBox
        Me.LabelTimeSetting = New System.Windows.Forms.Label
        Me.PanelModeSelect = New System.Windows.Forms.Panel
        Me.Radio2332 = New System.Windows.Forms.RadioButton
        Me.TextType = New System.Windows.Forms.Label
        Me.Radio2304 = New System.Windows.Forms.RadioButton
        Me.Setting2332 = New System.Windows.Forms.GroupBox
        Me.Setting2304 = New System.Windows.Forms.GroupBox
        Me.LabelTarget = New System.Windows.Forms.Label
        Me.LabelVT = New System.Windows.Forms.Label
        Me.TextVT = New System.Windows.Forms.TextBox
        Me.LabelCT = New System.Windows.Forms.Label
        Me.TextCT = New System.Windows.Forms.TextBox
        Me.Combo2304 = New System.Windows.Forms.ComboBox
        Me.CheckDemandUse = New System.Windows.Forms.CheckBox
        Me.TabMailSet = New System.Windows.Forms.TabPage
        Me.GroupSMTPSet = New System.Windows.Forms.GroupBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.ChkChangeDNS = New System.Windows.Forms.CheckBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.ControlSubNetMask = New Brilavel.SmartSite.LibForm.ControlIpAddress
        Me.ControlDNS = New Brilavel.SmartSite.LibForm.ControlIpAddress
        Me.ControlIpAddress = New Brilavel.SmartSite.LibForm.ControlIpAddress
        Me.ControlGateway = New Brilavel.SmartSite.LibForm.ControlIpAddress
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.LabelSMTPPortDetail = New System.Windows.Forms.Label
        Me.LabelMailTitle = New System.Windows.Forms.Label
        Me.LabelSMTPAddress = New System.Windows.Forms.Label
        Me.LabelSMTPPort = New System.Windows.Forms.Label
        Me.LabelSMTPName = New System.Windows.Forms.Label
        Me.SMTPPort = New System.Windows.Forms.NumericUpDown
        Me.MailTitle = New System.Windows.Forms.TextBox
        Me.ComMailAdr = New System.Windows.Forms.TextBox
        Me.SMTPServerName = New System.Windows.Forms.TextBox
        Me.GroupAuthentication = New System.Windows.Forms.GroupBox
        Me.PanelNothing = New System.Windows.Forms.Panel
        Me.PanelSMTP = New System.Windows.Forms.Panel
        Me.LabelPOPPortDetail = New System.Windows.Forms.Label
        Me.LabelPOPMailPort = New System.Windows.Forms.Label
        Me.LabelPOPMailName = New System.Windows.Forms.Label
        Me.POPPortNo = New System.Windows.Forms.NumericUpDown
        Me.POPServerName = New System.Windows.Forms.TextBox
        Me.LabelPass = New System.Windows.Forms.Label
        Me.LabelName = New System.Windows.Forms.Label
        Me.Password = New System.Windows.Forms.TextBox
        Me.UserName = New System.Windows.Forms.TextBox
        Me.RadioPOP = New System.Windows.Forms.RadioButton
        Me.RadioSMTP = New System.Windows.Forms.RadioButton
        Me.RadioNothing = New System.Windows.Forms.RadioButton
        Me.TabMailSend = New System.Windows.Forms.TabPage
        Me.Label5 = New System.Windows.Forms.Label
        Me.ButtonMailTest = New System.Windows.Forms.Button
        Me.GroupAddress = New System.Windows.Forms.GroupBox
        Me.ListViewAddress = New System.Windows.Forms.ListView
        Me.ButtonDel = New System.Windows.Forms.Button
        Me.ButtonAdd = New System.Windows.Forms.Button
        Me.LabelMailDetail = New System.Windows.Forms.Label
        Me.ControlDemand1 = New ControlDemand
        Me.TabAlarmLight = New System.Windows.Forms.TabPage
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.ControlDemand2 = New ControlDemand
        Me.Tab2342Set = New System.Windows.Forms.TabPage
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.ControlDemand3 = New ControlDemand
        Me.ButtOK = New System.Windows.Forms.Button
        Me.ButtCancel = New System.Windows.Forms.Button
        Me.LabelComType = New System.Windows.Forms.Label
        Me.COMIDBox = New System.Windows.Forms.ComboBox
        Me.LabelID = New System.Windows.Forms.Label
        Me.TextComment = New System.Windows.Forms.TextBox
        Me.ModuleTextBox = New System.Windows.Forms.GroupBox
        Me.ListAddress = New System.Windows.Forms.ListView
        Me.ButtTest = New System.Windows.Forms.Button
        Me.ButtDel = New System.Windows.Forms.Button
        Me.ButtAdd = New System.Windows.Forms.Button
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.TabControl1.SuspendLayout()
        Me.TabDemandSet.SuspendLayout()
        Me.PanelDemandSet.SuspendLayout()
        Me.DemandValue.SuspendLayout()
        Me.GroupExtend.SuspendLayout()
        Me.PanelTimeSpan1.SuspendLayout()
        Me.DemandSetting.SuspendLayout()
        Me.PanelDemandInterval.SuspendLayout()
        Me.PanelModeSelect.SuspendLayout()
        Me.Setting2304.SuspendLayout()
        Me.TabMailSet.SuspendLayout()
        Me.GroupSMTPSet.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.SMTPPort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupAuthentication.SuspendLayout()
        Me.PanelNothing.SuspendLayout()
        Me.PanelSMTP.SuspendLayout()
        CType(Me.POPPortNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabMailSend.SuspendLayout()
        Me.GroupAddress.SuspendLayout()
        Me.TabAlarmLight.SuspendLayout()
        Me.Tab2342Set.SuspendLayout()
        Me.ModuleTextBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabDemandSet)
        Me.TabControl1.Controls.Add(Me.TabMailSet)
        Me.TabControl1.Controls.Add(Me.TabMailSend)
        Me.TabControl1.Controls.Add(Me.TabAlarmLight)
        Me.TabControl1.Controls.Add(Me.Tab2342Set)
        Me.TabControl1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(14, 111)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(994, 660)
        Me.TabControl1.TabIndex = 3
        '
        'TabDemandSet
        '
        Me.TabDemandSet.Controls.Add(Me.PanelDemandSet)
        Me.TabDemandSet.Controls.Add(Me.CheckDemandUse)
        Me.TabDemandSet.Location = New System.Drawing.Point(4, 22)
        Me.TabDemandSet.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabDemandSet.Name = "TabDemandSet"
        Me.TabDemandSet.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabDemandSet.Size = New System.Drawing.Size(986, 634)
        Me.TabDemandSet.TabIndex = 0
        Me.TabDemandSet.Text = "TabDemandSet"
        Me.TabDemandSet.UseVisualStyleBackColor = True
        '
        'PanelDemandSet
        '
        Me.PanelDemandSet.Controls.Add(Me.DemandValue)
        Me.PanelDemandSet.Controls.Add(Me.DemandSetting)
        Me.PanelDemandSet.Location = New System.Drawing.Point(0, 35)
        Me.PanelDemandSet.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PanelDemandSet.Name = "PanelDemandSet"
        Me.PanelDemandSet.Size = New System.Drawing.Size(980, 585)
        Me.PanelDemandSet.TabIndex = 2
        '
        'DemandValue
        '
        Me.DemandValue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DemandValue.Controls.Add(Me.GroupExtend)
        Me.DemandValue.Controls.Add(Me.Demand2Use)
        Me.DemandValue.Controls.Add(Me.LabelDemand1)
        Me.DemandValue.Controls.Add(Me.LabelDemand2)
        Me.DemandValue.Controls.Add(Me.DemandValue1)
        Me.DemandValue.Controls.Add(Me.DemandValue2)
        Me.DemandValue.Controls.Add(Me.Label2)
        Me.DemandValue.Controls.Add(Me.Label1)
        Me.DemandValue.Location = New System.Drawing.Point(7, 4)
        Me.DemandValue.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DemandValue.Name = "DemandValue"
        Me.DemandValue.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DemandValue.Size = New System.Drawing.Size(968, 241)
        Me.DemandValue.TabIndex = 0
        Me.DemandValue.TabStop = False
        Me.DemandValue.Text = "デマンドちせってい"
        '
        'GroupExtend
        '
        Me.GroupExtend.Controls.Add(Me.Button30min)
        Me.GroupExtend.Controls.Add(Me.Radio30min)
        Me.GroupExtend.Controls.Add(Me.RadioTimeSpan)
        Me.GroupExtend.Controls.Add(Me.RadioNormal)
        Me.GroupExtend.Controls.Add(Me.PanelTimeSpan1)
        Me.GroupExtend.Location = New System.Drawing.Point(42, 68)
        Me.GroupExtend.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupExtend.Name = "GroupExtend"
        Me.GroupExtend.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupExtend.Size = New System.Drawing.Size(891, 151)
        Me.GroupExtend.TabIndex = 12
        Me.GroupExtend.TabStop = False
        Me.GroupExtend.Text = "拡張設定"
        Me.GroupExtend.Visible = False
        '
        'Button30min
        '
        Me.Button30min.Enabled = False
        Me.Button30min.Location = New System.Drawing.Point(289, 105)
        Me.Button30min.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Button30min.Name = "Button30min"
        Me.Button30min.Size = New System.Drawing.Size(79, 35)
        Me.Button30min.TabIndex = 15
        Me.Button30min.Text = "設定..."
        Me.Button30min.UseVisualStyleBackColor = True
        '
        'Radio30min
        '
        Me.Radio30min.AutoSize = True
        Me.Radio30min.Location = New System.Drawing.Point(30, 112)
        Me.Radio30min.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Radio30min.Name = "Radio30min"
        Me.Radio30min.Size = New System.Drawing.Size(219, 20)
        Me.Radio30min.TabIndex = 14
        Me.Radio30min.Text = "デマンド値2を30分単位で設定する"
        Me.Radio30min.UseVisualStyleBackColor = True
        '
        'RadioTimeSpan
        '
        Me.RadioTimeSpan.AutoSize = True
        Me.RadioTimeSpan.Location = New System.Drawing.Point(30, 66)
        Me.RadioTimeSpan.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RadioTimeSpan.Name = "RadioTimeSpan"
        Me.RadioTimeSpan.Size = New System.Drawing.Size(231, 20)
        Me.RadioTimeSpan.TabIndex = 13
        Me.RadioTimeSpan.Text = "デマンド値1, 2を時間帯で使い分ける"
        Me.RadioTimeSpan.UseVisualStyleBackColor = True
        '
        'RadioNormal
        '
        Me.RadioNormal.AutoSize = True
        Me.RadioNormal.Checked = True
        Me.RadioNormal.Location = New System.Drawing.Point(30, 22)
        Me.RadioNormal.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RadioNormal.Name = "RadioNormal"
        Me.RadioNormal.Size = New System.Drawing.Size(77, 20)
        Me.RadioNormal.TabIndex = 12
        Me.RadioNormal.TabStop = True
        Me.RadioNormal.Text = "拡張なし"
        Me.RadioNormal.UseVisualStyleBackColor = True
        '
        'PanelTimeSpan1
        '
        Me.PanelTimeSpan1.Controls.Add(Me.LabelTimeSpan3)
        Me.PanelTimeSpan1.Controls.Add(Me.LabelTimeSpan2)
        Me.PanelTimeSpan1.Controls.Add(Me.ComboTimeSpan2)
        Me.PanelTimeSpan1.Controls.Add(Me.ComboTimeSpan1)
        Me.PanelTimeSpan1.Controls.Add(Me.LabelTimeSpan1)
        Me.PanelTimeSpan1.Enabled = False
        Me.PanelTimeSpan1.Location = New System.Drawing.Point(289, 64)
        Me.PanelTimeSpan1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PanelTimeSpan1.Name = "PanelTimeSpan1"
        Me.PanelTimeSpan1.Size = New System.Drawing.Size(574, 54)
        Me.PanelTimeSpan1.TabIndex = 11
        '
        'LabelTimeSpan3
        '
        Me.LabelTimeSpan3.AutoSize = True
        Me.LabelTimeSpan3.Location = New System.Drawing.Point(187, 34)
        Me.LabelTimeSpan3.Name = "LabelTimeSpan3"
        Me.LabelTimeSpan3.Size = New System.Drawing.Size(237, 12)
        Me.LabelTimeSpan3.TabIndex = 10
        Me.LabelTimeSpan3.Text = "※上記の時間帯以外はデマンド値2を使用します"
        '
        'LabelTimeSpan2
        '
        Me.LabelTimeSpan2.AutoSize = True
        Me.LabelTimeSpan2.Location = New System.Drawing.Point(260, 5)
        Me.LabelTimeSpan2.Name = "LabelTimeSpan2"
        Me.LabelTimeSpan2.Size = New System.Drawing.Size(17, 12)
        Me.LabelTimeSpan2.TabIndex = 9
        Me.LabelTimeSpan2.Text = "～"
        '
        'ComboTimeSpan2
        '
        Me.ComboTimeSpan2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboTimeSpan2.FormattingEnabled = True
        Me.ComboTimeSpan2.Location = New System.Drawing.Point(287, 1)
        Me.ComboTimeSpan2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ComboTimeSpan2.MaxDropDownItems = 14
        Me.ComboTimeSpan2.Name = "ComboTimeSpan2"
        Me.ComboTimeSpan2.Size = New System.Drawing.Size(67, 20)
        Me.ComboTimeSpan2.TabIndex = 8
        '
        'ComboTimeSpan1
        '
        Me.ComboTimeSpan1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboTimeSpan1.FormattingEnabled = True
        Me.ComboTimeSpan1.Location = New System.Drawing.Point(185, 1)
        Me.ComboTimeSpan1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ComboTimeSpan1.MaxDropDownItems = 14
        Me.ComboTimeSpan1.Name = "ComboTimeSpan1"
        Me.ComboTimeSpan1.Size = New System.Drawing.Size(67, 20)
        Me.ComboTimeSpan1.TabIndex = 7
        '
        'LabelTimeSpan1
        '
        Me.LabelTimeSpan1.AutoSize = True
        Me.LabelTimeSpan1.Location = New System.Drawing.Point(2, 5)
        Me.LabelTimeSpan1.Name = "LabelTimeSpan1"
        Me.LabelTimeSpan1.Size = New System.Drawing.Size(148, 12)
        Me.LabelTimeSpan1.TabIndex = 6
        Me.LabelTimeSpan1.Text = "デマンド値1を使用する時間帯" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Demand2Use
        '
        Me.Demand2Use.AutoSize = True
        Me.Demand2Use.Location = New System.Drawing.Point(331, 30)
        Me.Demand2Use.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Demand2Use.Name = "Demand2Use"
        Me.Demand2Use.Size = New System.Drawing.Size(153, 20)
        Me.Demand2Use.TabIndex = 2
        Me.Demand2Use.Text = "デマンド値2を使用する"
        Me.Demand2Use.UseVisualStyleBackColor = True
        '
        'LabelDemand1
        '
        Me.LabelDemand1.Location = New System.Drawing.Point(20, 31)
        Me.LabelDemand1.Name = "LabelDemand1"
        Me.LabelDemand1.Size = New System.Drawing.Size(99, 15)
        Me.LabelDemand1.TabIndex = 2
        Me.LabelDemand1.Text = "デマンド値1"
        Me.LabelDemand1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelDemand2
        '
        Me.LabelDemand2.Location = New System.Drawing.Point(502, 31)
        Me.LabelDemand2.Name = "LabelDemand2"
        Me.LabelDemand2.Size = New System.Drawing.Size(99, 15)
        Me.LabelDemand2.TabIndex = 2
        Me.LabelDemand2.Text = "  デマンド値2"
        Me.LabelDemand2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DemandValue1
        '
        Me.DemandValue1.Location = New System.Drawing.Point(126, 28)
        Me.DemandValue1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DemandValue1.Name = "DemandValue1"
        Me.DemandValue1.Size = New System.Drawing.Size(116, 19)
        Me.DemandValue1.TabIndex = 1
        Me.DemandValue1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'DemandValue2
        '
        Me.DemandValue2.Location = New System.Drawing.Point(608, 28)
        Me.DemandValue2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DemandValue2.Name = "DemandValue2"
        Me.DemandValue2.Size = New System.Drawing.Size(116, 19)
        Me.DemandValue2.TabIndex = 3
        Me.DemandValue2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(250, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(20, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "kW"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(731, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(20, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "kW"
        '
        'DemandSetting
        '
        Me.DemandSetting.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DemandSetting.Controls.Add(Me.PanelDemandInterval)
        Me.DemandSetting.Controls.Add(Me.PanelModeSelect)
        Me.DemandSetting.Controls.Add(Me.Setting2332)
        Me.DemandSetting.Controls.Add(Me.Setting2304)
        Me.DemandSetting.Location = New System.Drawing.Point(7, 252)
        Me.DemandSetting.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DemandSetting.Name = "DemandSetting"
        Me.DemandSetting.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DemandSetting.Size = New System.Drawing.Size(968, 321)
        Me.DemandSetting.TabIndex = 1
        Me.DemandSetting.TabStop = False
        Me.DemandSetting.Text = "でまんどかんしせってい"
        '
        'PanelDemandInterval
        '
        Me.PanelDemandInterval.Controls.Add(Me.ComboDemandInterval)
        Me.PanelDemandInterval.Controls.Add(Me.LabelTimeSetting)
        Me.PanelDemandInterval.Location = New System.Drawing.Point(20, 51)
        Me.PanelDemandInterval.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PanelDemandInterval.Name = "PanelDemandInterval"
        Me.PanelDemandInterval.Size = New System.Drawing.Size(916, 41)
        Me.PanelDemandInterval.TabIndex = 1
        '
        'ComboDemandInterval
        '
        Me.ComboDemandInterval.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboDemandInterval.FormattingEnabled = True
        Me.ComboDemandInterval.Location = New System.Drawing.Point(154, 9)
        Me.ComboDemandInterval.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ComboDemandInterval.Name = "ComboDemandInterval"
        Me.ComboDemandInterval.Size = New System.Drawing.Size(86, 20)
        Me.ComboDemandInterval.TabIndex = 1
        '
        'LabelTimeSetting
        '
        Me.LabelTimeSetting.AutoSize = True
        Me.LabelTimeSetting.Location = New System.Drawing.Point(5, 12)
        Me.LabelTimeSetting.Name = "LabelTimeSetting"
        Me.LabelTimeSetting.Size = New System.Drawing.Size(122, 12)
        Me.LabelTimeSetting.TabIndex = 5
        Me.LabelTimeSetting.Text = "デマンド監視インターバル"
        '
        'PanelModeSelect
        '
        Me.PanelModeSelect.Controls.Add(Me.Radio2332)
        Me.PanelModeSelect.Controls.Add(Me.TextType)
        Me.PanelModeSelect.Controls.Add(Me.Radio2304)
        Me.PanelModeSelect.Location = New System.Drawing.Point(20, 21)
        Me.PanelModeSelect.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PanelModeSelect.Name = "PanelModeSelect"
        Me.PanelModeSelect.Size = New System.Drawing.Size(699, 26)
        Me.PanelModeSelect.TabIndex = 0
        '
        'Radio2332
        '
        Me.Radio2332.AutoSize = True
        Me.Radio2332.Location = New System.Drawing.Point(407, 1)
        Me.Radio2332.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Radio2332.Name = "Radio2332"
        Me.Radio2332.Size = New System.Drawing.Size(174, 20)
        Me.Radio2332.TabIndex = 1
        Me.Radio2332.TabStop = True
        Me.Radio2332.Text = "たかいろでんりょくモジュール"
        Me.Radio2332.UseVisualStyleBackColor = True
        '
        'TextType
        '
        Me.TextType.AutoSize = True
        Me.TextType.Location = New System.Drawing.Point(5, 4)
        Me.TextType.Name = "TextType"
        Me.TextType.Size = New System.Drawing.Size(68, 12)
        Me.TextType.TabIndex = 3
        Me.TextType.Text = "もーどせれくと"
        '
        'Radio2304
        '
        Me.Radio2304.AutoSize = True
        Me.Radio2304.Location = New System.Drawing.Point(208, 1)
        Me.Radio2304.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Radio2304.Name = "Radio2304"
        Me.Radio2304.Size = New System.Drawing.Size(113, 20)
        Me.Radio2304.TabIndex = 0
        Me.Radio2304.TabStop = True
        Me.Radio2304.Text = "ぱるすもじゅーる"
        Me.Radio2304.UseVisualStyleBackColor = True
        '
        'Setting2332
        '
        Me.Setting2332.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Setting2332.Location = New System.Drawing.Point(7, 171)
        Me.Setting2332.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Setting2332.Name = "Setting2332"
        Me.Setting2332.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Setting2332.Size = New System.Drawing.Size(954, 142)
        Me.Setting2332.TabIndex = 3
        Me.Setting2332.TabStop = False
        Me.Setting2332.Text = "2332をせっていする"
        '
        'Setting2304
        '
        Me.Setting2304.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Setting2304.Controls.Add(Me.LabelTarget)
        Me.Setting2304.Controls.Add(Me.LabelVT)
        Me.Setting2304.Controls.Add(Me.TextVT)
        Me.Setting2304.Controls.Add(Me.LabelCT)
        Me.Setting2304.Controls.Add(Me.TextCT)
        Me.Setting2304.Controls.Add(Me.Combo2304)
        Me.Setting2304.Location = New System.Drawing.Point(7, 94)
        Me.Setting2304.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Setting2304.Name = "Setting2304"
        Me.Setting2304.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Setting2304.Size = New System.Drawing.Size(954, 70)
        Me.Setting2304.TabIndex = 2
        Me.Setting2304.TabStop = False
        Me.Setting2304.Text = "2304をせっていする。"
        '
        'LabelTarget
        '
        Me.LabelTarget.Location = New System.Drawing.Point(17, 40)
        Me.LabelTarget.Name = "LabelTarget"
        Me.LabelTarget.Size = New System.Drawing.Size(89, 15)
        Me.LabelTarget.TabIndex = 3
        Me.LabelTarget.Text = "かんしたいしょう"
        Me.LabelTarget.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelVT
        '
        Me.LabelVT.AutoSize = True
        Me.LabelVT.Enabled = False
        Me.LabelVT.Location = New System.Drawing.Point(542, 40)
        Me.LabelVT.Name = "LabelVT"
        Me.LabelVT.Size = New System.Drawing.Size(30, 12)
        Me.LabelVT.TabIndex = 2
        Me.LabelVT.Text = "VTひ"
        Me.LabelVT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextVT
        '
        Me.TextVT.Location = New System.Drawing.Point(584, 36)
        Me.TextVT.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TextVT.MaxLength = 4
        Me.TextVT.Name = "TextVT"
        Me.TextVT.Size = New System.Drawing.Size(72, 19)
        Me.TextVT.TabIndex = 1
        Me.TextVT.Text = "60"
        Me.TextVT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelCT
        '
        Me.LabelCT.AutoSize = True
        Me.LabelCT.Location = New System.Drawing.Point(701, 40)
        Me.LabelCT.Name = "LabelCT"
        Me.LabelCT.Size = New System.Drawing.Size(30, 12)
        Me.LabelCT.TabIndex = 2
        Me.LabelCT.Text = "CTひ"
        Me.LabelCT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextCT
        '
        Me.TextCT.Location = New System.Drawing.Point(743, 36)
        Me.TextCT.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TextCT.Name = "TextCT"
        Me.TextCT.Size = New System.Drawing.Size(72, 19)
        Me.TextCT.TabIndex = 2
        Me.TextCT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Combo2304
        '
        Me.Combo2304.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo2304.FormattingEnabled = True
        Me.Combo2304.Location = New System.Drawing.Point(112, 36)
        Me.Combo2304.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Combo2304.Name = "Combo2304"
        Me.Combo2304.Size = New System.Drawing.Size(380, 20)
        Me.Combo2304.TabIndex = 0
        '
        'CheckDemandUse
        '
        Me.CheckDemandUse.AutoSize = True
        Me.CheckDemandUse.Location = New System.Drawing.Point(7, 8)
        Me.CheckDemandUse.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CheckDemandUse.Name = "CheckDemandUse"
        Me.CheckDemandUse.Size = New System.Drawing.Size(160, 20)
        Me.CheckDemandUse.TabIndex = 0
        Me.CheckDemandUse.Text = "デマンド機能を使用する"
        Me.CheckDemandUse.UseVisualStyleBackColor = True
        '
        'TabMailSet
        '
        Me.TabMailSet.Controls.Add(Me.GroupSMTPSet)
        Me.TabMailSet.Location = New System.Drawing.Point(4, 22)
        Me.TabMailSet.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabMailSet.Name = "TabMailSet"
        Me.TabMailSet.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabMailSet.Size = New System.Drawing.Size(986, 634)
        Me.TabMailSet.TabIndex = 4
        Me.TabMailSet.Text = "TabMailSet"
        Me.TabMailSet.UseVisualStyleBackColor = True
        '
        'GroupSMTPSet
        '
        Me.GroupSMTPSet.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupSMTPSet.Controls.Add(Me.GroupBox1)
        Me.GroupSMTPSet.Controls.Add(Me.LabelSMTPPortDetail)
        Me.GroupSMTPSet.Controls.Add(Me.LabelMailTitle)
        Me.GroupSMTPSet.Controls.Add(Me.LabelSMTPAddress)
        Me.GroupSMTPSet.Controls.Add(Me.LabelSMTPPort)
        Me.GroupSMTPSet.Controls.Add(Me.LabelSMTPName)
        Me.GroupSMTPSet.Controls.Add(Me.SMTPPort)
        Me.GroupSMTPSet.Controls.Add(Me.MailTitle)
        Me.GroupSMTPSet.Controls.Add(Me.ComMailAdr)
        Me.GroupSMTPSet.Controls.Add(Me.SMTPServerName)
        Me.GroupSMTPSet.Controls.Add(Me.GroupAuthentication)
        Me.GroupSMTPSet.Location = New System.Drawing.Point(14, 8)
        Me.GroupSMTPSet.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupSMTPSet.Name = "GroupSMTPSet"
        Me.GroupSMTPSet.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupSMTPSet.Size = New System.Drawing.Size(959, 612)
        Me.GroupSMTPSet.TabIndex = 0
        Me.GroupSMTPSet.TabStop = False
        Me.GroupSMTPSet.Text = "そーしん設定(SMTP設定)"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ChkChangeDNS)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.ControlSubNetMask)
        Me.GroupBox1.Controls.Add(Me.ControlDNS)
        Me.GroupBox1.Controls.Add(Me.ControlIpAddress)
        Me.GroupBox1.Controls.Add(Me.ControlGateway)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 414)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(929, 191)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "デフォルトゲートウェイ / DNS設定"
        '
        'ChkChangeDNS
        '
        Me.ChkChangeDNS.AutoSize = True
        Me.ChkChangeDNS.Location = New System.Drawing.Point(7, 161)
        Me.ChkChangeDNS.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ChkChangeDNS.Name = "ChkChangeDNS"
        Me.ChkChangeDNS.Size = New System.Drawing.Size(170, 20)
        Me.ChkChangeDNS.TabIndex = 62
        Me.ChkChangeDNS.Text = "DNSサーバアドレスを編集"
        Me.ChkChangeDNS.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(484, 162)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(193, 12)
        Me.Label8.TabIndex = 61
        Me.Label8.Text = "SMTP/POPサーバが名前の場合、必須"
        '
        'ControlSubNetMask
        '
        Me.ControlSubNetMask.Location = New System.Drawing.Point(318, 69)
        Me.ControlSubNetMask.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ControlSubNetMask.Name = "ControlSubNetMask"
        Me.ControlSubNetMask.Size = New System.Drawing.Size(159, 29)
        Me.ControlSubNetMask.TabIndex = 1
        '
        'ControlDNS
        '
        Me.ControlDNS.Location = New System.Drawing.Point(318, 155)
        Me.ControlDNS.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ControlDNS.Name = "ControlDNS"
        Me.ControlDNS.Size = New System.Drawing.Size(159, 29)
        Me.ControlDNS.TabIndex = 3
        '
        'ControlIpAddress
        '
        Me.ControlIpAddress.Location = New System.Drawing.Point(318, 22)
        Me.ControlIpAddress.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ControlIpAddress.Name = "ControlIpAddress"
        Me.ControlIpAddress.Size = New System.Drawing.Size(159, 29)
        Me.ControlIpAddress.TabIndex = 0
        '
        'ControlGateway
        '
        Me.ControlGateway.Location = New System.Drawing.Point(318, 109)
        Me.ControlGateway.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ControlGateway.Name = "ControlGateway"
        Me.ControlGateway.Size = New System.Drawing.Size(159, 29)
        Me.ControlGateway.TabIndex = 2
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(180, 76)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(132, 15)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "サブネットマスク"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(180, 162)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(132, 15)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "DNSサーバアドレス"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(180, 30)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(132, 15)
        Me.Label9.TabIndex = 3
        Me.Label9.Text = "IPアドレス"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(180, 116)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(132, 15)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "デフォルトゲートウェイ"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelSMTPPortDetail
        '
        Me.LabelSMTPPortDetail.AutoSize = True
        Me.LabelSMTPPortDetail.Location = New System.Drawing.Point(415, 59)
        Me.LabelSMTPPortDetail.Name = "LabelSMTPPortDetail"
        Me.LabelSMTPPortDetail.Size = New System.Drawing.Size(211, 12)
        Me.LabelSMTPPortDetail.TabIndex = 4
        Me.LabelSMTPPortDetail.Text = "※25 または 587(SMTP認証)がいっぱんてき"
        '
        'LabelMailTitle
        '
        Me.LabelMailTitle.Location = New System.Drawing.Point(190, 126)
        Me.LabelMailTitle.Name = "LabelMailTitle"
        Me.LabelMailTitle.Size = New System.Drawing.Size(128, 15)
        Me.LabelMailTitle.TabIndex = 3
        Me.LabelMailTitle.Text = "メールのだいめい"
        Me.LabelMailTitle.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelSMTPAddress
        '
        Me.LabelSMTPAddress.Location = New System.Drawing.Point(98, 95)
        Me.LabelSMTPAddress.Name = "LabelSMTPAddress"
        Me.LabelSMTPAddress.Size = New System.Drawing.Size(220, 15)
        Me.LabelSMTPAddress.TabIndex = 3
        Me.LabelSMTPAddress.Text = "つうしんモジュールのメールアドレス"
        Me.LabelSMTPAddress.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelSMTPPort
        '
        Me.LabelSMTPPort.Location = New System.Drawing.Point(152, 65)
        Me.LabelSMTPPort.Name = "LabelSMTPPort"
        Me.LabelSMTPPort.Size = New System.Drawing.Size(167, 15)
        Me.LabelSMTPPort.TabIndex = 3
        Me.LabelSMTPPort.Text = "SMTPさーばぽーと番号"
        Me.LabelSMTPPort.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelSMTPName
        '
        Me.LabelSMTPName.Location = New System.Drawing.Point(198, 29)
        Me.LabelSMTPName.Name = "LabelSMTPName"
        Me.LabelSMTPName.Size = New System.Drawing.Size(120, 15)
        Me.LabelSMTPName.TabIndex = 3
        Me.LabelSMTPName.Text = "SMTPさーば名"
        Me.LabelSMTPName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SMTPPort
        '
        Me.SMTPPort.Location = New System.Drawing.Point(325, 56)
        Me.SMTPPort.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SMTPPort.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.SMTPPort.Name = "SMTPPort"
        Me.SMTPPort.Size = New System.Drawing.Size(83, 19)
        Me.SMTPPort.TabIndex = 1
        Me.SMTPPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.SMTPPort.Value = New Decimal(New Integer() {25, 0, 0, 0})
        '
        'MailTitle
        '
        Me.MailTitle.Location = New System.Drawing.Point(325, 122)
        Me.MailTitle.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MailTitle.Name = "MailTitle"
        Me.MailTitle.Size = New System.Drawing.Size(374, 19)
        Me.MailTitle.TabIndex = 3
        '
        'ComMailAdr
        '
        Me.ComMailAdr.Location = New System.Drawing.Point(325, 91)
        Me.ComMailAdr.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ComMailAdr.Name = "ComMailAdr"
        Me.ComMailAdr.Size = New System.Drawing.Size(374, 19)
        Me.ComMailAdr.TabIndex = 2
        '
        'SMTPServerName
        '
        Me.SMTPServerName.Location = New System.Drawing.Point(325, 25)
        Me.SMTPServerName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SMTPServerName.Name = "SMTPServerName"
        Me.SMTPServerName.Size = New System.Drawing.Size(374, 19)
        Me.SMTPServerName.TabIndex = 0
        '
        'GroupAuthentication
        '
        Me.GroupAuthentication.Controls.Add(Me.PanelNothing)
        Me.GroupAuthentication.Controls.Add(Me.RadioPOP)
        Me.GroupAuthentication.Controls.Add(Me.RadioSMTP)
        Me.GroupAuthentication.Controls.Add(Me.RadioNothing)
        Me.GroupAuthentication.Location = New System.Drawing.Point(7, 164)
        Me.GroupAuthentication.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupAuthentication.Name = "GroupAuthentication"
        Me.GroupAuthentication.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupAuthentication.Size = New System.Drawing.Size(929, 239)
        Me.GroupAuthentication.TabIndex = 4
        Me.GroupAuthentication.TabStop = False
        Me.GroupAuthentication.Text = "にんしょうせってい"
        '
        'PanelNothing
        '
        Me.PanelNothing.Controls.Add(Me.PanelSMTP)
        Me.PanelNothing.Controls.Add(Me.LabelPass)
        Me.PanelNothing.Controls.Add(Me.LabelName)
        Me.PanelNothing.Controls.Add(Me.Password)
        Me.PanelNothing.Controls.Add(Me.UserName)
        Me.PanelNothing.Location = New System.Drawing.Point(7, 50)
        Me.PanelNothing.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PanelNothing.Name = "PanelNothing"
        Me.PanelNothing.Size = New System.Drawing.Size(915, 168)
        Me.PanelNothing.TabIndex = 3
        '
        'PanelSMTP
        '
        Me.PanelSMTP.Controls.Add(Me.LabelPOPPortDetail)
        Me.PanelSMTP.Controls.Add(Me.LabelPOPMailPort)
        Me.PanelSMTP.Controls.Add(Me.LabelPOPMailName)
        Me.PanelSMTP.Controls.Add(Me.POPPortNo)
        Me.PanelSMTP.Controls.Add(Me.POPServerName)
        Me.PanelSMTP.Location = New System.Drawing.Point(15, 80)
        Me.PanelSMTP.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PanelSMTP.Name = "PanelSMTP"
        Me.PanelSMTP.Size = New System.Drawing.Size(883, 78)
        Me.PanelSMTP.TabIndex = 2
        '
        'LabelPOPPortDetail
        '
        Me.LabelPOPPortDetail.AutoSize = True
        Me.LabelPOPPortDetail.Location = New System.Drawing.Point(386, 52)
        Me.LabelPOPPortDetail.Name = "LabelPOPPortDetail"
        Me.LabelPOPPortDetail.Size = New System.Drawing.Size(101, 12)
        Me.LabelPOPPortDetail.TabIndex = 4
        Me.LabelPOPPortDetail.Text = "※110がいっぱんてき"
        '
        'LabelPOPMailPort
        '
        Me.LabelPOPMailPort.Location = New System.Drawing.Point(126, 52)
        Me.LabelPOPMailPort.Name = "LabelPOPMailPort"
        Me.LabelPOPMailPort.Size = New System.Drawing.Size(163, 15)
        Me.LabelPOPMailPort.TabIndex = 3
        Me.LabelPOPMailPort.Text = "POPめーるさーばぽーと"
        Me.LabelPOPMailPort.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelPOPMailName
        '
        Me.LabelPOPMailName.Location = New System.Drawing.Point(146, 15)
        Me.LabelPOPMailName.Name = "LabelPOPMailName"
        Me.LabelPOPMailName.Size = New System.Drawing.Size(143, 15)
        Me.LabelPOPMailName.TabIndex = 3
        Me.LabelPOPMailName.Text = "POPメールさーば名"
        Me.LabelPOPMailName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'POPPortNo
        '
        Me.POPPortNo.BackColor = System.Drawing.SystemColors.Control
        Me.POPPortNo.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.POPPortNo.InterceptArrowKeys = False
        Me.POPPortNo.Location = New System.Drawing.Point(296, 50)
        Me.POPPortNo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.POPPortNo.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.POPPortNo.Name = "POPPortNo"
        Me.POPPortNo.ReadOnly = True
        Me.POPPortNo.Size = New System.Drawing.Size(83, 19)
        Me.POPPortNo.TabIndex = 1
        Me.POPPortNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.POPPortNo.Value = New Decimal(New Integer() {110, 0, 0, 0})
        '
        'POPServerName
        '
        Me.POPServerName.Location = New System.Drawing.Point(296, 11)
        Me.POPServerName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.POPServerName.Name = "POPServerName"
        Me.POPServerName.Size = New System.Drawing.Size(374, 19)
        Me.POPServerName.TabIndex = 0
        '
        'LabelPass
        '
        Me.LabelPass.Location = New System.Drawing.Point(209, 52)
        Me.LabelPass.Name = "LabelPass"
        Me.LabelPass.Size = New System.Drawing.Size(96, 15)
        Me.LabelPass.TabIndex = 3
        Me.LabelPass.Text = "ぱすわーど"
        Me.LabelPass.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelName
        '
        Me.LabelName.Location = New System.Drawing.Point(218, 16)
        Me.LabelName.Name = "LabelName"
        Me.LabelName.Size = New System.Drawing.Size(86, 15)
        Me.LabelName.TabIndex = 3
        Me.LabelName.Text = "ゆーざ名"
        Me.LabelName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Password
        '
        Me.Password.Location = New System.Drawing.Point(311, 49)
        Me.Password.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Password.Name = "Password"
        Me.Password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.Password.Size = New System.Drawing.Size(374, 19)
        Me.Password.TabIndex = 1
        '
        'UserName
        '
        Me.UserName.Location = New System.Drawing.Point(311, 12)
        Me.UserName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.UserName.Name = "UserName"
        Me.UserName.Size = New System.Drawing.Size(374, 19)
        Me.UserName.TabIndex = 0
        '
        'RadioPOP
        '
        Me.RadioPOP.AutoSize = True
        Me.RadioPOP.Location = New System.Drawing.Point(339, 22)
        Me.RadioPOP.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RadioPOP.Name = "RadioPOP"
        Me.RadioPOP.Size = New System.Drawing.Size(187, 20)
        Me.RadioPOP.TabIndex = 2
        Me.RadioPOP.TabStop = True
        Me.RadioPOP.Text = "POP before SMPTにんしょー"
        Me.RadioPOP.UseVisualStyleBackColor = True
        '
        'RadioSMTP
        '
        Me.RadioSMTP.AutoSize = True
        Me.RadioSMTP.Location = New System.Drawing.Point(187, 22)
        Me.RadioSMTP.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RadioSMTP.Name = "RadioSMTP"
        Me.RadioSMTP.Size = New System.Drawing.Size(114, 20)
        Me.RadioSMTP.TabIndex = 1
        Me.RadioSMTP.TabStop = True
        Me.RadioSMTP.Text = "SMTPにんしょー"
        Me.RadioSMTP.UseVisualStyleBackColor = True
        '
        'RadioNothing
        '
        Me.RadioNothing.AutoSize = True
        Me.RadioNothing.Location = New System.Drawing.Point(38, 22)
        Me.RadioNothing.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RadioNothing.Name = "RadioNothing"
        Me.RadioNothing.Size = New System.Drawing.Size(101, 20)
        Me.RadioNothing.TabIndex = 0
        Me.RadioNothing.TabStop = True
        Me.RadioNothing.Text = "にんしょーなし"
        Me.RadioNothing.UseVisualStyleBackColor = True
        '
        'TabMailSend
        '
        Me.TabMailSend.Controls.Add(Me.Label5)
        Me.TabMailSend.Controls.Add(Me.ButtonMailTest)
        Me.TabMailSend.Controls.Add(Me.GroupAddress)
        Me.TabMailSend.Controls.Add(Me.LabelMailDetail)
        Me.TabMailSend.Controls.Add(Me.ControlDemand1)
        Me.TabMailSend.Location = New System.Drawing.Point(4, 22)
        Me.TabMailSend.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabMailSend.Name = "TabMailSend"
        Me.TabMailSend.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabMailSend.Size = New System.Drawing.Size(986, 634)
        Me.TabMailSend.TabIndex = 1
        Me.TabMailSend.Text = "TabMailSend"
        Me.TabMailSend.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(495, 572)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(146, 12)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "※行は削除することができます"
        '
        'ButtonMailTest
        '
        Me.ButtonMailTest.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.ButtonMailTest.Location = New System.Drawing.Point(14, 576)
        Me.ButtonMailTest.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonMailTest.Name = "ButtonMailTest"
        Me.ButtonMailTest.Size = New System.Drawing.Size(252, 25)
        Me.ButtonMailTest.TabIndex = 1
        Me.ButtonMailTest.Text = "めーるそうしんてすと"
        Me.ButtonMailTest.UseVisualStyleBackColor = True
        '
        'GroupAddress
        '
        Me.GroupAddress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupAddress.Controls.Add(Me.ListViewAddress)
        Me.GroupAddress.Controls.Add(Me.ButtonDel)
        Me.GroupAddress.Controls.Add(Me.ButtonAdd)
        Me.GroupAddress.Location = New System.Drawing.Point(686, 8)
        Me.GroupAddress.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupAddress.Name = "GroupAddress"
        Me.GroupAddress.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupAddress.Size = New System.Drawing.Size(292, 612)
        Me.GroupAddress.TabIndex = 1
        Me.GroupAddress.TabStop = False
        Me.GroupAddress.Text = "めーるアドレスリスト(Drag and Drop可能)"
        '
        'ListViewAddress
        '
        Me.ListViewAddress.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListViewAddress.Location = New System.Drawing.Point(17, 22)
        Me.ListViewAddress.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ListViewAddress.Name = "ListViewAddress"
        Me.ListViewAddress.Size = New System.Drawing.Size(250, 538)
        Me.ListViewAddress.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ListViewAddress.TabIndex = 2
        Me.ListViewAddress.UseCompatibleStateImageBehavior = False
        Me.ListViewAddress.View = System.Windows.Forms.View.List
        '
        'ButtonDel
        '
        Me.ButtonDel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonDel.Location = New System.Drawing.Point(178, 569)
        Me.ButtonDel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonDel.Name = "ButtonDel"
        Me.ButtonDel.Size = New System.Drawing.Size(90, 25)
        Me.ButtonDel.TabIndex = 3
        Me.ButtonDel.Text = "さくじょ"
        Me.ButtonDel.UseVisualStyleBackColor = True
        '
        'ButtonAdd
        '
        Me.ButtonAdd.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.ButtonAdd.Location = New System.Drawing.Point(17, 569)
        Me.ButtonAdd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonAdd.Name = "ButtonAdd"
        Me.ButtonAdd.Size = New System.Drawing.Size(90, 25)
        Me.ButtonAdd.TabIndex = 2
        Me.ButtonAdd.Text = "ついか"
        Me.ButtonAdd.UseVisualStyleBackColor = True
        '
        'LabelMailDetail
        '
        Me.LabelMailDetail.AutoSize = True
        Me.LabelMailDetail.Location = New System.Drawing.Point(12, 25)
        Me.LabelMailDetail.Name = "LabelMailDetail"
        Me.LabelMailDetail.Size = New System.Drawing.Size(322, 24)
        Me.LabelMailDetail.TabIndex = 2
        Me.LabelMailDetail.Text = "デマンド警報メールの送信設定をします。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "メール送信先には、メールア" & _
            "ドレスリストからDrag ＆ Drop可能です。"
        '
        'ControlDemand1
        '
        Me.ControlDemand1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ControlDemand1.BackColor = System.Drawing.SystemColors.Control
        Me.ControlDemand1.Location = New System.Drawing.Point(14, 72)
        Me.ControlDemand1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ControlDemand1.Name = "ControlDemand1"
        Me.ControlDemand1.Size = New System.Drawing.Size(651, 496)
        Me.ControlDemand1.TabIndex = 0
        '
        'TabAlarmLight
        '
        Me.TabAlarmLight.Controls.Add(Me.Label12)
        Me.TabAlarmLight.Controls.Add(Me.Label13)
        Me.TabAlarmLight.Controls.Add(Me.Label3)
        Me.TabAlarmLight.Controls.Add(Me.ControlDemand2)
        Me.TabAlarmLight.Location = New System.Drawing.Point(4, 22)
        Me.TabAlarmLight.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabAlarmLight.Name = "TabAlarmLight"
        Me.TabAlarmLight.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabAlarmLight.Size = New System.Drawing.Size(986, 634)
        Me.TabAlarmLight.TabIndex = 2
        Me.TabAlarmLight.Text = "TabAlarmLight"
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(803, 602)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(146, 12)
        Me.Label12.TabIndex = 4
        Me.Label12.Text = "※行は削除することができます"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(12, 25)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(209, 24)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "警告灯の制御設定をしてください。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "IPアドレスは "" . "" に" & _
            "よって分割してください。"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(0, 12)
        Me.Label3.TabIndex = 3
        '
        'ControlDemand2
        '
        Me.ControlDemand2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ControlDemand2.BackColor = System.Drawing.SystemColors.Control
        Me.ControlDemand2.Location = New System.Drawing.Point(14, 72)
        Me.ControlDemand2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ControlDemand2.Name = "ControlDemand2"
        Me.ControlDemand2.Size = New System.Drawing.Size(962, 526)
        Me.ControlDemand2.TabIndex = 0
        '
        'Tab2342Set
        '
        Me.Tab2342Set.Controls.Add(Me.Label14)
        Me.Tab2342Set.Controls.Add(Me.Label11)
        Me.Tab2342Set.Controls.Add(Me.Label4)
        Me.Tab2342Set.Controls.Add(Me.ControlDemand3)
        Me.Tab2342Set.Location = New System.Drawing.Point(4, 22)
        Me.Tab2342Set.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Tab2342Set.Name = "Tab2342Set"
        Me.Tab2342Set.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Tab2342Set.Size = New System.Drawing.Size(986, 634)
        Me.Tab2342Set.TabIndex = 3
        Me.Tab2342Set.Text = "Tab2342Set"
        Me.Tab2342Set.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(803, 602)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(146, 12)
        Me.Label14.TabIndex = 5
        Me.Label14.Text = "※行は削除することができます"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(12, 50)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(0, 12)
        Me.Label11.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 25)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(497, 24)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "2342出力モジュールを選択してください。[使用不可]のチャンネルを選んだ場合、その行は保存されません。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "[デマンド値1で制御する]と[デマンド値2で制御する]の両" & _
            "立はできません。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'ControlDemand3
        '
        Me.ControlDemand3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ControlDemand3.BackColor = System.Drawing.SystemColors.Control
        Me.ControlDemand3.Location = New System.Drawing.Point(14, 72)
        Me.ControlDemand3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ControlDemand3.Name = "ControlDemand3"
        Me.ControlDemand3.Size = New System.Drawing.Size(959, 526)
        Me.ControlDemand3.TabIndex = 0
        '
        'ButtOK
        '
        Me.ButtOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtOK.Location = New System.Drawing.Point(758, 779)
        Me.ButtOK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtOK.Name = "ButtOK"
        Me.ButtOK.Size = New System.Drawing.Size(113, 41)
        Me.ButtOK.TabIndex = 4
        Me.ButtOK.Text = "OK"
        Me.ButtOK.UseVisualStyleBackColor = True
        '
        'ButtCancel
        '
        Me.ButtCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtCancel.Location = New System.Drawing.Point(878, 779)
        Me.ButtCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtCancel.Name = "ButtCancel"
        Me.ButtCancel.Size = New System.Drawing.Size(113, 41)
        Me.ButtCancel.TabIndex = 0
        Me.ButtCancel.Text = "きゃんせる"
        Me.ButtCancel.UseVisualStyleBackColor = True
        '
        'LabelComType
        '
        Me.LabelComType.AutoSize = True
        Me.LabelComType.Location = New System.Drawing.Point(16, 11)
        Me.LabelComType.Name = "LabelComType"
        Me.LabelComType.Size = New System.Drawing.Size(127, 15)
        Me.LabelComType.TabIndex = 2
        Me.LabelComType.Text = "2354めもりもじゅーる"
        '
        'COMIDBox
        '
        Me.COMIDBox.Enabled = False
        Me.COMIDBox.FormattingEnabled = True
        Me.COMIDBox.Location = New System.Drawing.Point(327, 8)
        Me.COMIDBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.COMIDBox.Name = "COMIDBox"
        Me.COMIDBox.Size = New System.Drawing.Size(62, 23)
        Me.COMIDBox.TabIndex = 1
        '
        'LabelID
        '
        Me.LabelID.AutoSize = True
        Me.LabelID.Location = New System.Drawing.Point(273, 11)
        Me.LabelID.Name = "LabelID"
        Me.LabelID.Size = New System.Drawing.Size(42, 15)
        Me.LabelID.TabIndex = 4
        Me.LabelID.Text = "通信ID"
        Me.LabelID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextComment
        '
        Me.TextComment.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextComment.Enabled = False
        Me.TextComment.Location = New System.Drawing.Point(19, 22)
        Me.TextComment.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TextComment.Name = "TextComment"
        Me.TextComment.Size = New System.Drawing.Size(935, 23)
        Me.TextComment.TabIndex = 2
        '
        'ModuleTextBox
        '
        Me.ModuleTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ModuleTextBox.Controls.Add(Me.TextComment)
        Me.ModuleTextBox.Location = New System.Drawing.Point(14, 46)
        Me.ModuleTextBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ModuleTextBox.Name = "ModuleTextBox"
        Me.ModuleTextBox.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ModuleTextBox.Size = New System.Drawing.Size(978, 58)
        Me.ModuleTextBox.TabIndex = 6
        Me.ModuleTextBox.TabStop = False
        Me.ModuleTextBox.Text = "機種コメント"
        '
        'ListAddress
        '
        Me.ListAddress.Location = New System.Drawing.Point(15, 26)
        Me.ListAddress.Name = "ListAddress"
        Me.ListAddress.Size = New System.Drawing.Size(215, 325)
        Me.ListAddress.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ListAddress.TabIndex = 2
        Me.ListAddress.UseCompatibleStateImageBehavior = False
        Me.ListAddress.View = System.Windows.Forms.View.List
        '
        'ButtTest
        '
        Me.ButtTest.Location = New System.Drawing.Point(15, 392)
        Me.ButtTest.Name = "ButtTest"
        Me.ButtTest.Size = New System.Drawing.Size(216, 20)
        Me.ButtTest.TabIndex = 1
        Me.ButtTest.Text = "めーるそうしんてすと"
        Me.ButtTest.UseVisualStyleBackColor = True
        '
        'ButtDel
        '
        Me.ButtDel.Location = New System.Drawing.Point(154, 357)
        Me.ButtDel.Name = "ButtDel"
        Me.ButtDel.Size = New System.Drawing.Size(77, 20)
        Me.ButtDel.TabIndex = 1
        Me.ButtDel.Text = "さくじょ"
        Me.ButtDel.UseVisualStyleBackColor = True
        '
        'ButtAdd
        '
        Me.ButtAdd.Location = New System.Drawing.Point(15, 357)
        Me.ButtAdd.Name = "ButtAdd"
        Me.ButtAdd.Size = New System.Drawing.Size(77, 20)
        Me.ButtAdd.TabIndex = 1
        Me.ButtAdd.Text = "ついか"
        Me.ButtAdd.UseVisualStyleBackColor = True
        '
        'ListView1
        '
        Me.ListView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListView1.Location = New System.Drawing.Point(15, 18)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(215, 405)
        Me.ListView1.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ListView1.TabIndex = 1
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.List
        '
        'Button1
        '
        Me.Button1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Button1.Location = New System.Drawing.Point(15, 464)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(216, 20)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "めーるそうしんてすと"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.Location = New System.Drawing.Point(154, 429)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(77, 20)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "さくじょ"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Button3.Location = New System.Drawing.Point(15, 429)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(77, 20)
        Me.Button3.TabIndex = 2
        Me.Button3.Text = "ついか"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'FormDemandOption
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1010, 835)
        Me.Controls.Add(Me.ModuleTextBox)
        Me.Controls.Add(Me.LabelID)
        Me.Controls.Add(Me.COMIDBox)
        Me.Controls.Add(Me.LabelComType)
        Me.Controls.Add(Me.ButtCancel)
        Me.Controls.Add(Me.ButtOK)
        Me.Controls.Add(Me.TabControl1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(1026, 783)
        Me.Name = "FormDemandOption"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "デマンド設定"
        Me.TabControl1.ResumeLayout(False)
        Me.TabDemandSet.ResumeLayout(False)
        Me.TabDemandSet.PerformLayout()
        Me.PanelDemandSet.ResumeLayout(False)
        Me.DemandValue.ResumeLayout(False)
        Me.DemandValue.PerformLayout()
        Me.GroupExtend.ResumeLayout(False)
        Me.GroupExtend.PerformLayout()
        Me.PanelTimeSpan1.ResumeLayout(False)
        Me.PanelTimeSpan1.PerformLayout()
        Me.DemandSetting.ResumeLayout(False)
        Me.PanelDemandInterval.ResumeLayout(False)
        Me.PanelDemandInterval.PerformLayout()
        Me.PanelModeSelect.ResumeLayout(False)
        Me.PanelModeSelect.PerformLayout()
        Me.Setting2304.ResumeLayout(False)
        Me.Setting2304.PerformLayout()
        Me.TabMailSet.ResumeLayout(False)
        Me.GroupSMTPSet.ResumeLayout(False)
        Me.GroupSMTPSet.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.SMTPPort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupAuthentication.ResumeLayout(False)
        Me.GroupAuthentication.PerformLayout()
        Me.PanelNothing.ResumeLayout(False)
        Me.PanelNothing.PerformLayout()
        Me.PanelSMTP.ResumeLayout(False)
        Me.PanelSMTP.PerformLayout()
        CType(Me.POPPortNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabMailSend.ResumeLayout(False)
        Me.TabMailSend.PerformLayout()
        Me.GroupAddress.ResumeLayout(False)
        Me.TabAlarmLight.ResumeLayout(False)
        Me.TabAlarmLight.PerformLayout()
        Me.Tab2342Set.ResumeLayout(False)
        Me.Tab2342Set.PerformLayout()
        Me.ModuleTextBox.ResumeLayout(False)
        Me.ModuleTextBox.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabDemandSet As System.Windows.Forms.TabPage
    Friend WithEvents TabMailSend As System.Windows.Forms.TabPage
    Friend WithEvents ButtOK As System.Windows.Forms.Button
    Friend WithEvents ButtCancel As System.Windows.Forms.Button
    Friend WithEvents Tab2342Set As System.Windows.Forms.TabPage
    Friend WithEvents LabelComType As System.Windows.Forms.Label
    Friend WithEvents COMIDBox As System.Windows.Forms.ComboBox
    Friend WithEvents LabelID As System.Windows.Forms.Label
    Friend WithEvents TextComment As System.Windows.Forms.TextBox
    Friend WithEvents ModuleTextBox As System.Windows.Forms.GroupBox
    Friend WithEvents DemandValue As System.Windows.Forms.GroupBox
    Friend WithEvents DemandValue1 As System.Windows.Forms.TextBox
    Friend WithEvents DemandValue2 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LabelDemand1 As System.Windows.Forms.Label
    Friend WithEvents LabelDemand2 As System.Windows.Forms.Label
    Friend WithEvents DemandSetting As System.Windows.Forms.GroupBox
    Friend WithEvents Radio2332 As System.Windows.Forms.RadioButton
    Friend WithEvents Radio2304 As System.Windows.Forms.RadioButton
    Friend WithEvents Setting2332 As System.Windows.Forms.GroupBox
    Friend WithEvents TextType As System.Windows.Forms.Label
    Friend WithEvents TextCT As System.Windows.Forms.TextBox
    Friend WithEvents Combo2304 As System.Windows.Forms.ComboBox
    Friend WithEvents LabelTarget As System.Windows.Forms.Label
    Friend WithEvents LabelCT As System.Windows.Forms.Label
    Friend WithEvents LabelVT As System.Windows.Forms.Label
    Friend WithEvents TextVT As System.Windows.Forms.TextBox
    Friend WithEvents LabelMailDetail As System.Windows.Forms.Label
    Friend WithEvents TabMailSet As System.Windows.Forms.TabPage
    Friend WithEvents GroupAddress As System.Windows.Forms.GroupBox
    Private WithEvents ListViewAddress As System.Windows.Forms.ListView
    Friend WithEvents ButtonMailTest As System.Windows.Forms.Button
    Friend WithEvents ButtonDel As System.Windows.Forms.Button
    Friend WithEvents ButtonAdd As System.Windows.Forms.Button
    Private WithEvents ListAddress As System.Windows.Forms.ListView
    Friend WithEvents ButtTest As System.Windows.Forms.Button
    Friend WithEvents ButtDel As System.Windows.Forms.Button
    Friend WithEvents ButtAdd As System.Windows.Forms.Button
    Friend WithEvents GroupSMTPSet As System.Windows.Forms.GroupBox
    Friend WithEvents GroupAuthentication As System.Windows.Forms.GroupBox
    Friend WithEvents SMTPPort As System.Windows.Forms.NumericUpDown
    Friend WithEvents MailTitle As System.Windows.Forms.TextBox
    Friend WithEvents ComMailAdr As System.Windows.Forms.TextBox
    Friend WithEvents SMTPServerName As System.Windows.Forms.TextBox
    Friend WithEvents POPPortNo As System.Windows.Forms.NumericUpDown
    Friend WithEvents RadioPOP As System.Windows.Forms.RadioButton
    Friend WithEvents RadioSMTP As System.Windows.Forms.RadioButton
    Friend WithEvents RadioNothing As System.Windows.Forms.RadioButton
    Friend WithEvents POPServerName As System.Windows.Forms.TextBox
    Friend WithEvents Password As System.Windows.Forms.TextBox
    Friend WithEvents UserName As System.Windows.Forms.TextBox
    Friend WithEvents LabelMailTitle As System.Windows.Forms.Label
    Friend WithEvents LabelSMTPAddress As System.Windows.Forms.Label
    Friend WithEvents LabelSMTPPort As System.Windows.Forms.Label
    Friend WithEvents LabelSMTPName As System.Windows.Forms.Label
    Friend WithEvents LabelPOPMailPort As System.Windows.Forms.Label
    Friend WithEvents LabelPOPMailName As System.Windows.Forms.Label
    Friend WithEvents LabelPass As System.Windows.Forms.Label
    Friend WithEvents LabelName As System.Windows.Forms.Label
    Friend WithEvents LabelPOPPortDetail As System.Windows.Forms.Label
    Friend WithEvents LabelSMTPPortDetail As System.Windows.Forms.Label
    Friend WithEvents PanelModeSelect As System.Windows.Forms.Panel
    Friend WithEvents ControlDemand1 As ControlDemand
    Friend WithEvents ControlDemand3 As ControlDemand
    Friend WithEvents TabAlarmLight As System.Windows.Forms.TabPage
    Friend WithEvents ControlDemand2 As ControlDemand
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Demand2Use As System.Windows.Forms.CheckBox
    Friend WithEvents LabelTimeSetting As System.Windows.Forms.Label
    Friend WithEvents ComboDemandInterval As System.Windows.Forms.ComboBox
    Friend WithEvents PanelDemandInterval As System.Windows.Forms.Panel
    Private WithEvents Setting2304 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckDemandUse As System.Windows.Forms.CheckBox
    Friend WithEvents PanelNothing As System.Windows.Forms.Panel
    Friend WithEvents PanelSMTP As System.Windows.Forms.Panel
    Friend WithEvents PanelDemandSet As System.Windows.Forms.Panel
    Friend WithEvents ControlDNS As Brilavel.SmartSite.LibForm.ControlIpAddress
    Friend WithEvents ControlGateway As Brilavel.SmartSite.LibForm.ControlIpAddress
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Private WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents ControlSubNetMask As Brilavel.SmartSite.LibForm.ControlIpAddress
    Friend WithEvents ControlIpAddress As Brilavel.SmartSite.LibForm.ControlIpAddress
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ChkChangeDNS As System.Windows.Forms.CheckBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents ComboTimeSpan2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboTimeSpan1 As System.Windows.Forms.ComboBox
    Friend WithEvents LabelTimeSpan1 As System.Windows.Forms.Label
    Friend WithEvents LabelTimeSpan3 As System.Windows.Forms.Label
    Friend WithEvents LabelTimeSpan2 As System.Windows.Forms.Label
    Friend WithEvents PanelTimeSpan1 As System.Windows.Forms.Panel
    Friend WithEvents GroupExtend As System.Windows.Forms.GroupBox
    Friend WithEvents RadioNormal As System.Windows.Forms.RadioButton
    Friend WithEvents Radio30min As System.Windows.Forms.RadioButton
    Friend WithEvents RadioTimeSpan As System.Windows.Forms.RadioButton
    Friend WithEvents Button30min As System.Windows.Forms.Button
End Class
