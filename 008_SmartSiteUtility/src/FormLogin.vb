Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject

''' <summary>
''' ログインダイアログ(ログインモード時に起動時・ログアウト後に表示する)
''' 登録ユーザー(ClassLoginUser.GetLoginUserSetting)のユーザー名とパスワードが一致した時だけOKを返す
''' </summary>
Public Class FormLogin
    Inherits System.Windows.Forms.Form

    Private Const Res_Title As String = "ログイン"
    Private Const Res_User As String = "ユーザー名"
    Private Const Res_Password As String = "パスワード"
    Private Const Res_Cancel As String = "キャンセル"

    Private WithEvents TextUser As New TextBox
    Private WithEvents TextPassword As New TextBox
    Private WithEvents OK_Button As New Button
    Private WithEvents Cancel_Button As New Button

    ''' <summary>
    ''' Stays Nothing until Authenticate succeeds.
    ''' </summary>
    Private _LoginUser As ClassLoginUser

    ''' <summary>
    ''' 認証されたユーザー(OKで閉じた時だけ設定される)
    ''' </summary>
    Public ReadOnly Property LoginUser() As ClassLoginUser
        Get
            Return _LoginUser
        End Get
    End Property

    Public Sub New()
        ModuleFormTool.AutoScaleModeSetting(Me)
        Me.Text = Res_Title
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        ' Centered on the screen instead of on a parent window.
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New Size(300, 120)
        Me.Controls.Add(New Label With {.Text = Res_User, .Location = New Point(12, 15), .AutoSize = True})
        Me.Controls.Add(New Label With {.Text = Res_Password, .Location = New Point(12, 45), .AutoSize = True})
        TextUser.SetBounds(110, 12, 175, 20)
        TextPassword.SetBounds(110, 42, 175, 20)
        ' Masks the typed password with the system password character.
        TextPassword.UseSystemPasswordChar = True
        OK_Button.Text = "OK"
        OK_Button.SetBounds(110, 80, 80, 25)
        Cancel_Button.Text = Res_Cancel
        Cancel_Button.SetBounds(205, 80, 80, 25)
        Cancel_Button.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Controls.AddRange(New Control() {TextUser, TextPassword, OK_Button, Cancel_Button})
        ' Pressing Enter runs the same check as clicking OK.
        Me.AcceptButton = OK_Button
        Me.CancelButton = Cancel_Button
        ModuleFormTool.DefaultFontSetting(Me)
    End Sub

    ''' <summary>
    ''' ユーザー名・パスワードを登録ユーザーと照合する。一致しなければNGをログに残してFalse
    ''' </summary>
    Public Function Authenticate(ByVal User As String, ByVal Password As String) As Boolean
        ' Starts as user-not-found and changes to a password reason only when a name matches.
        Dim Reason As String = ModuleLogEx.Res_LoginUserNG
        For Each u As ClassLoginUser In ClassLoginUser.GetLoginUserSetting()
            ' Both inputs are trimmed, but stored values are compared as they are. Only the first
            ' entry with a matching name is checked, because the loop exits on a wrong password.
            If u.User = Trim(User) Then
                If u.Password = Trim(Password) Then
                    ' The matching user is kept for LoginUser, and a success is not logged here.
                    _LoginUser = u
                    Return True
                End If
                Reason = ModuleLogEx.Res_LoginPasswordNG
                Exit For
            End If
        Next
        ' Each failure is logged with the trimmed user name and the reason found above.
        ClassLogEx.OutLog(ClassLogData.Create(KindItem.LogIn, ModuleLogEx.Res_SFTLogin, Trim(User), Nothing, ModuleLogEx.Res_LoginNG, Reason))
        Return False
    End Function

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click
        If Authenticate(TextUser.Text, TextPassword.Text) Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            ModuleSystem.AppMsgBox(ModuleLogEx.Res_LoginNG, MsgBoxStyle.Exclamation)
            ' After a failure the password is cleared and focused, while the user name is kept for
            ' another try.
            TextPassword.Text = ""
            ModuleString.FocusTextBox(TextPassword)
        End If
    End Sub

End Class
