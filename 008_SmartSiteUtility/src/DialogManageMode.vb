' Lets the user choose among three access modes (off, password-protected, or login-based),
' validates the choice and writes it back to ModuleAppSetting.ManageModeSetting. On load the
' current setting picks the radio button and fills both password boxes, and the radio handlers
' show only the controls the chosen mode needs. The OK handler rebuilds the setting from the radio
' state and stores it only after the mode-specific checks pass. The user-registration button opens
' DialogUserAccount1 so login users can be added before login mode is accepted.
Imports Brilavel.SmartSite.MainObject

Partial Friend Class DialogManageMode
    Inherits System.Windows.Forms.Form

    Private SystemManager As ClassSystemManager

    Public Sub New(ByVal Sys As ClassSystemManager)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        Brilavel.SmartSite.Lib.ModuleFormTool.AutoScaleModeSetting(Me)
        InitializeComponent()
        Brilavel.SmartSite.Lib.ModuleFormTool.DefaultFontSetting(Me)
        ' Runs after InitializeComponent, because it assigns text to controls that method creates.
        InitResources()

        SystemManager = Sys

    End Sub

    '-----------------------------------
    ' フォームロード
    '-----------------------------------
    Private Sub FormPassSet_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim ManageSet As ClassSSUSetting.StructManageModeSetting
        ManageSet = ModuleAppSetting.ManageModeSetting
        ' Login mode is checked first, so it wins when both flags are set; only when neither is
        ' set does RadioNotUse end up checked.
        If ManageSet.fUseLoginMode Then
            RadioLogin.Checked = True
        Else
            If ManageSet.fUseTwoMode Then
                RadioUse.Checked = True
            Else
                RadioNotUse.Checked = True
            End If
        End If

        TextPassword.Text = ManageSet.Password
        TextPassword2.Text = ManageSet.Password

        ' The login option stays visible when login mode is already active, so the current setting
        ' can still be shown; otherwise HighLevelSetting.fDispLoginMode decides.
        If Not ManageSet.fUseLoginMode Then
            If Not ModuleAppSetting.HighLevelSetting.fDispLoginMode Then
                RadioLogin.Visible = False
            End If
        End If

    End Sub

    '-----------------------------------
    ' [UIHandle]使用する/使用しない/ログインによりパネルの表示を変える
    '-----------------------------------
    Private Sub RadioUse_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioNotUse.CheckedChanged, RadioUse.CheckedChanged, RadioLogin.CheckedChanged
        ' Panel1 shows only for the password mode and the registration button only for login mode;
        ' with "not use" both are hidden.
        Panel1.Visible = RadioUse.Checked
        ButtonEntry.Visible = RadioLogin.Checked
    End Sub

    '-----------------------------------
    ' パスワードが変更されたら再入力を消去する
    '-----------------------------------
    Private Sub Txt_passwd_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextPassword.TextChanged
        ' Any edit to the first password forces the user to type the confirmation again.
        TextPassword2.Text = ""
    End Sub

    '-----------------------------------
    ' [UIHandle]OKボタンクリック
    '-----------------------------------
    Private Sub Cmd_Ok_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OK_Button.Click
        Dim ManageSet As ClassSSUSetting.StructManageModeSetting
        ManageSet = ModuleAppSetting.ManageModeSetting


        If RadioNotUse.Checked Then
            ' Only the two flags change here; the stored password is left as it was.
            ManageSet.fUseTwoMode = False
            ManageSet.fUseLoginMode = False
        ElseIf RadioUse.Checked Then
            ManageSet.fUseTwoMode = True
            ManageSet.fUseLoginMode = False
            ' Both entries are trimmed before comparing, so " abc" and "abc " match as "abc".
            ManageSet.Password = Trim(TextPassword.Text)
            If ManageSet.Password = "" Then
                'パスワードなし
                MsgBox(My.Resources.DialogManageMode_Res.Res_PasswordNothingError, MsgBoxStyle.Exclamation)
                TextPassword.Text = ""
                TextPassword2.Text = ""
                TextPassword.Focus()
                Return
            End If
            If ManageSet.Password <> Trim(TextPassword2.Text) Then
                'パスワード違い
                MsgBox(My.Resources.DialogManageMode_Res.Res_PasswordInputError, MsgBoxStyle.Exclamation)
                TextPassword2.Text = ""
                TextPassword2.Focus()
                Return
            End If
        ElseIf RadioLogin.Checked Then
            'ログインモード
            Dim CurrentLoginUserList As List(Of ClassLoginUser)
            ' Login mode is accepted only if at least one registered user has a mode other than
            ' User.
            CurrentLoginUserList = ClassLoginUser.GetLoginUserSetting

            Dim AdminExist As Boolean = False
            For Each u As ClassLoginUser In CurrentLoginUserList
                ' Any user whose mode is not User counts; an empty list blocks login
                ' mode.
                If u.Mode <> ClassLoginUser.EnumLoginMode.User Then
                    AdminExist = True
                    Exit For
                End If
            Next

            If Not AdminExist Then
                MsgBox("管理モードのユーザーを登録してください", MsgBoxStyle.Exclamation)
                Exit Sub
            End If


            ManageSet.fUseTwoMode = False
            ManageSet.fUseLoginMode = True
        Else
            ' With no radio button checked, nothing is stored and the dialog stays open.
            Exit Sub
        End If

        ' Every failed check returns before this assignment, so only a fully validated choice is
        ' written.
        ModuleAppSetting.ManageModeSetting = ManageSet

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub TextPassword2_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextPassword2.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            ' Enter in the confirmation box acts like OK; the handler never reads its arguments,
            ' so Nothing is passed.
            Cmd_Ok_Click(Nothing, Nothing)
        End If
    End Sub

    '-----------------------------------
    ' [UIHandle]ユーザー登録ボタンクリック
    '-----------------------------------

    Private Sub ButtonEntry_Click(sender As System.Object, e As System.EventArgs) Handles ButtonEntry.Click
        Dim d As New DialogUserAccount1
        d.ShowDialog()
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        d.Dispose()
    End Sub


    '-----------------------------------
    ' [UIHandle]キャンセルボタンクリック
    '-----------------------------------
    Private Sub Cancel_Button_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    '-----------------------------------
    ' 文字列リソース初期化
    '-----------------------------------
    Private Sub InitResources()
        LabelPassword1.Text = My.Resources.DialogManageMode_Res.Res_Password1
        LabelPassword2.Text = My.Resources.DialogManageMode_Res.Res_Password2
        RadioNotUse.Text = My.Resources.DialogManageMode_Res.Res_NotUse
        RadioUse.Text = My.Resources.DialogManageMode_Res.Res_UseNote
        RadioLogin.Text = My.Resources.DialogManageMode_Res.Res_LoginMode
        Label1.Text = My.Resources.DialogManageMode_Res.Res_ChangeSetting
        ' The cancel caption comes from the shared Res_Common resources, while the other captions
        ' come from this dialog's own resources.
        Cancel_Button.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_Cancel

        Me.Text = My.Resources.DialogManageMode_Res.Res_Title


        ButtonEntry.Text = My.Resources.DialogManageMode_Res.Res_Entry
    End Sub
End Class
