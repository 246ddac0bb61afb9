Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject

''' <summary>
''' ログインパスワード入力ダイアログ
''' </summary>
Public Class DialogUserAccount2
    Private Const Res_ErrorUserID As String = "ユーザーIDが入力されていません"
    Private Const Res_ErrorPassword As String = "パスワードが確認入力と一致していません"
    ''' <summary>
    ''' ユーザー
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property User As String
        Get
            Return Trim(TextUser.Text)
        End Get
        Set(value As String)
            TextUser.Text = Trim(value)
        End Set
    End Property
    ''' <summary>
    ''' パスワード
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Password As String
        Get
            Return Trim(TextPassword1.Text)
        End Get
        Set(value As String)
            TextPassword1.Text = Trim(value)
            ' Fill the confirm box too, so a preset password passes Check without being typed
            ' again.
            TextPassword2.Text = TextPassword1.Text
        End Set
    End Property
    ''' <summary>
    ''' 権限モード
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Mode As Integer
        Get
            Return ComboMode.SelectedIndex
        End Get
        Set(value As Integer)
            ' SelectedIndex throws ArgumentOutOfRangeException below -1 or at Count and above, so
            ' a value like 2 clears the selection instead.
            Try
                ComboMode.SelectedIndex = value
            Catch ex As Exception
                ComboMode.SelectedIndex = -1
            End Try
        End Set
    End Property
    ''' <summary>
    ''' ウィンドウの表題
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property WindowText As String
        Get
            Return Me.Text
        End Get
        Set(value As String)
            Me.Text = value
        End Set
    End Property
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ModuleFormTool.AutoScaleModeSetting(Me)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ModuleFormTool.DefaultFontSetting(Me)
        With ComboMode
            ' Item order fixes the Mode values: index 0 is User and 1 is Admin, so
            ' keep this order.
            .Items.Add(ClassLoginUser.ModeString(ClassLoginUser.EnumLoginMode.User))
            .Items.Add(ClassLoginUser.ModeString(ClassLoginUser.EnumLoginMode.Admin))
        End With
        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub
    ''' <summary>
    ''' ロード時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub DialogUserAccount2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Load runs after the caller has set Mode, so only an unset or cleared mode falls back to
        ' operator.
        If ComboMode.SelectedIndex = -1 Then
            'モードのデフォルト値は一般操作者
            ComboMode.SelectedIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' OkButtonクリック時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        ' OK_Button has no DialogResult of its own, so a failed Check leaves the dialog open.
        If Check() = True Then
            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Cancel_Buttonクリック時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' データの検証
    ''' </summary>
    ''' <returns>入力内容に問題が無い場合、True</returns>
    ''' <remarks></remarks>
    Private Function Check() As Boolean
        ' The user name is checked first, so only one message shows at a time.
        If ModuleString.IsNullOrEmpty(User) = True Then
            'ユーザー名が入力されていません
            ModuleSystem.AppMsgBox(Res_ErrorUserID, MsgBoxStyle.Exclamation)
            ModuleString.FocusTextBox(TextUser)
            Return False
            'パスワードが一致しません
        ElseIf Trim(TextPassword1.Text) <> Trim(TextPassword2.Text) Then
            ModuleSystem.AppMsgBox(Res_ErrorPassword, MsgBoxStyle.Exclamation)
            ModuleString.FocusTextBox(TextPassword2)
            Return False
        End If
        Return True
    End Function
End Class
