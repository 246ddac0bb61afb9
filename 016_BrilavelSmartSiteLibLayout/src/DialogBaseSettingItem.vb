' Base OK/Cancel dialog for setting items, whose constructor applies shared scaling and font
' settings around InitializeComponent and localises the button captions. Cancel closes with
' DialogResult.Cancel, while OK calls the overridable OK_Click. The default OK_Click only shows a
' message box, so derived dialogs override it.
Imports Brilavel.SmartSite.Lib


Public Class DialogBaseSettingItem
    Public Sub New()
        ' この呼び出しはデザイナで必要です。
        ModuleFormTool.AutoScaleModeSetting(Me)
        InitializeComponent()
        ModuleFormTool.DefaultFontSetting(Me)

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        InitResources()

    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        OK_Click()
    End Sub

    Protected Overridable Sub OK_Click()
        MsgBox("OK_BUtton_ClickをOverridedsしてね")
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub InitResources()
        Me.Cancel_Button.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_Cancel
        Me.OK_Button.Text = My.Resources.DialogBaseSettingItem_Res.Res_OK
    End Sub
End Class
