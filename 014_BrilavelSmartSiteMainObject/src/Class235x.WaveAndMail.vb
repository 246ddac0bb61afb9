' Collects waveform data from the wave-type measurement modules on this unit, and turns the saved
' mail settings into the 2300 mail and LAN-alarm structures. WaveCollection starts one collection
' at a time, using SyncObjWaveCollect and WaveCollectObj as the shared run state. ThreadCollect
' opens the connection and reads each requested waveform, writes it to a file and clears it on the
' device. It checks fCancelWaveCollect before each read. WaveCollectCompleted releases the run
' state and can raise WaveCollected. On the mail side, MakeAdrListForSend builds one deduplicated
' address list, and the To2300 converters refer to addresses by their 1-based position in that
' list, so they must be given that same list.
Imports System.IO
Imports System.Text
Imports Brilavel.SmartSite.Lib

Partial Public Class Class235x
    Inherits ClassComModule
    Implements H2300.I2300ComModule

    '
    '   概要: 【Wave測定】2300へ測定開始コマンドを送信する
    '*************************************************
    Private Function SendTo2300_WaveStart(ByVal CommRes As Object) As Integer
        'シミュレーションModule
        '------------------------------------------
        If ModuleSystem.SIMULATION Then Return 1
        '------------------------------------------

        'wv_startコマンドを測定している機種に対して送信する
        '------------------------------------------
        Dim mm() As ClassMeasModule = GetAllMeasModule()
        ' With no measurement modules at all, nothing is sent and 1 is returned, the same value as
        ' the simulation branch.
        If mm.GetLength(0) = 0 Then Return 1
        ' Only WAVE modules get the command. The first failing module ends the loop and its code
        ' is returned, so modules after it are never sent the start command.
        For i As Integer = 0 To mm.GetUpperBound(0)
            Dim ret As Integer
            Dim RetValue As String = Nothing
            If mm(i).ModuleType = MEASTYPE.WAVE Then
                RaiseEvent_DebugMessage(mm(i).ToStringID & " Wave: Sending Start Command...")

                ' The reply in RetValue is not used here. This call uses TimeoutMs and RetryCount,
                ' not the ComSetting values used by the monitor commands below.
                ret = GetAsciiCommand(CommRes, ":wv_start", RetValue, mm(i).ModuleID, TimeoutMs, RetryCount, True)
                If ret <> ICOM.SUCCESS Then Return ret
            End If
        Next

        ' Also reached when modules exist but none of them is of WAVE type.
        Return ICOM.SUCCESS
    End Function

#Region "2300モニタ通信"

    '
    '   概要: 【モニタ共通】指定の機種に対して、ソフトトリガコマンドを送信する。
    '
    '   引数: CommRes  | in     | オープンしている通信ID
    '         ModuleID | in     | トリガを送信する機種を示すModuleID
    '         CHNo     | in     | 0:全CHにトリガを供給する
    '                  |        | 1~nの場合、指定したch番号にトリガを供給する
    '*************************************************
    Function SendTo2300_SoftTrigger(ByVal CommRes As Object, _
                                    ByVal ModuleID As Integer, _
                                    ByVal CHNo As Integer) As Integer

        Const LogHeader As String = ""
        Dim ret As Integer

        'シミュレーションModule
        '------------------------------------------
        If ModuleSystem.SIMULATION Then Return 1
        '------------------------------------------

        Dim COM As String
        ' The channel on the device is 0-based. For example, CHNo 0 gives "TRIG ALL" and CHNo 3
        ' gives "TRIG 2".
        COM = "TRIG " & CStr(IIf(CHNo = 0, "ALL", CHNo - 1))

        ret = GetAsciiCommand(CommRes, COM, LogHeader, ModuleID, ComSetting.TimeoutMs, ComSetting.RetryCount, True)
        Return ret

    End Function

    '
    '   概要: 【モニタ共通】2300にステータスを問い合わせる
    '
    '*************************************************
    Function SendTo2300_QStatus(ByVal CommRes As Object, ByVal ModuleID As Integer, ByRef RetData As String) As Integer

        ' In simulation, RetData is left as the caller passed it.
        If ModuleSystem.SIMULATION Then Return 1

        Const COM As String = ":status?"

        ' The device's reply to ":status?" is returned through the ByRef RetData.
        Return GetAsciiCommand(CommRes, COM, RetData, ModuleID, ComSetting.TimeoutMs, ComSetting.RetryCount, True)

    End Function

    ''' <summary>
    ''' Returns False without starting when there is no WAVE module, when a run is already active,
    ''' or when SystemManager.StartWaveCollect refuses. The WAVE-module check only applies when
    ''' CollectList is Nothing; a list passed in is used as given. With an empty module array the
    ''' loop does not run, flag stays False and False is returned.
    ''' </summary>
    Function WaveCollection(ByVal CollectList As List(Of ClassWaveCollectModule), Optional ByVal _f_raiseEvent As Boolean = False) As Boolean

        If CollectList Is Nothing Then
            Dim mm() As ClassMeasModule = GetAllMeasModule()
            Dim flag As Boolean = False
            For i As Integer = 0 To mm.GetUpperBound(0)
                If mm(i).ModuleType = MEASTYPE.WAVE Then
                    flag = True
                    Exit For
                End If
            Next

            If Not flag Then Return False
        End If

        ' The check and the assignment of WaveCollectObj sit under one lock, so two callers cannot
        ' both pass the Nothing test and start two runs.
        SyncLock SyncObjWaveCollect
            If Not WaveCollectObj Is Nothing Then Return False
            If Not SystemManager.StartWaveCollect(Me) Then Return False

            WaveCollectObj = New ClassWaveCollect(Me, CollectList)
            ' Kept for WaveCollectCompleted, which reads it to decide whether to raise
            ' WaveCollected.
            fRaiseEvent = _f_raiseEvent
        End SyncLock

        ' The handler is attached before Start, so a completion raised during the run is not
        ' missed.
        AddHandler WaveCollectObj.CollectCompleted, AddressOf WaveCollectCompleted
        ' Reset for every run, so a cancel requested during an earlier run does not stop this one.
        fCancelWaveCollect = False
        WaveCollectObj.Start()

        Return True

    End Function

    ''' <summary>
    ''' Undoes what WaveCollection set up. It detaches the handler, clears WaveCollectObj so
    ''' IsRunningWaveCollect reports False and a new run can start, then calls
    ''' SystemManager.CompletedWaveCollect to pair with StartWaveCollect.
    ''' </summary>
    Private Sub WaveCollectCompleted(ByVal sender As ClassWaveCollect)
        ' This must run before WaveCollectObj is set to Nothing, because it detaches through that
        ' field.
        RemoveHandler WaveCollectObj.CollectCompleted, AddressOf WaveCollectCompleted
        SyncLock SyncObjWaveCollect
            WaveCollectObj = Nothing
        End SyncLock

        SystemManager.CompletedWaveCollect(Me)
        ' WaveCollected is raised only when the run was started with _f_raiseEvent True, and it is
        ' passed through ModuleSystem.ExecMainThread with ComID as the argument.
        If fRaiseEvent Then ModuleSystem.ExecMainThread(New ModuleSystem.Delegate_ArgumentIsInteger(AddressOf RaiseEventWaveCollected), ComID, True)
    End Sub

    Private Function IsRunningWaveCollect() As Boolean
        SyncLock SyncObjWaveCollect
            Return Not WaveCollectObj Is Nothing
        End SyncLock

    End Function

    Private Sub RaiseEventWaveCollected(ByVal id As Integer)
        RaiseEvent WaveCollected(id)
    End Sub

    ''' <summary>
    ''' Only sets a flag. ThreadCollect polls it before each waveform read, so a cancel takes effect
    ''' between waveforms and never in the middle of a transfer.
    ''' </summary>
    Sub CancelWaveCollect()
        fCancelWaveCollect = True
    End Sub

    Function IsCancelWaveCollect() As Boolean
        Return fCancelWaveCollect
    End Function

    ''' <summary>
    ''' ThreadCollect reads the backing field fWaveCollectEnable after closing the connection, to
    ''' decide whether to hold its caller for the 2-second wait.
    ''' </summary>
    Property WaveCollectEnable() As Boolean
        Get
            Return fWaveCollectEnable
        End Get
        Set(ByVal Value As Boolean)
            fWaveCollectEnable = Value
        End Set
    End Property

    '
    '   概要: このModule(2351)に対して、同時測定を行ているwave測定機種のデータを採集する
    '
    '   引数: ComModule  | in     | 通信処理を行ったClass235x
    '
    '*************************************************
    Protected Overridable Sub ThreadCollect(ByVal ComModule As Class235x, ByVal CollectList As List(Of ClassWaveCollectModule))
        ' When CollectList is Nothing, the list is built from the device first: the start command,
        ' a 1.5 s pause, then a monitor command whose received data goes to MakeMeasAssmbly. The
        ' loops below then read every channel whose WaveCount is above zero.
        Dim CommRes As Object = ComModule.OpenComm(Nothing)
        If CollectList Is Nothing Then

            CollectList = New List(Of ClassWaveCollectModule)

            'データデータを取得する前にWave測定機種にデータ採集開始コマンドを送信しておく
            '--------------------------------
            If ComModule.SendTo2300_WaveStart(CommRes) <> ICOM.SUCCESS Then
                ' Every failure jumps to CommClose, so the connection opened above is still
                ' closed.
                GoTo CommClose
            End If
            Threading.Thread.Sleep(1500)    '何秒待てばよいのか？とりあえず1.5秒

            'データバッファの内容を掃く
            '--------------------------------
            Dim MonitorCmdBytes As Object = ComModule.MakeMonitorCommand(True)
            ' The monitor command is sent only after the start command succeeded. Its receive
            ' arguments are what MakeMeasAssmbly works from on the next line.
            If ComModule.Send(CommRes, MonitorCmdBytes) <> ICOM.SUCCESS Then GoTo CommClose

            Dim MaList As New List(Of H2300.ClassMeasAssmbly)
            ' CollectList is handed to MakeMeasAssmbly together with the receive arguments. The
            ' loops below read whatever entries the list then holds.
            ComModule.MakeMeasAssmbly(DirectCast(ComModule.GetRecvArgs(CommRes), CommDriver.ClassRecvArgs2300), MaList, CollectList)

        End If

        ' LastTime is moved forward after each clear, so the final wait counts from the last clear
        ' sent, or from here when no waveform was read.
        Dim LastTime As DateTime = Now

        For Each WC As ClassWaveCollectModule In CollectList
            ' WaveCount is indexed by 0-based channel, and the device is addressed with ch + 1.
            ' For example, WaveCount = {0, 2} skips CH1 and reads CH2 twice.
            For ch As Integer = 0 To WC.WaveCount.GetUpperBound(0)
                If WC.WaveCount(ch) = 0 Then Continue For
                For i As Integer = 0 To WC.WaveCount(ch) - 1
                    If ComModule.IsCancelWaveCollect() Then GoTo CommClose

                    ComModule.RaiseEvent_DebugMessage(WC.MeasModule.ToStringID & " Wave: CH" & (ch + 1).ToString & " " & (i + 1).ToString & "/" & WC.WaveCount(ch).ToString() & " Collecting...")
                    Dim Data As MemoryStream = Nothing      '波形データ（stm)
                    ' A communication failure ends the whole collection, not just this channel.
                    If ComModule.RecvFrom2300_GetWave(CommRes, Data, WC.MeasModule.ModuleID, ch + 1) <> ICOM.SUCCESS Then GoTo CommClose

                    ' No data, or MakeWVFile returning 0, leaves only this channel's loop, without
                    ' sending a clear, and carries on with the next channel. CType throws
                    ' InvalidCastException if the MeasModule is not a Class2321.
                    If Data Is Nothing OrElse CType(WC.MeasModule, Class2321).MakeWVFile(Data, "") = 0 Then Exit For

                    'データバッファから波形データを消去する
                    '-------------------------------
                    Dim clear As Integer = ComModule.SendTo2300_WaveClear(CommRes, WC.MeasModule.ModuleID, ch + 1)
                    ' LastTime is updated before the clear result is checked, so a failed clear
                    ' still restarts the 2-second wait.
                    LastTime = Now
                    If clear <> ICOM.SUCCESS Then GoTo CommClose

                Next
            Next
        Next

' Reached both at the end of the loops and by each GoTo above.
CommClose:
        '-----------------------------
        '通信close
        ComModule.CloseComm(CommRes)

        'WaveCollectEnableがTrueの場合、指定のタイムアウトになるまで制御を戻さない
        If ComModule.fWaveCollectEnable Then
            ' Holds the caller until 2 seconds after LastTime. Each pass sleeps for the time
            ' remaining: 0.5 s elapsed sleeps 1500 ms, and the loop ends at 2.0 s. A negative
            ' span, as after the clock is set back, ends the wait at once.
            While True
                Dim tspan As TimeSpan = Now - LastTime
                If tspan.TotalSeconds >= 2.0 OrElse tspan.TotalSeconds < 0 Then Exit While
                Threading.Thread.Sleep(CInt((2.0 - tspan.TotalSeconds) * 1000))
            End While
        End If

    End Sub

    '
    '   概要: 時刻を合わせる
    '   戻値: True 成功 False   失敗
    Public Overrides Function TimeAdjust() As Boolean
        ' Opens its own connection and closes it again, whatever the result of SendTo2300_Time.
        Dim CommRes As Object
        CommRes = OpenComm(Nothing)
        Dim ret As Integer
        ret = SendTo2300_Time(CommRes, 0)
        If ret = ICOM.SUCCESS Then
            RaiseEvent_DebugMessage(ToStringID & " TimeAdjust: OK." & Now.ToString("HH:mm:ss.fff"))
            ' The format "00  " pads ComID to two digits followed by two spaces, so ComID 7 is
            ' logged as "07  Time Adjust OK.".
            ClassLog.OutLog(ComID.ToString("00  ") & "Time Adjust OK." & Now.ToString("HH:mm:ss.fff"), 400)
        Else
            RaiseEvent_DebugMessage(ToStringID & " TimeAdjust: Error.")
            ClassLog.OutLog(ComID.ToString("00  ") & "Time Adjust Error.", 400)
        End If
        CloseComm(CommRes)

        ' True only when the time command returned ICOM.SUCCESS.
        Return ret = ICOM.SUCCESS
    End Function
#End Region

    Private Function GetMailAdrListFileName() As String
        Return SystemManager.GetModuleSettingPath(True) & "MailAdr.xml"
    End Function

    ''' <summary>
    ''' Loads the address list from MailAdr.xml in the module setting folder. It reloads only when
    ''' the list is missing or the current configuration name differs from the one stored at the
    ''' last load.
    ''' </summary>
    Private Sub InitMailAdrList()
        If Not MailAdrList Is Nothing AndAlso SystemManager.GetConfigurationName() = ConfigurationName Then Return
        ' The name is stored so the next call can tell whether the configuration changed.
        ConfigurationName = SystemManager.GetConfigurationName()
        MailAdrList = New List(Of String)

        Dim filename As String
        filename = GetMailAdrListFileName()
        Dim type As Type = MailAdrList.GetType()
        Dim obj As Object
        ' When ObjectDeserialize returns Nothing, the list stays the new, empty one.
        obj = ModuleSystem.ObjectDeserialize(filename, type, 3)
        If Not obj Is Nothing Then MailAdrList = DirectCast(obj, List(Of String))

    End Sub

    '「メール受信者登録」で登録されたメールアドレスを読込
    'Classesのmailsettingfile.bas/Get2351MailAdrList()に相当
    '-----------------------------------------------------
    Private Sub InitMailAdrListVB6()
        ' Unlike InitMailAdrList, this loads only once, when the list is Nothing, and does not
        ' depend on the configuration name.
        If Not MailAdrList Is Nothing Then Return

        MailAdrList = New List(Of String)

        Try
            Using sr As New StreamReader(SystemManager.GetModuleSettingPath(True) & "MailAdr.adr")
                While Not sr.EndOfStream
                    Dim s As String = sr.ReadLine()
                    If s <> "" Then
                        ' Only double quotes at the two ends are removed. A line made only of
                        ' quotes becomes empty and is skipped.
                        s = s.Trim(""""c)
                        If s <> "" Then MailAdrList.Add(s)
                        ' Reading stops once MAX_SEND_ADR addresses are held, and the rest of the
                        ' file is ignored.
                        If MailAdrList.Count = MAX_SEND_ADR Then Exit While
                    End If
                End While
                sr.Close()
            End Using

        Catch ex As Exception
        End Try

        '読み込みが出来たらシリアライズする
        If MailAdrList.Count <> 0 Then
            ' Saving to MailAdr.xml lets InitMailAdrList load the same list later. Nothing is
            ' written when no address was read.
            ModuleSystem.ObjectSerialize(GetMailAdrListFileName(), MailAdrList, True)
        End If
    End Sub

    '「メールを送る測定器類設定」で設定された設定を読込
    'Classes2x2353mailsettingfile.bas/Get2353MailSetting()に相当
    '-----------------------------------------------------
    Private Sub ReadMailSettingFileVB6()
        ' Number of member records read from the ML file. The fg array holds one send flag per
        ' record.
        Const Member_Num As Integer = 80

        Dim FileName As String
        Dim mailFileNum As Integer  'ファイルハンドル
        '１．メール設定のロード
        'Get2353MailSetting(Num, Setting) に相当
        FileName = SystemManager.GetModuleSettingPath(True) & "MS" & ComID.ToString("0000") & ".mail"
        If File.Exists(FileName) Then
            mailFileNum = FreeFile()
            Try
                ' Input reads the delimited fields strictly in file order, so this list of reads
                ' must match the field order in the file. A missing file leaves MailSetting as it
                ' was.
                FileOpen(mailFileNum, FileName, OpenMode.Input)
                With MailSetting
                    Input(mailFileNum, .SmtpServer)            'SMTPサーバー
                    Input(mailFileNum, .SmtpPortNo)             '通信ポート
                    Input(mailFileNum, .MailTitle)             'メールタイトル
                    Input(mailFileNum, .MailAdr2353)           '送信元アドレス
                    Input(mailFileNum, .DNSServer)             'DNSサーバー
                    Input(mailFileNum, .PopServer)             'POPサーバー
                    Input(mailFileNum, .PopPortNo)              '通信ポート
                    Input(mailFileNum, .UserName)              'ユーザー名
                    Input(mailFileNum, .Password)              'パスワード
                    ' One address is read for each slot of ConnectMailAdrList, so the array length
                    ' fixes how many fields are consumed.
                    For i As Integer = 0 To .ConnectMailAdrList.GetUpperBound(0)
                        Input(mailFileNum, .ConnectMailAdrList(i))     '指定メール送信
                    Next
                    Dim detail As String = Nothing
                    ' Read only to move past the field; the value is dropped.
                    Input(mailFileNum, detail)                   'メール詳細
                End With
            Catch ex As Exception
                ' Fields read before the error keep their new values. The file is closed in
                ' Finally in both cases.
                AppMsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Finally
                FileClose(mailFileNum)
            End Try
        End If

        '２．メール受信者 メンバー設定メールのロード
        'Get2353MailMemSetting(Num, Sett(), flag)に相当
        FileName = SystemManager.GetModuleSettingPath(True) & "ML" & ComID.ToString("0000") & ".mail"
        If File.Exists(FileName) Then
            ' One work object is reused for every record. A Clone is stored so later records do
            ' not overwrite members already added.
            Dim WkMailSetting As New ClassMailMemberSetting
            Dim wk As String = Nothing
            Dim fg(Member_Num - 1) As Boolean
            mailFileNum = FreeFile()
            Try
                FileOpen(mailFileNum, FileName, OpenMode.Input)
                For num As Integer = 0 To Member_Num - 1
                    ' The first field of each record is skipped. Every read into wk below likewise
                    ' only advances the position.
                    Input(mailFileNum, wk)
                    With WkMailSetting
                        Input(mailFileNum, fg(num))         '送信
                        Input(mailFileNum, .ModuleID)       '2353 ID
                        Input(mailFileNum, .ModuleType)     '機種種別
                        Input(mailFileNum, .MemberNo)       'メンバー番号
                        Input(mailFileNum, wk)              'メンバー名
                        Input(mailFileNum, .MailText)       'メール本文
                        .MailAdrList.Clear()
                        ' UBound(.MailAdr) + 1 address fields are read per record. Empty ones are
                        ' skipped, so MailAdrList holds only non-empty addresses.
                        For i As Integer = 0 To UBound(.MailAdr)
                            Input(mailFileNum, wk)         'メールアドレス
                            If Not ModuleString.IsNullOrEmpty(wk) Then .MailAdrList.Add(wk)
                        Next
                        Input(mailFileNum, wk)              'LANLight通信フラグ
                        Input(mailFileNum, wk)              'データメール送信フラグ
                        Input(mailFileNum, wk)              'データメール送信間隔
                        Input(mailFileNum, wk)              'データメール送信開始時間
                        Input(mailFileNum, wk)              '送信フラグ
                        Input(mailFileNum, .fMailOccur)     '発生メール送信
                        Input(mailFileNum, .fMailRecovery)  '回復メール送信
                    End With
                    Input(mailFileNum, wk)      'コメント
                    ' Only records whose send flag is True are added, in file order.
                    If fg(num) Then MailMemberList.Add(WkMailSetting.Clone())
                Next

                ' The light section is optional and is read only when data remains after the
                ' member records.
                If Not EOF(mailFileNum) Then
                    'LANLight設定あり(BOOL_TERMだからAOKしか引っかからないし、NoAOKでセンスエラーにはならんのだよね)
                    Dim cnt As Integer = 0
                    Input(mailFileNum, wk)      'コメント
                    ' All 80 light records are read to stay in position in the file, but only
                    ' flagged ones are applied. cnt counts flagged records only: with fg = {False,
                    ' True, True, ...}, light records 1 and 2 go to MailMemberList(0) and (1).
                    For idx As Integer = 0 To Member_Num - 1
                        With WkMailSetting
                            Input(mailFileNum, wk)              'コメント
                            Input(mailFileNum, .LightIpAddress)  'LightIP
                            Input(mailFileNum, .RshOccurCommand)     '発生時RSHコマンド
                            Input(mailFileNum, .RshRecoveryCommand)   '回復時RSHコマンド
                        End With
                        If fg(idx) Then
                            With MailMemberList(cnt)
                                .LightIpAddress = WkMailSetting.LightIpAddress
                                .RshOccurCommand = WkMailSetting.RshOccurCommand
                                .RshRecoveryCommand = WkMailSetting.RshRecoveryCommand
                            End With
                            cnt += 1
                        End If
                    Next
                End If
            Catch ex As Exception
                AppMsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Finally
                FileClose(mailFileNum)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Finds the member a mail setting points to, or returns Nothing. When MonitorClassID is 0,
    ''' MemberNo is converted to an index using the module's class: an SOC module with MemberNo 7
    ''' gives 7 - 5 = 2, and the default case turns MemberNo 1 into 0. The result is stored in
    ''' MemberIndex along with the class ID. DirectCast throws if the module is not a
    ''' Class2300MeasModule.
    ''' </summary>
    Public Function GetMailMember(ByVal Setting As ClassMailMemberSetting) As ClassMeasMember
        Dim S As ClassMailMemberSetting = Setting
        Dim mm As ClassMeasModule = GetMeasModule(S.ModuleID)
        If mm Is Nothing OrElse mm.ModuleType <> S.ModuleType Then Return Nothing
        If S.MonitorClassID = 0 Then
            Dim classid As Integer = DirectCast(mm, Class2300MeasModule).MonitorClassID
            Select Case classid
                Case H2300.MONITOR_CODE_SOC : S.MemberNo -= 5
                Case H2300.MONITOR_CODE_APC : S.MemberNo -= 13
                Case H2300.MONITOR_CODE_FLT : S.MemberNo -= 31
                Case Else : S.MemberNo -= 1
            End Select
            ' An index below 0 or past the module's MeasMember array gives Nothing, before
            ' anything is stored in MemberIndex or MonitorClassID.
            If S.MemberNo < 0 OrElse S.MemberNo > mm.MeasMember.GetUpperBound(0) Then Return Nothing
            S.MemberIndex = S.MemberNo
            S.MonitorClassID = classid
        End If
        ' Once resolved, the stored class must still match the module's current class, or the
        ' member is treated as not found.
        If S.MonitorClassID <> DirectCast(mm, Class2300MeasModule).MonitorClassID Then Return Nothing
        Return mm.MeasMember(S.MemberIndex)
    End Function

    ''' <summary>
    ''' Connection addresses come first, then the addresses of members that resolve. The To2300
    ''' converters encode addresses as 1-based positions in this order. Duplicates are dropped with
    ''' an exact, case-sensitive IndexOf. More than MAX_SEND_ADR distinct addresses gives Nothing
    ''' instead of a shortened list.
    ''' </summary>
    Public Function MakeAdrListForSend(ByVal MailSetting As Module235x.ClassMailSetting, ByVal MailMemberList As List(Of ClassMailMemberSetting)) As List(Of String)
        Dim li As New List(Of String)
        For Each ad As String In MailSetting.ConnectMailAdrList
            If Not ModuleString.IsNullOrEmpty(ad) AndAlso li.IndexOf(ad) = -1 Then li.Add(ad)
        Next

        For Each ms As ClassMailMemberSetting In MailMemberList

            ' A member whose module or member cannot be resolved adds no addresses.
            If GetMailMember(ms) Is Nothing Then Continue For

            For Each ad As String In ms.MailAdrList
                If Not ModuleString.IsNullOrEmpty(ad) AndAlso li.IndexOf(ad) = -1 Then
                    li.Add(ad)
                End If
            Next
        Next

        If li.Count <= MAX_SEND_ADR Then
            Return li
        Else
            Return Nothing
        End If
    End Function

    Protected Shared Function To2300MailAddress(ByVal SendAdrList As List(Of String), ByVal MailSetting As Module235x.ClassMailSetting) As Class2300MailAddress
        Dim Adr As New Class2300MailAddress

        ' Slot i gets SendAdrList(i), so device slot numbers match the 1-based indexes written by
        ' To2300ConnectionMail and To2300MailInfo.
        For i As Integer = 0 To SendAdrList.Count - 1
            Adr.MailAdr(i).Text = SendAdrList(i)
        Next

        With MailSetting
            Adr.SmtpServer = .SmtpServer
            ' CUShort raises OverflowException for a port outside 0 to 65535. The same holds for
            ' PopPortNo below.
            Adr.SmtpPortNo = CUShort(.SmtpPortNo)
            Adr.MailAdr2353 = .MailAdr2353
            Adr.MailTitle = .MailTitle
            ' Language is 0 for Japanese and 1 for every other language.
            If ModuleString.IsLanguageJapanese Then
                Adr.Language = 0
            Else
                Adr.Language = 1
            End If
            Adr.MailFormat = 0
            Adr.AuthType = CByte(.AuthType)
            Adr.PopServer = .PopServer
            Adr.PopPortNo = CUShort(.PopPortNo)
            Adr.UserName = .UserName
            Adr.Password = .Password
        End With

        Return Adr
    End Function

    Protected Shared Function To2300ConnectionMail(ByVal SendAdrList As List(Of String), ByVal MailSetting As Module235x.ClassMailSetting) As Class2300ConnectionMail
        Dim co As New Class2300ConnectionMail
        Dim i As Integer
        ' Stops at the first empty address, so entries after a gap are not sent.
        For i = 0 To MailSetting.ConnectMailAdrList.GetUpperBound(0)
            Dim ad As String = MailSetting.ConnectMailAdrList(i)
            If ad = "" Then Exit For
            ' Each address becomes its 1-based position in SendAdrList, so an address found at
            ' index 2 is stored as 3. An address not in the list gives -1 + 1 = 0.
            co.AdrList(i) = CByte(SendAdrList.IndexOf(ad) + 1)
        Next
        ' After Exit For, i is the index of the first empty entry, and after a full loop it is one
        ' past the last. So i is 0 only when the first entry is empty, which turns the connection
        ' mail off.
        co.SendConnectMail = H2300.To2300Bool(i <> 0)

        Return co
    End Function

    Private Shared Function To2300MailInfo(ByVal SendAdrList As List(Of String), _
            ByVal MailSetting As Module235x.ClassMailSetting, _
            ByVal MemberSetting As Module235x.ClassMailMemberSetting, _
            ByVal MeasMember As ClassMeasMember _
            ) As Class2300MailInfo

        Dim info As New Class2300MailInfo

        Dim Adr As Boolean = False
        With MemberSetting
            For i As Integer = 0 To .MailAdrList.Count - 1
                ' Same 1-based position encoding as the connection mail. A member address missing
                ' from SendAdrList is stored as 0.
                info.AdrList(i) = CByte(SendAdrList.IndexOf(.MailAdrList(i)) + 1)
                Adr = True
            Next

            ' The send flags and data-mail timing are set only for a member with at least one
            ' address. Occur adds 1, recovery 2 and data mail 8, so occur plus data gives 9.
            If Adr Then
                If .fMailOccur Then info.SendFlags += 1US
                If .fMailRecovery Then info.SendFlags += 2US
                If .fDataMail Then info.SendFlags += 8US

                info.DataMailInterval = CShort(MailSetting.DataMailInterval)
                info.DataMailOffset = CShort(MailSetting.DataMailOffset)
            End If
        End With

        If Not MeasMember Is Nothing Then
            With MemberSetting
                info.ModuleID = CByte(.ModuleID)
                info.ModuleType = CByte(.ModuleType)
                ' MemberIndex + 1 plus a per-class offset. For example, SOC with MemberIndex 2
                ' gives 3 + 6 = 9. Other classes get no offset.
                info.MemberNumFlat = CByte(.MemberIndex + 1)

                Select Case .MonitorClassID
                    Case H2300.MONITOR_CODE_SOC : info.MemberNumFlat += 6
                    Case H2300.MONITOR_CODE_APC : info.MemberNumFlat += 14
                    Case H2300.MONITOR_CODE_FLT : info.MemberNumFlat += 32
                End Select

                info.MailText = .MailText
                info.MemberName = MeasMember.Comment
                info.MemberNo = CByte(H2300.GetMemberNoFor2300Mail(.ModuleType, .MemberIndex))

                Dim msms As ClassMeasMemberSetting
                ' For an ANALOG member, the display setting is taken from the matching member of
                ' the watch module when one is found, and from the member itself otherwise.
                If .ModuleType = MEASTYPE.ANALOG Then
                    Dim mm As ClassMeasMember = DirectCast(MeasMember.Parent, Class2342).GetAnalogMemberInWatchModule(MeasMember.MeasMemberIndex)
                    If mm Is Nothing Then
                        msms = MeasMember.GetMemberSetting
                    Else
                        msms = mm.GetMemberSetting
                    End If
                Else
                    msms = MeasMember.GetMemberSetting
                End If

                With msms.Disp
                    info.MemberUnit = .UnitWithoutExp
                    info.UnitMode = 0
                    ' A negative DgtNum selects the fixed values below. Otherwise DgtNum and
                    ' DgtExpIndex drive the decimal places and the exponent.
                    If .DgtNum < 0 Then
                        'スケール付き
                        info.UnitMove = 0
                        info.Keta = 5
                        info.KetaPoint = 0
                        info.UnitExp = 0
                    Else
                        'スケール無し
                        info.UnitMove = 1
                        info.Keta = 1
                        info.KetaPoint = CByte(.DgtNum)
                        info.UnitExp = ModuleValue.ToExpRealB(.DgtExpIndex)
                    End If
                End With

            End With
        End If

        Return info
    End Function

    ''' <summary>
    ''' Builds the alarm in one of two ways. A member with a light IP address gets rsh commands.
    ''' Otherwise the alarm is aimed at the 235x that owns the Out2342 member. When neither applies,
    ''' the new alarm object is returned as created.
    ''' </summary>
    Function To2300LanAlarm(ByVal Member As ClassMailMemberSetting) As Class2300LanAlarm
        Dim Alm As New Class2300LanAlarm
        If Not ModuleString.IsNullOrEmpty(Member.LightIpAddress) Then
            Dim m As ClassMailMemberSetting = Member
            With Alm
                .DeviceLight = 1                                    'lightに対して通信を行う
                .SendIpAdr = ConvIpAddress(m.LightIpAddress)          '送信先IPアドレス
                ' The occur command is set only when occur mail is on and an occur command is
                ' given. The recovery block below follows the same rule with bit 2.
                If m.fMailOccur And m.RshOccurCommand <> "" Then
                    .Flags += 1US                  '発生時通信フラグ
                    ' The first command is "root" plus a NUL, encoded in shift_jis, which is 5
                    ' bytes.
                    Dim bt() As Byte = Encoding.GetEncoding("shift_jis").GetBytes("root" & vbNullChar)
                    For i As Integer = 0 To bt.GetUpperBound(0)
                        .CmdOccur1(i) = bt(i)
                    Next
                    .CmdSizeOccur1 = CByte(bt.Length)               '発生時rshコマンド１（固定）
                    .CmdOccur2 = "root" & vbNullChar & m.RshOccurCommand & vbNullChar
                    ' The size comes from Len, a character count. For the command abc, "root" +
                    ' NUL + "abc" + NUL gives 9.
                    .CmdSizeOccur2 = CByte(Len(.CmdOccur2))         '発生時rshコマンド２サイズ
                End If
                If m.fMailRecovery And m.RshRecoveryCommand <> "" Then
                    .Flags += 2US                 '回復時通信フラグ
                    Dim bt() As Byte = Encoding.GetEncoding("shift_jis").GetBytes("root" & vbNullChar)
                    For i As Integer = 0 To bt.GetUpperBound(0)
                        .CmdRecovery1(i) = bt(i)
                    Next
                    .CmdSizeRecovery1 = CByte(bt.Length)             '回復時rshコマンド１（固定）
                    .CmdRecovery2 = "root" & vbNullChar & m.RshRecoveryCommand & vbNullChar
                    .CmdSizeRecovery2 = CByte(Len(.CmdRecovery2))    '回復時rshコマンドサイズ
                End If

            End With
        Else
            ' Used only when there is no light IP address. Out2342 must name a member
            ' SystemManager can find, or the alarm is left with its initial values.
            Dim mm As ClassMeasMember = SystemManager.GetMeasMember(Member.Out2342)
            If Not mm Is Nothing Then
                With Alm
                    .DeviceLight = 0
                    ' DirectCast requires the member's grandparent to be a Class235x, and the
                    ' alarm is sent to that unit's IP address.
                    .SendIpAdr = ConvIpAddress(DirectCast(mm.Parent.Parent, Class235x).IpAddress)
                    ' When the target unit listens on 50000 the alarm goes to 50002; any other
                    ' port sends it to 50000.
                    If DirectCast(mm.Parent.Parent, Class235x).LanPortNo = 50000 Then
                        .SendPortNo = 50002
                    Else
                        .SendPortNo = 50000
                    End If
                    .SendComID = CByte(mm.Parent.ComID)
                    If Member.fMailOccur Then .Flags = 1US
                    ' With both occur and recovery set, Flags ends as 3.
                    If Member.fMailRecovery Then .Flags += 2US

                    .CmdSizeOccur1 = 6
                    .CmdOccur1(0) = CByte(mm.Parent.ModuleID)
                    .CmdOccur1(1) = &H10
                    .CmdOccur1(2) = H2300.MONITOR_CODE_WATCH
                    ' Byte 3 carries the member's 0-based index plus 1.
                    .CmdOccur1(3) = CByte(mm.MeasMemberIndex + 1)
                    .CmdOccur1(4) = &HD
                    .CmdOccur1(5) = 1

                    .CmdSizeRecovery1 = 6

                    ' The recovery command copies the first five bytes, so it differs from the
                    ' occur command only in the last byte, 0 instead of 1.
                    For i As Integer = 0 To 4
                        .CmdRecovery1(i) = .CmdOccur1(i)
                    Next
                    .CmdRecovery1(5) = 0
                End With
            End If
        End If

        Return Alm

    End Function

End Class
