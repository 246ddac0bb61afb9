' Lets the user edit demand-monitoring settings and mail settings for the module behind ComModule,
' then sends them on a background ClassSend worker. The constructor reads DemandOptionSetting and
' the mail settings from ComModule, imports a 9688 config.txt once if the stored setting says it
' has not been done, and fills the tabs. Leaving a tab validates it. OK runs MakeSaveSettings over
' every tab, hands the settings to ComModule, may upgrade the module, disables the form and starts
' ClassSend. ClassSend raises SendCompleted at the end, which re-enables the form.
' DemandOptionSetting, MailSetting, MailAdrList and MailMemberList are changed in place by the
' Make* methods, and fSendTest and fDNSchange are copied into ClassSend when it is built.
Imports Brilavel.SmartSite
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.LibForm

Friend Class FormDemandOption

    ''' <summary>
    ''' Worker that sends the saved settings to the module on its own thread, so the form stays
    ''' responsive during the reboot wait and the test mail. Its flags are copied in by the
    ''' constructor, so the form may change its own fields once the worker exists.
    ''' </summary>
    Private Class ClassSend
        ''' <summary>
        ''' Status holds {Stat, ResultCode}: the first failing communication status (1 when every
        ''' send succeeded) and the numeric reply to the test-mail command, or 0 when there was
        ''' none.
        ''' </summary>
        Public Event SendCompleted(ByVal sender As ClassSend, ByVal Status() As Object, ByVal fTest As Boolean)

        Dim Fdo As FormDemandOption
        Dim ComModule As MainObject.Class2354
        ''' <summary>
        ''' fNeedReboot comes from the form's fDNSchange, so only a confirmed DNS change reboots the
        ''' module.
        ''' </summary>
        Dim fSendTest As Boolean
        Dim fNeedReboot As Boolean

        Public Sub New(ByVal Obj As FormDemandOption, ByVal a_ComModule As MainObject.Class2354, ByVal _fSendTest As Boolean, ByVal _fNeedReboot As Boolean)
            Fdo = Obj
            ComModule = a_ComModule
            fSendTest = _fSendTest
            fNeedReboot = _fNeedReboot
        End Sub
        ''' <summary>
        ''' Returns at once. The thread is not joined or kept, and completion is known only through
        ''' SendCompleted.
        ''' </summary>
        Public Sub Start()
            Dim th As New Threading.Thread(AddressOf ThreadSend)
            th.Start()
        End Sub
        ''' <summary>
        ''' Runs on the worker thread and does every step with one open communication index. It
        ''' sends the demand setting, sends the LAN parameters, may reboot, may run the mail test,
        ''' closes the index, and only then reports. Message boxes for the test result are shown
        ''' from this thread, before SendCompleted is raised.
        ''' </summary>
        Private Sub ThreadSend()
            Dim Stat As Integer
            Dim StrResut As String = Nothing
            Dim MsgText As String
            ' The same Index is used by every call below and released by CloseComm after all of
            ' them.
            Dim Index As Object = ComModule.OpenComm(Nothing)
            Stat = ComModule.SendDemandSetting(Index)
            ' The LAN parameters are sent either way, but Stat keeps the first failing status, and
            ' both the test mail and the completion event go by it.
            Dim StatLan As Integer = ComModule.SendTo2300_LanParameter(Index)
            If Stat = 1 Then Stat = StatLan
            ' The 12-second sleep gives the rebooted module time to come back before the test-mail
            ' commands use the same index.
            If fNeedReboot Then
                ComModule.SendTo2300_RebootOne(Index)
                Threading.Thread.Sleep(12000)
            End If

            ' With no test, or after a failed send, StrResut stays Nothing, so ResultCode ends up
            ' 0.
            If (Stat = 1) And (fSendTest) Then
                ' The identity query runs first with the module's usual timeout. The test-mail
                ' command passes 92000 in that same argument position, and its reply in StrResut
                ' decides the message.
                ComModule.GetAsciiCommand(Index, "*idn?", StrResut, 0, ComModule.TimeoutMs, 0, True)
                ComModule.GetAsciiCommand(Index, ":DEMANDTESTMAIL", StrResut, 0, 92000, 0, True)
                ' In simulation the reply is forced to "1", so the success path is taken without a
                ' module.
                If ModuleSystem.SIMULATION Then StrResut = "1"
                If Stat <> 1 Then
                    MsgBox(MainObject.CommDriver.GetCommStatusMessage(Stat), MsgBoxStyle.Exclamation)
                Else
                    If StrResut = "1" Then
                        MsgBox("メモリモジュールは、メールサーバへ正常に接続できました")
                    Else
                        ' ErrNum and ErrMsg are parallel arrays: the reply code is looked up in
                        ' ErrNum, and the text at the same position is used. For example, a reply
                        ' of "0" picks the first text. A code that is not in the table leaves
                        ' Detail empty.
                        Dim ErrNum() As Integer = {0, 10, 11, 12, 13, 14, 15, 16, 17, 30, 31, 32, 33, 34, 35, 36, 37, 38, 39}
                        Dim ErrMsg() As String = {"送信先アドレスがありませんでした", _
                                                 My.Resources.FormMail_Res.Res_ERR_POP_SOCKET, _
                                                 My.Resources.FormMail_Res.Res_ERR_POP_IP, _
                                                  My.Resources.FormMail_Res.Res_ERR_POP_CONNECT, _
                                                  My.Resources.FormMail_Res.Res_ERR_POP_TMOUT, _
                                                  My.Resources.FormMail_Res.Res_ERR_POP_SEND, _
                                                  My.Resources.FormMail_Res.Res_ERR_POP_USER, _
                                                  My.Resources.FormMail_Res.Res_ERR_POP_PASSW, _
                                                  My.Resources.FormMail_Res.Res_ERR_POP_QUIT, _
                                                  My.Resources.FormMail_Res.Res_ERR_SMTP_SOCKET, _
                                                  My.Resources.FormMail_Res.Res_ERR_SMTP_IP, _
                                                  My.Resources.FormMail_Res.Res_ERR_SMTP_CONNECT, _
                                                  My.Resources.FormMail_Res.Res_ERR_SMTP_TMOUT, _
                                                  My.Resources.FormMail_Res.Res_ERR_SMTP_SEND, _
                                                  My.Resources.FormMail_Res.Res_ERR_SMTP_HELO, _
                                                  My.Resources.FormMail_Res.Res_ERR_SMTP_MAIL, _
                                                  My.Resources.FormMail_Res.Res_ERR_SMTP_RCPTTO, _
                                                  My.Resources.FormMail_Res.Res_ERR_SMTP_DATA, _
                                                  My.Resources.FormMail_Res.Res_ERR_SMTP_QUIT}

                        Dim Detail As String = ""
                        ' The Try also catches replies that IsNumeric accepts but CInt cannot
                        ' convert; those end with no detail text.
                        If IsNumeric(StrResut) Then
                            Try
                                Dim ErrCode As Integer = CInt(StrResut)
                                For i = 0 To ErrNum.GetUpperBound(0)
                                    If ErrNum(i) = ErrCode Then
                                        Detail = ErrMsg(i)
                                        Exit For
                                    End If
                                Next
                            Catch ex As Exception

                            End Try
                        End If
                        ' The generic failure text is always shown, and the matched detail is
                        ' added after a blank line when one was found.
                        MsgText = "2354に接続できませんでした"
                        If Detail <> "" Then MsgText &= vbCrLf & vbCrLf & Detail
                        MsgBox(MsgText, MsgBoxStyle.Exclamation)
                    End If
                End If
            End If
            ' The index is closed before the completion event, so the handler runs after
            ' communication has ended.
            ComModule.CloseComm(Index)

            Dim ResultCode As Integer = 0
            ' A reply such as "1" becomes 1, a non-numeric or missing reply stays 0, and
            ' SendCompleted reads this as Status(1).
            If IsNumeric(StrResut) Then ResultCode = CInt(StrResut)
            ' The result goes through ModuleSystem.ExecMainThread instead of being raised here,
            ' because the form's handler re-enables controls.
            ModuleSystem.ExecMainThread(AddressOf Me.RaiseEventSendCompleted, New Object() {Stat, ResultCode}, True)


        End Sub
        ''' <summary>
        ''' Adds the worker itself and the copied test flag, so the handler can unhook itself and
        ''' choose which message to show.
        ''' </summary>
        Private Sub RaiseEventSendCompleted(ByVal Status() As Object)
            RaiseEvent SendCompleted(Me, Status, fSendTest)
        End Sub
    End Class

    ''' <summary>
    ''' Index 0 (TAB_MAIL) and 1 (TAB_LIGHT) are only used as case labels in
    ''' TabControl1_Deselecting. Tabs 2 to 4 are written there as plain numbers.
    ''' </summary>
    Const TAB_MAIL As Integer = 0
    Const TAB_LIGHT As Integer = 1
    Const TAB_2342 As Integer = 2
    Dim ComModule As MainObject.Class2354
    ''' <summary>
    ''' Parent module ID taken from the 9688 config (Param(2)). When it is not empty, Combo2304Set
    ''' selects that module over the stored member, and it must convert with CInt.
    ''' </summary>
    Dim Selected2304ID As String = ""
    Dim DemandOptionSetting As MainObject.Module2354.Class2354DemandSetting
    ''' <summary>
    ''' Working copy of the 48 demand-2 values edited by DialogDemand48Value. It reaches
    ''' DemandOptionSetting only when MakeDemandSetting copies it back.
    ''' </summary>
    Dim ListDemand2Value48 As List(Of Integer)

    ''' <summary>
    ''' Parallel to Combo2304's items, so Combo2304.SelectedIndex indexes this list directly.
    ''' </summary>
    Dim List2304 As List(Of MainObject.ClassMeasMember)

    Dim SystemManager As MainObject.ClassSystemManager
    'Mail	
    Dim TextConnectMail() As TextBox
    Dim RadioAuth() As RadioButton
    Dim MailAdrList As New List(Of String)
    Dim MailSetting As MainObject.Module235x.ClassMailSetting = Nothing
    Dim MailMemberList As New List(Of MainObject.Module235x.ClassMailMemberSetting)
    ''' <summary>
    ''' Set only for the length of ButtonMailTest_Click's call to ButtOK_Click. ClassSend takes its
    ''' copy in that call.
    ''' </summary>
    Dim fSendTest As Boolean = False
    ''' <summary>
    ''' Set by SaveMailStandard after the user confirms a DNS change. It is cleared only after a
    ''' successful send, so a failed send keeps requesting the reboot.
    ''' </summary>
    Dim fDNSchange As Boolean = False
    ''' <summary>
    ''' Raised while ControlEnabled has the controls disabled for a send, and cleared when they are
    ''' restored.
    ''' </summary>
    Dim DisableFormClose As Boolean
    Dim SendAdrList As New List(Of String)
    ''' <summary>
    ''' Point.Empty means no drag is pending. MouseDown sets it only when the press lands on an
    ''' item.
    ''' </summary>
    Dim ListViewMouseDownPoint As Point = Point.Empty
    ''' <summary>
    ''' The order matters. RadioAuth must exist before SetMailSettings indexes it.
    ''' DemandOptionSetting must be fetched before InitDemandSettings writes into it. The combo
    ''' items added by LoadInitSetting must exist before SetParameter selects index 0.
    ''' </summary>
    Public Sub New(ByVal a_ComModule As MainObject.Class2354, ByVal Path9688 As String)
        InitializeComponent()
        Call InitResource()
        ComModule = a_ComModule
        SystemManager = ComModule.GetSystemManager
        LoadInitSetting(a_ComModule)
        PanelModeSelect.Visible = False
        Setting2332.Visible = PanelModeSelect.Visible
        Call ControlLayoutChange(PanelModeSelect.Visible)
        PanelDemandInterval.Visible = False
        ControlIpAddress.Enabled = False
        ControlSubNetMask.Enabled = False
        ControlGateway.Enabled = False
        ChkChangeDNS.Checked = False
        ControlDNS.Enabled = False

        ' RadioAuth's positions are the stored AuthType values: 0 none, 1 SMTP, 2 POP.
        ' SetMailSettings and SaveMailStandard both map through this array.
        ReDim RadioAuth(2)
        RadioAuth(0) = RadioNothing
        RadioAuth(1) = RadioSMTP
        RadioAuth(2) = RadioPOP
        For i = 0 To RadioAuth.GetUpperBound(0)
            AddHandler RadioAuth(i).CheckedChanged, AddressOf RadioAuth_CheckedChange
        Next
        DemandOptionSetting = ComModule.GetDemandOptionSetting

        ' The List constructor copies the array, so edits in the 48-value dialog do not touch the
        ' setting until OK or the tab check.
        ListDemand2Value48 = New List(Of Integer)(DemandOptionSetting.Demand2Value48)

        ' The 9688 import runs only while the stored setting has not recorded that it was done.
        ' InitDemandSettings sets the flag even when no file is found.
        If Not DemandOptionSetting.fGet9688Setting Then
            Call InitDemandSettings(Path9688)
        End If

        ' SetParameter first loads the values into the controls. The later calls then derive
        ' enabled states and time-span selections from those controls.
        Call SetParameter()
        Call Demand2Setting()
        Call InitDemandExtend()
        Call ChangeDemandUse()
        Call SetMailSettings()
        Call SettingControlDemand()
    End Sub
    ''' <summary>
    ''' Builds two half-hour lists of seconds and "HH:mm" text. The start list runs from 0 (00:00)
    ''' to 84600 (23:30), 48 rows. The end list runs from 1800 (00:30) to 23:30 and then adds 86400
    ''' as "24:00", also 48 rows. Using seconds as ValueMember lets MakeDemandSetting compare start
    ''' and end as plain integers.
    ''' </summary>
    Private Sub InitDemandExtend()
        Dim dt As New System.Data.DataTable
        dt.Columns.Add("Seconds", GetType(Integer))
        dt.Columns.Add("TimeString", GetType(String))
        Dim ValueSec As Integer = 0
        Dim dttmp As DateTime
        While ValueSec < (24 * 60 * 60)
            ' Seconds become ticks of 100 ns, so 1800 gives 18,000,000,000 ticks, which is 00:30
            ' on day one. DateTime cannot show 24:00, which is why that row is added by hand.
            dttmp = New DateTime(ValueSec * 10000000L)
            dt.Rows.Add(ValueSec, dttmp.ToString("HH:mm"))
            ValueSec += (30 * 60)
        End While
        With Me.ComboTimeSpan1
            .ValueMember = dt.Columns(0).ColumnName
            .DisplayMember = dt.Columns(1).ColumnName
            .DataSource = dt
        End With
        dt = New System.Data.DataTable
        dt.Columns.Add("Seconds", GetType(Integer))
        dt.Columns.Add("TimeString", GetType(String))
        ValueSec = (30 * 60)
        Dim dttmp2 As DateTime
        While ValueSec < (24 * 60 * 60)
            dttmp2 = New DateTime(ValueSec * 10000000L)
            dt.Rows.Add(ValueSec, dttmp2.ToString("HH:mm"))
            ValueSec += (30 * 60)
        End While
        dt.Rows.Add(24 * 60 * 60, "24:00")
        With Me.ComboTimeSpan2
            .ValueMember = dt.Columns(0).ColumnName
            .DisplayMember = dt.Columns(1).ColumnName
            .DataSource = dt
        End With

        With DemandOptionSetting
            If .IsDemand2Value48 Then Me.Radio30min.Checked = True
            If .DemandTimeSpan Then Me.RadioTimeSpan.Checked = True
            ' If assigning the stored start throws, 00:00 is selected instead. The end falls back
            ' to 24:00 the same way, and also when the stored end is not in the list.
            Try
                Me.ComboTimeSpan1.SelectedValue = .Demand1TimeSpanStart
            Catch ex As Exception
                Me.ComboTimeSpan1.SelectedValue = 0
            End Try
            Try
                Me.ComboTimeSpan2.SelectedValue = .Demand1TimeSpanEnd
                If Me.ComboTimeSpan2.SelectedIndex = -1 Then Me.ComboTimeSpan2.SelectedValue = 86400
            Catch ex As Exception
                Me.ComboTimeSpan2.SelectedValue = 86400 '86400秒は 24:00のこと
            End Try
        End With
    End Sub
    ''' <summary>
    ''' SaveSetting runs before the version check, so the settings are already handed to ComModule
    ''' even when the upgrade is declined and nothing is sent.
    ''' </summary>
    Private Sub ButtOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtOK.Click

        If Not SaveSetting() Then Exit Sub
        ' VerCheck is True when the module lacks demand support. Sending then continues only if
        ' CommVerUpper finishes the upgrade.
        If VerCheck() AndAlso Not CommVerUpper() Then Exit Sub

        ' The current fSendTest and fDNSchange are captured here. The controls are disabled before
        ' Start, so the user cannot change settings while the worker runs.
        Dim cs As New ClassSend(Me, ComModule, fSendTest, fDNSchange)
        AddHandler cs.SendCompleted, AddressOf SendCompleted
        Call ControlEnabled(False)
        cs.Start()

    End Sub
    ''' <summary>
    ''' Handles the worker's result: it unhooks itself, so each ClassSend reports once, and it
    ''' restores the controls disabled in ButtOK_Click.
    ''' </summary>
    Private Sub SendCompleted(ByVal sender As ClassSend, ByVal Status() As Object, ByVal fTest As Boolean)

        Dim Stat As Integer = CInt(Status(0))

        RemoveHandler sender.SendCompleted, AddressOf SendCompleted
        Call ControlEnabled(True)

        If Stat = 1 Then
            If Not fTest Then
                MsgBox(MainObject.CommDriver.GetCommStatusMessage(Stat))
            Else
                ' After a test, success is reported only when the test reply was also 1. Failed
                ' test replies were already shown by the worker.
                If CInt(Status(1)) = 1 Then MsgBox("テストメールを送信しました")
            End If
            ' A completed send has applied any DNS change, so the next send will not reboot unless
            ' the DNS changes again.
            fDNSchange = False
        Else
            MsgBox(MainObject.CommDriver.GetCommStatusMessage(Stat), MsgBoxStyle.Exclamation)
        End If

        fSendTest = False

    End Sub
    ''' <summary>
    ''' MakeSaveSettings returns the names of the failed tabs. Settings go to ComModule only when
    ''' every tab passed, so nothing is stored after a partial failure.
    ''' </summary>
    Private Function SaveSetting() As Boolean
        Dim ErrText As String = ""
        ErrText = MakeSaveSettings(ErrText)
        If ErrText Is Nothing Or ErrText = "" Then
            ComModule.SetDemandOptionSetting(DemandOptionSetting)
            ComModule.SetMailSetting(MailAdrList, MailSetting, MailMemberList, ControlGateway.ToString)
            Return True
        Else
            MsgBox("以下のタブの入力値を確認してください" & vbCrLf & vbCrLf & ErrText, MsgBoxStyle.Exclamation)
            Return False
        End If

    End Function
    Private Sub ButtCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtCancel.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Prompts until the input is empty (also the result of Cancel), over 50 characters is refused,
    ''' or CheckMailAddressString accepts it. A refused entry is offered again for editing.
    ''' Addresses are not checked for duplicates.
    ''' </summary>
    Private Sub ButtonAdd_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonAdd.Click
        Dim s As String = ""
        Do
            s = InputBox(My.Resources.FormMail_Res.Res_InputMailAdr, , s)
            If s = "" Then Exit Sub
            If Len(s) > 50 Then
                MsgBox(My.Resources.FormMail_Res.Res_AddMailAdrError, MsgBoxStyle.Exclamation)
            ElseIf CheckMailAddressString(s) = False Then
                MsgBox("入力に誤りがあります", MsgBoxStyle.Exclamation)
            Else
                Exit Do
            End If
        Loop
        AddMailAdr(s)
    End Sub
    Private Sub ButtonDel_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonDel.Click
        If ListViewAddress.SelectedItems.Count = 0 Then Exit Sub
        ' Only a Yes answer deletes. MailAdrList is rebuilt from the list view later, in
        ' MakeMailSetting.
        If MsgBox("選択したアドレスを削除しますか？", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
        Call RemoveMailAdr(ListViewAddress.SelectedItems)
    End Sub
    ''' <summary>
    ''' Runs the normal OK path with the test flag raised. fSendTest can be reset right after,
    ''' because the worker has already copied it, or the path stopped before creating one.
    ''' </summary>
    Private Sub ButtonMailTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonMailTest.Click
        If MsgBox("メール送信テストを行いますか", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        fSendTest = True
        Call ButtOK_Click(Nothing, Nothing)
        fSendTest = False
    End Sub
    ''' <summary>
    ''' Shared by all three authentication radios. PanelNothing is disabled only while "none" is
    ''' checked, and PanelSMTP only while SMTP is checked, so with POP selected both stay enabled.
    ''' </summary>
    Private Sub RadioAuth_CheckedChange(ByVal sender As System.Object, ByVal e As System.EventArgs)

        PanelNothing.Enabled = Not RadioAuth(0).Checked
        PanelSMTP.Enabled = Not RadioAuth(1).Checked
    End Sub
    Private Sub Demand2Use_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Demand2Use.CheckStateChanged
        Call Demand2Setting()
        ControlDemand1.ChangeDemandUseColumn(Demand2Use.Checked)
        ControlDemand2.ChangeDemandUseColumn(Demand2Use.Checked)
        ControlDemand3.ChangeDemandUseColumn(Demand2Use.Checked)
        ' The time-span group appears only when the module supports it and demand 2 is in use.
        Me.GroupExtend.Visible = (ComModule.IsEnabledVersion2354DemandTimeSpan AndAlso Demand2Use.Checked)
    End Sub
    Private Sub CheckDemandUse_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckDemandUse.CheckedChanged
        Call ChangeDemandUse()
    End Sub
    ''' <summary>
    ''' Shared by the three mode radios: the time-span panel follows RadioTimeSpan, and the 48-value
    ''' button follows Radio30min.
    ''' </summary>
    Private Sub CheckTimeSpan_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioNormal.CheckedChanged, RadioTimeSpan.CheckedChanged, Radio30min.CheckedChanged
        Me.PanelTimeSpan1.Enabled = Me.RadioTimeSpan.Checked
        Me.Button30min.Enabled = Me.Radio30min.Checked
    End Sub
    Private Sub Button30min_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button30min.Click
        ' The dialog gets the working list and demand value 2 as an integer. Any edits it makes
        ' reach the setting only through MakeDemandSetting.
        Dim fm As New DialogDemand48Value(ListDemand2Value48, CInt(DemandOptionSetting.DemandValue(1)))
        fm.ShowDialog()
        fm.Dispose()
    End Sub
    ''' <summary>
    ''' Validates the tab being left and keeps the user on it when validation fails. Index 0 runs
    ''' MakeDemandSetting and index 1 MakeMailSetting, which also write the settings and may ask
    ''' about a DNS change. Indexes 2 to 4 check ControlDemand1 to 3.
    ''' </summary>
    Private Sub TabControl1_Deselecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles TabControl1.Deselecting
        Dim ret As Boolean = True
        Select Case TabControl1.SelectedIndex
            Case TAB_MAIL
                ret = MakeDemandSetting()
            Case TAB_LIGHT
                ret = MakeMailSetting()
            Case 2
                ret = ControlDemand1.ErrChecker()
            Case 3
                ret = ControlDemand2.ErrChecker()
            Case 4
                ret = ControlDemand3.ErrChecker()
        End Select

        If Not ret Then
            e.Cancel = True
        End If

    End Sub

    Private Sub ChkChangeDNS_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkChangeDNS.CheckedChanged
        ControlDNS.Enabled = ChkChangeDNS.Checked
    End Sub

    Private Sub ChangeDemandUse()
        PanelDemandSet.Enabled = (CheckDemandUse.Checked)
    End Sub
    ''' <summary>
    ''' Only the False case moves the interval panel and the 2304 button; True keeps the designer
    ''' positions.
    ''' </summary>
    Private Sub ControlLayoutChange(ByVal f As Boolean)
        If f = False Then
            PanelDemandInterval.Location = New System.Drawing.Point(17, 20)
            Setting2304.Location = New System.Drawing.Point(6, 55)
        End If
    End Sub
    ''' <summary>
    ''' Adds the two interval choices whose indexes 0 and 1 are stored as Interval, and shows the
    ''' module's ID and comment.
    ''' </summary>
    Private Sub LoadInitSetting(ByVal ComInfo As MainObject.Class235x)
        Dim textMin() As String = {"1分", "5分"}
        COMIDBox.Text = CStr(ComInfo.ComID)
        ComboDemandInterval.Items.AddRange(textMin)
        ComboDemandInterval.SelectedIndex = 0
        TextComment.Text = ComInfo.ModuleComment
    End Sub
    Private Sub Demand2Setting()
        Dim sw As Boolean = Demand2Use.Checked
        Me.LabelDemand2.Enabled = sw
        Me.DemandValue2.Enabled = sw
        Me.Label1.Enabled = sw
    End Sub

    ''' <summary>
    ''' Collects every enabled measurement member of modules whose ModuleType is 3, in module and
    ''' member order. Combo2304 shows this list in the same order.
    ''' </summary>
    Private Function Get2304List(ByVal ComModule As MainObject.Class235x) As List(Of MainObject.ClassMeasMember)
        Dim List2304 As New List(Of MainObject.ClassMeasMember)
        For Each obj In ComModule.GetAllMeasModule
            For i = 0 To obj.MeasMember.GetUpperBound(0)
                If obj.MeasMember(i).Enabled Then
                    If obj.ModuleType = 3 Then
                        List2304.Add(obj.MeasMember(i))
                    End If
                End If
            Next
        Next
        Return List2304
    End Function
    ''' <summary>
    ''' Each control gets its index, the module and the current demand-2 state, and loads its own
    ''' tab's stored settings.
    ''' </summary>
    Private Sub SettingControlDemand()
        Me.ControlDemand1.LoadSetting((0), ComModule, Demand2Use.Checked, DemandOptionSetting.TabMailSetting)
        Me.ControlDemand2.LoadSetting((1), ComModule, Demand2Use.Checked, DemandOptionSetting.TabLightSetting)
        Me.ControlDemand3.LoadSetting((2), ComModule, Demand2Use.Checked, DemandOptionSetting.Tab2342Setting)
    End Sub

    Private Sub SetParameter()

        With DemandOptionSetting
            DemandValue1.Text = CStr(.DemandValue(0))
            DemandValue2.Text = CStr(.DemandValue(1))
            Demand2Use.Checked = .Demand2Use
            If .IsPulse = True Then
                Radio2304.Checked = True
                Radio2332.Checked = False
            Else
                Radio2304.Checked = False
                Radio2332.Checked = True
            End If
            CheckDemandUse.Checked = .OptionEnabled

            ComboDemandInterval.SelectedIndex = 0
            If Radio2304.Checked Then
                ' A stored pulse member is resolved through SystemManager. With none stored, the
                ' combo is still filled but left unselected, unless the 9688 ID picks one.
                If .Member Is Nothing OrElse .Member.Count = 0 Then
                    Call Combo2304Set(Nothing)
                Else
                    Call Combo2304Set(SystemManager.GetSaveLoadObject(.Member(0)))
                End If
            End If
            TextVT.Text = CStr(.Vt)
            TextCT.Text = CStr(.Ct)
        End With

    End Sub
    ''' <summary>
    ''' After GetMailSetting, a Nothing MailSetting ends loading and leaves the mail tab and address
    ''' list at their designer state.
    ''' </summary>
    Private Sub SetMailSettings()
        Call ComModule.GetMailSetting(MailAdrList, MailSetting, MailMemberList)

        If (MailSetting Is Nothing) Then Exit Sub

        With MailSetting
            SMTPServerName.Text = .SmtpServer
            SMTPPort.Value = CDec(.SmtpPortNo)
            ComMailAdr.Text = .MailAdr2353
            MailTitle.Text = .MailTitle
            ' An AuthType outside 0 to 2 throws on the array index and is ignored, leaving the
            ' radios as they were.
            Try
                RadioAuth(.AuthType).Checked = True
            Catch ex As Exception

            End Try
            UserName.Text = .UserName
            Password.Text = .Password
            POPServerName.Text = .PopServer
            POPPortNo.Value = CDec(.PopPortNo)
            ' IP address and subnet come from the module's LAN setting, and the gateway from
            ' ComModule.Gateway. These controls only show the values; only DNS can be made
            ' editable.
            ControlIpAddress.Init(ComModule.GetSetting.Lan.IpAddress)
            ControlSubNetMask.Init(ComModule.GetSetting.Lan.SubNet)
            ControlDNS.Init(.DNSServer)
            ' An empty stored DNS checks ChkChangeDNS, and its handler then enables the DNS
            ' control so a value can be entered.
            If ControlDNS.ToString Is Nothing OrElse ControlDNS.ToString = "" Then
                ChkChangeDNS.Checked = True
            End If
            ControlGateway.Init(ComModule.Gateway)
        End With

        If MailAdrList Is Nothing Then Exit Sub

        For i = 0 To MailAdrList.Count - 1
            ListViewAddress.Items.Add(MailAdrList.Item(i))
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the 2304 list and combo, then selects the entry whose parent ID and member index
    ''' both match Member. A non-empty Selected2304ID replaces Member with the last member under
    ''' that parent ID. If no member results, nothing is selected.
    ''' </summary>
    Private Sub Combo2304Set(ByVal Member As MainObject.ClassMeasMember)

        List2304 = Get2304List(ComModule)
        If List2304 Is Nothing Then Exit Sub

        Combo2304.Items.Clear()

        Dim iSel As Integer = -1
        For i = 0 To List2304.Count - 1
            Combo2304.Items.Add(List2304(i).FullName)

            If Selected2304ID <> "" Then
                If List2304(i).Parent.ID = CInt(Selected2304ID) Then
                    Member = List2304(i)
                End If
            End If
        Next i

        If Member Is Nothing Then Exit Sub

        ' When several entries match, the last one wins.
        For i = 0 To List2304.Count - 1
            If (Member.Parent.ID = List2304(i).Parent.ID) AndAlso (Member.MeasMemberIndex = List2304(i).MeasMemberIndex) Then
                iSel = i
            End If
        Next

        Combo2304.SelectedIndex = iSel
        Exit Sub

    End Sub
    ''' <summary>
    ''' Accepts only a non-empty string of digits (with dots when UseDecimal is True) that does not
    ''' start or end with a dot and is not zero. For example, "12.5" passes with decimals and fails
    ''' without, ".5" and "5." fail, "0" and "0.00" fail on the zero test, and "1.2.3" passes the
    ''' patterns but fails when CSng throws.
    ''' </summary>
    Private Function TextChecker(ByVal StringObj As String, ByVal UseDecimal As Boolean) As Boolean
        '空を選択したら

        If (StringObj Is Nothing OrElse Trim(StringObj) = "") Then Return False

        '整数のみ許可する場合に、整数以外に変換できるならNG
        If (UseDecimal = False) Then
            If (System.Text.RegularExpressions.Regex.IsMatch(StringObj, "[^0-9]+") = True) Then Return False
        End If

        If (System.Text.RegularExpressions.Regex.IsMatch(StringObj, "[^0-9.]+") = True) Then Return False
        If System.Text.RegularExpressions.Regex.IsMatch(StringObj, "^[.]") Or System.Text.RegularExpressions.Regex.IsMatch(StringObj, "[.]$") Then Return False

        Try
            If CSng(StringObj) = 0.0 Then
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function
    ''' <summary>
    ''' All five checks run even after a failure, so the message lists every bad tab. A custom tab's
    ''' settings are copied into DemandOptionSetting only when its own check passes. The first two
    ''' checks show their own message boxes as well.
    ''' </summary>
    Private Function MakeSaveSettings(ByVal ErrText As String) As String
        If Not MakeDemandSetting() Then ErrText &= "・基本設定タブ" & vbCrLf
        If Not MakeMailSetting() Then ErrText &= "・メール基本設定タブ" & vbCrLf


        If Not ControlDemand1.ErrChecker() Then
            ErrText &= "・デマンドメールの設定タブ" & vbCrLf
        Else
            DemandOptionSetting.TabMailSetting = ControlDemand1.GetDemandSetting
        End If

        If Not ControlDemand2.ErrChecker() Then
            ErrText &= "・警告灯の設定タブ" & vbCrLf
        Else
            DemandOptionSetting.TabLightSetting = ControlDemand2.GetDemandSetting
        End If

        If Not ControlDemand3.ErrChecker Then
            ErrText &= "・2342出力モジュールの設定タブ" & vbCrLf
        Else
            DemandOptionSetting.Tab2342Setting = ControlDemand3.GetDemandSetting
        End If
        Return ErrText
    End Function
    ''' <summary>
    ''' アドレスリストに、指定されたメールアドレスを追加します
    ''' </summary>
    ''' <param name="s"></param>
    ''' <remarks></remarks>
    Private Sub AddMailAdr(ByVal s As String)
        ListViewAddress.Items.Add(s)
    End Sub
    ''' <summary>
    ''' 指定された複数のメールアドレスを、アドレスリストから削除します
    ''' </summary>
    ''' <param name="Items"></param>
    ''' <remarks></remarks>
    Private Sub RemoveMailAdr(ByVal Items As ListView.SelectedListViewItemCollection)
        For Each item As ListViewItem In Items
            item.Remove()
        Next item
    End Sub

    ''' <summary>
    ''' 指定されたメールアドレスが、登録されている宛先を検索します
    ''' </summary>
    ''' <param name="Adr">検索するメールアドレス文字列</param>
    ''' <returns>存在すれば登録されているインデックス番号、なければ－１が返ります</returns>
    ''' <remarks></remarks>
    Private Function SearchSendAdrListIndex(ByVal Adr As String) As Integer
        ' Linear search by exact string match. The first index wins, so duplicates after it are
        ' never returned.
        For i = 0 To SendAdrList.Count - 1
            If SendAdrList(i) = Adr Then Return i
        Next
        Return -1
    End Function

    ''' <summary>
    ''' テスト・本メール送信用アドレスリストを作成します
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakeAdrListForSend() As Boolean
        ' Rebuilt from the demand-mail tab's entries each time, in their order. It never fails, so
        ' the caller's False branch is not taken.
        SendAdrList.Clear()

        For i = 0 To DemandOptionSetting.TabMailSetting.Count - 1
            SendAdrList.Add(DemandOptionSetting.TabMailSetting(i).MailAdr)
        Next
        Return True
    End Function
    ''' <summary>
    ''' デマンド設定を構築します
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakeDemandSetting() As Boolean
        ' With demand monitoring off, only OptionEnabled is cleared. The other stored values are
        ' kept and nothing is validated.
        If CheckDemandUse.Checked = False Then
            DemandOptionSetting.OptionEnabled = False
            Return True
        End If

        If TextChecker(DemandValue1.Text, True) = False Then
            MsgBox("デマンド値1の値を確認してください", MsgBoxStyle.Exclamation)
            Return False
        End If

        'CH1が1のときは、CH2を使わない設定のときは判定しません
        If Demand2Use.Checked = True Then
            '入力値がデマンド設定としてでまんどの条件を満たしていない場合
            If TextChecker(DemandValue2.Text, True) = False Then
                MsgBox("デマンド値2の値を確認してください", MsgBoxStyle.Exclamation)
                Return False
            End If
            If RadioTimeSpan.Checked = True Then
                ' Start must be strictly before end, both in seconds. For example, 3600 (01:00) to
                ' 1800 (00:30) is rejected, and 0 to 86400 covers the whole day.
                If CInt(ComboTimeSpan1.SelectedValue) >= CInt(ComboTimeSpan2.SelectedValue) Then
                    MsgBox("デマンド1を使用する時間帯の設定を確認してください", MsgBoxStyle.Exclamation)
                    Return False
                End If
            End If

        End If

        '入力値がデマンド設定としてVT比の条件を満たしていない場合
        If TextChecker(TextVT.Text, False) = False Then
            MsgBox("VT比の値を確認してください", MsgBoxStyle.Exclamation)
            Return False
        End If

        If TextChecker(TextCT.Text, False) = False Then
            MsgBox("CT比の値を確認してください", MsgBoxStyle.Exclamation)
            Return False
        End If
        If Radio2304.Checked Then
            If Combo2304.SelectedIndex = -1 Then

                MsgBox("使用する2304パルスモジュールを選択してください", MsgBoxStyle.Exclamation)
                Return False
            End If
            '2304の選択 chk
            If (CBool(List2304(Combo2304.SelectedIndex).Parent.MeasMember(0).Enabled) And _
                CBool(List2304(Combo2304.SelectedIndex).Parent.MeasMember(1).Enabled)) Then
                ' Reached when both channels of the selected member's parent module are enabled.
                ' The user must pick another module or disable one channel.
                MsgBox("選択中の2304は、2チャンネルとも有効になっています。" & vbCrLf & _
                       "2304を選択しなおすか、または片方のチャンネルを無効にしてください。")
                Return False
            End If
            ' Scaling on the selected member is only a warning, and answering No cancels the save.
            If List2304(Combo2304.SelectedIndex).IsScaling Then
                If MsgBox("選択した2304はスケーリング機能が有効になっています。" & vbCrLf & _
                          "続行してもよろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation) = MsgBoxResult.No Then
                    Return False
                End If
            End If

        End If
        'デマンド設定として入力値がOKとなったら設定する

        'ここからは全てOKなので設定を作成する
        With DemandOptionSetting

            ' Everything after this point runs only when all checks passed, so a failed check
            ' leaves DemandOptionSetting unchanged.
            .DemandValue(0) = CSng(DemandValue1.Text)
            .Demand2Use = Demand2Use.Checked
            If .Demand2Use Then
                .DemandValue(1) = CSng(DemandValue2.Text)
                .DemandTimeSpan = RadioTimeSpan.Checked
                ' Start and end are stored only when the time span is used. Otherwise the previous
                ' values stay in the setting.
                If .DemandTimeSpan Then
                    .Demand1TimeSpanStart = CInt(ComboTimeSpan1.SelectedValue)
                    .Demand1TimeSpanEnd = CInt(ComboTimeSpan2.SelectedValue)
                End If

                .IsDemand2Value48 = Me.Radio30min.Checked
                ' Copies as many values as the stored array holds, so the working list must be at
                ' least that long.
                If .IsDemand2Value48 Then
                    For i = 0 To .Demand2Value48.GetUpperBound(0)
                        .Demand2Value48(i) = ListDemand2Value48(i)
                    Next
                End If
            End If

            If Radio2304.Checked Then
                .IsPulse = True
                ' The stored member list always ends with a single entry for the selected 2304
                ' member, whether it is created here or cleared and refilled.
                If .Member Is Nothing Then
                    Dim list As New List(Of MainObject.SysDefine.MeasMemberSaveLoad)
                    list.Add(MainObject.SysDefine.MakeMeasMemberSaveLoad(List2304(Combo2304.SelectedIndex)))
                    .Member = list
                Else
                    'パルスモジュールの場合、すべてのメモリに同じパルス計測モジュールが設定されている
                    '編集時には1か所を書き換えれば十分
                    .Member.Clear()
                    .Member.Add(MainObject.SysDefine.MakeMeasMemberSaveLoad( _
                        List2304(Combo2304.SelectedIndex)))
                End If
            Else
                .IsPulse = False

            End If


            .OptionEnabled = CheckDemandUse.Checked
            ' Interval is the combo index, 0 or 1. Vt and Ct convert safely because TextChecker
            ' allowed only digits. SI_Prefix and Keta are fixed here regardless of input.
            .Interval = ComboDemandInterval.SelectedIndex
            .Vt = CInt(TextVT.Text)
            .Ct = CInt(TextCT.Text)
            .SI_Prefix = CInt(3)
            .Keta = 0
        End With

        Return True
    End Function

    ''' <summary>
    ''' メール基本設定を構築し、メモリモジュールに送信します
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakeMailSetting() As Boolean
        ' MailAdrList is rebuilt in list-view order, which includes any reordering done by drag
        ' and drop.
        MailAdrList.Clear()
        For Each litem As ListViewItem In ListViewAddress.Items
            MailAdrList.Add(litem.Text)
        Next
        If Not MakeAdrListForSend() Then Return False '送信用アドレスリストを作成します
        If Not SaveMailStandard() Then Return False 'メール設定をメモリに送信
        ' Runs only after SaveMailStandard succeeded, and gives every mail member the interval and
        ' offset held in MailSetting.
        For Each mm In MailMemberList
            mm.DataMailInterval = MailSetting.DataMailInterval
            mm.DataMailOffset = MailSetting.DataMailOffset
        Next
        Return True
    End Function
    ''' <summary>
    ''' SMTP設定タブの設定をメモリに送信します
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SaveMailStandard() As Boolean
        ' The DNS server is saved before anything changes, so it can be compared with the edited
        ' value below.
        Dim SaveIpAdr As String = MailSetting.DNSServer


        Call ControlDemand1.ErrChecker()
        ' With no demand-mail outputs and no SMTP server, the mail setting is left untouched and
        ' counts as valid.
        If ControlDemand1.OutPutItemCount = 0 Then
            If SMTPServerName.Text = "" Then
                'メール送信の設定（宛先、本文で）を行っていない場合、
                'メール設定がデフォルトであれば送信は行わない
                Return True
            End If
        End If

        Dim IsSMTPserverIPAdr As Boolean = False

        '以下検索- - - - - - - - - - - -
        If SMTPServerName.Text = "" Then
            ErrorMailStandard(My.Resources.FormMail_Res.Res_MailStandardError1, SMTPServerName)
            Return False
        End If
        ' IsSMTPserverIPAdr becomes True when CheckIpAddress returns False for the SMTP server, or
        ' for the POP server when POP is used. Its negation is passed as ControlDNS.CheckValue's
        ' first argument.
        If CheckIpAddress(SMTPServerName.Text, False) = False Then IsSMTPserverIPAdr = True

        If ComMailAdr.Text = "" Then
            ErrorMailStandard("2354自身のメールアドレスを入力してください。", ComMailAdr)
            Return False
        End If
        If RadioNothing.Checked <> True Then
            If UserName.Text = "" Then
                ErrorMailStandard(My.Resources.FormMail_Res.Res_MailStandardError4, UserName)
                Return False
            End If

            If Password.Text = "" Then
                ErrorMailStandard(My.Resources.FormMail_Res.Res_MailStandardError5, Password)
                Return False
            End If
            If RadioPOP.Checked = True Then
                If POPServerName.Text = "" Then
                    ErrorMailStandard(My.Resources.FormMail_Res.Res_MailStandardError3, POPServerName)
                    Return False
                End If
                If CheckIpAddress(POPServerName.Text, False) = False Then IsSMTPserverIPAdr = True
            End If
        End If

        If ControlDNS.CheckValue(Not IsSMTPserverIPAdr, False, Nothing) = False Then
            ErrorMailStandard(My.Resources.FormMail_Res.Res_MailStandardError6, ControlDNS)
            Return False
        End If
        ' Any octet that differs from the saved DNS server asks for confirmation. Yes sets
        ' fDNSchange, which makes the next send reboot the module.
        If Not (CheckChangeIPAddress(ControlDNS.ToString, SaveIpAdr)) Then
            If MsgBox("DNSサーバアドレスが変更されています。" & vbCrLf & _
                      "この変更により、正常に動作しなくなる場合があります。" & vbCrLf & _
                      "また、変更した設定を送信した場合、メモリモジュールは再起動されます。" & vbCrLf & _
                      "よろしいでしょうか?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
                Return False
            End If
            fDNSchange = True
        End If

        ' The title is limited to 23 counted bytes as measured by StrLenB.
        If StrLenB(MailTitle.Text) > 23 Then
            ErrorMailStandard(My.Resources.FormMail_Res.Res_MailStandardError7, MailTitle)
            Return False
        End If
        If ControlGateway.CheckValue(True, False, Nothing) = False Then
            ErrorMailStandard(My.Resources.FormMail_Res.Res_MailStandardError8, ControlGateway)
            Return False
        End If

        '以上検索 - - - - - - - - - - - -

        With MailSetting

            .SmtpServer = SMTPServerName.Text

            .SmtpPortNo = CInt(SMTPPort.Value)
            .MailAdr2353 = ComMailAdr.Text
            .MailTitle = MailTitle.Text
            .DNSServer = ControlDNS.ToString

            ' AuthType is the index of the checked radio, 0 to 2.
            For i As Integer = 0 To RadioAuth.GetUpperBound(0)
                If RadioAuth(i).Checked Then .AuthType = i
            Next

            ' The user name and password are written only with authentication on, and the POP
            ' server and port only for type 2. Fields that do not apply keep their stored values.
            If .AuthType <> 0 Then
                .UserName = UserName.Text
                .Password = Password.Text
            End If
            If .AuthType = 2 Then
                .PopServer = POPServerName.Text
                .PopPortNo = CInt(POPPortNo.Value)
            End If

        End With

        Return True
    End Function

    ''' <summary>
    ''' The mail tab is selected before Focus, so the failing control is on screen and the caret is
    ''' placed in it.
    ''' </summary>
    Private Sub ErrorMailStandard(ByVal ErrMsg As String, ByVal c As Control)
        TabControl1.SelectedTab = TabMailSet
        MsgBox(ErrMsg, MsgBoxStyle.Exclamation)
        c.Focus()
        If TypeOf c Is TextBox Then FocusTextBox(CType(c, TextBox))
    End Sub
    ''' <summary>
    ''' Counts characters whose Asc code is 0 to 255 as one and any other code, negative ones
    ''' included, as two. For example, "ab" gives 2, and twelve characters outside that range give
    ''' 24, which is over the title limit.
    ''' </summary>
    Private Function StrLenB(ByVal s As String) As Integer
        Dim r As Integer = 0
        Dim i As Integer
        For i = 0 To s.Length - 1
            Dim w As Integer = Asc(s(i))
            If (0 <= w) And (w <= 255) Then
                r += 1
            Else
                r += 2
            End If
        Next
        Return r
    End Function
    ''' <summary>
    ''' ListViewのMouseDownイベント
    ''' </summary>
    ''' <param name="sender">使わない。</param>
    ''' <param name="e">MouseDown情報</param>
    ''' <remarks></remarks>
    Private Sub ListViewAdr_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListViewAddress.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' The item is found from the current cursor position converted to list coordinates.
            ' Only a press on an item records a start point and selects that item.
            Dim P As Point = ListViewAddress.PointToClient(New Point(MousePosition.X, MousePosition.Y))
            Dim l As ListViewItem = ListViewAddress.GetItemAt(P.X, P.Y)
            If Not l Is Nothing Then    'ドラッグの対象があれば処理をする
                ListViewMouseDownPoint = New Point(e.X, e.Y)
                l.Selected = True
            End If

        End If

    End Sub
    ''' <summary>
    ''' ListViewのMouseMoveイベント
    ''' </summary>
    ''' <param name="sender">使わない。</param>
    ''' <param name="e">MouseMove情報</param>
    ''' <remarks></remarks>
    Private Sub ListViewAdr_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListViewAddress.MouseMove
        ' A pending drag is dropped when there was no press on an item, or when the left button is
        ' no longer held.
        If ListViewMouseDownPoint.IsEmpty = True Or ListViewAddress.SelectedItems Is Nothing Or e.Button <> Windows.Forms.MouseButtons.Left Then
            ListViewMouseDownPoint = Point.Empty
            Exit Sub
        End If

        'Mouse Down時の位置からマウスが動いたかをチェックする
        Dim rect As New Rectangle( _
            ListViewMouseDownPoint.X - CInt(SystemInformation.DragSize.Width / 2), _
            ListViewMouseDownPoint.Y - CInt(SystemInformation.DragSize.Height / 2), _
            SystemInformation.DragSize.Width, _
            SystemInformation.DragSize.Height)

        ' The drag starts once the pointer leaves the system drag rectangle centred on the press.
        ' With a 4×4 drag size and a press at (100,50), the rectangle covers x 98 to 101 and y 48
        ' to 51, so a move to (102,50) starts it.
        If rect.Contains(e.X, e.Y) = False Then
            'マウスが動いている場合は dragDrop操作開始
            Dim Items As New List(Of String)
            ' The payload is a List(Of String) of the selected addresses' texts, which is the only
            ' format ControlAdr_DragEnter accepts.
            Dim sli As ListView.SelectedListViewItemCollection = ListViewAddress.SelectedItems
            For i = 0 To sli.Count - 1
                Items.Add(sli(i).Text)
            Next
            ListViewAddress.DoDragDrop(Items, DragDropEffects.All) 'ドラッグ開始
            Cursor.Current = Cursors.Default
            ' Reset after each drag, so every drag needs a new press.
            ListViewMouseDownPoint = Point.Empty
        End If
    End Sub
    ''' <summary>
    ''' ListViewのGiveFeedbackイベント
    ''' </summary>
    ''' <param name="sender">使わない。</param>
    ''' <param name="e">GiveFeedback情報</param>
    ''' <remarks></remarks>
    Private Sub ListViewAdr_GiveFeedback(ByVal sender As Object, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs) Handles ListViewAddress.GiveFeedback
        ' A hand cursor replaces the default drag cursors for the whole drag. MouseMove sets the
        ' default cursor again once DoDragDrop returns.
        e.UseDefaultCursors = False
        Cursor.Current = Cursors.Hand
    End Sub
    ''' <summary>
    ''' ListViewのQueryContinueDragDropのイベント
    ''' </summary>
    ''' <param name="sender">使わない。</param>
    ''' <param name="e">GiveFeedback情報</param>
    ''' <remarks></remarks>
    Private Sub ListViewAdr_QueryContinueDrag(ByVal sender As Object, ByVal e As QueryContinueDragEventArgs) Handles ListViewAddress.QueryContinueDrag
        ' Esc cancels the drag. Otherwise the default decision for the keys and buttons stays in
        ' place.
        If e.EscapePressed = True Then
            e.Action = DragAction.Cancel
        End If
    End Sub
    ''' <summary>
    ''' ドロップ宛先のイベント
    ''' </summary>
    ''' <param name="sender">ドロップされる相手側Control</param>
    ''' <param name="e">ドロップ情報</param>
    ''' <remarks></remarks>
    Private Sub ControlAdr_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs)
        ' Only a List(Of String) is accepted, and always as a move. Any other data is refused.
        If e.Data.GetDataPresent(GetType(List(Of String))) Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Asks twice before running DialogVersionUp, and declining either question cancels. The
    ''' version is shown divided by 100, so 105 appears as "1.05". It returns True only after the
    ''' dialog reports OK and at least 60 seconds have passed.
    ''' </summary>
    Private Function CommVerUpper() As Boolean
        If MsgBox("2354 メモリモジュールが、デマンド機能をサポートしていないバージョンです。(" _
                  & (ComModule.Version / 100).ToString("0.00") & ")" & vbCrLf & My.Resources.FormMail_Res.Res_VerUpMsg2 & vbCrLf & vbCrLf _
                  & My.Resources.FormMail_Res.Res_VerUpMsg3 & vbCrLf & _
                  My.Resources.FormMail_Res.Res_VerUpMsg4 & vbCrLf & _
                  My.Resources.FormMail_Res.Res_VerUpMsg5 & vbCrLf & vbCrLf & _
                  My.Resources.FormMail_Res.Res_VerUpMsg6, MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation Or MsgBoxStyle.DefaultButton2) <> MsgBoxResult.Yes Then
            MsgBox("バージョンアップをキャンセルしました")
            Return False
        End If

        If MsgBox(My.Resources.FormMail_Res.Res_VerUpMsg7, MsgBoxStyle.OkCancel Or MsgBoxStyle.Information Or MsgBoxStyle.DefaultButton2) <> MsgBoxResult.Ok Then
            MsgBox("バージョンアップをキャンセルしました")
            Return False
        End If

        Dim fm As New DialogVersionUp(SysMain.GetCurrentSystemManager, ComModule, True)
        Dim htog As Boolean = (fm.ShowDialog = Windows.Forms.DialogResult.OK)
        fm.Dispose()
        If Not htog Then
            MsgBox(My.Resources.FormMail_Res.Res_VerUpError, MsgBoxStyle.Exclamation)
            Return False
        Else
            Dim tmp As DateTime = Now
            MsgBox(My.Resources.FormMail_Res.Res_VerUpSuccess1 & _
                   vbCrLf & _
                   String.Format(My.Resources.FormMail_Res.Res_VerUpSuccess2, (60).ToString) _
                   & vbCrLf & vbCrLf & String.Format(My.Resources.FormMail_Res.Res_VerUpSuccess3, tmp.AddSeconds(60).ToString("HH:mm:ss")), _
                   MsgBoxStyle.Information)

            ' Each box blocks, so the wait message reopens until 60 seconds after the success
            ' message, however quickly the user closes it.
            While (Now - tmp).TotalSeconds < 60
                MsgBox(String.Format(My.Resources.FormMail_Res.Res_VerUpWait, tmp.AddSeconds(60).ToString("HH:mm:ss")), MsgBoxStyle.Information)
            End While

            Return True
        End If
    End Function

    ''' <summary>
    ''' True means the module lacks demand support and needs the upgrade in CommVerUpper.
    ''' </summary>
    Private Function VerCheck() As Boolean

        Return Not ComModule.IsEnabledVersion2354Demand
    End Function

    Private x() As Boolean
    ''' <summary>
    ''' Disabling records each top-level control's Enabled state in x, and enabling restores it, so
    ''' controls disabled before the send stay disabled. A disable call must come first, and the
    ''' Controls collection must keep its order in between.
    ''' </summary>
    Private Sub ControlEnabled(ByVal b As Boolean)
        SuspendLayout()
        If Not b Then
            DisableFormClose = True
            ReDim x(Controls.Count - 1)
            For i = 0 To x.GetUpperBound(0)
                x(i) = Controls.Item(i).Enabled
                Controls.Item(i).Enabled = False
            Next
        Else
            For i = 0 To x.GetUpperBound(0)
                Controls.Item(i).Enabled = x(i)
            Next
            x = Nothing
            DisableFormClose = False
        End If
        ResumeLayout()
    End Sub

    ''' <summary>
    ''' Reads config.txt from the 9688 folder through SysMain.Demand9688FileRead and maps the fields
    ''' it returns by position.
    ''' </summary>
    Private Sub InitDemandSettings(ByVal PathString As String)
        If IO.File.Exists(IO.Path.Combine(PathString, "config.txt")) Then
            Dim Param As List(Of String) = SysMain.Demand9688FileRead(IO.Path.Combine(PathString, "config.txt"))
            If Param IsNot Nothing Then
                With DemandOptionSetting
                    ' Param(4) becomes demand value 2 and twice it becomes demand value 1, so
                    ' "150" gives 300 and 150. Param(3) is CT, Param(0) of 1 selects interval
                    ' index 0 and any other value index 1, and Param(2) is kept as the 2304 parent
                    ' ID.
                    .DemandValue(0) = CSng(Param(4)) * 2
                    .DemandValue(1) = CSng(Param(4))
                    .Ct = CInt(Param(3))
                    If CInt(Param(0)) = 1 Then
                        .Interval = 0
                    Else
                        .Interval = 1
                    End If
                End With
                Selected2304ID = Param(2)
            End If
        End If

        ' The flag is set and stored even when the file or its parameters were missing, so the
        ' import is not attempted again from this setting.
        DemandOptionSetting.fGet9688Setting = True
        ComModule.SetDemandOptionSetting(DemandOptionSetting)
    End Sub

    ''' <summary>
    ''' Splits both addresses on dots and compares them part by part. It returns True only when
    ''' every part of IpAdr equals the part at the same position in OldIpAdr, which needs at least
    ''' as many parts.
    ''' </summary>
    Private Function CheckChangeIPAddress(ByVal IpAdr As String, ByVal OldIpAdr As String) As Boolean
        Dim IP() As String = Split(IpAdr, ".")
        Dim OldIP() As String = Split(OldIpAdr, ".")
        For i = 0 To IP.GetUpperBound(0)
            If IP(i) <> OldIP(i) Then Return False
        Next
        Return True
    End Function
    ''' <summary>
    ''' Returns True when IpAdr and GateWey fall in the same network under SubNet, octet by octet.
    ''' For example, octets 37 and 40 under mask 240 both give 32 and match. Each part must convert
    ''' to a byte (0 to 255).
    ''' </summary>
    Private Function CheckNetWorkAdr(ByVal IpAdr As String, ByVal GateWey As String, ByVal SubNet As String) As Boolean
        Dim IP() As String = Split(IpAdr, ".")
        Dim Gate() As String = Split(GateWey, ".")
        Dim Subn() As String = Split(SubNet, ".")
        For i = 0 To IP.GetUpperBound(0)
            If (((CByte(IP(i)) And CByte(Subn(i))) <> (CByte(Gate(i)) And CByte(Subn(i))))) Then Return False
        Next
        Return True
    End Function
    ''' <summary>
    ''' Sets the fixed Japanese captions and the captions from the FormMail resources. It runs
    ''' before any settings are loaded.
    ''' </summary>
    Private Sub InitResource()


        Me.Text = "デマンド監視設定"
        LabelComType.Text = "2354メモリモジュール"


        'Message	
        ButtOK.Text = My.Resources.FormMail_Res.Res_Ok
        ButtCancel.Text = My.Resources.FormMail_Res.Res_Cancel

        'TabPage0	
        Me.TabDemandSet.Text = "デマンド監視設定"

        Me.DemandValue.Text = "デマンド値設定"
        Me.LabelDemand1.Text = "デマンド値1"
        Me.LabelDemand2.Text = "デマンド値2"
        Me.DemandSetting.Text = "デマンド監視設定"
        Me.TextType.Text = "使用モジュールの選択"
        Me.Radio2304.Text = "パルスモジュールを使用する"
        Me.Radio2332.Text = "多回路電力モジュールを使用する"
        Me.Setting2304.Text = "2304を設定する"
        Me.Setting2332.Text = "2332を設定する"

        Me.LabelTarget.Text = My.Resources.FormMail_Res.Res_MeasItem
        Me.LabelVT.Text = "VT比"
        Me.LabelCT.Text = "CT比"

        'TabPage1	
        Me.TabMailSet.Text = My.Resources.FormMail_Res.Res_MailBasicSet
        Me.GroupSMTPSet.Text = My.Resources.FormMail_Res.Res_SendSetting

        Me.LabelSMTPName.Text = My.Resources.FormMail_Res.Res_SMTPSV

        Me.LabelSMTPPort.Text = My.Resources.FormMail_Res.Res_SmtpPortNo

        Me.LabelSMTPAddress.Text = My.Resources.FormMail_Res.Res_ComModuleMailAddr
        Me.LabelMailTitle.Text = My.Resources.FormMail_Res.Res_MailTitle

        Me.GroupAuthentication.Text = My.Resources.FormMail_Res.Res_AuthSetting
        Me.RadioNothing.Text = My.Resources.FormMail_Res.Res_AuthOff
        Me.RadioSMTP.Text = My.Resources.FormMail_Res.Res_AuthSmtp
        Me.RadioPOP.Text = My.Resources.FormMail_Res.Res_AuthPopBefore

        Me.LabelName.Text = My.Resources.FormMail_Res.Res_UserName
        Me.LabelPass.Text = My.Resources.FormMail_Res.Res_Password

        Me.LabelPOPMailName.Text = My.Resources.FormMail_Res.Res_MailSVName


        Me.LabelPOPMailPort.Text = My.Resources.FormMail_Res.Res_PopPortNo

        Me.LabelSMTPPortDetail.Text = My.Resources.FormMail_Res.Res_SMTP
        Me.LabelPOPPortDetail.Text = My.Resources.FormMail_Res.Res_PopServerNote

        'TabPage2	
        Me.TabMailSend.Text = "デマンドメールの設定"
        Me.GroupAddress.Text = "メールアドレスリスト(Drag && Drop可能)"

        Me.ButtonAdd.Text = My.Resources.FormMail_Res.Res_AddMailAdr
        Me.ButtonDel.Text = My.Resources.FormMail_Res.Res_DeleteMailAdr
        Me.ButtonMailTest.Text = My.Resources.FormMail_Res.Res_Test

        'TabPage3	
        Me.TabAlarmLight.Text = "警告灯の設定"

        'TabPage4	
        Me.Tab2342Set.Text = "2342出力モジュールの設定"

    End Sub
End Class
