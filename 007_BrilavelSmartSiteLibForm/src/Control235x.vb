' A user control that shows and edits a module's communication settings: the wireless band,
' channel, ID code and antenna; the RS232C port and retry count; the LAN addresses, port, timeout
' and retry count; the WAN address and port; and ping. LoadSetting must run first. It fills the
' lists through InitControl, stacks and enables the groups through InitVisible, and then copies a
' ClassComSetting into the controls, clamping each value to the control's range. CheckSetting
' validates the LAN entries and reports the first bad control and its message. SaveSetting writes
' the control values back into a ClassComSetting, using the inverse of each mapping LoadSetting
' applied.
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject
Imports HiStringSSU = Brilavel.SmartSite.Lib.ResourcesSSU
Imports Brilavel.SmartSite.MainObject.Module235x

''' <summary>
''' 200台通信設定コントロール
''' </summary>
''' <remarks>RS232C,LAN,無線通信の設定</remarks>
Public Class Control235x
    ''' <summary>
    ''' Band item prefixes, where the list index is the stored FreqBand. In non-Japanese UI only
    ''' entries 2 and 3 are added, so the combo index is FreqBand minus 2; for example, combo index
    ''' 1 stands for FreqBand 3.
    ''' </summary>
    Private Shared BandStr() As String = {"03", _
                                          "00", _
                                          "01", _
                                          "02"}
    ''' <summary>
    ''' LAN port choices, always taken from the front of this list. Only the first one, two or three
    ''' entries are offered, depending on the module type and LanUDPEnabled.
    ''' </summary>
    Private Shared LanPortNo() As String = {"50000", _
                                            "50002", _
                                            "50001"}

#Region "初期化"

    Public Sub New()
        MyBase.New()
        ModuleFormTool.AutoScaleModeSetting(Me)
        InitializeComponent()
        ModuleFormTool.DefaultFontSetting(Me)

        ' Captions are set once here; the combo items and ranges are filled later by LoadSetting
        ' through InitControl.
        InitResources()
    End Sub
    ''' <summary>
    ''' Items are appended to the lists, not replaced, so this expects empty combos and runs once
    ''' per instance from LoadSetting.
    ''' </summary>
    Private Sub InitControl(ByVal ComModule As Class235x)

        Dim i As Integer

        If ModuleString.IsLanguageJapanese() Then
            i = 0
        Else
            i = 2
        End If

        ' The loop starts from the index chosen above, so Japanese UI gets four band items and
        ' other languages get two.
        For i = i To BandStr.GetUpperBound(0)
            ComboBand.Items.Add(BandStr(i) & My.Resources.Form235x_Res.Res_BandItem)
        Next

        ' Channels 0 to 23, so the selected index equals the channel number and FreqCH is stored
        ' as SelectedIndex directly.
        For i = 0 To 23
            ComboCH.Items.Add(i.ToString)
        Next

        ' COM1 to COM8, so the index is the port number minus 1.
        For i = 1 To 8
            ComboComPort.Items.Add("COM" & i.ToString)
        Next

        ' Retry counts 0 to 9, so the index equals the count for both the LAN and RS232C combos.
        For i = 0 To 9
            ComboLanRetry.Items.Add(i.ToString)
            ComboComRetry.Items.Add(i.ToString)
        Next

        Dim LanPortNoMax As Integer
        ' For SubModuleType235M31X with UDP enabled the upper bound is 1, giving 50000 and 50002;
        ' without UDP only 50000 is listed. Other modules get 50000 and 50002, plus 50001 when UDP
        ' is enabled.
        If ComModule.ModuleType = ModuleTypeBase.SubModuleType235M31X Then
            LanPortNoMax = IIf(ModuleAppSetting.LanUDPEnabled, 1, 0)
        Else
            LanPortNoMax = IIf(ModuleAppSetting.LanUDPEnabled, 2, 1)
        End If
        For i = 0 To LanPortNoMax
            ComboLanPort.Items.Add(LanPortNo(i))
        Next

        '※NumericUpDownの入力範囲とLabelのサイズはフォームデザイナでは設定済。
        With NumIDCode
            .Minimum = 0
            .Maximum = 65535
            ' The range label is built after Minimum and Maximum are set, so it reads "(0 -
            ' 65535)".
            SetLavelNumRange(NumIDCode, LabelIDCodeRange)
        End With

        With NumLanTimeout
            ' A loaded TimeoutMs outside 300–60000 is pulled to the nearer bound by SetValue.
            .Minimum = 300
            .Maximum = 60000
            SetLavelNumRange(NumLanTimeout, LabelLanTimeoutRange)
        End With

        With NumPingInterval
            .Minimum = 10
            .Maximum = 3600
            SetLavelNumRange(NumPingInterval, LabelPingIntervalRange)
        End With

    End Sub
    ''' <summary>
    ''' Writes the bounds as text, for example "(10 - 3600)" for the ping interval.
    ''' </summary>
    Private Sub SetLavelNumRange(ByVal Num As NumericUpDown, ByVal Lbl As Label)
        Lbl.Text = "(" & Num.Minimum.ToString & " - " & Num.Maximum.ToString & ")"
    End Sub
    ''' <summary>
    ''' The order matters. The lists must be filled before indexes are selected, and the enabled
    ''' state from InitVisible is then further restricted by SetEnabledInNormal. fPingVisible and
    ''' fDNSVisible only affect layout.
    ''' </summary>
    Public Sub LoadSetting(ByVal ComModule As Class235x, _
                                    ByVal Setting As ClassComSetting, _
                                    ByVal fPingVisible As Boolean, _
                                    ByVal fDNSVisible As Boolean)
        InitControl(ComModule)
        InitVisible(ComModule, fPingVisible, fDNSVisible)

        With Setting
            Dim FreqBand As Integer
            ' This is the inverse of the +2 shift in SaveSetting. In non-Japanese UI a FreqBand of
            ' 3 selects index 1, and a FreqBand of 0 or 1 gives a negative index that
            ' SetSelectedIndex raises to 0.
            If ModuleString.IsLanguageJapanese Then
                FreqBand = .Frh.FreqBand
            Else
                FreqBand = .Frh.FreqBand - 2
            End If
            SetSelectedIndex(ComboBand, FreqBand)
            SetSelectedIndex(ComboCH, .Frh.FreqCH)
            SetValue(NumIDCode, .Frh.IDCode)

            RadioA.Checked = Not .Frh.AntennaAB
            RadioAB.Checked = .Frh.AntennaAB

            ' Only the group for the current device is loaded, so the other group's controls keep
            ' their designer defaults.
            If .CommDevice = CommDeviceType.RS232C Then
                ' ComPortNo is 1-based, so COM3 selects index 2. Larger numbers are clamped to
                ' COM8.
                SetSelectedIndex(ComboComPort, .ComPortNo - 1)
                SetSelectedIndex(ComboComRetry, .RetryCount)
            Else
                IpcIpAddress.Init(.Lan.IpAddress)
                IpcSubnet.Init(.Lan.SubNet)
                IpcGateway.Init(.Lan.GateWay)
                IpcDns.Init(.Lan.DNSAddress)
                ' Setting Text selects the matching list item. A port that is not offered, such as
                ' 50001 when only two ports are listed, leaves SelectedIndex at -1 and falls back
                ' to the first item, 50000.
                ComboLanPort.Text = .Lan.LanPortNo.ToString
                If ComboLanPort.SelectedIndex = -1 Then ComboLanPort.SelectedIndex = 0
                SetValue(NumLanTimeout, .TimeoutMs)
                SetSelectedIndex(ComboLanRetry, .RetryCount)
                TextIpAddressWAN.Text = .Lan.WanIpAddress
                SetValue(NumWanPort, .Lan.WanPortNo)

                CheckPing.Checked = .Lan.PingSend
                IpcPing.Init(.Lan.PingIpAddress)
                SetValue(NumPingInterval, .Lan.PingInterval)
            End If
        End With

        ' Outside the map editor, the controls are disabled after loading so that the values are
        ' only displayed.
        If ComModule.GetSystemManager().InMapEditor = False Then
            '通常画面の場合コントロールはすべて表示のみ
            SetEnabledInNormal()
        End If
    End Sub
    ''' <summary>
    ''' Clamps into the list's index range before selecting; for example, 12 on the ten-item retry
    ''' combo selects 9.
    ''' </summary>
    Private Sub SetSelectedIndex(ByVal Combo As ComboBox, _
                                 ByVal Value As Integer)

        If Value < 0 Then
            Value = 0
        ElseIf Value > Combo.Items.Count - 1 Then
            Value = Combo.Items.Count - 1
        End If
        Combo.SelectedIndex = Value

    End Sub
    ''' <summary>
    ''' Clamps into the control's range; for example, a timeout of 100 becomes 300.
    ''' </summary>
    Private Sub SetValue(ByVal Num As NumericUpDown, _
                         ByVal Value As Integer)

        If Value < Num.Minimum Then
            Value = Num.Minimum
        ElseIf Value > Num.Maximum Then
            Value = Num.Maximum
        End If
        Num.Value = Value

    End Sub

#End Region

#Region "設定の登録"

    ''' <summary>
    ''' Mirrors LoadSetting and writes only the fields for the current device type. It does not
    ''' validate, so callers run CheckSetting first.
    ''' </summary>
    Public Sub SaveSetting(ByVal Setting As ClassComSetting)

        With Setting
            If ModuleString.IsLanguageJapanese Then
                .Frh.FreqBand = ComboBand.SelectedIndex
            Else
                ' Restores the FreqBand offset that LoadSetting removed for non-Japanese UI; for
                ' example, index 0 saves 2.
                .Frh.FreqBand = ComboBand.SelectedIndex + 2
            End If
            .Frh.FreqCH = ComboCH.SelectedIndex
            .Frh.IDCode = NumIDCode.Value
            .Frh.AntennaAB = RadioAB.Checked

            If .CommDevice = CommDeviceType.RS232C Then
                'RS232C
                .ComPortNo = ComboComPort.SelectedIndex + 1
                .RetryCount = ComboComRetry.SelectedIndex
            Else
                'LAN
                .Lan.IpAddress = IpcIpAddress.ToString
                .Lan.SubNet = IpcSubnet.ToString
                .Lan.GateWay = IpcGateway.ToString
                .Lan.DNSAddress = IpcDns.ToString
                ' The combo text always holds one of the LanPortNo strings after LoadSetting's
                ' fallback to index 0.
                .Lan.LanPortNo = CInt(ComboLanPort.Text)
                .TimeoutMs = NumLanTimeout.Value
                .RetryCount = ComboLanRetry.SelectedIndex
                .Lan.WanIpAddress = TextIpAddressWAN.Text
                .Lan.WanPortNo = NumWanPort.Value

                .Lan.PingSend = CheckPing.Checked
                ' The ping address is stored only while ping is on; otherwise it is cleared.
                .Lan.PingIpAddress = IIf(.Lan.PingSend, IpcPing.ToString, "")
                .Lan.PingInterval = CInt(NumPingInterval.Value)
            End If
        End With
    End Sub

#End Region

#Region "設定値チェック"
    ''' <summary>
    ''' Returns at the first failure, reporting that control and its message. It checks in this
    ''' order: IP address, subnet, gateway, DNS, WAN address, then ping. RS232C modules and wireless
    ''' child modules skip every check and return True. The gateway and DNS pass True as the first
    ''' CheckValue argument, where the address, subnet and ping pass False; the comment above the
    ''' gateway check marks it as optional.
    ''' </summary>
    Public Function CheckSetting(ByVal ComModule As Class235x, _
                                 ByRef ErrCtrl As Control, _
                                 ByRef ErrMsg As String) As Boolean

        ErrCtrl = Nothing
        ErrMsg = Nothing
        If ComModule.CommDevice <> CommDeviceType.LAN Then
            Return True
        End If
        If ComModule.IsAirChild Then
            Return True
        End If

        'LAN設定チェック

        'IPアドレス
        If Not IpcIpAddress.CheckValue(False, False, ErrMsg) Then
            ErrCtrl = IpcIpAddress
            Return False
        End If

        'サブネットマスク
        If Not IpcSubnet.CheckValue(False, False, ErrMsg) Then
            ErrCtrl = IpcSubnet
            Return False
        End If

        'デフォルトゲートウェイ（省略時は""）
        If Not IpcGateway.CheckValue(True, False, ErrMsg) Then
            ErrCtrl = IpcGateway
            Return False
        End If

        'DNSサーバ
        If Not IpcDns.CheckValue(True, False, ErrMsg) Then
            ErrCtrl = IpcDns
            Return False
        End If

        'WAN設定

        '「LAN接続-WAN許可」の場合、ルータWAN側アドレスを入力
        TextIpAddressWAN.Text = Trim(TextIpAddressWAN.Text)
        ' The box was trimmed just above, so whitespace-only input counts as empty and the trimmed
        ' text is what SaveSetting later stores.
        If ComModule.GetSystemManager().UseLanWan Then
            If TextIpAddressWAN.Text = "" Then
                ErrCtrl = TextIpAddressWAN
                ErrMsg = My.Resources.Res_Control235x.Res_Message1
                Return False
            End If
        End If

        'PING

        If CheckPing.Checked Then
            ' The ping address is validated only when ping is on, matching SaveSetting, which
            ' stores it only then.
            If Not IpcPing.CheckValue(False, False, ErrMsg) Then
                ErrCtrl = IpcPing
                Return False
            End If
        End If

        Return True
    End Function
    ''' <summary>
    ''' Here DNS is passed False, unlike the True used in CheckSetting. This method neither clears
    ''' ErrCtrl first nor looks at the device type.
    ''' </summary>
    Public Function CheckSettingDNS(ByRef ErrCtrl As Control, _
                                    ByRef ErrMsg As String) As Boolean
        'DNSサーバ
        If Not IpcDns.CheckValue(False, False, ErrMsg) Then
            ErrCtrl = IpcDns
            Return False
        End If

        Return True
    End Function
#End Region

#Region "コントロールロック"

    ''' <summary>
    ''' Greys out the ping address and interval when ping is off. It fires only when Checked
    ''' actually changes, including the change made by LoadSetting.
    ''' </summary>
    Private Sub CheckPing_CheckedChanged(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs) Handles CheckPing.CheckedChanged
        Dim b As Boolean
        b = CheckPing.Checked
        LabelPing.Enabled = b
        IpcPing.Enabled = b
        LabelPingInterval.Enabled = b
        NumPingInterval.Enabled = b
        LabelPingIntervalRange.Enabled = b
    End Sub

    ''' <summary>
    ''' Hides all groups, then stacks the visible ones from y = 4 with a 14-pixel gap. For example,
    ''' with the wireless group shown, the next group's Top is 4 plus the wireless group's height
    ''' plus 14.
    ''' </summary>
    Private Sub InitVisible(ByVal ComModule As Class235x, _
                            ByVal fPingVisible As Boolean, _
                            ByVal fDNSVisible As Boolean)

        Dim y As Integer
        Dim size As System.Drawing.Size
        y = 4

        GroupMusen.Visible = False      '無線（アンテナユニット）
        GroupRS.Visible = False         'RS232C
        GroupLAN.Visible = False        'LAN
        GroupWAN.Visible = False        'WAN
        GroupPing.Visible = False       'PING

        '無線
        If SysDefine.IsModuleTypeAir(ComModule.ModuleType) Then
            With GroupMusen
                .Visible = True
                .Top = y
                y += .Height + 14
            End With
        End If

        'RS232C
        If ComModule.CommDevice = CommDeviceType.RS232C Then
            With GroupRS
                .Visible = True
                .Top = y
                y += .Height + 14
            End With
        End If

        If ComModule.CommDevice = CommDeviceType.LAN Then
            'LAN DNSはあとでみせる
            With GroupLAN
                If fDNSVisible = False Then
                    LabelDns.Visible = False
                    IpcDns.Visible = False
                    ' When DNS is hidden, the LAN group is resized to 544×118 before its height is
                    ' added to y, so the groups below it move up.
                    size = New Global.System.Drawing.Size(544, 118)
                    .Size = size
                End If
                .Visible = True
                .Top = y
                y += .Height + 14
            End With

            'WAN
            If Not ComModule.IsAirChild Then
                With GroupWAN
                    .Visible = True
                    .Top = y
                    y += .Height + 14
                End With
            End If


            'PING
            If fPingVisible Then
                With GroupPing
                    .Visible = True
                    .Top = y
                    y += .Height + 14
                End With
            End If

        End If

        Me.Height = y

        ' The wireless-child disabling runs after these calls, so it overrides them for the LAN
        ' port controls.
        CommDetailControlEnabled(ComModule.GetSystemManager.CommDetailEnabled)
        UseLanWanControlEnabled(ComModule.GetSystemManager.UseLanWan)

        '無線子機
        If ComModule.IsAirChild Then
            MusenSettingEnabled(False)
            RsSettingEnabled(False)
            LanSettingEnabled(False)
        End If

    End Sub

    ''' <summary>
    ''' Disabling GroupPing also disables every control inside it, whatever CheckPing_CheckedChanged
    ''' set.
    ''' </summary>
    Private Sub CommDetailControlEnabled(ByVal b As Boolean)
        '通信デバイスの「LAN」選択時に「簡易設定」か「詳細設定」かでグレー項目（表示のみ）を制御
        LabelComRetry.Enabled = b
        ComboComRetry.Enabled = b
        LabelLanPort.Enabled = b
        LabelLanTimeout.Enabled = b
        LabelLanTimeoutRange.Enabled = b
        LabelLanRetry.Enabled = b

        '追加項目は詳細の場合のみ 2013.04.18要望40
        ComboLanPort.Enabled = b
        NumLanTimeout.Enabled = b
        ComboLanRetry.Enabled = b
        CheckPing.Enabled = b
        GroupPing.Enabled = b
    End Sub

    Private Sub UseLanWanControlEnabled(ByVal b As Boolean)
        '「LAN接続-WAN許可」の場合、ルータWAN側アドレスを入力
        LabelIpAddressWAN.Enabled = b
        TextIpAddressWAN.Enabled = b
        GroupWAN.Enabled = b
    End Sub

    ''' <summary>
    ''' Called only with False, for wireless child modules.
    ''' </summary>
    Private Sub MusenSettingEnabled(ByVal b As Boolean)
        '無線（アンテナユニット）の項目をグレー
        LabelBand.Enabled = b
        LabelCH.Enabled = b
        LabelIDCode.Enabled = b
        ComboBand.Enabled = b
        ComboCH.Enabled = b
        NumIDCode.Enabled = b
    End Sub

    ''' <summary>
    ''' Called only with False, for wireless child modules.
    ''' </summary>
    Private Sub RsSettingEnabled(ByVal b As Boolean)
        'RS232Cの項目をグレー
        LabelComPort.Enabled = b
        ComboComPort.Enabled = b

    End Sub

    ''' <summary>
    ''' Called only with False, for wireless child modules. The DNS label is left untouched while
    ''' its input box is disabled.
    ''' </summary>
    Private Sub LanSettingEnabled(ByVal b As Boolean)
        'LANの項目をグレー
        LabelIpAddress.Enabled = b
        LabelSubnet.Enabled = b
        LabelGateway.Enabled = b
        LabelLanPort.Enabled = b
        IpcIpAddress.Enabled = b
        IpcSubnet.Enabled = b
        IpcGateway.Enabled = b
        IpcDns.Enabled = b
        ComboLanPort.Enabled = b
    End Sub

    ''' <summary>
    ''' Runs after InitVisible, so it overrides those enable flags. The retry, timeout and ping
    ''' controls keep the state set earlier.
    ''' </summary>
    Private Sub SetEnabledInNormal()
        '通常画面の場合コントロールはすべて表示のみ

        'RS232C
        LabelComPort.Enabled = False
        ComboComPort.Enabled = False

        '無線（アンテナユニット）
        GroupMusen.Enabled = False

        'LAN

        LabelIpAddress.Enabled = False
        LabelSubnet.Enabled = False
        LabelGateway.Enabled = False
        LabelDns.Enabled = False
        LabelLanPort.Enabled = False
        IpcIpAddress.Enabled = False
        IpcSubnet.Enabled = False
        IpcGateway.Enabled = False
        IpcDns.Enabled = False
        ComboLanPort.Enabled = False

        'WAN
        TextIpAddressWAN.Enabled = False
        GroupWAN.Enabled = False

    End Sub

#End Region

#Region "文字列リソース"

    Private Sub InitResources()

        GroupMusen.Text = My.Resources.Form235x_Res.Res_Musen
        GroupAntenna.Text = My.Resources.Form235x_Res.Res_Antenna
        RadioAB.Text = My.Resources.Form235x_Res.Res_AB
        RadioA.Text = My.Resources.Form235x_Res.Res_A
        LabelIDCode.Text = My.Resources.Form235x_Res.Res_IDCode
        LabelCH.Text = My.Resources.Form235x_Res.Res_CH
        LabelBand.Text = My.Resources.Form235x_Res.Res_Band
        GroupLAN.Text = My.Resources.Form235x_Res.Res_LAN
        LabelDns.Text = My.Resources.Form235x_Res.Res_DNS
        LabelLanRetry.Text = My.Resources.Form235x_Res.Res_LanRetry
        LabelLanTimeout.Text = My.Resources.Form235x_Res.Res_LanTimeout
        LabelLanPort.Text = My.Resources.Form235x_Res.Res_LanPort
        LabelGateway.Text = My.Resources.Form235x_Res.Res_Gateway
        LabelSubnet.Text = My.Resources.Form235x_Res.Res_Subnet
        LabelIpAddress.Text = My.Resources.Form235x_Res.Res_IpAddress
        GroupRS.Text = My.Resources.Form235x_Res.Res_RS
        LabelComRetry.Text = My.Resources.Form235x_Res.Res_ComRetry
        LabelComPort.Text = My.Resources.Form235x_Res.Res_ComPort
        GroupWAN.Text = My.Resources.Form235x_Res.Res_WAN
        LabelWanPort.Text = My.Resources.Form235x_Res.Res_WanPort
        ' The WAN label is built from two resource strings joined by a line break.
        LabelIpAddressWAN.Text = My.Resources.Form235x_Res.Res_IpAddressWAN1 + vbCrLf + My.Resources.Form235x_Res.Res_IpAddressWAN2
        GroupPing.Text = My.Resources.Form235x_Res.Res_Ping
        LabelPingInterval.Text = My.Resources.Form235x_Res.Res_PingInterval
        LabelPing.Text = My.Resources.Form235x_Res.Res_IpAddress1
        CheckPing.Text = My.Resources.Form235x_Res.Res_CheckPing
    End Sub

#End Region

End Class
