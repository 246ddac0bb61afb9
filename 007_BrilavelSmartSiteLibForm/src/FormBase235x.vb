' Provides the shared settings dialog for the 235x module series. The constructor fills the form
' from the module's setting object, or from defaults when no module is given. OK runs validation,
' then saving; subclasses supply the model-specific CheckSetting and SaveSetting steps. Outside
' the map editor, OK also writes the module file and starts a send, and the controls stay disabled
' until SendSettingCompleted restores them. The Load handler attaches that event and FormClosed
' detaches it.
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.Lib.ModuleSystem
Imports Brilavel.SmartSite.Lib


''' <summary>
''' 235xモジュールシリーズ設定画面のベースクラスです 
''' </summary>
''' <remarks></remarks>
Public Class FormBase235x
    ''' <summary>2353</summary>
    Protected ComModule As Class235x

    ''' <summary>設定Class</summary>
    Protected Setting As Module235x.ClassComSetting
    ''' <summary>Mapエディタから使用</summary>
    Protected InMapEditor As Boolean

    ''' <summary>
    ''' Parameterless constructor, used when no module exists; it gets default settings and skips
    ''' LoadSetting.
    ''' </summary>
    Public Sub New()
        Me.New(Nothing, False)
    End Sub
    Public Sub New(ByVal a_ComModule As Class235x, ByVal a_InMapEditor As Boolean)
        ' InitializeComponent must run before InitResources and the label setup, because those
        ' write to controls it creates.
        AutoScaleModeSetting(Me)
        InitializeComponent()
        DefaultFontSetting(Me)
        InitResources()
        ComModule = a_ComModule
        InMapEditor = a_InMapEditor
        Dim ModuleType As Integer
        Dim Version As Integer
        If ComModule IsNot Nothing Then
            Setting = ComModule.GetSetting
            ModuleType = ComModule.ModuleType
            Version = ComModule.Version
        Else
            'デフォルト値
            Setting = New Module235x.ClassComSetting
            ' Defaults used without a module; a version of 100 makes DispVersion show 1.00.
            ModuleType = 9
            Version = 100
        End If
        InitModuleLabel(ModuleType)
        DispVersion(Version)
        ' Filling the form needs ComModule.ComID, so it is skipped when no module is given.
        If Not ComModule Is Nothing Then
            LoadSetting()
        End If

    End Sub

    Private Sub FormBase235x_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not ComModule Is Nothing Then
            ' Centres the form in the working area of its screen, using integer division. Example:
            ' a working area at left 0 and width 1920 with a 600-wide form gives Left = 660.
            Dim My_WorkingArea As Rectangle = Screen.GetWorkingArea(Me)
            Me.Left = My_WorkingArea.Left + (My_WorkingArea.Width - Me.Width) \ 2
            Me.Top = My_WorkingArea.Top + (My_WorkingArea.Height - Me.Height) \ 2

            'COM IDをコンボボックスにセットアップする
            For COM_ID As Integer = 1 To 89
                ComboComID.Items.Add(COM_ID.ToString)
            Next
            AddHandler ComModule.SendSettingCompleted, AddressOf ComModule_SendSettingCompleted
        End If
    End Sub
    Private Sub FormBase235x_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        If Not ComModule Is Nothing Then
            ' Detaching keeps the module from calling into this form after it closes.
            RemoveHandler ComModule.SendSettingCompleted, AddressOf ComModule_SendSettingCompleted
        End If
    End Sub

    Private Sub DispVersion(ByVal Version As Integer)
        ' Version is an integer in hundredths; for example, 123 displays as 1.23, and 0 hides the
        ' label.
        Dim FVer As Single = Version
        If FVer = 0 Then
            LabelVersion.Visible = False
        Else
            FVer = FVer / 100.0!
            LabelVersion.Text = My.Resources.Form235x_Res.Res_Version2 & FVer.ToString("0.00")
            LabelVersion.Visible = True
        End If

    End Sub

    Private Sub InitModuleLabel(ByVal ModuleType As Integer)
        ' The LAN variant shows its extra panel but takes its label text from the 2351 module
        ' name.
        If ModuleType = SysDefine.TYPE_MODULE235X_LAN Then
            Panel2351LAN.Visible = True
            ModuleType = SysDefine.TYPE_MODULE2351
        Else
            Panel2351LAN.Visible = False
        End If
        LabelModule.Text = SysDefine.GetDefaultModuleName(ModuleType)
    End Sub

    ''' <summary>設定情報をフォームへ出力</summary>
    Private Sub LoadSetting()

        With Setting
            ' The COM ID comes from the module itself, not from Setting.
            ComboComID.Text = ComModule.ComID.ToString
            TextComment.Comment = .Comment
        End With
        If Not InMapEditor Then
            'Mapエディタでない場合はcomidを変更しないようにする
            ComboComID.Enabled = False
        End If
    End Sub

    ''' <summary>各機種の設定情報をフォームから取得して変数に保存する関数</summary>
    ''' <returns>True:入力チェックで問題が発生した場合NG</returns>
    Protected Overridable Function SaveSetting() As Boolean
        MsgBox("SaveSettingをOverrideしてね。Setting以外の変数を通信Mクラスへ保存更新してね。" & vbCrLf & _
               "ファイル保存は基本クラスでやるよ。MyBase.SaveSetting()は不要だよ")
    End Function
    ''' <summary>各機種の設定情報,機種コメントをフォームから取得して変数に保存する関数</summary>
    ''' <returns>True:入力チェックで問題が発生した場合NG</returns>
    Private Function __SaveSetting() As Boolean
        ' The derived fields are saved first; the comment and the COM ID are written only if that
        ' succeeds.
        If Not SaveSetting() Then
            Return False
        Else
            Setting.Comment = TextComment.Comment
            ' This CInt is reached only after __CheckSetting has accepted the text as a positive
            ' integer.
            ComModule.SetSetting(Setting, CInt(ComboComID.Text))
            Return True
        End If
    End Function

    ''' <summary>フォームの入力情報をチェックする関数</summary>
    ''' <returns>True:入力チェックで問題が発生した場合NG</returns> 
    Protected Overridable Function CheckSetting() As Boolean
        MsgBox("ChekSettingをOverrideしてね。MyBase.CheckSetting()は不要だよ")
    End Function
    ''' <summary>各機種の入力チェックと,機種コメント、COM_IDのチェックを行う関数</summary>
    ''' <returns>True:入力チェックで問題が発生した場合NG</returns> 
    Private Function __CheckSetting() As Boolean
        ' If parsing fails, Com_ID stays at 0, so invalid text falls into the error branches
        ' below.
        Dim Com_ID As Integer = 0

        Try
            Com_ID = CInt(ComboComID.Text)
        Catch ex As Exception
        End Try
        ' Air sensor types accept only 1 to 89; other types accept any positive ID. For example,
        ' 90 is rejected only for air types.
        If SysDefine.IsModuleTypeAir(ComModule.ModuleType) Then
            '空気圧センサーの場合はCom_IDは1-89
            If Com_ID <= 0 OrElse Com_ID > 89 Then
                MsgBox(My.Resources.Form235x_Res.Res_ComIDError1, MsgBoxStyle.Exclamation)
                ComboComID.SelectAll()
                ComboComID.Focus()
                Return False
            End If
        Else
            If Com_ID <= 0 Then
                MsgBox(My.Resources.Form235x_Res.Res_ComIDError2, MsgBoxStyle.Exclamation)
                ComboComID.SelectAll()
                ComboComID.Focus()
                Return False
            End If
        End If
        If TextComment.Check(True) = False Then Return False

        ' Checks run in order: COM ID, then comment, then the model-specific checks. The first
        ' failure returns False.
        Return CheckSetting()

    End Function

    Private Sub ButtonCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Holds the controls' enabled states between disabling them in ButtonOK_Click and restoring
    ''' them in the completion handler.
    ''' </summary>
    Private EnabledBackup As Boolean()
    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click

        If Not __CheckSetting() Then Exit Sub
        If Not __SaveSetting() Then Exit Sub

        ' In the map editor, OK only stores the values in the module; there is no file save or
        ' send.
        If InMapEditor Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            ComModule.SaveFile()
            ' When the send does not start (False), the dialog closes at once. Otherwise it waits,
            ' disabled, for SendSettingCompleted.
            If Not ComModule.SendSettingNormal() Then
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            Else
                '設定中はコントロールを無効にする
                ControlEnabled(Me, False, EnabledBackup)
            End If
        End If

    End Sub

    Private Sub ComModule_SendSettingCompleted(ByVal sender As Class235x, ByVal CommStatus As Integer)
        ' Status 1 is the success path; it refreshes the version from the module, which may have
        ' changed after the send.
        If CommStatus = 1 Then
            'Versionを表示
            DispVersion(sender.Version)

            ClassLog.OutLog(String.Format(My.Resources.FormBaseMeas2_Res.Res_ComOK, ComModule.FullName), 50)

            MsgBox(CommDriver.GetCommStatusMessage(CommStatus))
        Else
            'エラー発生
            MsgBox(CommDriver.GetCommStatusMessage(CommStatus), MsgBoxStyle.Exclamation)
        End If
        ' Controls are restored whether the send succeeded or failed.
        ControlEnabled(Me, True, EnabledBackup)
    End Sub

    Private Sub InitResources()
        ' Res_MComment -- 機種コメント
        Me.Text = My.Resources.Form235x_Res.Res_FormTitle
        GroupComment.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_MComment
        Label2353ID0.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_Module2353
        ButtonCancel.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_Cancel
        ' This is only the initial text; DispVersion, called later in the constructor, replaces it
        ' or hides the label.
        LabelVersion.Text = My.Resources.Form235x_Res.Res_Version
    End Sub

End Class
