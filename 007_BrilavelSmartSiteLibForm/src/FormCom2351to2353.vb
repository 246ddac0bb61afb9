' Shows and edits the settings of a 2351, 2352 or 2353 unit on top of FormBase235x, with the
' unit's fields held in one ControlSetting control. The constructor loads the module's settings
' into that control and may turn the OK button into a send button. It then sizes the form to fit
' the control and buttons. CheckSetting validates through ControlSetting and focuses the offending
' control, while SaveSetting writes the control's values back into Setting.
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.MainObject.Module2351
Imports Brilavel.SmartSite.Lib
Imports SmartSiteUtility

''' <summary>
''' ユニット2351/2352/2353の設定フォームクラス
''' </summary>
Public Class FormCom2351to2353
    Inherits FormBase235x

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New(a_ComModule As Class235x, a_InMapEditor As Boolean)
        MyBase.New(a_ComModule, a_InMapEditor)

        'フォーム幅の設定
        ModuleFormTool.AutoScaleModeSetting(Me)

        Me.InitializeComponent()

        'フォントの設定
        ModuleFormTool.DefaultFontSetting(Me)

        '設定読み込み
        If Not ComModule Is Nothing Then
            ' The third argument is True only when the module's ModuleType equals 9.
            Me.ControlSetting.LoadSetting(Me.ComModule, Me.Setting, CType(ComModule, ClassComModule).ModuleType = 9, False)
        End If

        If Not Me.InMapEditor Then
            If Me.ComModule.IsEnabledSendSettingNormal Then
                Me.ButtonOK.Text = (My.Resources.Form235x_Res.Res_Send)
                ' Sending is offered outside the map editor, but the button stays disabled while
                ' the HQ option is enabled.
                Me.ButtonOK.Enabled = Not Module9768Option.IsOptionHQEnabled()
            End If
        End If

        'buttonCancel,ButtonOKの位置調整
        Me.Height = Me.Height - Me.ClientRectangle.Height + ControlSetting.Top + ControlSetting.Height + ButtonOK.Height + 14

        Me.Text = (My.Resources.Form235x_Res.Res_FormTitle)
    End Sub

    ''' <summary>
    ''' フォーム上の設定を確認する
    ''' </summary>
    Protected Overrides Function CheckSetting() As Boolean
        Dim fc_control As Control = Nothing
        Dim fc_err As String = Nothing

        'デジタル入力.2353タブ上の設定
        If Not Me.ControlSetting.CheckSetting(Me.ComModule, fc_control, fc_err) Then
            MsgBox(fc_err, MsgBoxStyle.Exclamation)
            ' On a failed check, focus goes to the control that ControlSetting reported, and text
            ' boxes also get ModuleString.FocusTextBox treatment.
            Call fc_control.Focus()
            If TypeOf fc_control Is TextBox Then
                ModuleString.FocusTextBox(CType(fc_control, TextBox))
            End If
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' フォーム上の設定を保存する
    ''' </summary>
    Protected Overrides Function SaveSetting() As Boolean

        Me.ControlSetting.SaveSetting(Me.Setting)

        Return True
    End Function
End Class
