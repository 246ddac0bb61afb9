' Moves FTP settings between a ClassFtpSetting object and this control's check box, user name,
' password and port inputs. LoadSetting copies the object's values into the controls. CheckSetting
' validates the inputs, and SaveSetting writes them back into the object. When authentication is
' unchecked, validation passes without looking at the text boxes.
#Region "Imports"

Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject.Module2354

#End Region

''' <summary>
''' FtpServerの設定クラス
''' </summary>
''' <remarks></remarks>
Public Class ControlFtpServer

    Public Sub New()
        ' スケーリング設定
        Call ModuleFormTool.AutoScaleModeSetting(Me)
        ' コントロール定義
        InitializeComponent()
        ' フォント設定
        Call ModuleFormTool.DefaultFontSetting(Me)
        ' リソース設定
        Call InitResources()
    End Sub


    ''' <summary>
    ''' データをセットする
    ''' </summary>
    ''' <param name="s"></param>
    ''' <remarks></remarks>
    Public Sub LoadSetting(ByVal s As ClassFtpSetting)
        With s
            '設定情報を画面へ反映
            Me.CheckFtpAuth.Checked = .fAuth
            Me.TextUserName.Text = .UserName
            Me.TextPasswd.Text = .Password
            ' NumericUpDown rejects a PortNo outside its Minimum and Maximum with
            ' ArgumentOutOfRangeException.
            Me.NumFtpPort.Value = .PortNo
        End With
    End Sub
    ''' <summary>
    ''' 設定をチェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CheckSetting(ByRef ErrCtrl As Control, ByRef ErrMsg As String) As Boolean

        ' Credentials are only required when authentication is on, so ErrCtrl and ErrMsg are left
        ' untouched here.
        If (Me.CheckFtpAuth.Checked = False) Then
            Return True
        End If


        '入力チェック
        '=====================================
        'ユーザ認証
        If ModuleString.IsNullOrEmpty(Me.TextUserName.Text) = True Then
            ' The user name is checked before the password, so only the first empty field is
            ' reported; if both are empty, ErrCtrl is TextUserName.
            ErrMsg = My.Resources.Form235x_Res.Res_ErrorUserName
            ErrCtrl = Me.TextUserName
            Return False
        End If

        If ModuleString.IsNullOrEmpty(Me.TextPasswd.Text) = True Then
            ErrMsg = My.Resources.Form235x_Res.Res_ErrorPassword
            ErrCtrl = Me.TextPasswd
            Return False
        End If

        Return True

    End Function
    ''' <summary>
    ''' データを取得する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SaveSetting(ByVal s As ClassFtpSetting) As Boolean

        With s
            '画面の入力値を設定情報へ格納
            .fAuth = Me.CheckFtpAuth.Checked
            ' The user name and password are stored even when authentication is unchecked.
            .UserName = Me.TextUserName.Text
            .Password = Me.TextPasswd.Text
            .PortNo = CInt(Me.NumFtpPort.Value)
        End With
        ' Returns True without validating anything, so validation depends on CheckSetting being
        ' called separately.
        Return True
    End Function

    Private Sub InitResources()
        'リソース設定
        Me.GroupFtp.Text = My.Resources.Form235x_Res.Res_Ftp
        Me.lblFtpPortStd.Text = My.Resources.Form235x_Res.Res_Std21
        Me.lblFtpPort.Text = My.Resources.Form235x_Res.Res_FtpPort
        Me.LabelFtpPass.Text = My.Resources.ControlAuthSetting_Res.Res_FtpPass
        Me.LabelFtpUser.Text = My.Resources.ControlAuthSetting_Res.Res_FtpUser
        Me.CheckFtpAuth.Text = My.Resources.ControlAuthSetting_Res.Res_FtpAuth

    End Sub

    ''' <summary>
    ''' チェック状態が変わった
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CheckFtpAuth_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckFtpAuth.CheckedChanged
        ' Panel1 is usable only while the box is checked.
        Me.Panel1.Enabled = Me.CheckFtpAuth.Checked
    End Sub
End Class
