' A modal dialog that edits communication settings held by the shared ClassSystemManager, plus one
' application setting for showing the virtual calculation module. The constructor copies the
' current values into the controls, and nothing is written back until OK is pressed. Cancel only
' closes the form. The application setting is saved only when it has changed, and the manager's
' settings are saved only outside the map editor.
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.Lib

Friend Class DialogCommDetail

    Inherits System.Windows.Forms.Form

    Private SystemManager As ClassSystemManager

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal a_SystemManager As ClassSystemManager)

        ' Scaling mode is set before the designer builds the controls, and the default font is
        ' applied after they exist.
        ModuleFormTool.AutoScaleModeSetting(Me) ' System prepares to auto scale mode.
        InitializeComponent()
        ModuleFormTool.DefaultFontSetting(Me)

        InitResources()

        SystemManager = a_SystemManager

        With SystemManager
            ' Item order matters: index 0 is LAN and index 1 is WAN. The WanMode mapping here and
            ' in OK_Button_Click depends on it.
            ComboBox1.Items.AddRange(New String() {My.Resources.DialogCommDetail_Res.Res_LAN, My.Resources.DialogCommDetail_Res.Res_WAN})
            ComboBox1.SelectedIndex = CInt(IIf(.WanMode, 1, 0))
            CheckLanWan.Checked = .UseLanWan
            CheckDetail.Checked = .CommDetailEnabled
            ' The LAN/WAN checkbox can be edited only inside the map editor, and its label follows
            ' the same enabled state.
            CheckLanWan.Enabled = .InMapEditor
            Label1.Enabled = CheckLanWan.Enabled
        End With

        CheckBox1.Checked = ModuleAppSetting.DispVirtualCalcModule

    End Sub

    ''' <summary>
    ''' ラップでのチェック状態が切り替わった時の処理
    ''' </summary>
    ''' <param name="sender"></param><param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CheckLanWan_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckLanWan.CheckedChanged

        ' The mode panel is shown only when LAN/WAN is checked and the dialog is outside the map
        ' editor.
        PanelMode.Visible = CheckLanWan.Checked AndAlso Not (SystemManager.InMapEditor)

        If Not (CheckLanWan.Checked) Then 'チェックが外れたら、いったん無条件で現地LANに戻す
            ComboBox1.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' OKボタンを押した時の処理
    ''' </summary>
    ''' <param name="sender"></param><param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        With SystemManager
            .UseLanWan = CheckLanWan.Checked
            .CommDetailEnabled = CheckDetail.Checked
            ' WanMode is True only if both conditions hold. For example, checked with index 1
            ' gives True, but unchecked with WAN still selected gives False.
            .WanMode = CheckLanWan.Checked And ComboBox1.SelectedIndex = 1
        End With

        ' This avoids rewriting the settings file when the checkbox was left unchanged.
        If ModuleAppSetting.DispVirtualCalcModule <> CheckBox1.Checked Then
            ModuleAppSetting.DispVirtualCalcModule = CheckBox1.Checked
            ModuleAppSetting.SaveSSUSetting()
        End If

        ' In the map editor the new values stay in memory on the manager and are not saved here.
        If Not (SystemManager.InMapEditor) Then
            SystemManager.SaveSetting()
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    ''' <summary>
    ''' キャンセルボタンを押した時の処理
    ''' </summary>
    ''' <param name="sender"></param><param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Nothing is copied back to the manager or the application setting.
        Me.Close()
    End Sub

    ''' <summary>
    ''' 表示文字列の初期化
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitResources()
        ' フォームのコントロールに対して初期化をしてください
        Cancel_Button.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_Cancel
        CheckLanWan.Text = My.Resources.DialogCommDetail_Res.Res_LanWan ' ネットワーク運用（LANのみ or WANを使用）
        CheckDetail.Text = My.Resources.DialogCommDetail_Res.Res_DetailNote ' "通信に関する高度な設定可否"
        Label1.Text = My.Resources.DialogCommDetail_Res.Res_LanWanChange ' ラベル
        Label2.Text = My.Resources.DialogCommDetail_Res.Res_CurSetting ' ラベル
        Me.Text = My.Resources.DialogCommDetail_Res.Res_Title
        CheckBox1.Text = My.Resources.DialogCommDetail_Res.Res_AskCalShow
        TabPage1.Text = My.Resources.DialogCommDetail_Res.Res_TabCom
        TabPage2.Text = My.Resources.DialogCommDetail_Res.Res_TabModSetting
        Label3.Text = My.Resources.DialogCommDetail_Res.Res_CalDetail
    End Sub
End Class
