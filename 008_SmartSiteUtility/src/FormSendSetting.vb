' Sends settings to a measurement module that the caller places in the form's Tag before showing
' it. On load, the form keeps that module, subscribes to its SendSettingCompleted event, lists
' COM1 to COM8 with a port preselected, and lays out the help text for the module type. Sending
' disables the controls and calls SendSetting. The completion event turns the controls back on,
' and FormClosed removes the subscription. The shared LastSendComPort carries the chosen port from
' one instance of the form to the next.
#Region "Imports"
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.Lib
#End Region

''' <summary>
''' モジュールへの設定送信画面
''' </summary>
''' <remarks>7000/8000計測モジュールに対応</remarks>
Friend Class FormSendSetting
    Inherits System.Windows.Forms.Form

#Region "変数定義"
    ''' <summary>
    ''' 前回送信したCOMポート
    ''' </summary>
    Private Shared LastSendComPort As Integer
    ''' <summary>
    ''' 送信する計測モジュール
    ''' </summary>
    Private ComModule As Brilavel.SmartSite.MainObject.Class235x
    ''' <summary>
    ''' 8000ロゴ用計測モジュールでLAN経由の設定送信かどうか
    ''' </summary>
    Private f2351SendLan As Boolean = False

#End Region

#Region "フォームイベント"
    Public Sub New()
        MyBase.New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        ModuleFormTool.AutoScaleModeSetting(Me)
        InitializeComponent()
        ModuleFormTool.DefaultFontSetting(Me)
        ' This runs after InitializeComponent so the captioned controls already exist.
        InitResources()

    End Sub

    ''' <summary>
    ''' フォームをロードするときの処理
    ''' </summary>
    Private Sub frmSendSetting_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        '対象のモジュールの参照を保持
        Me.ComModule = Me.Tag

        'イベントの追加
        AddHandler Me.ComModule.SendSettingCompleted, AddressOf ComModule_SendCompleted

        '最後に送信したCOMポートを選択状態にする
        Dim i, iCom As Integer
        ' IIf evaluates both branches, so ComPortNo is always read. For example, with
        ' LastSendComPort 0 and ComPortNo 3, iCom is 3 and COM3 is selected.
        iCom = CInt(IIf(FormSendSetting.LastSendComPort = 0, Me.ComModule.ComPortNo, FormSendSetting.LastSendComPort))
        If iCom = 0 Then iCom = 1 'DBが見つからない場合

        For i = 1 To 8
            cboCom.Items.Add("COM" & i.ToString)
        Next i

        ' The list index is the port number minus one, so iCom must be between 1 and 8 for this
        ' index to exist.
        cboCom.SelectedIndex = iCom - 1

        '会社型式テキストページング
        With Me.LblComModule
            .Text = SysDefine.MakeViewText(Me.ComModule)
            Me.Lbl_To.Left = .Left + .Width
        End With

        ' The DirectCast requires the module from Tag to be a ClassComModule at runtime.
        Call SetLabelHelp(DirectCast(Me.ComModule, ClassComModule).ModuleType)

    End Sub

    Private Sub FormSendSetting_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'イベントの削除
        RemoveHandler Me.ComModule.SendSettingCompleted, AddressOf ComModule_SendCompleted
    End Sub
#End Region

#Region "ボタンイベント"
    Private Sub cmdEnd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEnd.Click
        Me.Close()
    End Sub

    Private Sub cmdSend_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdSend.Click
        Dim iCom As Integer 'cboComコントロールのindex

        ' Index 0 maps to port 1 (COM1).
        iCom = Me.cboCom.SelectedIndex + 1

        'ボタンを使用不可
        Me.cmdEnd.Enabled = False
        ' These controls stay disabled until ComModule_SendCompleted re-enables them; nothing else
        ' in this form turns them back on.
        Me.CmdSend.Enabled = False
        Me.cboCom.Enabled = False
        Me.Check1.Enabled = False
        Cursor.Current = Cursors.WaitCursor     'カーソルを砂時計にする

        Dim altSend As Boolean

        ' This chooses the third argument of SendSetting. A 2354 passes True unless the LAN toggle
        ' from LabelHelp_DoubleClick is on. A 2354NP always passes True, and every other type
        ' passes False.
        Select Case DirectCast(Me.ComModule, ClassComModule).ModuleType
            Case ModuleType.ModuleModel2354
                altSend = Not Me.f2351SendLan
            Case ModuleType.ModuleModel2354NP
                altSend = True
            Case Else
                altSend = False
        End Select

        ' The first argument is the inverse of the check box, so an unchecked box passes True.
        ComModule.SendSetting(Not Check1.Checked, iCom, altSend)

        ' The port is remembered only when altSend is True, so LAN or other module types leave the
        ' previous value in place.
        If altSend Then
            LastSendComPort = iCom
        End If

    End Sub
#End Region

#Region "モジュールイベント"
    ''' <summary>
    ''' Restores the cursor and the controls that cmdSend_Click disabled, whatever Status is
    ''' reported.
    ''' </summary>
    Private Sub ComModule_SendCompleted(ByVal sender As Brilavel.SmartSite.MainObject.Class235x, ByVal Status As Integer)
        Cursor.Current = System.Windows.Forms.Cursors.Default       'カーソルを元に戻す
        cmdEnd.Enabled = True
        CmdSend.Enabled = True
        cboCom.Enabled = True
        Check1.Enabled = True
    End Sub
#End Region

#Region "内部関数定義"
    Private Sub SetLabelHelp(ByVal ModType As Integer)
        Dim sMsg As String

        ' With the COM port frame shown, every element below it moves down 960 twips (1800 to
        ' 2760, 2760 to 3720), and the form height grows from 3855 to 4815.
        If (ModType = ModuleType.ModuleModel2354 Or ModType = ModuleType.ModuleModel2354NP) Then
            Me.FraComPort.Top = ModuleFormTool.TwipsToPixelsY(DirectCast(Me, Form), 1800)
            Me.FraComPort.Visible = True
            Me.FraOption.Top = ModuleFormTool.TwipsToPixelsY(DirectCast(Me, Form), 2760)
            Me.CmdSend.Top = ModuleFormTool.TwipsToPixelsY(DirectCast(Me, Form), 3720)
            Me.cmdEnd.Top = ModuleFormTool.TwipsToPixelsY(DirectCast(Me, Form), 3720)
            Me.Height = ModuleFormTool.TwipsToPixelsY(DirectCast(Me, Form), 4815)
            sMsg = My.Resources.FormSendSetting_Res.Res_SetHelpRS1 _
                    & vbCrLf & My.Resources.FormSendSetting_Res.Res_SetHelpRS2
        Else
            Me.FraComPort.Visible = False
            Me.FraOption.Top = ModuleFormTool.TwipsToPixelsY(DirectCast(Me, Form), 1800)
            Me.CmdSend.Top = ModuleFormTool.TwipsToPixelsY(DirectCast(Me, Form), 2760)
            Me.cmdEnd.Top = ModuleFormTool.TwipsToPixelsY(DirectCast(Me, Form), 2760)
            Me.Height = ModuleFormTool.TwipsToPixelsY(DirectCast(Me, Form), 3855)
            sMsg = My.Resources.FormSendSetting_Res.Res_SetHelp2353_1
            ' A 7001 module gets the _3 help line; any other type in this branch gets _2.
            sMsg = sMsg & vbCrLf & CType(IIf(ModType = ModuleType.ModuleModel7001,
                                            My.Resources.FormSendSetting_Res.Res_SetHelp2353_3,
                                            My.Resources.FormSendSetting_Res.Res_SetHelp2353_2),
                                        String)
            sMsg = sMsg & vbCrLf & My.Resources.FormSendSetting_Res.Res_SetHelp2353_4
        End If

        LabelHelp.Text = sMsg

    End Sub

    Private Sub LabelHelp_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LabelHelp.DoubleClick
        ' Double-clicking the help switches a LAN-connected 2354 between the two layouts. Passing
        ' 2351 hides the COM frame, and the flag makes cmdSend_Click pass False as altSend.
        If DirectCast(Me.ComModule, ClassComModule).ModuleType = ModuleType.ModuleModel2354 AndAlso
            Me.ComModule.CommDevice = CommDeviceType.LAN Then
            f2351SendLan = Not f2351SendLan
            Call SetLabelHelp(CType(IIf(f2351SendLan, ModuleType.ModuleModel2351, ModuleType.ModuleModel2354), Integer))
        End If
    End Sub

    ''' <summary>
    ''' Replaces the designer captions with localized resource strings, some from the shared
    ''' Res_Common set.
    ''' </summary>
    Private Sub InitResources()
        FraComPort.Text = My.Resources.FormSendSetting_Res.Res_ComPort
        FraOption.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_Option
        Check1.Text = My.Resources.FormSendSetting_Res.Res_Check
        CmdSend.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_Send
        cmdEnd.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_End
        Lbl_To.Text = My.Resources.FormSendSetting_Res.Res_To
        Label3.Text = My.Resources.FormSendSetting_Res.Res_SendSettingMsg1
        Label2.Text = My.Resources.FormSendSetting_Res.Res_SendSettingMsg2
        Label1.Text = My.Resources.FormSendSetting_Res.Res_RS232CPort
        lblCom.Text = My.Resources.FormSendSetting_Res.Res_Com
        Me.Text = My.Resources.FormSendSetting_Res.Res_Title
    End Sub

#End Region

End Class
