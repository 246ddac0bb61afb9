' Sends settings to, reboots and checks the 2353/2354 communication modules, and parses their
' measurement replies. Two send paths run on worker threads. SendSettingNormal patches only the
' LAN ping fields and then calls the overridable SendSettingNormalOther hook. SendSetting can
' first reconfigure the unit over UDP broadcast, then writes communication, FTP/SNTP and time
' parameters, pushes each child measurement module's settings and reboots the unit. Both report
' back by marshalling RaiseEventSendSettingCompleted onto the main thread, and message boxes go
' through MsgBoxMain for the same reason. ModuleListCheck reconciles the registered child list
' with the device's list, and MakeMeasAssmbly splits a received parameter area into measurement
' records.
Option Strict On

Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.LibPlugIns

''' <summary>
''' 2353/2354の校正以外の計測/記録機能の通信クラス
''' </summary>
Partial Public Class Class235x
    Inherits ClassComModule
    Implements H2300.I2300ComModule


#Region "通信プロトコル"
    ''' <summary>
    ''' 2353/2354の再起動
    ''' </summary>
    Public Function SendTo2300_Reboot(ByVal CommRes As Object) As Integer

        ' The five payload bytes are fixed and sent unchanged under command type "D", flagged
        ' SendOnly; the value returned is Send's status, where 1 means success throughout this
        ' class.
        Dim args As New CommDriver.ClassSendArgs2300

        ReDim args.SendData(0 To 4)
        args.CommandType = "D"
        With args
            .SendData(0) = &H0
            .SendData(1) = &H0
            .SendData(2) = &HC6
            .SendData(3) = &H1
            .SendData(4) = &H3
            .SendOnly = True
        End With

        Return Send(CommRes, args)

    End Function

    ''' <summary>
    ''' 2300のソフトウェアリセット(パラメータ更新)
    ''' </summary>
    Public Function SendTo2300_RebootOne(ByVal CommRes As Object) As Integer

        Dim args As New CommDriver.ClassSendArgs2300
        ' The command is plain text, ":fact:reboot" followed by CR LF, copied byte by byte as
        ' character codes under command type "H"; every character is ASCII, so each one fills
        ' exactly one byte.
        Dim s As String = ":fact:reboot" & vbCrLf

        With args
            .CommandType = "H"
            ReDim .SendData(0 To s.Length - 1)
            For i = 0 To s.Length - 1
                .SendData(i) = CByte(Asc(s.Chars(i)))
            Next
            .SendOnly = True
        End With

        Return Send(CommRes, args)

    End Function

#End Region

    ''' <summary>
    ''' 設定ダイアログ表示関数を実行する。
    ''' </summary>
    Protected Overrides Function ShowSettingFormFunc() As System.Windows.Forms.DialogResult
        ' Passes this module, whether the map editor is active, and 0 to the bridge, which shows
        ' the dialog.
        Return LibBridge.ClassBridge.ShowSettingFormFunc(Me, SystemManager.InMapEditor, 0)
    End Function


    ''' <summary>
    ''' 設定書き込みを行うタイミングか返す
    ''' </summary>
    Public Function IsEnabledSendSettingNormal() As Boolean
        ' Module type 9 sends only when SystemManager.CommDetailEnabled is set; type 16 also sends
        ' when the instance, cast to Class2354, reports FTP/SNTP client support, so a type-16
        ' instance must be a Class2354 or DirectCast throws InvalidCastException; every other type
        ' returns False.
        Select Case Me.ModuleType
            Case 9
                Return SystemManager.CommDetailEnabled
            Case 16
                If SystemManager.CommDetailEnabled Then
                    Return True
                Else
                    Return DirectCast(Me, Class2354).Is2354ForFtpClientAndSntpClient()
                End If
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' 設定の姉式を呼び出す
    ''' </summary>
    Public Function SendSettingNormal() As Boolean
        ' Returns True as soon as the worker thread starts, not when sending succeeds; the outcome
        ' arrives later through SendSettingCompleted.
        If Not IsEnabledSendSettingNormal() Then Return False

        ' 別スレッドで設定をするスレッドを動かす
        Dim t As New System.Threading.Thread(AddressOf ThreadSendSettingNormal)
        t.Start()
        Return True
    End Function

    ''' <summary>
    ''' 設定の送信書式のスレッド関数
    ''' </summary>
    ''' <remarks>LANのping設定書き込みを行って、モジュール別の設定送信を呼んでいる</remarks>
    Private Sub ThreadSendSettingNormal()
        'ポート取得
        Dim CommRes = OpenComm(Nothing)

        'LANパラメータ取得
        Dim LanParam As New Class2300LanParameter
        Dim ClassData As H2300.I2300ClassData = LanParam
        ' Reads the whole LAN parameter block; only a status of 1 lets the ping fields be patched
        ' and written back, so on a read failure nothing is written and lRes carries the failure
        ' code to the log and the event.
        Dim lRes = GetAttributeAll(CommRes, ClassData, 0, 1)
        If lRes = 1 Then
            LanParam = DirectCast(ClassData, Class2300LanParameter)

            'LAN GW対応のpingの有無設定送信
            With ComSetting.Lan
                ' Only the three ping fields come from ComSetting.Lan; every other LAN field is
                ' written back exactly as it was read.
                LanParam.use_ping = H2300.To2300Bool(.PingSend)
                LanParam.ping_intvl = .PingInterval
                LanParam.ping_ip_adr = ConvIpAddress(.PingIpAddress)
            End With

            'LANパラメータ書き込み
            lRes = SetAttributeAll(CommRes, LanParam, 0, 1)
            ' SendSettingNormalOther runs only after the LAN write succeeded, and its status
            ' replaces lRes, so it decides the final result.
            If lRes = 1 Then
                'その他の設定送信
                lRes = SendSettingNormalOther(CommRes)
            End If
        End If

        'ポート解放
        CloseComm(CommRes)

        ' Logs OK when lRes is 1, otherwise NG with the short message for that status code.
        ClassLogEx.OutLog(ClassLogData.Create(KindItem.DownloadSetting, ModuleLogEx.Res_LogDLSettingWindow, "", Me, CStr(IIf(lRes = 1, ModuleLogEx.Res_LogStrOK, ModuleLogEx.Res_LogStrNG)), CStr(IIf(lRes = 1, "", CommDriver.GetCommStatusShortMessage(lRes)))))

        ' On failure the raw status code is passed, so handlers can receive values other than 0 or
        ' 1 from this path.
        ModuleSystem.ExecMainThread(New ModuleSystem.Delegate_ArgumentIsInteger(AddressOf RaiseEventSendSettingCompleted), lRes, True)
    End Sub

    ''' <summary>
    ''' 計測周期関係以外の送信（設定送信書式時）
    ''' </summary>
    Protected Overridable Function SendSettingNormalOther(ByVal CommRes As Object) As Integer
        ' Base hook that sends nothing and reports success; an override runs on the port already
        ' opened by ThreadSendSettingNormal and must not close it.
        Return 1
    End Function

    ''' <summary>
    ''' 送信結果を返す
    ''' </summary>
    Public Overrides Function MapEditor_GetSendResult() As Boolean
        ' Reflects the last ThreadSendSetting run; MapEditor_ShowSendForm clears it before the
        ' form is shown.
        Return Me.SendResult
    End Function

    ''' <summary>
    ''' 設定通信用設定フォームの表示
    ''' </summary>
    Public Overrides Function MapEditor_ShowSendForm() As System.Windows.Forms.DialogResult
        ' Cleared first so a result left from an earlier send is not reported for this form
        ' session; ThreadSendSetting sets it True only after finishing all unit-level steps.
        Me.SendResult = False

        Return LibBridge.ClassBridge.ShowMapEditorSendSetting(Me)

    End Function

    ''' <summary>
    ''' 設定通信が完了したときに発生するイベント
    ''' </summary>
    Public Event SendSettingCompleted(ByVal m As Class235x, ByVal Status As Integer)

    ''' <summary>
    ''' Map設定送信が完了したときに呼ばれる。
    ''' </summary>
    Protected Sub RaiseEventSendSettingCompleted(ByVal Status As Integer)
        ' Both send threads call this through ModuleSystem.ExecMainThread, so handlers run on the
        ' main thread.
        RaiseEvent SendSettingCompleted(Me, Status)
    End Sub

    ''' <summary>
    ''' SendSetting stores its arguments in these fields because the thread procedure takes no
    ''' parameters; ThreadSendSetting reads them while it runs.
    ''' </summary>
    Private fSendMeasModule As Boolean
    Private SendComPort As Integer
    Private fRsSend As Boolean

    ''' <summary>
    ''' 設定送信処理の開始
    ''' </summary>
    Public Sub SendSetting(ByVal fMeasModule As Boolean, ByVal ComPort As Integer, ByVal fRs As Boolean)
        'メンバ変数の設定
        Me.fSendMeasModule = fMeasModule
        Me.SendComPort = ComPort
        Me.fRsSend = fRs

        ' Starts ThreadSendSetting and returns at once; completion is reported through
        ' SendSettingCompleted.
        Dim th As New System.Threading.Thread(AddressOf ThreadSendSetting)
        th.Start()
    End Sub

    ''' <summary>
    ''' 設定送信用
    ''' </summary>
    Private Sub ThreadSendSetting()
        ' Stays False if the block exits before the child-module stage, so any early failure also
        ' yields an NG log.
        Dim fError As Boolean

        Dim fSaveNeeded As Boolean = False

        ' Enabled is forced True for the send and restored to its original value after the block,
        ' whatever the outcome.
        Dim fEnabledOrg As Boolean = Me.Enabled
        Me.Enabled = True

        Dim CommRes As Object = Nothing

        ' Kept as the NG reason for the final log unless the block runs to its end, where it is
        ' cleared.
        Dim sError As String = My.Resources.Res_Class235x.Res_CommError

        ' The Do ... Loop Until True body runs once; each Exit Do jumps straight to the common
        ' cleanup below and skips the remaining steps.
        Do
            ' When CommDevice is 1 and IsAirChild is False, SendLanSetting runs first, and its
            ' failure ends the send.
            If Me.CommDevice = 1 AndAlso Not Me.IsAirChild() Then
                If Not SendLanSetting() Then Exit Do
            End If

            '電波チャイルドの場合はLAN設定を飛ばしても良いはず(通信するわけないし)

            Dim m As CommDriver.ClassDriverManager = SystemManager.CreateDriverManager

            'ポート・通信条件設定
            Dim oldcommdevice = ComSetting.CommDevice
            ' The stored device and port are swapped only around EntryCommModule, so the driver is
            ' registered for CommDevice 0 on SendComPort when fRsSend is set, while ComSetting
            ' gets its original values back right after.
            Dim oldcomportno = ComSetting.ComPortNo
            If fRsSend Then
                ComSetting.CommDevice = 0
                ComSetting.ComPortNo = SendComPort
            End If
            m.EntryCommModule(Me, False)
            '早々に戻す
            ComSetting.CommDevice = oldcommdevice
            ComSetting.ComPortNo = oldcomportno

            'ポートオープン
            CommRes = OpenComm(Nothing)

            'バージョンチェック
            Dim fVerCheck As Boolean = False
            ' Captured before any reply is read, so it reflects the Version this instance held
            ' when the send started; zero selects the branch below that switches off FTP/SNTP
            ' client settings.
            If Me.Version = 0S Then
                fVerCheck = True
            End If

            'モジュール装着リストの取得
            Dim status As Integer = Me.RecvFrom2300_ModuleIdentity(CommRes, False)
            If status <> 1 Then
                DispSendError(Me, status) : Exit Do
            End If

            '通信周期の書き込み
            status = Me.SendTo2300_ComParameter(CommRes)
            If status <> 1 Then
                DispSendError(Me, status) : Exit Do
            End If

            ' FTP parameters are written for every Class2354; the FTP and SNTP client parameters
            ' only when the unit reports support for them.
            If TypeOf Me Is Class2354 Then
                'FTPパラメータ書き込み
                status = DirectCast(Me, Class2354).SendTo2300_FtpParameter(CommRes)
                If status <> 1 Then
                    DispSendError(Me, status) : Exit Do
                End If

                If DirectCast(Me, Class2354).Is2354ForFtpClientAndSntpClient Then
                    'SNTP、FTPTクライアントパラメータの書き込み
                    status = DirectCast(Me, Class2354).SendTo2300_FtpClientParameter(CommRes)
                    If status <> 1 Then
                        DispSendError(Me, status) : Exit Do
                    End If

                    status = DirectCast(Me, Class2354).SendTo2300_SntpClientParameter(CommRes)
                    If status <> 1 Then
                        DispSendError(Me, status) : Exit Do
                    End If

                ElseIf fVerCheck Then
                    'Verが0のモジュールの場合、SNTPクライアント、FTPクライアントはモジュールの設定を上げてもだめ

                    'FTPクライアント無効化して送ろうとした場合、警告を表示
                    Dim ftp As Module2354.ClassFtpClientSetting
                    ' For a zero-Version unit without client support, an enabled FTP or SNTP
                    ' client setting is switched off in this instance and the user is warned;
                    ' nothing is written to the device for either.
                    ftp = DirectCast(Me, Class2354).GetFtpClientSetting
                    If ftp.fUse Then
                        ftp.fUse = False
                        DirectCast(Me, Class2354).SetFtpClientSetting(ftp)
                        ModuleSystem.AppMsgBox(My.Resources.Res_Class235x.Res_NotSentFtpClient, MsgBoxStyle.OkOnly)
                    End If

                    'SNTPクライアント無効化して送ろうとした場合、警告を表示
                    Dim sntp As Module2354.ClassSntpClientSetting
                    sntp = DirectCast(Me, Class2354).GetSntpClientSetting
                    If sntp.fUse Then
                        sntp.fUse = False
                        DirectCast(Me, Class2354).SetSntpClientSetting(sntp)
                        ModuleSystem.AppMsgBox(My.Resources.Res_Class235x.Res_NotSentSntpClient, MsgBoxStyle.OkOnly)
                    End If

                End If

            End If

            '時刻書き込み
            status = SendTo2300_Time(CommRes, -1)
            If status <> 1 Then
                DispSendError(Me, status) : Exit Do
            End If

            'モジュール装着リストの比較
            Dim mlst() As Integer = Nothing
            'パラメータの取得
            status = Me.RecvFrom2300_ComParameterModuleList(CommRes, mlst)
            If status <> 1 Then
                DispSendError(Me, status) : Exit Do
            End If

            'Lan用の通信周期、ポートのデータの書き込みのため
            fSaveNeeded = True

            ' fSaveNeeded was set just above, so the instance is saved even if child sends fail;
            ' fError starts True here and only child mismatches or failed child sends clear it.
            fError = True '正常に初期化

            '実機側でも計測モジュールとして存在しているている場合には子設定送信を行う
            '送信前にモジュールリストをチェックする
            If Me.MeasModuleList.Count > 0 And Me.fSendMeasModule Then
                For i As Integer = 0 To Me.MeasModuleList.Count - 1
                    Dim cModule As ClassMeasModule = DirectCast(Me.MeasModuleList(i), ClassMeasModule)
                    ' A type-14 child whose slot is empty on the device is neither sent nor
                    ' treated as an error; the loop only waits 3000 ms before moving on.
                    If cModule.ModuleType = 14 AndAlso mlst(cModule.ModuleID - 1) = -1 Then
                        '追加 GPIB子機の場合には、Init設定が完了するまでに少し時間がかかるようなので3secのSleepを入れる
                        System.Threading.Thread.Sleep(3000)
                    Else
                        ' Example: child ID 3 registered as type 5 while mlst(2) holds 7 shows the
                        ' type-mismatch message with both default names; if mlst(2) is -1 the
                        ' not-exist message is shown instead. Either way fError goes False and the
                        ' child is skipped.
                        If mlst(cModule.ModuleID - 1) <> cModule.ModuleType Then
                            If mlst(cModule.ModuleID - 1) = -1 Then
                                OutLog_DownLoadSetting(Me.ComID, cModule.ModuleID, My.Resources.Res_Class235x.Res_MapEditor, "NG", My.Resources.Res_Class235x.Res_NotExist2)
                                MsgBoxMain(String.Format(My.Resources.Res_Class235x.Res_ModuleExistError, SysDefine.MakeViewText(cModule)))
                            Else
                                OutLog_DownLoadSetting(Me.ComID, cModule.ModuleID, My.Resources.Res_Class235x.Res_MapEditor, "NG", My.Resources.Res_Class235x.Res_NotModuleType)
                                MsgBoxMain(My.Resources.Res_Class235x.Res_ConModuleDefError1 & cModule.ModuleID.ToString("00") & My.Resources.Res_Class235x.Res_ConModuleDefError2 & vbCrLf & vbCrLf & My.Resources.Res_Class235x.Res_ConModuleDefError3 & vbTab & SysDefine.GetDefaultModuleName(cModule.ModuleType) & vbCrLf & My.Resources.Res_Class235x.Res_ConModuleDefError4 & vbTab & SysDefine.GetDefaultModuleName(mlst(cModule.ModuleID - 1)), vbExclamation)
                            End If
                            fError = False 'エラーに設定
                            Continue For
                        End If

                        '一致している計測モジュールの場合には、子設定をして管理ファイルに書き込む
                        status = cModule.SendSetting(CommRes)
                        If status = 1 Then
                            OutLog_DownLoadSetting(Me.ComID, cModule.ModuleID, My.Resources.Res_Class235x.Res_MapEditor, "OK")
                            cModule.SaveFile()
                        Else
                            OutLog_DownLoadSetting(Me.ComID, cModule.ModuleID, My.Resources.Res_Class235x.Res_MapEditor, "NG", My.Resources.Res_Class235x.Res_CommError)
                            fError = False 'エラーに設定
                            DispSendError(cModule, status)
                        End If

                    End If
                Next i
            End If

            ' A 4000 ms wait dialog precedes the reboot command, and the reboot is sent even when
            ' some children failed.
            Using tw As New FormWait()
                tw.Message = My.Resources.Res_Class235x.Res_AllModuleReStart
                tw.Waitms = 4000
                tw.ShowDialog()
            End Using

            ' The reboot's status is not checked; the 500 ms sleep follows before the port is
            ' closed.
            SendTo2300_Reboot(CommRes)
            System.Threading.Thread.Sleep(500)

            If fError Then
                MsgBoxMain(My.Resources.Res_Class235x.Res_SendSetting2)
            End If

            ' Reaching here means every unit-level step passed; child failures leave SendResult
            ' True but fError False.
            Me.SendResult = True

            sError = String.Empty

        Loop Until True

        ' In the case SendResult True with fError False, sError is already empty, so the NG entry
        ' carries no reason.
        If Me.SendResult AndAlso fError Then
            OutLog_DownLoadResult(Me, My.Resources.Res_Class235x.Res_MapEditor, True)
        Else
            OutLog_DownLoadResult(Me, My.Resources.Res_Class235x.Res_MapEditor, False, sError)
        End If

        Me.Enabled = fEnabledOrg

        ' Runs after Enabled is restored and only when the module-list read succeeded.
        If fSaveNeeded Then
            Me.SaveFile()
        End If

        ' CommRes is Nothing only when the block exited before OpenComm, such as a SendLanSetting
        ' failure.
        If CommRes IsNot Nothing Then
            CloseComm(CommRes)
        End If

        ' Releases the driver manager on every exit path; the completion event is raised only
        ' after this cleanup.
        SystemManager.DeleteDriverManager()

        ' Handlers get 1 on success and 0 on failure here.
        ' ThreadSendSettingNormal reports 1 for success.
        ModuleSystem.ExecMainThread(New ModuleSystem.Delegate_ArgumentIsInteger(AddressOf RaiseEventSendSettingCompleted), If(Me.SendResult, 1, 0), True)
    End Sub

    ''' <summary>
    ''' Shows the module's display text above the full status message, through MsgBoxMain so it
    ''' appears on the UI thread.
    ''' </summary>
    Private Sub DispSendError(ByVal ModObj As Object, ByVal ComStatus As Integer)
        Dim msg As String
        msg = SysDefine.MakeViewText(ModObj) & vbCrLf & _
          CommDriver.GetCommStatusMessage(ComStatus)

        MsgBoxMain(msg, vbExclamation)
    End Sub

    Private Sub MsgBoxMain(ByVal s As String, Optional ByVal m As MsgBoxStyle = vbOKOnly)
        ' Control.Invoke blocks until FuncMsgBox returns, so the calling worker thread waits until
        ' the user closes the box.
        ModuleSystem.GetMainForm.Invoke(New DelegateMsgBox(AddressOf FuncMsgBox), s, m)
    End Sub

    Private Delegate Sub DelegateMsgBox(ByVal s As String, ByVal m As MsgBoxStyle)

    Private Sub FuncMsgBox(ByVal s As String, ByVal m As MsgBoxStyle)
        ModuleSystem.AppMsgBox(s, m)
    End Sub

    Private Function SendLanSetting() As Boolean

        ' The return value starts False; fRes carries the outcome through the EndOfFunc cleanup.
        SendLanSetting = False

        Const Const_WaitTime_Setting As Integer = 5000
        '設定後の時間[ms]

        Const Const_WaitTime_Reboot As Integer = 20000
        '再起動後の時間[ms]

        Dim fRes As Boolean = False

        Dim id As Integer
        ' ID addressed by the broadcast: 0 for module type 207, otherwise the last two decimal
        ' digits of ComID, so ComID 1203 gives 3.
        If ModuleType = 207 Then
            id = 0
        Else
            id = Me.ComID Mod 100
        End If

        Dim ResParam As New Class2300LanParameter

        Dim cDriverManager As CommDriver.ClassDriverManager

        cDriverManager = SystemManager.CreateDriverManager

        ' If the broadcast driver cannot be opened, the error is shown and the manager is released
        ' here, returning without the EndOfFunc cleanup.
        If cDriverManager.OpenUdpBroadCastDriver() = False Then
            MsgBoxMain(My.Resources.Res_Class235x.Res_DriverError, vbOKOnly)
            SystemManager.DeleteDriverManager()
            Return False
        End If

        ' In simulation every device call is skipped, but both wait dialogs still run and the
        ' function returns True.
        If Not ModuleSystem.SIMULATION Then
            Dim lRes As Integer = cDriverManager.GetLanParameter(id, ResParam)
            ' Status 0 shows the not-exist message and any other non-1 status the plural-exist
            ' message; both leave the device unchanged and return False.
            If lRes = 0 Then
                MsgBoxMain(String.Format(My.Resources.Res_Class235x.Res_NotExist, CStr(SysDefine.MakeViewText(Me))), vbExclamation) : GoTo EndOfFunc
            ElseIf lRes <> 1 Then
                MsgBoxMain(String.Format(My.Resources.Res_Class235x.Res_PluralExist, CStr(id.ToString("00"))) & vbCrLf & My.Resources.Res_Class235x.Res_SendSettingOneModule) : GoTo EndOfFunc
            End If

            Try
                ' Deletes the ARP cache entry for the configured IP only when the text holds
                ' nothing but digits and dots; Shell does not wait for the command, and any
                ' exception is ignored.
                Dim arpIpAddress As String = Me.ComSetting.Lan.IpAddress
                If arpIpAddress IsNot Nothing AndAlso System.Text.RegularExpressions.Regex.IsMatch(arpIpAddress, "^[0-9.]+$") Then
                    Shell("arp -d " & arpIpAddress, AppWinStyle.Hide, False, -1)
                End If
            Catch ex As Exception
            End Try

            ' New parameters are built from ComSetting and passed through ConvEndian before
            ' sending; a failed write returns False.
            ResParam = ToLanParameter(Me.ComSetting)
            ResParam.ConvEndian()

            If cDriverManager.SetLanParamter(id, ResParam) = False Then
                GoTo EndOfFunc
            End If
        End If

        '設定された機器のIPアドレス割り当て待機時間
        Using fw As New FormWait()
            ' Waits 5000 ms after the write, then reboots the unit and waits 20000 ms before
            ' returning True.
            fw.Message = CStr(IIf(Me.ModuleType = 16, My.Resources.Res_Class235x.Res_2354IPSetting, My.Resources.Res_Class235x.Res_2353IPSetting))
            fw.Waitms = Const_WaitTime_Setting
            fw.ShowDialog()
        End Using

        If Not ModuleSystem.SIMULATION Then
            cDriverManager.RebootLanModule(id)
        End If

        '再起動後の時間
        Using fw As New FormWait()
            fw.Message = CStr(IIf(Me.ModuleType = 16, My.Resources.Res_Class235x.Res_2354Restart, My.Resources.Res_Class235x.Res_2353Restart))
            fw.Waitms = Const_WaitTime_Reboot
            fw.ShowDialog()
        End Using
        fRes = True

EndOfFunc:
        ' Every path past the driver open ends here, closing the broadcast driver and deleting the
        ' manager.
        cDriverManager.CloseUdpBroadCastDriver()
        SystemManager.DeleteDriverManager()
        Return fRes
    End Function

#Region "通信チェック"
    ''' <summary>
    ''' 登録リスト一致確認
    ''' </summary>
    Public Overrides Function ModuleListCheck(ByVal fAdd As Boolean, ByVal fDelete As Boolean, ByVal fToPC As Boolean) As Integer

        Dim cpar As New Class2300ComParameter
        Dim ComRes As Object
        Dim status As Integer
        Dim fSave As Boolean = False
        Dim i As Integer

        ' Results start cleared, and the Set calls below record them; the final log tests the
        ' CommError flag with a bitwise And.
        ClearModuleListCheckResult()

        ComRes = OpenComm(Nothing)

        RaiseEvent_Message(String.Format(My.Resources.Res_Class235x.Res_Connecting, CStr(SysDefine.MakeViewText(Me))), True, 0)
        ' The communication parameters supply the device's module list; the identity read follows
        ' only if that succeeded, and a failure in either ends the check with CommError.
        status = RecvFrom2300_ComParameter(ComRes, cpar)
        If status = 1 Then
            status = RecvFrom2300_ModuleIdentity(ComRes, True)
            If status = 1 Then
                RaiseEvent_Message("OK", False, 0)
            End If
        End If

        If status <> 1 Then
            RaiseEvent_Message(CommDriver.GetCommStatusMessage(status), False, -1)
            SetModuleListCheckResult(ClassComModule.EnumModuleListCheckResult.CommError)
            GoTo EndOfFunc
        End If
        ' fl and fp are compared slot by slot, index = ModuleID - 1, with -1 for an empty slot; fl
        ' comes from the registered children and fp from the device list.
        Dim fl() As Integer
        Dim fp() As Integer
        Dim cModule As ClassMeasModule


        '登録リストのIDをすべて読む
        fl = MakeModuleIDList()

        '選択されたモジュールのIDをすべて読む
        fp = MakeModuleIDList(cpar.module_list)

        '登録リストと実リストを比較し、
        '登録リストにしかないモジュール→削除
        '選択されたモジュールにしかない→追加
        '共通の場合は設定を確認
        For i = 0 To fl.GetUpperBound(0)
            ' Example with fDelete and fAdd both set: slot 3 registered as type 5 but reported as
            ' 7 removes the registered child, sets fl(2) to -1, then adds a type-7 child; since
            ' fl(2) is now -1, the setting-check loop skips it.
            If fl(i) <> fp(i) Then

                '計測モジュールが存在していた場合、削除する
                If fl(i) <> -1 Then
                    cModule = GetMeasModule(i + 1)
                    RaiseEvent_Message(String.Format(My.Resources.Res_Class235x.Res_NotFound, SysDefine.MakeViewText(cModule)), True, 0)
                    SetModuleListCheckResult(ClassComModule.EnumModuleListCheckResult.NotFound)

                    If fDelete Then
                        OutLog_ComCheckDoing(cModule, ModuleLogEx.Res_LogComCheckDelete, SysDefine.GetModuleModelNumber(cModule.ModuleType))

                        ClassLog.OutLog(String.Format(My.Resources.Res_Class235x.Res_Delete, cModule.FullName), 50)
                        RemoveMeasModule(cModule)
                        RaiseEvent_Message(My.Resources.Res_Class235x.Res_Delete1, False, 0)

                        '削除されたため、以降の処理はすべて行わない
                        fl(i) = -1
                        fSave = True
                    End If
                End If

                If fp(i) <> -1 Then
                    RaiseEvent_Message("ID: " & (i + 1).ToString("00") & " (" & SysDefine.GetDefaultModuleName(fp(i)) & ")" & My.Resources.Res_Class235x.Res_Exist, True, 0)
                    SetModuleListCheckResult(ClassComModule.EnumModuleListCheckResult.Found)

                    If fAdd And fl(i) = -1 Then
                        '追加可能モジュールの場合だけ可能
                        cModule = AddMeasModule(fp(i), i + 1, True)
                        ' AddMeasModule can return Nothing; if reading the new child's settings
                        ' from the device fails, the child is removed again and fSave is not set
                        ' for it.
                        If cModule IsNot Nothing Then
                            status = cModule.GetSettingFromRealModule(ComRes)
                            If status = 1 Then
                                RaiseEvent_Message(My.Resources.Res_Class235x.Res_Add1, False, 0)
                                '追加イベントの発生
                                RaiseEvent_AddedModuleAuto(cModule)

                                OutLog_ComCheckDoing(cModule, ModuleLogEx.Res_LogComCheckAdd, SysDefine.GetModuleModelNumber(cModule.ModuleType))

                                ClassLog.OutLog(String.Format(My.Resources.Res_Class235x.Res_Add, cModule.FullName), 50)
                                fSave = True
                            Else
                                RemoveMeasModule(cModule)
                            End If
                        End If
                    End If
                End If

            End If

        Next i

        For i = 0 To fl.GetUpperBound(0)
            ' Only slots registered and reported with the same type get a setting check; fToPC
            ' chooses the direction, and any mismatch marks everything for saving.
            If fl(i) <> -1 AndAlso fl(i) = fp(i) Then
                cModule = GetMeasModule(i + 1)
                RaiseEvent_Message(String.Format(My.Resources.Res_Class235x.Res_SettingConfirm, CStr(SysDefine.MakeViewText(cModule))), True, 0)
                Dim fMatch As Boolean = True
                status = cModule.SettingCheck(ComRes, fToPC, fMatch)
                If status = 1 Then
                    If fMatch Then
                        'インスタンス設定が一致していた場合
                        RaiseEvent_Message("OK", False, 0)
                    Else
                        'インスタンス設定と実機の設定が異なる場合
                        If fToPC Then
                            RaiseEvent_Message(My.Resources.Res_Class235x.Res_SendSetting3, False, 0)
                            OutLog_ComCheckDoing(cModule, My.Resources.Res_Class235x.Res_SendSetting3, SysDefine.GetModuleModelNumber(cModule.ModuleType))

                            '操作ログ
                            ClassLog.OutLog(String.Format(My.Resources.Res_Class235x.Res_SendSetting, cModule.FullName), 50)
                            SetModuleListCheckResult(ClassComModule.EnumModuleListCheckResult.Refresh)
                        Else
                            RaiseEvent_Message(My.Resources.Res_Class235x.Res_UpdatePCSettring, False, 0)

                            OutLog_ComCheckDoing(cModule, My.Resources.Res_Class235x.Res_UpdatePCSettring, SysDefine.GetModuleModelNumber(cModule.ModuleType))
                            '操作ログ
                            ClassLog.OutLog(String.Format(My.Resources.Res_Class235x.Res_UpdateSetting, cModule.FullName), 50)
                            SetModuleListCheckResult(ClassComModule.EnumModuleListCheckResult.Refresh)
                        End If
                        If Not fMatch Then
                            fSave = True
                        End If
                    End If
                Else
                    ' A communication failure on one child is reported and flagged, but the loop
                    ' continues with the rest.
                    RaiseEvent_Message(CommDriver.GetCommStatusMessage(status), False, 0)
                    SetModuleListCheckResult(ClassComModule.EnumModuleListCheckResult.CommError)
                End If

            End If

        Next i

        ' Saves this module and every child once, after all slots are processed.
        If fSave Then
            '自身を保存
            SaveFile()

            'すべての計測モジュールを保存
            Dim mlist() As ClassMeasModule = GetAllMeasModule()
            For i = 0 To mlist.GetUpperBound(0)
                mlist(i).SaveFile()
            Next
        End If

EndOfFunc:

        ' The result log reads OK unless the CommError flag was set.
        If (GetModuleListCheckResult() And EnumModuleListCheckResult.CommError) = 0 Then
            OutLog_ComCheckResult(Me, Nothing)
        Else
            OutLog_ComCheckResult(Me, My.Resources.Res_Class235x.Res_CommError)
        End If

        CloseComm(ComRes)

        ' Returns 1 in every case; callers read the outcome through GetModuleListCheckResult.
        Return 1

    End Function
#End Region

#Region "ログ関数"


    ''' <summary>
    ''' One DownloadSetting entry per child, keyed by ComID and ModuleID; NGReason defaults to empty
    ''' for OK entries.
    ''' </summary>
    Protected Shared Sub OutLog_DownLoadSetting(ByVal ComID As Integer, ByVal ModuleID As Integer, ByVal Content As String, ByVal Result As String, Optional ByVal NGReason As String = "")
        ClassLogEx.OutLog(ClassLogData.Create(KindItem.DownloadSetting, Content, ComID, ModuleID, My.Resources.Res_Class235x.Res_Setting4, Result, NGReason))
    End Sub


    ''' <summary>
    ''' OK entries carry an empty reason; NG entries carry NGReason, which may also be empty.
    ''' </summary>
    Protected Shared Sub OutLog_DownLoadResult(ByVal im As SysDefine.IModule, ByVal Content As String, ByVal fOK As Boolean, Optional ByVal NGReason As String = "")
        If fOK Then
            ClassLogEx.OutLog(ClassLogData.Create(KindItem.DownloadSetting, Content, My.Resources.Res_Class235x.Res_AllResult, im, ModuleLogEx.Res_LogStrOK, ""))
        Else
            ClassLogEx.OutLog(ClassLogData.Create(KindItem.DownloadSetting, Content, My.Resources.Res_Class235x.Res_AllResult, im, ModuleLogEx.Res_LogStrNG, NGReason))
        End If

    End Sub


    Public Shared Sub OutLog_ComCheckDoing(ByVal im As SysDefine.IModule, ByVal Content As String, ByVal Detail As String)
        ClassLogEx.OutLog(ClassLogData.Create(KindItem.ComCheck, Content, Detail, im, "", ""))
    End Sub


    ''' <summary>
    ''' A null or empty NGReason logs the check as OK; anything else logs NG with that reason.
    ''' </summary>
    Protected Shared Sub OutLog_ComCheckResult(ByVal im As SysDefine.IModule, ByVal NGReason As String)
        If ModuleString.IsNullOrEmpty(NGReason) Then
            ClassLogEx.OutLog(ClassLogData.Create(KindItem.ComCheck, ModuleLogEx.Res_LogResult, "", im, ModuleLogEx.Res_LogComCheckOK, ""))
        Else
            ClassLogEx.OutLog(ClassLogData.Create(KindItem.ComCheck, ModuleLogEx.Res_LogResult, "", im, ModuleLogEx.Res_LogComCheckNG, NGReason))
        End If
    End Sub


    Protected Sub OutLog_RecordStartStop(ByVal fStart As Boolean, ByVal CommStatus As Integer, Optional ByVal Detail As String = "")
        ' Status 1 logs OK with no reason; any other status logs NG with its short message.
        Dim content As String = CStr(IIf(fStart, ModuleLogEx.Res_LogRecStart, ModuleLogEx.Res_LogRecStop))
        Dim result As String = CStr(IIf(CommStatus = 1, ModuleLogEx.Res_LogStrOK, ModuleLogEx.Res_LogStrNG))
        Dim ngReason As String = CStr(IIf(CommStatus = 1, "", CommDriver.GetCommStatusShortMessage(CommStatus)))
        ClassLogEx.OutLog(ClassLogData.Create(KindItem.RecStartStop, content, Detail, Me, result, ngReason))
    End Sub


#End Region


End Class

Partial Public Class Class235x

    ''' <summary>
    ''' パラメータエリアから計測データを取り出します
    ''' </summary>
    Private Sub MakeMeasAssmbly(ByVal Args As CommDriver.ClassRecvArgs2300, ByVal MeasList As List(Of H2300.ClassMeasAssmbly), Optional ByVal WaveList As List(Of ClassWaveCollectModule) = Nothing)
        ' MeasList is cleared on entry, while WaveList is cleared only on error, so the caller
        ' must pass an empty WaveList to avoid mixing replies.
        MeasList.Clear()

        ' The value read from offset 2 becomes Time2300 for every record; zero means no data and
        ' returns with MeasList empty.
        Dim p() As Byte = Args.RecvData
        Dim t As Integer = H2300.ToInteger(p, 2, True)

        If t = 0 Then Return

        ' Records start at offset 6, each a 4-byte header (module ID byte, class ID byte, 2-byte
        ' size) followed by that many body bytes.
        Dim i As Integer = 6
        Dim bytesize As Integer = Args.RecvSize - 6

        Try
            Do While bytesize >= 4
                Dim cass As New H2300.ClassMeasAssmbly
                cass.Time2300 = t
                cass.ModuleID = p(i)
                cass.ClassID = p(i + 1)
                Dim sz As Short = H2300.ToShort(p, i + 2, True)

                ' A non-positive size or a body running past RecvSize aborts the whole parse.
                ' Example: RecvSize 26 with two 6-byte bodies reads headers at 6 and 16, ending
                ' with i at 26 and bytesize at 0.
                If sz <= 0 OrElse i + 4 + sz > Args.RecvSize Then
                    ModuleSystem.ClassLog.OutLog("Class235x.MakeMeasAssmbly: Error. ClassSize = " & sz.ToString, 900)
                    GoTo Jump__ClearAndExit_
                End If

                ConvMeasAssmbly(cass, p, i + 4, CInt(sz))

                'クラスID = 120 は PLCのDON情報なので無視する
                If cass.ClassID <> 120 Then
                    ' Class 120 records are left out of MeasList but still reach WaveCheck below.
                    MeasList.Add(cass)
                End If

                '録波データ判定
                WaveCheck(WaveList, cass, p, i + 4)

                i += 4 + sz
                bytesize -= 4 + sz
            Loop

            ' A remainder of 1 to 3 bytes, too short for a header, counts as a malformed reply.
            If Not bytesize = 0 Then
                ModuleSystem.ClassLog.OutLog("Class235x.MakeMeasAssmbly: ByteSize <> 0", 900)
                GoTo Jump__ClearAndExit_
            End If

        Catch ex As Exception
            ' Any exception while decoding is logged and handled like a format error.
            ModuleSystem.ClassLog.OutLog("Class235x.MakeMeasAssmbly: " & ex.Message, 900)
            GoTo Jump__ClearAndExit_
        End Try

        Return

Jump__ClearAndExit_:

        ' On any error the caller gets empty lists rather than a partial parse.
        MeasList.Clear()
        If WaveList IsNot Nothing Then
            WaveList.Clear()
        End If

        'デバッグ用のデータ
        Try
            Dim s As String
            ' The raw bytes and their size go to timestamped .dump and .size files under the log
            ' folder; failures while writing them are ignored.
            s = ModuleSystem.AppPathYen & "log\" & Now.ToString("MMdd_HHmmss_fffffff")
            My.Computer.FileSystem.WriteAllBytes(s & ".dump", Args.RecvData, False)
            My.Computer.FileSystem.WriteAllText(s & ".size", Args.RecvSize.ToString, False, System.Text.Encoding.GetEncoding("shift_jis"))
        Catch ex As Exception
        End Try

    End Sub


End Class
