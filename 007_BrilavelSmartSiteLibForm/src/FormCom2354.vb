' Shows and edits a 2354 unit's settings across a basic tab and an advanced tab. The basic tab
' holds ControlSetting and the record options; the advanced tab holds the FTP server, FTP client
' and SNTP client controls. The constructor loads each group from the Class2354 module and enables
' or disables controls from the module's capabilities, map-editor mode and recording state.
' CheckSetting validates the groups in tab order and jumps to a shared error exit that selects the
' failing tab. SaveSetting copies every group into new setting objects handed to the module. An
' FTP client test runs on a worker thread while the UI keeps pumping messages.
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.MainObject.Module2354
Imports Brilavel.SmartSite.Lib
Imports SmartSiteUtility

''' <summary>
''' ユニット2354の設定フォームクラス
''' </summary>
Public Class FormCom2354
    Inherits FormBase235x

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New(a_ComModule As Class235x, a_InMapEditor As Boolean)
        MyBase.New(a_ComModule, a_InMapEditor)

        'フォーム幅の設定
        ModuleFormTool.AutoScaleModeSetting(Me)

        'フォームの生成
        Call Me.InitializeComponent()

        'フォントの設定
        ModuleFormTool.DefaultFontSetting(Me)

        ' Captions come from resources here; the title is set here rather than at the end of the
        ' constructor.
        InitResources()

        '設定読込
        If Not ComModule Is Nothing Then
            Dim clsCom As Class2354 = CType(ComModule, Class2354)

            Me.ControlSetting.LoadSetting(Me.ComModule, Me.Setting, True, True)
            ' The record options are copied field by field into Control2354Record1 by
            ' Load2354RecordSetting.
            Me.Load2354RecordSetting(clsCom.Get2354RecordSetting())

            Me.ControlFtpServer1.LoadSetting(clsCom.GetFtpSetting())
            Me.ControlFtpClient1.LoadSetting(clsCom.GetFtpClientSetting())
            Me.ControlSntpClient1.LoadSetting(clsCom.GetSntpClientSetting())

            clsCom = Nothing

            If Me.ComModule.IsEnabledSendSettingNormal AndAlso Not Me.InMapEditor Then
                Me.ButtonOK.Text = (My.Resources.Form235x_Res.Res_Send)
                Me.ButtonOK.Enabled = Not Module9768Option.IsOptionHQEnabled()
            End If

            ' FTP and SNTP client support, and with it the test button, depends on what the module
            ' reports.
            Dim b_2354ForFtpClientAndSntpClient As Boolean = CType(Me.ComModule, Class2354).Is2354ForFtpClientAndSntpClient()

            If b_2354ForFtpClientAndSntpClient AndAlso Not Me.InMapEditor Then
                Me.ButtonFtpTest.Visible = True
            End If

            'バージョン確認にはフォームのクラスオブジェクトの情報を使う
            If Me.ComModule.Version = 0 AndAlso Me.InMapEditor Then
                ' A version-0 module in the map editor still gets the FTP and SNTP client controls
                ' enabled.
                b_2354ForFtpClientAndSntpClient = True
            End If

            Me.ControlFtpClient1.Enabled = b_2354ForFtpClientAndSntpClient
            Me.ControlSntpClient1.Enabled = b_2354ForFtpClientAndSntpClient
            ' The alarm data area is usable only when the module reports alarm data saving.
            Me.Control2354Record1.GroupAlarmDataArea.Enabled = CType(Me.ComModule, Class2354).Is2354AlarmDataSave()

            If Not Me.InMapEditor Then
                ' Outside the map editor, the FTP server settings are read-only, and the record
                ' settings are locked while the system manager is recording.
                Me.ControlFtpServer1.Enabled = False
                Me.Control2354Record1.Enabled = Not CType(Me.ComModule, ClassComModule).GetSystemManager().IsRecording
            End If
        End If

    End Sub

    ''' <summary>
    ''' フォーム上の設定を確認する
    ''' </summary>
    Protected Overrides Function CheckSetting() As Boolean
        Dim fc_control As Control = Nothing
        Dim fc_err As String = Nothing

        ' fc_tab follows the tab that owns the control under check, so the error exit can bring it
        ' into view.
        Dim fc_tab As TabPage = TabBasic

        'デジタル入力.2353タブ上の設定
        If Not Me.ControlSetting.CheckSetting(Me.ComModule, fc_control, fc_err) Then GoTo lbl_ErrorOccurred

        ' The FTP server, FTP client and SNTP checks all concern controls on the advanced tab.
        fc_tab = TabAdvanced

        If Not Me.ControlFtpServer1.CheckSetting(fc_control, fc_err) Then GoTo lbl_ErrorOccurred
        If Not Me.ControlFtpClient1.CheckSetting(Me.ComModule, fc_control, fc_err) Then GoTo lbl_ErrorOccurred
        If Not Me.ControlSntpClient1.CheckSetting(fc_control, fc_err) Then GoTo lbl_ErrorOccurred

        'IPアドレスか。
        If Me.ControlFtpClient1.IsNeedDNS() OrElse Me.ControlSntpClient1.IsNeedDNS() Then
            ' The DNS fields live in ControlSetting on the basic tab, and any DNS failure message
            ' is replaced by the resource text.
            fc_tab = TabBasic
            If Me.ControlSetting.CheckSettingDNS(fc_control, fc_err) = False Then
                fc_err = My.Resources.Form235x_Res.Res_ErrorDNS 'DNSサーバの設定を正しくしていただくと利用できます。
                GoTo lbl_ErrorOccurred
            End If
        End If

        Return True

' Shared failure exit: select the tab, show the message and focus the control if one was reported,
' since fc_control may be Nothing.
lbl_ErrorOccurred:

        Me.TabControl1.SelectedTab = fc_tab
        MsgBox(fc_err, MsgBoxStyle.Exclamation)
        If fc_control Is Nothing = False Then
            Call fc_control.Focus()
            If TypeOf fc_control Is TextBox Then
                ModuleString.FocusTextBox(CType(fc_control, TextBox))
            End If
        End If
        Return False

    End Function

    ''' <summary>
    ''' フォーム上の設定を保存する
    ''' </summary>
    Protected Overrides Function SaveSetting() As Boolean

        Me.ControlSetting.SaveSetting(Me.Setting)

        Dim clsCom As Class2354 = CType(ComModule, Class2354)

        ' Each group is written into a fresh object and passed to its module setter, in the order
        ' record, FTP server, FTP client, SNTP.
        Dim s_2354Record As New Class2354Record()
        Save2354RecordSetting(s_2354Record)
        clsCom.Set2354RecordSetting(s_2354Record)

        Dim s_Ftp As New ClassFtpSetting()
        Me.ControlFtpServer1.SaveSetting(s_Ftp)
        clsCom.SetFtpSetting(s_Ftp)

        Dim s_FtpClient As New ClassFtpClientSetting()
        Me.ControlFtpClient1.SaveSetting(s_FtpClient)
        clsCom.SetFtpClientSetting(s_FtpClient)

        Dim s_SntpClient As New ClassSntpClientSetting()
        Me.ControlSntpClient1.SaveSetting(s_SntpClient)
        clsCom.SetSntpClientSetting(s_SntpClient)

        Return True
    End Function

    ''' <summary>
    ''' COM2354の記録設定の読込
    ''' </summary>
    Private Sub Load2354RecordSetting(ByVal s As Class2354Record)
        With s
            Control2354Record1.CSVSave = .CsvSave
            Control2354Record1.MemoryFullStop = .MemoryFullStop
            Control2354Record1.AlarmAreaRate = .AlarmAreaRate
        End With
    End Sub

    ''' <summary>
    ''' COM2354の記録設定の保存
    ''' </summary>
    Private Sub Save2354RecordSetting(ByVal s As Class2354Record)

        s.CsvSave = Control2354Record1.CSVSave
        s.MemoryFullStop = Control2354Record1.MemoryFullStop
        s.AlarmAreaRate = Control2354Record1.AlarmAreaRate

    End Sub

    ''' <summary>
    ''' リソース情報からテキストを設定する
    ''' </summary>
    Private Sub InitResources()

        Me.Text = (My.Resources.Form235x_Res.Res_FormTitle)
        Group2354Record.Text = (My.Resources.Form235x_Res.Res_2354Record)
        TabBasic.Text = (My.Resources.Form235x_Res.Res_Basic)
        TabAdvanced.Text = (My.Resources.Form235x_Res.Res_Advanced)
        ButtonFtpTest.Text = (My.Resources.Form235x_Res.Res_ButtonFTPTest)

    End Sub

    ''' <summary>
    ''' Written by ThreadTest and read by the click handler only after the worker thread has ended.
    ''' </summary>
    Dim FtpClientTestMsg As String
    Dim Result As Boolean

    ''' <summary>
    ''' FTPクライアントのテスト動作のイベント（Res.FTPTestInfo）
    ''' </summary>
    Private Sub ButtonFtpTest_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonFtpTest.Click
        ' The test needs the whole form to validate and the user to confirm, and No is the default
        ' button.
        If Me.CheckSetting Then
            If MsgBox(My.Resources.Form235x_Res.Res_FTPTestInfo1 & vbCrLf & My.Resources.Form235x_Res.Res_FTPTestInfo2 & vbCrLf & vbCrLf & My.Resources.Form235x_Res.Res_FTPTestInfo3, MsgBoxStyle.Information Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                Dim controlEnable_wk() As Boolean = Nothing
                ' All controls are disabled, and their previous states are kept in
                ' controlEnable_wk so they can be restored afterwards.
                Call ModuleFormTool.ControlEnabled(Me, False, controlEnable_wk)

                System.Windows.Forms.Application.UseWaitCursor = True
                ' The UI thread polls IsAlive and calls DoEvents, so the window repaints while the
                ' test runs; the loop exits only when the thread finishes.
                Dim t As New System.Threading.Thread(AddressOf ThreadTest)
                t.Start()
                Do
                    If t.IsAlive = False Then
                        Exit Do
                    End If
                    System.Windows.Forms.Application.DoEvents()
                Loop
                System.Windows.Forms.Application.UseWaitCursor = False

                ' Result only chooses the icon, and FtpClientTestMsg is shown either way.
                If Result Then
                    MsgBox(FtpClientTestMsg, MsgBoxStyle.OkOnly)
                Else
                    MsgBox(FtpClientTestMsg, MsgBoxStyle.Exclamation)
                End If

                Call ModuleFormTool.ControlEnabled(Me, True, controlEnable_wk)
            End If
        End If
    End Sub

    Private Sub ThreadTest()
        Try
            ' An exception becomes a failed result carrying the exception's message, so the
            ' handler always has text to show.
            Result = CType(ComModule, Class2354).FtpClientTest(FtpClientTestMsg)
        Catch ex As Exception
            Result = False
            FtpClientTestMsg = ex.Message
        End Try
    End Sub
End Class
