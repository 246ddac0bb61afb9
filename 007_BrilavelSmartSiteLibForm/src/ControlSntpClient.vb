' Lets the user edit an SNTP client settings object: LoadSetting copies its values into
' checkboxes, radio buttons, two time pickers, the server box and the port field, CheckSetting
' validates them, and SaveSetting writes them back. The correction time and the UTC offset are
' stored as minute counts and shown as the time of day on a fixed date, converted through
' GetDtMinute and SetDtMinute. SaveSetting does no validation of its own, so the server-name check
' exists only in CheckSetting. The checkbox handlers enable the panels and, when the UTC option is
' cleared, reset the offset to the language default.
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject.Module2354

Public Class ControlSntpClient

    '=========================================================================
    '   概要：コンストラクタ
    '=========================================================================
    Public Sub New()

        ' この呼び出しはデザイナで必要です。
        AutoScaleModeSetting(Me)
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        ' デザイナで使用するため:   フォント一括変更    2011.01.26
        DefaultFontSetting(Me)
        ' デザイナで使用するため:   リソース化   2011.07.10
        InitResources()

    End Sub

    '=========================================================================
    '   概要：設定情報の読込
    '       s：SNTPクライアントの設定情報   2011.03.22
    '=========================================================================
    Public Sub LoadSetting(ByVal s As ClassSntpClientSetting)

        With s

            CheckSntp.Checked = .fUse

            '*** 現在の時間の分を変更
            SetDtMinute(Me.DtSettingTime.Value, .DataSettingOffset)


            '--- .fUse = Trueを指定するとロックされる対策
            Me.CheckUtc.Checked = .fUseUtc
            ' These lines run after CheckUtc is set, so any reset its CheckedChanged handler makes
            ' to the radio buttons and DtOffset is overwritten here with the stored values.
            Me.RadioUtcPlus.Checked = .UtcPlus
            Me.RadioUtcMinus.Checked = Not .UtcPlus

            ' Value is a property passed ByRef, so VB copies the new DateTime back into the
            ' picker. For example, 570 minutes becomes 9:30.
            SetDtMinute(Me.DtOffset.Value, .DataOffset)

            Me.TextNtpServer.Text = .NtpServer
            Me.NumSntpPort.Value = .PortNo

        End With

    End Sub

    '=========================================================================
    '   概要：設定情報のチェック
    '       ErrCtrl：エラー時の対象コントロール
    '       ErrMsg：エラーメッセージ
    '  戻り値：エラー無し＝True、エラー発生＝False
    '=========================================================================
    Public Function CheckSetting( _
                ByRef ErrCtrl As Control, _
                ByRef ErrMsg As String) As Boolean

        ' When SNTP is disabled, nothing is validated and ErrCtrl and ErrMsg are left untouched;
        ' they are set only on failure.
        If Me.CheckSntp.Checked = False Then
            Return True
        End If

        ' Only the server name is checked. The port needs no check here because the numeric field
        ' limits its own range.
        If ModuleString.IsNullOrEmpty(Me.TextNtpServer.Text) Then
            ErrMsg = My.Resources.Form235x_Res.Res_ErrorServerName
            ErrCtrl = Me.TextNtpServer
            Return False
        End If

        Return True

    End Function

    '=========================================================================
    '   概要：設定情報の保存
    '       s：SNTPクライアントの設定情報   2011.03.22
    '  戻り値：成功＝True、失敗＝False
    '=========================================================================
    Public Function SaveSetting(ByVal s As ClassSntpClientSetting) As Boolean

        With s

            .fUse = Me.CheckSntp.Checked
            .DataSettingOffset = GetDtMinute(Me.DtSettingTime.Value)

            .fUseUtc = Me.CheckUtc.Checked
            If .fUseUtc = False Then

                '（UTCオフセットを利用しない時はUTCプラスとして日本時間を）設定させる   2011.11.24
                .UtcPlus = True
                ' With the UTC option off, the picker is ignored: Japanese-language builds store
                ' +540 minutes (9 × 60), and all others store 0.
                .DataOffset = IIf(ModuleString.IsLanguageJapanese(), 9 * 60, 0)  '日本語版以外の場合は、00:00を設定   2014.05.13

            Else
                .UtcPlus = Me.RadioUtcPlus.Checked
                .DataOffset = GetDtMinute(Me.DtOffset.Value)

            End If
            .NtpServer = Me.TextNtpServer.Text
            .PortNo = Me.NumSntpPort.Value

        End With

        ' Always True, because no failure path exists in this method.
        Return True

    End Function

    '=========================================================================
    '   概要：DNSによる名前解決が必要であれば、Trueを返す
    '  戻り値：DNS必要＝True、DNS不要＝False
    '=========================================================================
    Public Function IsNeedDNS() As Boolean

        ' DNS is needed only when SNTP is enabled and ModuleString.CheckIpAddress rejects the
        ' server text as an address.
        Return (CheckSntp.Checked AndAlso Not ModuleString.CheckIpAddress(TextNtpServer.Text, False))

    End Function

    '『GetDtMinute』関数   2011.04.26
    '（DateTimePikerから分単位を取得する）
    '  変換パラメータ　d：DateTimePikerの値
    Private Function GetDtMinute(ByVal d As DateTime) As Integer

        ' Only the time part counts, so 9:30 on any date gives 9 × 60 + 30 = 570.
        Return CInt(d.Hour * 60 + d.Minute)

    End Function
    '『SetDtMinute』関数　　　　　　　2011.04.26
    '（DateTimePikerにセットできる値を作成する）
    Private Sub SetDtMinute(ByRef d As DateTime, ByVal Minute As Integer)

        Try
            ' The result is an hour and minute on 2000-01-01. Values of 1440 or more, or negative
            ' values, make the DateTime constructor throw. The message box is then shown and d is
            ' not assigned, so the picker keeps its previous value.
            d = New DateTime(2000, 1, 1, Minute \ 60, Minute Mod 60, 0)
        Catch ex As Exception
            MsgBox("Value is too big!")
        End Try

    End Sub

    '=========================================================================
    '   概要：リソースから文字列を読み込む
    '=========================================================================
    Private Sub InitResources()

        GroupSntp.Text = My.Resources.Form235x_Res.Res_SntpClient
        LabelNtpIpOrName.Text = My.Resources.Form235x_Res.Res_IpAddressOrName
        lblSntpPortStd.Text = My.Resources.Form235x_Res.Res_Std123
        RadioUtcMinus.Text = My.Resources.Form235x_Res.Res_UtcLag
        RadioUtcPlus.Text = My.Resources.Form235x_Res.Res_UtcLead
        LabelSettingTime.Text = My.Resources.Form235x_Res.Res_CorrectTime
        CheckUtc.Text = My.Resources.Form235x_Res.Res_ChangeTD
        LabelNtpServer.Text = My.Resources.Form235x_Res.Res_NtpServer
        lblSntpPort.Text = My.Resources.Form235x_Res.Res_PortNo
        LabelOffset.Text = My.Resources.Form235x_Res.Res_TimeDifference
        CheckSntp.Text = My.Resources.Form235x_Res.Res_Use

    End Sub

    '=========================================================================
    '   概要：チェック状態が変化した時
    '=========================================================================
    Private Sub CheckSntp_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) _
        Handles CheckSntp.CheckedChanged

        ' Follows the SNTP checkbox, so Panel1 is usable only while SNTP is on.
        Me.Panel1.Enabled = Me.CheckSntp.Checked

    End Sub

    Private Sub CheckUtc_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckUtc.CheckedChanged
        Me.PanelUtc.Enabled = Me.CheckUtc.Checked
        ' Clearing the UTC option resets the display to the same plus direction and language
        ' default that SaveSetting stores in that case.
        If Me.CheckUtc.Checked = False Then
            Me.RadioUtcPlus.Checked = True
            SetDtMinute(Me.DtOffset.Value, CInt(IIf(ModuleString.IsLanguageJapanese(), (9 * 60), 0)))
        End If
    End Sub

End Class
