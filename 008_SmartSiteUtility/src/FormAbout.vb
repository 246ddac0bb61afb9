Imports Brilavel.SmartSite.Lib

Friend Class FormAbout
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Closing the form is the only thing the OK button does.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

    '''' <summary>
    '''' frmAbout load イベント
    '''' </summary>
    '''' <param name="eventSender">対象オブジェクト</param>
    '''' <param name="eventArgs">イベント</param>
    '''' <remarks></remarks>
    Private Sub frmAbout_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        'タイトルセット
        Me.Text = My.Resources.FormAbout_Res.Res_VersionInfo
        lblAppName.Text = My.Resources.FormAbout_Res.Res_Dashboard

        _lblCopyright1_0.Text = My.Application.Info.Copyright
        cmdOK.Text = "OK"

        ' Replaces the name set above with the name, two spaces, "Version" and
        ' SysMain.VersionNumberString.
        lblAppName.Text = My.Resources.FormAbout_Res.Res_Dashboard + "  Version " + SysMain.VersionNumberString

        ' The option label is filled before positions are computed, because InitPosition reads its
        ' height.
        DispOptionSoftware()
        InitPosition()

    End Sub

    '''' <summary>
    '''' Picture box double click event
    '''' </summary>
    '''' <param name="sender">Target object</param>
    '''' <param name="e">Event</param>
    '''' <remarks></remarks>
    Private Sub picIcon_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles picIcon.DoubleClick

    End Sub

    '''' <summary>
    '''' Label double click event
    '''' </summary>
    '''' <param name="sender">Target object</param>
    '''' <param name="e">Event</param>
    '''' <remarks></remarks>
    Private Sub _lblCopyright1_0_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _lblCopyright1_0.DoubleClick

        ' Only the shared flag in SysMain is set here; nothing in this form reads it back.
        SysMain.DispToolMenu = True

        Dim ResString As String = My.Resources.FormAbout_Res.Res_CopyrightClick

        MsgBox(ResString, MsgBoxStyle.Information)

    End Sub

    '''' <summary>
    '''' オプション情報の表示
    '''' </summary>
    '''' <remarks>
    ''''　 オプション情報の表示
    '''' </remarks>
    Private Sub DispOptionSoftware()

        ' Each enabled option adds one line, and the IIf inserts vbNewLine only when optionStr
        ' already holds text, so the first entry has no leading break; for example, with server
        ' and Modbus enabled the result is the server text, a newline, then the Modbus text.
        Dim optionStr As String = ""

        If Module9768Option.IsServerEnabled() = True Then
            optionStr = My.Resources.FormAbout_Res.Res_ServerClient
        End If

        If Module9768Option.Is2353MailEnabled() = True Then
            optionStr &= CStr(IIf(optionStr = "", "", vbNewLine)) & My.Resources.FormAbout_Res.Res_2353Mail
        End If

        If Module9768Option.IsModbusServerEnabled() Then
            optionStr &= CStr(IIf(optionStr = "", "", vbNewLine)) & My.Resources.FormAbout_Res.Res_ModbusServer
        End If

        If Module9768Option.IsOptionRecordEnabled() = True Then
            optionStr &= CStr(IIf(optionStr = "", "", vbNewLine)) & My.Resources.FormAbout_Res.Res_OptionRecord
        End If

        If Module9768Option.IsOptionMultiTestEnabled() = True Then
            optionStr &= CStr(IIf(optionStr = "", "", vbNewLine)) & My.Resources.FormAbout_Res.Res_OptionMultiTest
        End If

        ' Either of these two options adds the same single entry, so having both enabled still
        ' gives only one line.
        If Module9768Option.IsOptionBravirexMultiTestEnabled = True OrElse Module9768Option.IsOptionDravoNorEnabled = True Then
            optionStr &= CStr(IIf(optionStr = "", "", vbNewLine)) & My.Resources.FormAbout_Res.Res_SpecialOder
        End If

        If Module9768Option.IsOptionZenlenixWaterWorksEnabled() Then
            optionStr &= CStr(IIf(optionStr = "", "", vbNewLine)) & "for Zenlenix Waterworks"

        End If

        If Module9768Option.IsOptionPVEnabled Then
            optionStr &= CStr(IIf(optionStr = "", "", vbNewLine)) & My.Resources.FormAbout_Res.Res_OptionPV
        End If

        If Module9768Option.IsOptionRecordLimit Then
            optionStr &= CStr(IIf(optionStr = "", "", vbNewLine)) & My.Resources.FormAbout_Res.Res_OptionRecordLimit
        End If

        If Module9768Option.IsOption2306DigitalFilterEnabled() Then
            ' From here on, several entries are fixed literals with two leading spaces rather than
            ' resource strings.
            optionStr &= CStr(IIf(optionStr = "", "", vbNewLine)) & "  2306デジタルフィルタオプション"
        End If

        If Module9768Option.IsDemandFuncEnabled() Then
            optionStr &= CStr(IIf(optionStr = "", "", vbNewLine)) & "  2354デマンド監視オプション"
        End If

        If Module9768Option.IsOptionHQEnabled() Then
            optionStr &= CStr(IIf(optionStr = "", "", vbNewLine)) & "  本部・本店仕様オプション"
        End If

        If Module9768Option.IsOptionToolBarEmphasis() Then
            optionStr &= CStr(IIf(optionStr = "", "", vbNewLine)) & "  ツールバー強調強化オプション"
        End If

        If Module9768Option.IsOptionDalleria() Then
            optionStr &= CStr(IIf(optionStr = "", "", vbNewLine)) & "  マルハンシステムオプション"
        End If

        If Module9768Option.IsOptionLockedLinkButton() Then
            optionStr &= CStr(IIf(optionStr = "", "", vbNewLine)) & "  認証付きリンクボタンオプション"
        End If

        ' 2303演算モジュール強化
        If Module9768Option.IsOptionAdvancedCalc() Then
            optionStr &= CStr(IIf(optionStr = "", "", vbNewLine)) & "  演算モジュール強化オプション"
        End If

        ' 2312アラーム一括操作
        If Module9768Option.IsOptionShowAlarmSetting() Then
            optionStr &= CStr(IIf(optionStr = "", "", vbNewLine)) & "  アラーム一括操作オプション"
        End If

        lblOption.Text = optionStr
        ' With no option enabled the label is hidden, but InitPosition still reserves its height.
        lblOption.Visible = (optionStr <> "")

    End Sub

    '''' <summary>
    '''' ｉｎｉｔpositionの再設定
    '''' </summary>
    '''' <remarks>
    ''''　initpositionの再設定
    '''' </remarks>
    Private Sub InitPosition()

        Dim yspace As Integer
        Dim pos As Integer

        yspace = 8
        pos = yspace + lblAppName.Top + lblAppName.Height
        _lblCopyright1_0.Top = pos
        pos += yspace + _lblCopyright1_0.Height
        lblOption.Top = pos
        pos += yspace + lblOption.Height
        cmdOK.Top = pos
        pos += yspace + cmdOK.Height
        ' Height minus the client height gives the border and title size, and adding pos makes the
        ' client area end 8 pixels below cmdOK; for example, Height 300, client 270 and pos 200
        ' give 230.
        Me.Height = Me.Height - Me.ClientRectangle.Height + pos

    End Sub

End Class
