' Modal dialog that lets the user continue only after typing a password matching the one given by
' the caller. Both the stored and the typed password are upper-cased before comparing, so letter
' case is ignored. A wrong entry shows an error and keeps the dialog open. The right password,
' entered through OK or Enter, returns DialogResult.OK, and Cancel returns DialogResult.Cancel.
Imports Brilavel.SmartSite.Lib

Public Class DialogInputpassword

    '停止状態パスワード入力用ダイアログ

    Private Password As String      'パスワード

    '===================================================================
    '初期化
    '（呼出元で定義されたパスワードを取得）
    '===================================================================
    Public Sub New(ByVal aPassword As String)

        ModuleFormTool.AutoScaleModeSetting(Me)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ModuleFormTool.DefaultFontSetting(Me)

        InitResources()

        ' Upper-cased once here so the OK handler only has to upper-case the typed text; a Nothing
        ' argument throws at this call.
        Password = aPassword.ToUpper()
    End Sub

    '===================================================================
    '起動時に入力項目にフォーカスをセット
    '===================================================================
    Private Sub DialogInputpassword_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Focus is set on Shown because the text box can only take focus once the form is visible.
        TextPassword.Focus()
    End Sub


    '===================================================================
    '［OK］ボタン押下
    '（入力パスワードと取得パスワードの比較を行い、一致した場合のみ処理を継続する）
    '===================================================================
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        ' Example: stored "ABC" and typed "abc" match; typed "abd" shows the error and leaves
        ' DialogResult unset, so the dialog stays open for another try.
        If TextPassword.Text.ToUpper() <> Password Then
            MsgBox(My.Resources.DialogInputpassword_Res.Res_ErrorNote, MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    '===================================================================
    '[キャンセル]ボタン押下
    '===================================================================
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub TextPassword_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextPassword.KeyPress
        ' Chr(13) is the Enter key; it runs the same check as the OK button, passing Nothing
        ' because that handler ignores sender and e.
        If e.KeyChar = Chr(13) Then
            Call OK_Button_Click(Nothing, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Sets label, button and title text from resources at run time so they follow the current UI
    ''' culture.
    ''' </summary>
    Private Sub InitResources()
        Me.Cancel_Button.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_Cancel
        Me.lblPass.Text = My.Resources.DialogInputpassword_Res.Res_Pass
        Me.Lbl_Prompt.Text = My.Resources.DialogInputpassword_Res.Res_Prompt
        Me.Text = My.Resources.DialogInputpassword_Res.Res_Title
    End Sub
End Class
