' A user control edits one FTP client setting object: LoadSetting copies its fields into the
' controls, CheckSetting validates the entries, and SaveSetting writes them back. An option flag
' switches between two layouts. When it is on, a numeric offset and interval are shown. When it is
' off, a time-of-day picker is shown instead, and the header, file-name rule and interval are
' saved as fixed values. Callers are expected to run CheckSetting before SaveSetting, because
' SaveSetting stores whatever is in the controls and always returns True.
Imports System.IO
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject
Imports System.Windows.Forms


Public Class ControlFtpClient
    Inherits UserControl

    Public Sub New()
        ' デザイナーによって、この呼び出しが必要です。
        ModuleFormTool.AutoScaleModeSetting(Me)
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        ModuleFormTool.DefaultFontSetting(Me)

        ' Runs after InitializeComponent so the resource texts replace the designer's label texts.
        InitResources()
    End Sub

    ''' <summary>
    ''' Only one of the two panels is hidden, so the option flag must not change between this call
    ''' and SaveSetting, which reads the same flag to choose which control holds the offset.
    ''' </summary>
    Public Sub LoadSetting(ByVal s As Module2354.ClassFtpClientSetting)
        'コントロールをオプションに応じて変化させる
        If Module9768Option.IsOptionBranoViaEnabled = False Then
            PanelInterval.Visible = False
        Else
            PanelTime.Visible = False
        End If

        With s
            CheckFtpClient.Checked = .fUse
            TextFtpServer.Text = .FtpServer
            NumFtpClientPort.Value = .PortNo
            TextUserName.Text = .UserName
            TextPasswd.Text = .Password
            TextServerPath.Text = .ServerPath

            If Module9768Option.IsOptionBranoViaEnabled() Then
                NumTransOffset.Value = .DataTransOffset
            Else
                ' The offset is stored in seconds but the picker shows minutes. For example, 34200
                ' gives 570, which is 9:30. A property passed ByRef is written back by VB, so the
                ' picker receives the new time.
                SetDtMinute(DtTransTime.Value, CInt(.DataTransOffset / 60))
            End If

            RadioActive.Checked = .ActiveMode
            RadioPassive.Checked = Not .ActiveMode

            NumTransInterval.Value = .DataTransInterval
        End With
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order, and the first failure sets ErrCtrl and ErrMsg and returns
    ''' False. Nothing is checked while the client is unticked.
    ''' </summary>
    Public Function CheckSetting(ByVal c2354 As Class235x, ByRef ErrCtrl As Control, ByRef ErrMsg As String) As Boolean
        If CheckFtpClient.Checked = False Then
            Return True
        End If
        'ComIDのチェック
        If c2354.ComID >= 100 Then
            ErrMsg = "COM IDが100以上の通信モジュールでは、FTPクライアント機能は使用できません。(2354内ではCOM IDは下位2桁のみ使用しているためです)"
            ErrCtrl = CheckFtpClient
            Return False
        End If
        '有効な場合、設定が正しいかどうか判定する
        '必須入力がある
        If ModuleString.IsNullOrEmpty(TextUserName.Text) Then
            ErrMsg = My.Resources.Form235x_Res.Res_ErrorUserName
            ErrCtrl = TextUserName
            Return False
        End If
        If ModuleString.IsNullOrEmpty(TextPasswd.Text) Then
            ErrMsg = My.Resources.Form235x_Res.Res_ErrorPassword
            ErrCtrl = TextPasswd
            Return False
        End If
        If ModuleString.IsNullOrEmpty(TextFtpServer.Text) Then
            ErrMsg = My.Resources.Form235x_Res.Res_ErrorServerName
            ErrCtrl = TextFtpServer
            Return False
        End If

        '文字列チェック処理
        If CheckServerStorePathString(TextServerPath.Text, ErrMsg) = False Then
            ErrCtrl = TextServerPath
            Return False
        End If

        Return True
    End Function

    Public Function SaveSetting(ByVal s As Module2354.ClassFtpClientSetting) As Boolean
        With s
            .fUse = CheckFtpClient.Checked
            .FtpServer = TextFtpServer.Text
            .PortNo = CInt(NumFtpClientPort.Value)
            .UserName = TextUserName.Text
            .Password = TextPasswd.Text
            .ServerPath = TextServerPath.Text
            If Module9768Option.IsOptionBranoViaEnabled() Then
                .DataTransOffset = CInt(NumTransOffset.Value)
            Else
                ' Converts the picker's minutes since midnight back to seconds. For example, 9:30
                ' gives 570 * 60 = 34200.
                .DataTransOffset = GetDtMinute(DtTransTime.Value) * 60
            End If

            .ActiveMode = RadioActive.Checked

            .DataTransInterval = CInt(NumTransInterval.Value)

            'オプションに応じて決まる設定値を保存する
            If Module9768Option.IsOptionBranoViaEnabled() Then
                'あらかじめ決まっているファイルのヘッダー設定
                .fHeaderOn = False
                .FileNameRule = 1
            Else
                'あらかじめ決まっているファイルのヘッダー設定
                .fHeaderOn = True
                .FileNameRule = 0
                ' Overrides the interval that was read from NumTransInterval a few lines above.
                .DataTransInterval = 86400
            End If
        End With

        Return True
    End Function

    ''' <summary>
    ''' ネットワーク上での機器の参照をIPアドレスではなく名前で行っているかどうかの判定
    ''' </summary>
    ''' <returns>名前で参照している場合はTrueを返す</returns>
    ''' <remarks></remarks>
    Public Function IsNeedDNS() As Boolean
        If CheckFtpClient.Checked = False Then
            Return False
        End If

        ' True only when the client is in use and the server text is not accepted as an IP
        ' address.
        Return Not ModuleString.CheckIpAddress(TextFtpServer.Text, False)
    End Function

    ''' <summary>
    ''' ファイル転送モードのディレクトリ設定が正しいかどうかを判定します。
    ''' </summary>
    ''' <param name="Path">ディレクトリ設定文字列</param>
    ''' <param name="ErrMsg">エラーメッセージ。正しくない場合に設定されます。</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CheckServerStorePathString(ByVal Path As String, ByRef ErrMsg As String) As Boolean
        Dim InvalidPathChars As Char()
        InvalidPathChars = System.IO.Path.GetInvalidPathChars()

        ' A null path fails without setting ErrMsg.
        If Path Is Nothing = True Then
            Return False
        End If

        '文字列検査を行う
        '80文字以下か？
        If Len(Path) > 80 Then
            ErrMsg = My.Resources.Form235x_Res.Res_ServerPathStringError1
            Return False
        End If

        'ただし空白を除き、空文字列でないか?
        Path = Trim(Path)
        If Path = "" Then
            ErrMsg = My.Resources.Form235x_Res.Res_ServerPathStringError2
            Return False
        End If

        '先頭が'/'であること
        If CStr(Path(0)) <> "/" Then
            ErrMsg = My.Resources.Form235x_Res.Res_ServerPathStringError3
            Return False
        End If

        '使用できない文字列（オペレーティングシステムによって異なる***
        'を含まないか？
        For i As Integer = 0 To Path.Length - 1 Step 1
            Dim InvalidFlag As Boolean = False
            For j As Integer = 0 To InvalidPathChars.GetUpperBound(0) Step 1
                If Path(i) = InvalidPathChars(j) Then
                    InvalidFlag = True
                    Exit For
                End If
            Next

            'UTF-8のコードに直した場合に%00-%1Fにあたる場合を検査する
            Dim b As Integer

            b = Asc(Path(i))
            If InvalidFlag = True OrElse (b >= 0 AndAlso b < 32) Then
                Dim WkString As String

                ' The message lists every invalid path character, separated by spaces, not just
                ' the one that was found.
                WkString = ""
                For j As Integer = 0 To InvalidPathChars.GetUpperBound(0) Step 1
                    WkString = WkString & InvalidPathChars(j) & " "
                Next
                ErrMsg = My.Resources.Form235x_Res.Res_ServerPathStringError4 & vbCrLf & _
                    WkString

                Return False
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' DateTimeから必要な分を取り出します。
    ''' </summary>
    ''' <param name="d">DateTime型データ</param>
    ''' <returns>分</returns>
    ''' <remarks></remarks>
    Private Function GetDtMinute(ByVal d As DateTime) As Integer
        ' Seconds and the date are ignored. For example, 13:05 gives 785.
        Return 60 * d.Hour + d.Minute
    End Function

    ''' <summary>
    ''' Intから取得した(0から1439までの数字）を入れます。
    '''</summary>
    ''' <param name="d"></param>
    ''' <param name="Minute"></param>
    ''' <remarks></remarks>
    Private Sub SetDtMinute(ByRef d As DateTime, ByVal Minute As Integer)
        Try
            ' Minutes from 0 to 1439 map to a time on a fixed date. A value of 1440 or more makes
            ' the hour 24 or higher, which throws. The message is then shown and d keeps its old
            ' value.
            d = New DateTime(2000, 1, 1, Minute \ 60, Minute Mod 60, 0)
        Catch ex As Exception
            MsgBox("Value is too big!")
        End Try
    End Sub

    'リソースから値を読み込む
    Private Sub InitResources()
        GroupFtpClient.Text = My.Resources.Form235x_Res.Res_FtpClient
        LabelTransInterval.Text = My.Resources.Form235x_Res.Res_TransferInterval
        LabelFtpIpOrName.Text = My.Resources.Form235x_Res.Res_IpAddressOrName
        LabelServerPass.Text = My.Resources.Form235x_Res.Res_ServerPath
        LabelFtpServer.Text = My.Resources.Form235x_Res.Res_FtpServer
        LabelPasswd.Text = My.Resources.Form235x_Res.Res_Password
        LabelUserName.Text = My.Resources.Form235x_Res.Res_UserName
        LabelTransTime.Text = My.Resources.Form235x_Res.Res_TransferTime
        RadioPassive.Text = My.Resources.Form235x_Res.Res_PassiveMode
        RadioActive.Text = My.Resources.Form235x_Res.Res_ActiveMode
        CheckFtpClient.Text = My.Resources.Form235x_Res.Res_Use
        lblFtpClientPortStd.Text = My.Resources.Form235x_Res.Res_Std21
        lblFtpClientPort.Text = My.Resources.Form235x_Res.Res_PortNo
    End Sub

    '使用するチェックに応じて設定の使用可否を切り替える
    Private Sub CheckFtpClient_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckFtpClient.CheckedChanged
        ' Enabling and disabling the panel only switches the inputs. The saved fUse flag still
        ' comes from the checkbox.
        Panel1.Enabled = CheckFtpClient.Checked
    End Sub

    Private Sub NumTransOffset_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumTransOffset.ValueChanged


        ' Keeps the offset no greater than the interval. Setting Value here raises this event
        ' again, but the condition is then false, so it stops after one step.
        If NumTransOffset.Value > NumTransInterval.Value Then
            NumTransOffset.Value = NumTransInterval.Value
        End If
    End Sub

    Private Sub NumTransInterval_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumTransInterval.ValueChanged
        ' Lowering the interval re-applies the clamp. For example, interval 300 with offset 600
        ' resets the offset to 300.
        NumTransOffset_ValueChanged(Nothing, Nothing)
    End Sub
End Class
