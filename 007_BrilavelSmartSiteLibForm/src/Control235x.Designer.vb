Partial Class Control235x
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
        Me.GroupMusen = New System.Windows.Forms.GroupBox()
        Me.ComboCH = New System.Windows.Forms.ComboBox()
        Me.NumIDCode = New System.Windows.Forms.NumericUpDown()
        Me.LabelIDCodeRange = New System.Windows.Forms.Label()
        Me.GroupAntenna = New System.Windows.Forms.GroupBox()
        Me.RadioAB = New System.Windows.Forms.RadioButton()
        Me.RadioA = New System.Windows.Forms.RadioButton()
        Me.ComboBand = New System.Windows.Forms.ComboBox()
        Me.LabelIDCode = New System.Windows.Forms.Label()
        Me.LabelCH = New System.Windows.Forms.Label()
        Me.LabelBand = New System.Windows.Forms.Label()
        Me.GroupLAN = New System.Windows.Forms.GroupBox()
        Me.LabelDns = New System.Windows.Forms.Label()
        Me.IpcDns = New Brilavel.SmartSite.LibForm.ControlIpAddress()
        Me.ComboLanRetry = New System.Windows.Forms.ComboBox()
        Me.LabelLanRetry = New System.Windows.Forms.Label()
        Me.LabelLanTimeoutRange = New System.Windows.Forms.Label()
        Me.LabelLanTimeout = New System.Windows.Forms.Label()
        Me.NumLanTimeout = New System.Windows.Forms.NumericUpDown()
        Me.ComboLanPort = New System.Windows.Forms.ComboBox()
        Me.LabelLanPort = New System.Windows.Forms.Label()
        Me.IpcGateway = New Brilavel.SmartSite.LibForm.ControlIpAddress()
        Me.IpcSubnet = New Brilavel.SmartSite.LibForm.ControlIpAddress()
        Me.LabelGateway = New System.Windows.Forms.Label()
        Me.LabelSubnet = New System.Windows.Forms.Label()
        Me.LabelIpAddress = New System.Windows.Forms.Label()
        Me.IpcIpAddress = New Brilavel.SmartSite.LibForm.ControlIpAddress()
        Me.GroupRS = New System.Windows.Forms.GroupBox()
        Me.ComboComRetry = New System.Windows.Forms.ComboBox()
        Me.LabelComRetry = New System.Windows.Forms.Label()
        Me.LabelComPort = New System.Windows.Forms.Label()
        Me.ComboComPort = New System.Windows.Forms.ComboBox()
        Me.GroupWAN = New System.Windows.Forms.GroupBox()
        Me.TextIpAddressWAN = New System.Windows.Forms.TextBox()
        Me.LabelWanPortRange = New System.Windows.Forms.Label()
        Me.NumWanPort = New System.Windows.Forms.NumericUpDown()
        Me.LabelWanPort = New System.Windows.Forms.Label()
        Me.LabelIpAddressWAN = New System.Windows.Forms.Label()
        Me.GroupPing = New System.Windows.Forms.GroupBox()
        Me.LabelPingIntervalRange = New System.Windows.Forms.Label()
        Me.NumPingInterval = New System.Windows.Forms.NumericUpDown()
        Me.CheckPing = New System.Windows.Forms.CheckBox()
        Me.LabelPingInterval = New System.Windows.Forms.Label()
        Me.LabelPing = New System.Windows.Forms.Label()
        Me.IpcPing = New Brilavel.SmartSite.LibForm.ControlIpAddress()
        Me.GroupMusen.SuspendLayout()
        CType(Me.NumIDCode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupAntenna.SuspendLayout()
        Me.GroupLAN.SuspendLayout()
        CType(Me.NumLanTimeout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupRS.SuspendLayout()
        Me.GroupWAN.SuspendLayout()
        CType(Me.NumWanPort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupPing.SuspendLayout()
        CType(Me.NumPingInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupMusen
        '
        Me.GroupMusen.Controls.Add(Me.ComboCH)
        Me.GroupMusen.Controls.Add(Me.NumIDCode)
        Me.GroupMusen.Controls.Add(Me.LabelIDCodeRange)
        Me.GroupMusen.Controls.Add(Me.GroupAntenna)
        Me.GroupMusen.Controls.Add(Me.ComboBand)
        Me.GroupMusen.Controls.Add(Me.LabelIDCode)
        Me.GroupMusen.Controls.Add(Me.LabelCH)
        Me.GroupMusen.Controls.Add(Me.LabelBand)
        Me.GroupMusen.Location = New System.Drawing.Point(0, 3)
        Me.GroupMusen.Name = "GroupMusen"
        Me.GroupMusen.Size = New System.Drawing.Size(544, 115)
        Me.GroupMusen.TabIndex = 15
        Me.GroupMusen.TabStop = False
        Me.GroupMusen.Text = "無線通信の設定"
        '
        'ComboCH
        '
        Me.ComboCH.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboCH.FormattingEnabled = True
        Me.ComboCH.Location = New System.Drawing.Point(128, 52)
        Me.ComboCH.Name = "ComboCH"
        Me.ComboCH.Size = New System.Drawing.Size(56, 20)
        Me.ComboCH.TabIndex = 17
        '
        'NumIDCode
        '
        Me.NumIDCode.Location = New System.Drawing.Point(128, 80)
        Me.NumIDCode.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.NumIDCode.Name = "NumIDCode"
        Me.NumIDCode.Size = New System.Drawing.Size(56, 19)
        Me.NumIDCode.TabIndex = 16
        Me.NumIDCode.Value = New Decimal(New Integer() {65535, 0, 0, 0})
        '
        'LabelIDCodeRange
        '
        Me.LabelIDCodeRange.Location = New System.Drawing.Point(190, 81)
        Me.LabelIDCodeRange.Name = "LabelIDCodeRange"
        Me.LabelIDCodeRange.Size = New System.Drawing.Size(66, 18)
        Me.LabelIDCodeRange.TabIndex = 15
        Me.LabelIDCodeRange.Text = "(0 - 65535)"
        Me.LabelIDCodeRange.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupAntenna
        '
        Me.GroupAntenna.Controls.Add(Me.RadioAB)
        Me.GroupAntenna.Controls.Add(Me.RadioA)
        Me.GroupAntenna.Location = New System.Drawing.Point(280, 18)
        Me.GroupAntenna.Name = "GroupAntenna"
        Me.GroupAntenna.Size = New System.Drawing.Size(247, 81)
        Me.GroupAntenna.TabIndex = 8
        Me.GroupAntenna.TabStop = False
        Me.GroupAntenna.Text = "アンテナの設定"
        '
        'RadioAB
        '
        Me.RadioAB.AutoSize = True
        Me.RadioAB.Location = New System.Drawing.Point(29, 48)
        Me.RadioAB.Name = "RadioAB"
        Me.RadioAB.Size = New System.Drawing.Size(168, 16)
        Me.RadioAB.TabIndex = 1
        Me.RadioAB.TabStop = True
        Me.RadioAB.Text = "アンテナA・Bの両方を使用する"
        Me.RadioAB.UseVisualStyleBackColor = True
        '
        'RadioA
        '
        Me.RadioA.AutoSize = True
        Me.RadioA.Location = New System.Drawing.Point(29, 22)
        Me.RadioA.Name = "RadioA"
        Me.RadioA.Size = New System.Drawing.Size(132, 16)
        Me.RadioA.TabIndex = 0
        Me.RadioA.TabStop = True
        Me.RadioA.Text = "アンテナAのみ使用する"
        Me.RadioA.UseVisualStyleBackColor = True
        '
        'ComboBand
        '
        Me.ComboBand.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBand.FormattingEnabled = True
        Me.ComboBand.Location = New System.Drawing.Point(129, 23)
        Me.ComboBand.Name = "ComboBand"
        Me.ComboBand.Size = New System.Drawing.Size(77, 20)
        Me.ComboBand.TabIndex = 3
        '
        'LabelIDCode
        '
        Me.LabelIDCode.Location = New System.Drawing.Point(15, 81)
        Me.LabelIDCode.Name = "LabelIDCode"
        Me.LabelIDCode.Size = New System.Drawing.Size(109, 18)
        Me.LabelIDCode.TabIndex = 2
        Me.LabelIDCode.Text = "IDコード"
        Me.LabelIDCode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelCH
        '
        Me.LabelCH.Location = New System.Drawing.Point(15, 54)
        Me.LabelCH.Name = "LabelCH"
        Me.LabelCH.Size = New System.Drawing.Size(109, 18)
        Me.LabelCH.TabIndex = 1
        Me.LabelCH.Text = "周波数チャネル"
        Me.LabelCH.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelBand
        '
        Me.LabelBand.Location = New System.Drawing.Point(15, 25)
        Me.LabelBand.Name = "LabelBand"
        Me.LabelBand.Size = New System.Drawing.Size(109, 18)
        Me.LabelBand.TabIndex = 0
        Me.LabelBand.Text = "周波数バンド"
        Me.LabelBand.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupLAN
        '
        Me.GroupLAN.Controls.Add(Me.LabelDns)
        Me.GroupLAN.Controls.Add(Me.IpcDns)
        Me.GroupLAN.Controls.Add(Me.ComboLanRetry)
        Me.GroupLAN.Controls.Add(Me.LabelLanRetry)
        Me.GroupLAN.Controls.Add(Me.LabelLanTimeoutRange)
        Me.GroupLAN.Controls.Add(Me.LabelLanTimeout)
        Me.GroupLAN.Controls.Add(Me.NumLanTimeout)
        Me.GroupLAN.Controls.Add(Me.ComboLanPort)
        Me.GroupLAN.Controls.Add(Me.LabelLanPort)
        Me.GroupLAN.Controls.Add(Me.IpcGateway)
        Me.GroupLAN.Controls.Add(Me.IpcSubnet)
        Me.GroupLAN.Controls.Add(Me.LabelGateway)
        Me.GroupLAN.Controls.Add(Me.LabelSubnet)
        Me.GroupLAN.Controls.Add(Me.LabelIpAddress)
        Me.GroupLAN.Controls.Add(Me.IpcIpAddress)
        Me.GroupLAN.Location = New System.Drawing.Point(0, 181)
        Me.GroupLAN.Name = "GroupLAN"
        Me.GroupLAN.Size = New System.Drawing.Size(544, 149)
        Me.GroupLAN.TabIndex = 16
        Me.GroupLAN.TabStop = False
        Me.GroupLAN.Text = "LANの設定"
        '
        'LabelDns
        '
        Me.LabelDns.Location = New System.Drawing.Point(29, 114)
        Me.LabelDns.Name = "LabelDns"
        Me.LabelDns.Size = New System.Drawing.Size(109, 18)
        Me.LabelDns.TabIndex = 22
        Me.LabelDns.Text = "DNSサーバ"
        Me.LabelDns.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'IpcDns
        '
        Me.IpcDns.Location = New System.Drawing.Point(144, 114)
        Me.IpcDns.Name = "IpcDns"
        Me.IpcDns.Size = New System.Drawing.Size(141, 26)
        Me.IpcDns.TabIndex = 21
        '
        'ComboLanRetry
        '
        Me.ComboLanRetry.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboLanRetry.FormattingEnabled = True
        Me.ComboLanRetry.Location = New System.Drawing.Point(388, 82)
        Me.ComboLanRetry.Name = "ComboLanRetry"
        Me.ComboLanRetry.Size = New System.Drawing.Size(58, 20)
        Me.ComboLanRetry.TabIndex = 20
        Me.ComboLanRetry.Tag = """High"""
        '
        'LabelLanRetry
        '
        Me.LabelLanRetry.Location = New System.Drawing.Point(291, 82)
        Me.LabelLanRetry.Name = "LabelLanRetry"
        Me.LabelLanRetry.Size = New System.Drawing.Size(91, 18)
        Me.LabelLanRetry.TabIndex = 18
        Me.LabelLanRetry.Tag = """High"""
        Me.LabelLanRetry.Text = "リトライ回数"
        Me.LabelLanRetry.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelLanTimeoutRange
        '
        Me.LabelLanTimeoutRange.Location = New System.Drawing.Point(452, 53)
        Me.LabelLanTimeoutRange.Name = "LabelLanTimeoutRange"
        Me.LabelLanTimeoutRange.Size = New System.Drawing.Size(88, 18)
        Me.LabelLanTimeoutRange.TabIndex = 17
        Me.LabelLanTimeoutRange.Tag = """High"""
        Me.LabelLanTimeoutRange.Text = "(300 - 60000)"
        Me.LabelLanTimeoutRange.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelLanTimeout
        '
        Me.LabelLanTimeout.Location = New System.Drawing.Point(290, 53)
        Me.LabelLanTimeout.Name = "LabelLanTimeout"
        Me.LabelLanTimeout.Size = New System.Drawing.Size(92, 18)
        Me.LabelLanTimeout.TabIndex = 11
        Me.LabelLanTimeout.Tag = """High"""
        Me.LabelLanTimeout.Text = "タイムアウト(ms)"
        Me.LabelLanTimeout.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NumLanTimeout
        '
        Me.NumLanTimeout.Location = New System.Drawing.Point(388, 52)
        Me.NumLanTimeout.Maximum = New Decimal(New Integer() {60000, 0, 0, 0})
        Me.NumLanTimeout.Minimum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.NumLanTimeout.Name = "NumLanTimeout"
        Me.NumLanTimeout.Size = New System.Drawing.Size(58, 19)
        Me.NumLanTimeout.TabIndex = 10
        Me.NumLanTimeout.Tag = """High"""
        Me.NumLanTimeout.Value = New Decimal(New Integer() {5000, 0, 0, 0})
        '
        'ComboLanPort
        '
        Me.ComboLanPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboLanPort.FormattingEnabled = True
        Me.ComboLanPort.Location = New System.Drawing.Point(388, 20)
        Me.ComboLanPort.Name = "ComboLanPort"
        Me.ComboLanPort.Size = New System.Drawing.Size(58, 20)
        Me.ComboLanPort.TabIndex = 9
        Me.ComboLanPort.Tag = """High"""
        '
        'LabelLanPort
        '
        Me.LabelLanPort.Location = New System.Drawing.Point(302, 22)
        Me.LabelLanPort.Name = "LabelLanPort"
        Me.LabelLanPort.Size = New System.Drawing.Size(80, 18)
        Me.LabelLanPort.TabIndex = 8
        Me.LabelLanPort.Tag = """High"""
        Me.LabelLanPort.Text = "通信ポートNo."
        Me.LabelLanPort.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'IpcGateway
        '
        Me.IpcGateway.Location = New System.Drawing.Point(144, 82)
        Me.IpcGateway.Name = "IpcGateway"
        Me.IpcGateway.Size = New System.Drawing.Size(141, 26)
        Me.IpcGateway.TabIndex = 7
        '
        'IpcSubnet
        '
        Me.IpcSubnet.Location = New System.Drawing.Point(144, 50)
        Me.IpcSubnet.Name = "IpcSubnet"
        Me.IpcSubnet.Size = New System.Drawing.Size(139, 26)
        Me.IpcSubnet.TabIndex = 6
        '
        'LabelGateway
        '
        Me.LabelGateway.Location = New System.Drawing.Point(29, 82)
        Me.LabelGateway.Name = "LabelGateway"
        Me.LabelGateway.Size = New System.Drawing.Size(109, 18)
        Me.LabelGateway.TabIndex = 5
        Me.LabelGateway.Text = "デフォルトゲートウェイ"
        Me.LabelGateway.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelSubnet
        '
        Me.LabelSubnet.Location = New System.Drawing.Point(29, 51)
        Me.LabelSubnet.Name = "LabelSubnet"
        Me.LabelSubnet.Size = New System.Drawing.Size(109, 18)
        Me.LabelSubnet.TabIndex = 4
        Me.LabelSubnet.Text = "サブネットマスク"
        Me.LabelSubnet.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelIpAddress
        '
        Me.LabelIpAddress.Location = New System.Drawing.Point(29, 20)
        Me.LabelIpAddress.Name = "LabelIpAddress"
        Me.LabelIpAddress.Size = New System.Drawing.Size(109, 18)
        Me.LabelIpAddress.TabIndex = 3
        Me.LabelIpAddress.Text = "IPアドレス"
        Me.LabelIpAddress.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'IpcIpAddress
        '
        Me.IpcIpAddress.Location = New System.Drawing.Point(144, 19)
        Me.IpcIpAddress.Name = "IpcIpAddress"
        Me.IpcIpAddress.Size = New System.Drawing.Size(139, 26)
        Me.IpcIpAddress.TabIndex = 0
        '
        'GroupRS
        '
        Me.GroupRS.Controls.Add(Me.ComboComRetry)
        Me.GroupRS.Controls.Add(Me.LabelComRetry)
        Me.GroupRS.Controls.Add(Me.LabelComPort)
        Me.GroupRS.Controls.Add(Me.ComboComPort)
        Me.GroupRS.Location = New System.Drawing.Point(0, 124)
        Me.GroupRS.Name = "GroupRS"
        Me.GroupRS.Size = New System.Drawing.Size(544, 51)
        Me.GroupRS.TabIndex = 17
        Me.GroupRS.TabStop = False
        Me.GroupRS.Text = "RS232Cの設定"
        '
        'ComboComRetry
        '
        Me.ComboComRetry.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboComRetry.FormattingEnabled = True
        Me.ComboComRetry.Location = New System.Drawing.Point(338, 19)
        Me.ComboComRetry.Name = "ComboComRetry"
        Me.ComboComRetry.Size = New System.Drawing.Size(58, 20)
        Me.ComboComRetry.TabIndex = 23
        Me.ComboComRetry.Tag = ""
        '
        'LabelComRetry
        '
        Me.LabelComRetry.Location = New System.Drawing.Point(244, 20)
        Me.LabelComRetry.Name = "LabelComRetry"
        Me.LabelComRetry.Size = New System.Drawing.Size(91, 18)
        Me.LabelComRetry.TabIndex = 21
        Me.LabelComRetry.Tag = ""
        Me.LabelComRetry.Text = "リトライ回数"
        Me.LabelComRetry.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelComPort
        '
        Me.LabelComPort.Location = New System.Drawing.Point(15, 20)
        Me.LabelComPort.Name = "LabelComPort"
        Me.LabelComPort.Size = New System.Drawing.Size(109, 18)
        Me.LabelComPort.TabIndex = 6
        Me.LabelComPort.Text = "通信ポート"
        Me.LabelComPort.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboComPort
        '
        Me.ComboComPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboComPort.FormattingEnabled = True
        Me.ComboComPort.Location = New System.Drawing.Point(128, 18)
        Me.ComboComPort.Name = "ComboComPort"
        Me.ComboComPort.Size = New System.Drawing.Size(77, 20)
        Me.ComboComPort.TabIndex = 4
        '
        'GroupWAN
        '
        Me.GroupWAN.Controls.Add(Me.TextIpAddressWAN)
        Me.GroupWAN.Controls.Add(Me.LabelWanPortRange)
        Me.GroupWAN.Controls.Add(Me.NumWanPort)
        Me.GroupWAN.Controls.Add(Me.LabelWanPort)
        Me.GroupWAN.Controls.Add(Me.LabelIpAddressWAN)
        Me.GroupWAN.Location = New System.Drawing.Point(0, 336)
        Me.GroupWAN.Name = "GroupWAN"
        Me.GroupWAN.Size = New System.Drawing.Size(544, 52)
        Me.GroupWAN.TabIndex = 21
        Me.GroupWAN.TabStop = False
        Me.GroupWAN.Tag = ""
        Me.GroupWAN.Text = "WANの設定 (ブロードバンドルータのポートフォワード機能を使用したインターネット経由の通信)"
        '
        'TextIpAddressWAN
        '
        Me.TextIpAddressWAN.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextIpAddressWAN.Location = New System.Drawing.Point(144, 20)
        Me.TextIpAddressWAN.Name = "TextIpAddressWAN"
        Me.TextIpAddressWAN.Size = New System.Drawing.Size(139, 19)
        Me.TextIpAddressWAN.TabIndex = 20
        '
        'LabelWanPortRange
        '
        Me.LabelWanPortRange.Location = New System.Drawing.Point(452, 22)
        Me.LabelWanPortRange.Name = "LabelWanPortRange"
        Me.LabelWanPortRange.Size = New System.Drawing.Size(86, 18)
        Me.LabelWanPortRange.TabIndex = 19
        Me.LabelWanPortRange.Tag = """High"""
        Me.LabelWanPortRange.Text = "(1 - 65535)"
        Me.LabelWanPortRange.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NumWanPort
        '
        Me.NumWanPort.Location = New System.Drawing.Point(388, 21)
        Me.NumWanPort.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.NumWanPort.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumWanPort.Name = "NumWanPort"
        Me.NumWanPort.Size = New System.Drawing.Size(58, 19)
        Me.NumWanPort.TabIndex = 18
        Me.NumWanPort.Tag = """High"""
        Me.NumWanPort.Value = New Decimal(New Integer() {5000, 0, 0, 0})
        '
        'LabelWanPort
        '
        Me.LabelWanPort.Location = New System.Drawing.Point(287, 20)
        Me.LabelWanPort.Name = "LabelWanPort"
        Me.LabelWanPort.Size = New System.Drawing.Size(95, 18)
        Me.LabelWanPort.TabIndex = 9
        Me.LabelWanPort.Tag = """High"""
        Me.LabelWanPort.Text = "通信ポートNo."
        Me.LabelWanPort.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelIpAddressWAN
        '
        Me.LabelIpAddressWAN.Location = New System.Drawing.Point(4, 17)
        Me.LabelIpAddressWAN.Name = "LabelIpAddressWAN"
        Me.LabelIpAddressWAN.Size = New System.Drawing.Size(138, 29)
        Me.LabelIpAddressWAN.TabIndex = 4
        Me.LabelIpAddressWAN.Tag = ""
        Me.LabelIpAddressWAN.Text = "ルータWAN側" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "IPアドレス または 名前"
        Me.LabelIpAddressWAN.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupPing
        '
        Me.GroupPing.Controls.Add(Me.LabelPingIntervalRange)
        Me.GroupPing.Controls.Add(Me.NumPingInterval)
        Me.GroupPing.Controls.Add(Me.CheckPing)
        Me.GroupPing.Controls.Add(Me.LabelPingInterval)
        Me.GroupPing.Controls.Add(Me.LabelPing)
        Me.GroupPing.Controls.Add(Me.IpcPing)
        Me.GroupPing.Location = New System.Drawing.Point(0, 394)
        Me.GroupPing.Name = "GroupPing"
        Me.GroupPing.Size = New System.Drawing.Size(544, 71)
        Me.GroupPing.TabIndex = 22
        Me.GroupPing.TabStop = False
        Me.GroupPing.Tag = ""
        Me.GroupPing.Text = "PING送信の設定"
        '
        'LabelPingIntervalRange
        '
        Me.LabelPingIntervalRange.Enabled = False
        Me.LabelPingIntervalRange.Location = New System.Drawing.Point(452, 41)
        Me.LabelPingIntervalRange.Name = "LabelPingIntervalRange"
        Me.LabelPingIntervalRange.Size = New System.Drawing.Size(78, 18)
        Me.LabelPingIntervalRange.TabIndex = 19
        Me.LabelPingIntervalRange.Tag = ""
        Me.LabelPingIntervalRange.Text = "(10 - 3600)"
        Me.LabelPingIntervalRange.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NumPingInterval
        '
        Me.NumPingInterval.Enabled = False
        Me.NumPingInterval.Location = New System.Drawing.Point(388, 40)
        Me.NumPingInterval.Maximum = New Decimal(New Integer() {3600, 0, 0, 0})
        Me.NumPingInterval.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumPingInterval.Name = "NumPingInterval"
        Me.NumPingInterval.Size = New System.Drawing.Size(58, 19)
        Me.NumPingInterval.TabIndex = 18
        Me.NumPingInterval.Tag = ""
        Me.NumPingInterval.Value = New Decimal(New Integer() {3600, 0, 0, 0})
        '
        'CheckPing
        '
        Me.CheckPing.AutoSize = True
        Me.CheckPing.Location = New System.Drawing.Point(16, 20)
        Me.CheckPing.Name = "CheckPing"
        Me.CheckPing.Size = New System.Drawing.Size(147, 16)
        Me.CheckPing.TabIndex = 14
        Me.CheckPing.Tag = ""
        Me.CheckPing.Text = "定期的にPINGを送信する"
        Me.CheckPing.UseVisualStyleBackColor = True
        '
        'LabelPingInterval
        '
        Me.LabelPingInterval.Enabled = False
        Me.LabelPingInterval.Location = New System.Drawing.Point(291, 41)
        Me.LabelPingInterval.Name = "LabelPingInterval"
        Me.LabelPingInterval.Size = New System.Drawing.Size(91, 18)
        Me.LabelPingInterval.TabIndex = 10
        Me.LabelPingInterval.Tag = ""
        Me.LabelPingInterval.Text = "送信周期(s)"
        Me.LabelPingInterval.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelPing
        '
        Me.LabelPing.Enabled = False
        Me.LabelPing.Location = New System.Drawing.Point(15, 39)
        Me.LabelPing.Name = "LabelPing"
        Me.LabelPing.Size = New System.Drawing.Size(123, 24)
        Me.LabelPing.TabIndex = 4
        Me.LabelPing.Tag = ""
        Me.LabelPing.Text = "送信先IPアドレス"
        Me.LabelPing.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'IpcPing
        '
        Me.IpcPing.Enabled = False
        Me.IpcPing.Location = New System.Drawing.Point(144, 39)
        Me.IpcPing.Name = "IpcPing"
        Me.IpcPing.Size = New System.Drawing.Size(141, 26)
        Me.IpcPing.TabIndex = 1
        Me.IpcPing.Tag = ""
        '
        'Control235x
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupLAN)
        Me.Controls.Add(Me.GroupPing)
        Me.Controls.Add(Me.GroupWAN)
        Me.Controls.Add(Me.GroupRS)
        Me.Controls.Add(Me.GroupMusen)
        Me.Name = "Control235x"
        Me.Size = New System.Drawing.Size(548, 469)
        Me.GroupMusen.ResumeLayout(False)
        CType(Me.NumIDCode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupAntenna.ResumeLayout(False)
        Me.GroupAntenna.PerformLayout()
        Me.GroupLAN.ResumeLayout(False)
        CType(Me.NumLanTimeout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupRS.ResumeLayout(False)
        Me.GroupWAN.ResumeLayout(False)
        Me.GroupWAN.PerformLayout()
        CType(Me.NumWanPort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupPing.ResumeLayout(False)
        Me.GroupPing.PerformLayout()
        CType(Me.NumPingInterval, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents GroupMusen As System.Windows.Forms.GroupBox
    Private WithEvents GroupLAN As System.Windows.Forms.GroupBox
    Private WithEvents ComboBand As System.Windows.Forms.ComboBox
    Private WithEvents LabelIDCode As System.Windows.Forms.Label
    Private WithEvents LabelCH As System.Windows.Forms.Label
    Private WithEvents LabelBand As System.Windows.Forms.Label
    Private WithEvents GroupAntenna As System.Windows.Forms.GroupBox
    Private WithEvents RadioAB As System.Windows.Forms.RadioButton
    Private WithEvents RadioA As System.Windows.Forms.RadioButton
    Private WithEvents LabelGateway As System.Windows.Forms.Label
    Private WithEvents LabelSubnet As System.Windows.Forms.Label
    Private WithEvents LabelIpAddress As System.Windows.Forms.Label
    Private WithEvents IpcIpAddress As ControlIpAddress
    Private WithEvents IpcGateway As ControlIpAddress
    Private WithEvents IpcSubnet As ControlIpAddress
    Private WithEvents GroupRS As System.Windows.Forms.GroupBox
    Private WithEvents LabelComPort As System.Windows.Forms.Label
    Private WithEvents ComboComPort As System.Windows.Forms.ComboBox
    Private WithEvents LabelLanPort As System.Windows.Forms.Label
    Private WithEvents GroupWAN As System.Windows.Forms.GroupBox
    Private WithEvents LabelIpAddressWAN As System.Windows.Forms.Label
    Private WithEvents ComboLanPort As System.Windows.Forms.ComboBox
    Private WithEvents NumLanTimeout As System.Windows.Forms.NumericUpDown
    Private WithEvents ComboCH As System.Windows.Forms.ComboBox
    Private WithEvents NumIDCode As System.Windows.Forms.NumericUpDown
    Private WithEvents LabelIDCodeRange As System.Windows.Forms.Label
    Private WithEvents LabelLanTimeout As System.Windows.Forms.Label
    Private WithEvents LabelLanTimeoutRange As System.Windows.Forms.Label
    Private WithEvents ComboLanRetry As System.Windows.Forms.ComboBox
    Private WithEvents LabelLanRetry As System.Windows.Forms.Label
    Private WithEvents ComboComRetry As System.Windows.Forms.ComboBox
    Private WithEvents LabelComRetry As System.Windows.Forms.Label
    Private WithEvents GroupPing As System.Windows.Forms.GroupBox
    Private WithEvents CheckPing As System.Windows.Forms.CheckBox
    Private WithEvents LabelPingInterval As System.Windows.Forms.Label
    Private WithEvents LabelPing As System.Windows.Forms.Label
    Private WithEvents IpcPing As ControlIpAddress
    Private WithEvents LabelPingIntervalRange As System.Windows.Forms.Label
    Private WithEvents NumPingInterval As System.Windows.Forms.NumericUpDown
    Private WithEvents LabelWanPortRange As System.Windows.Forms.Label
    Private WithEvents NumWanPort As System.Windows.Forms.NumericUpDown
    Private WithEvents LabelWanPort As System.Windows.Forms.Label
    Private WithEvents TextIpAddressWAN As System.Windows.Forms.TextBox
    Private WithEvents IpcDns As ControlIpAddress
    Private WithEvents LabelDns As System.Windows.Forms.Label

End Class
