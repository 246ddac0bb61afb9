' Checks recording collections and re-sends module settings, generates dummy record data, and
' collects alarm records from the modules behind a 2300-series communication module. Alarm
' collection starts in AlarmCollection or AlarmCollected. AlarmPolling chooses the modules to
' visit, AlarmCollect walks the alarm numbers from newest to oldest through GetAlarm and
' GetAlarmData, and DoSomethingUsingAlarmData saves or displays the result on the main thread and
' then stores the collected number on the module. fRunningAlarmCollection, guarded by
' SyncObjAlarm, keeps collection runs from overlapping, and SaveAlarmData reports back through
' fSaveResult. The wave helpers at the end send ASCII commands to read or clear stored waveforms.
Imports System.Threading
Imports Brilavel.SmartSite.Data
Imports Brilavel.SmartSite.Lib.ModuleSystem
Imports Brilavel.SmartSite.MainObject.My.Resources

Partial Public Class Class235x
    Inherits ClassComModule
    Implements H2300.I2300ComModule


#Region "Data Recording"

    ''' <summary>
    ''' Re-sends settings for collections that report not OK, but only when the module type list can
    ''' be read. The first failed send returns at once, so later collections in RecModuleList are
    ''' not retried in this call.
    ''' </summary>
    Protected Overridable Sub CheckCollectionIsOK(ByVal CommRes As Object, ByVal RecModuleList As List(Of ClassRecordCollection))
        Dim AllOK As Boolean = True
        ' One collection that is not OK is enough to start the resend pass, so the scan stops at
        ' the first one found.
        For Each CurList As ClassRecordCollection In RecModuleList
            If Not CurList.IsCollectOK Then
                AllOK = False
                Exit For
            End If
        Next

        If Not AllOK Then
            Dim ModuleTypes() As Integer = Nothing
            ' Any result other than 1 from the module list read skips the resend with no log
            ' entry.
            If Me.RecvFrom2300_ComParameterModuleList(CommRes, ModuleTypes) = 1 Then
                For Each CurList As ClassRecordCollection In RecModuleList
                    '2300実モジュールタイプとコレクションのタイプが異なることはないだろうが、まぁ、一応チェック
                    If Not CurList.IsCollectOK AndAlso ModuleTypes(CurList.MeasModule.ModuleID - 1) = CurList.MeasModule.ModuleType Then
                        ' For GL900 modules the force flag on Class2343 is set before SendSetting,
                        ' so the setting is sent again.
                        If CurList.MeasModule.ModuleType = SysDefine.E_ModuleType.GL900 Then
                            CType(CurList.MeasModule, Class2343).SetForceSendSetting()
                        End If

                        If CurList.MeasModule.SendSetting(CommRes) <> 1 Then
                            Return
                        End If
                        ' Service 102 runs only after the settings were accepted, and its failure
                        ' also ends the whole pass.
                        If Me.SendService(CommRes, CurList.MeasModule.ModuleID, 102, 1, 6) <> 1 Then
                            Return
                        End If

                        ' The resend is logged only once both sends for that module returned 1.
                        ClassLog.OutLog(String.Format(Res_Class235x.Res_SettingReSend, CurList.MeasModule.FullName), 100)
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes generated records for every recording measurement module, one day of data per call to
    ''' MakeRecDummyData, from the start day to the stop day. Dates given in reverse order are
    ''' swapped first.
    ''' </summary>
    Public Sub MakeRecDummyFile(ByVal StartDate As Date, ByVal StopDate As Date, ByVal ForReport As Boolean)
        If StartDate > StopDate Then
            Dim tmp As Date = StartDate
            StartDate = StopDate
            StopDate = tmp
        End If
        ' Both dates are cut to midnight. Start 1st 15:30 and stop 3rd 09:00 become 1st 00:00 and
        ' 3rd 00:00, and the loop runs while CurDate is at or before 3rd 00:00.
        StartDate = New Date(StartDate.Year, StartDate.Month, StartDate.Day, 0, 0, 0)
        StopDate = New Date(StopDate.Year, StopDate.Month, StopDate.Day, 0, 0, 0)

        Dim TargetList As New List(Of ClassRecordCollection)
        For Each CurMod As ClassMeasModule In Me.GetAllMeasModule()
            If CurMod.IsRecording AndAlso CurMod.IsMeasRecordModule Then
                ' Each collection is created with StopDate and is disposed in the final loop once
                ' every module has been written.
                TargetList.Add(New ClassRecordCollection(RecordManager, CurMod, StopDate))
            End If
        Next

        For Each Cur As ClassRecordCollection In TargetList
            Dim CurDate As Date = StartDate
            ' CurDate moves forward only inside the inner loop, by IntervalSec for each written
            ' assembly, and the While test is made again after each batch.
            While CurDate <= StopDate
                RaiseEvent_DebugMessage(Cur.MeasModule.FullName & vbCrLf & CurDate.ToString & "  Making Data.")
                ' Lets the UI process pending messages between batches, because generation runs on
                ' the calling thread.
                Application.DoEvents()
                For Each AssM As H2300.ClassMeasAssmbly In CType(Cur.MeasModule, Class2300MeasModule).MakeRecDummyData(CurDate, ForReport)
                    ' When WriteData fails, the jump leaves the rest of the batch unwritten and
                    ' goes straight back to the While test with CurDate unchanged.
                    If Not Cur.WriteData(CurDate, AssM.Meas) Then GoTo CONTINURE_SOME_DATA
                    CurDate = CurDate.AddSeconds(Cur.Setting.IntervalSec)
                Next

CONTINURE_SOME_DATA:

            End While
        Next

        For Cnt As Integer = 0 To TargetList.Count - 1
            TargetList(Cnt).Dispose()
        Next
    End Sub

#End Region

#Region "アラームデータ収集"

    '
    'アラームリスト収集時の呼び出し
    '結果を保存したり、計測を中断したり。。
    '
    Protected Sub DoSomethingUsingAlarmData(ByVal MeasModule As Class2300MeasModule, ByVal AlarmList As List(Of Class2300Alarm), ByVal CollectedNo As Integer, Optional ByVal CollectedTime As Integer = 0)
        ' An empty list skips saving and the watch display, but the collected number and time
        ' below are still stored.
        If AlarmList.Count > 0 Then
            If SystemManager.IsRecording AndAlso MeasModule.IsRecordSaveAlarm Then
                ExecMainThread(AddressOf SaveAlarmData, AlarmList, True)
                ' If the save failed, this returns before the collected number is updated, so the
                ' next AlarmCollect fetches the same alarm numbers again.
                If Not fSaveResult Then
                    Return
                End If
            End If
            If SystemManager.IsIntAlarmWatchMode Then
                ExecMainThread(AddressOf AddAlarm, AlarmList, True)
            End If
        End If

        ' The setting is read, changed and assigned back through the property, so the module holds
        ' the new CollectedAlarmNo and CollectedAlarmTime.
        Dim TmpSet As Module2300MeasModule.ClassAlarmCollectSetting = MeasModule.AlarmCollectSetting
        TmpSet.CollectedAlarmNo = CollectedNo
        TmpSet.CollectedAlarmTime = CollectedTime
        MeasModule.AlarmCollectSetting = TmpSet
    End Sub

    ''' <summary>
    ''' Runs through ExecMainThread, so it takes Object. It saves the list through the module of its
    ''' first alarm, because AlarmCollect builds each list for one module. It then creates the
    ''' AlarmRefresh.tmp marker in Shift_JIS unless the marker already exists.
    ''' </summary>
    Private Sub SaveAlarmData(ByVal aList As Object)
        Dim AlarmList As List(Of Class2300Alarm) = CType(aList, List(Of Class2300Alarm))
        ' An empty list leaves fSaveResult at its previous value.
        If AlarmList.Count = 0 Then Return

        fSaveResult = CType(AlarmList(0).AlarmModule, Class2300MeasModule).SaveAlarmData(AlarmList, "")
        Dim fName As String = System.IO.Path.Combine(AppPathYen, "AlarmRefresh.tmp")
        If System.IO.File.Exists(fName) Then
            Return
        End If

        Try
            My.Computer.FileSystem.WriteAllText(fName, "AlarmRefresh", False, System.Text.Encoding.GetEncoding("shift_jis"))
        Catch ex As Exception
            ' A failed marker write is ignored, and fSaveResult still reflects the save itself.
            Return
        End Try
    End Sub

    Private Sub AddAlarm(ByVal AlarmList As Object)
        ' Hands the whole list to the alarm manager. This runs only when internal alarm watch mode
        ' is on.
        SystemManager.GetAlarmManager.AddAlarm(CType(AlarmList, List(Of Class2300Alarm)))
    End Sub


    '
    'アラームを収集した時の処理
    '
    Public Sub AlarmCollected(ByVal MeasModule As Class2300MeasModule, ByVal AlarmList As System.Collections.Generic.List(Of Brilavel.SmartSite.Data.Class2300Alarm), _
                           ByVal CollectedNo As Integer)
        ' Entry point for alarm lists gathered elsewhere. If another collection is running, the
        ' call is dropped, not queued, and CollectedTime keeps its default of 0.
        If AlarmList.Count = 0 Then Return

        ' The check and the set happen inside one lock, so only one caller can get past this point
        ' at a time. The flag is cleared after processing.
        SyncLock SyncObjAlarm
            If fRunningAlarmCollection Then Return
            fRunningAlarmCollection = True
        End SyncLock

        DoSomethingUsingAlarmData(MeasModule, AlarmList, CollectedNo)

        SyncLock SyncObjAlarm
            fRunningAlarmCollection = False
        End SyncLock
    End Sub

    '
    'アラームデータをメインスレッドからたたかれたばあい
    '
    Public Overrides Overloads Sub AlarmCollection(ByVal IsCancelFunc As Brilavel.SmartSite.Lib.ModuleSystem.DelegateIsCancel, ByVal DoMonitor As Boolean)

        Dim CommRes As Object
        ' The monitor path opens and closes its own connection and never touches
        ' fRunningAlarmCollection, so it can run during an alarm collection.
        If DoMonitor Then
            CommRes = OpenComm(Nothing)
            MonitorInAlarmWatch(CommRes)
            CloseComm(CommRes)
            Return
        End If

        ' Uses the same guard as AlarmCollected, so a timer call and a pushed list never process
        ' at the same time.
        SyncLock SyncObjAlarm
            If fRunningAlarmCollection Then Return
            fRunningAlarmCollection = True
        End SyncLock

        Dim AlarmCheckList As List(Of Class2300MeasModule)
        CommRes = OpenComm(Nothing)
        ' If bb was last set here at 10:00:00, a call at 10:10:01 visits every module. Calls
        ' before that visit only the modules that polling flags.
        If (Now - bb).TotalSeconds > 600 Then

            '結線確認をするため、すべてのモジュールのアラーム収集をする
            bb = Now
            AlarmCheckList = New List(Of Class2300MeasModule)
            ' Every module is cast to Class2300MeasModule, so all modules of this class are
            ' expected to be of that type.
            For Each Cur As ClassMeasModule In GetAllMeasModule()
                AlarmCheckList.Add(CType(Cur, Class2300MeasModule))
            Next

        Else

            '通常のポーリング動作
            AlarmCheckList = AlarmPolling(CommRes)

            '第一世代機GL840,GL900,GL node はバージョンが低い場合があるため、個別に確認する
            If (ModuleType = SysDefine.E_ModuleType.GL840 OrElse ModuleType = SysDefine.E_ModuleType.GL_NODE) Then
                ' Modules whose version supports the second instance are added even when their
                ' poll bit is clear. IndexOf keeps a flagged module from being added twice.
                For Each Cur As Class2300MeasModule In GetAllMeasModule()
                    If (Cur.IsEnabledVersionReadAlarmInstID2() AndAlso AlarmCheckList.IndexOf(Cur) < 0) Then
                        AlarmCheckList.Add(Cur)
                    End If
                Next
            End If

        End If

        ' Cancellation is checked before the loop and after each module. CloseComm and clearing
        ' the flag still run when cancelled.
        If Not IsCancelFunc.Invoke Then
            If AlarmCheckList IsNot Nothing Then

                '有無を見たら、アラームを吸い上げる
                For Each Cur As Class2300MeasModule In AlarmCheckList
                    If Cur.IsAlarmNewVersion Then
                        ' A module is visited only when its alarms are needed, either to save with
                        ' recording or to show in internal alarm watch mode.
                        If (Cur.IsRecording AndAlso Cur.IsRecordSaveAlarm) OrElse (SystemManager.IsIntAlarmWatchMode AndAlso Cur.IsIntAlarmEnabled) Then
                            AlarmCollect(CommRes, Cur, IsCancelFunc)
                            If IsCancelFunc.Invoke Then Exit For
                        End If
                    End If
                Next
            End If
        End If

        CloseComm(CommRes)

        SyncLock SyncObjAlarm
            fRunningAlarmCollection = False
        End SyncLock
    End Sub

    '
    'アラームがあることがわかれば、アラームがあるモジュールの収集をする
    '
    Private Function AlarmPolling(ByVal CommRes As Object) As List(Of Class2300MeasModule)

        ' A failed attribute read returns an empty list rather than Nothing, so the caller simply
        ' visits no flagged modules.
        Dim AlarmCheckList As New List(Of Class2300MeasModule)
        Dim Bytes() As Byte = Nothing
        If Me.GetAttributeSingle(CommRes, Bytes, 0, &HAE, 1, 1) <> 1 Then

            Return AlarmCheckList

        Else

            Dim ar As CommDriver.ClassRecvArgs2300 = CType(Me.GetRecvArgs(CommRes), CommDriver.ClassRecvArgs2300)
            ' Two 32-bit words form one 64-bit flag set, with the word at offset 2 in the high
            ' half. The mask stops sign extension: a low word of -1 would otherwise become
            ' &HFFFFFFFFFFFFFFFF and wipe out the high half.
            Dim CheckFlag As Long = (CLng(H2300.ToInteger(ar.RecvData, 2, True)) << 32) Or (H2300.ToInteger(ar.RecvData, 6, True) And &HFFFFFFFFL)
            ' Hex drops leading zeros, so it is padded and cut to exactly 16 digits.
            RaiseEvent_DebugMessage(ToStringID & " Alarm: EventFlag = " & Right("000000000000000" & Hex(CheckFlag), 16))
            For Cnt As Integer = 1 To 63 '第1モジュールから第最大モジュール数(63)まで）
                ' Bit n flags module n, and bit 0 is never tested. A flag of &H6 selects modules 1
                ' and 2.
                If (CheckFlag And (1L << Cnt)) <> 0 Then
                    Dim CurModule As ClassMeasModule = Me.GetMeasModule(Cnt)
                    ' Flag bits with no module behind them are ignored.
                    If CurModule IsNot Nothing Then AlarmCheckList.Add(CType(CurModule, Class2300MeasModule))
                End If
            Next

            Return AlarmCheckList
        End If
    End Function

    '
    'アラームが発生している（はずの）モジュールをしゅうしゅうする
    '
    Protected Overridable Sub AlarmCollect(ByVal CommRes As Object, ByVal MeasModule As Class2300MeasModule, ByVal IsCancelFunc As Brilavel.SmartSite.Lib.ModuleSystem.DelegateIsCancel)
        ' Reads the module's alarm-number range and fetches each alarm from MaxNo down to
        ' CollectedAlarmNo + 1. A comm error or cancel returns without saving and without moving
        ' the counter. NoData or Needless stops the walk early, but the alarms fetched so far are
        ' kept and MaxNo is recorded as collected.
        Dim AlarmCollect As Module2300MeasModule.ClassAlarmCollectSetting = MeasModule.AlarmCollectSetting

        Dim MinNo, MaxNo As Integer
        ' With nothing collected yet, or with the old alarm format, both the minimum and the
        ' maximum are read so that the walk can be limited by MinNo.
        If AlarmCollect.CollectedAlarmNo = 0 OrElse Not MeasModule.IsAlarmNewVersion Then
            'COMモジュールの場合、またはCOMモジュール以外でもアラームバージョンが古いもの
            'は、アラームはたかだか2000なので、全部調べる
            If Not GetMaxMinAlarmNo(CommRes, MeasModule, MinNo, MaxNo) Then Return
            RaiseEvent_DebugMessage(MeasModule.ToStringID & " Alarm: MinNo MaxNo CollectedNo " & MinNo.ToString & " " & MaxNo.ToString & " " & AlarmCollect.CollectedAlarmNo.ToString)

            ' A MinNo of 0 means the module holds no alarms, so nothing is read.
            If MinNo = 0 Then
                'アラームがまったくない場合
                Return
            End If

            ' The counter is raised so the walk stops at MinNo. With MinNo 101 and a stored count
            ' of 50 it becomes 100, and only 101 and up are read. The change stays local unless it
            ' is written back later.
            If AlarmCollect.CollectedAlarmNo < (MinNo - 1) Then
                '1以下はあり得ないので、念のため
                AlarmCollect.CollectedAlarmNo = MinNo - 1
                ClassLog.OutLog(String.Format(Res_Class235x.Res_AlarmMinNoError, MeasModule.FullName), 300 + ComID)
            End If
        Else
            '旧型以外の場合　4000個まであるが、最小ナンバーを調べるのに超時間がかかるため
            '表示にPCでの計測中の最小ナンバーを更新してしまう。
            If Not GetMaxAlarmNo(CommRes, MeasModule, MaxNo) Then Return
            RaiseEvent_DebugMessage(MeasModule.ToStringID & " Alarm: MaxNo CollectedNo " & MaxNo.ToString & " " & AlarmCollect.CollectedAlarmNo.ToString)
            ' In this branch only the maximum is known, and the walk is limited by the stored
            ' counter and MinDate.
            If MaxNo = 0 Then
                'アラームがまったくない場合
                Return
            End If

        End If

        ' If the counter is ahead of the module, as with a stored 500 and a MaxNo of 20, it is
        ' reset to 20 and saved, and nothing is read now. The next call then reads 21 and up.
        If AlarmCollect.CollectedAlarmNo > MaxNo Then
            ClassLog.OutLog(String.Format(Res_Class235x.Res_AlarmMaxNoError, MeasModule.FullName), 300 + ComID)
            AlarmCollect.CollectedAlarmNo = MaxNo
            MeasModule.AlarmCollectSetting = AlarmCollect
        Else

            ' When the counter equals MaxNo there is nothing new to read.
            If AlarmCollect.CollectedAlarmNo <> MaxNo Then

                'AlarmCollect.CollectedAlarmTime はこちらでは使用しない。
                Dim MinDate As Date = SystemManager.MonitorStartDate
                ' MinDate is the monitor start, or the earlier recording start when alarms are
                ' saved with the record. Alarms older than MinDate come back Needless and end the
                ' walk.
                If MeasModule.IsRecording AndAlso MeasModule.IsRecordSaveAlarm AndAlso MinDate > MeasModule.RecordStartDate Then
                    MinDate = MeasModule.RecordStartDate
                End If

                Thread.Sleep(1000)

                Dim AlarmList As New List(Of Class2300Alarm)

                ' The walk goes newest first: with MaxNo 105 and a counter of 100 it reads 105,
                ' 104 and so on down to 101. GetAlarm inserts at the front, so the list ends up
                ' oldest first.
                For AlarmNo As Integer = MaxNo To AlarmCollect.CollectedAlarmNo + 1 Step -1

                    ' A cancel in the middle of the walk discards everything fetched so far and
                    ' leaves the counter as it was.
                    If IsCancelFunc.Invoke Then Return

                    RaiseEvent_Message(String.Format(Res_Class235x.Res_AlarmDataCollecting, SysDefine.MakeViewText(MeasModule), AlarmNo.ToString), True, 0)
                    Select Case GetAlarm(CommRes, MeasModule, AlarmNo, AlarmList, MinDate)
                        Case GetAlarmResult.NoData
                            RaiseEvent_DebugMessage(MeasModule.ToStringID & " Alarm: AlarmNo." & AlarmNo.ToString & "  Not Collected")
                            '取得もれ　とりあえず、取得できたところまではアラームを保存する。シリアル処理などでデータがない場合なので
                            Exit For
                        Case GetAlarmResult.OK
                            RaiseEvent_DebugMessage(MeasModule.ToStringID & " Alarm: AlarmNo." & AlarmNo.ToString & "  Collected")
                        Case GetAlarmResult.Needless
                            '必要のないアラーム（開始時間以前のアラーム）を取得したら、それ以下は取得する必要はない　実質的にはフリー通信など
                            RaiseEvent_DebugMessage(MeasModule.ToStringID & " Alarm: AlarmNo." & AlarmNo.ToString & "  Collected. But Needless")
                            Exit For
                        ' Any result other than NoData, OK or Needless counts as a communication
                        ' failure and returns without saving.
                        Case Else
                            '通信上のエラーの場合　すべてのアラームを無効にする
                            RaiseEvent_DebugMessage(MeasModule.ToStringID & " Alarm: Comm Time Out.")
                            Return
                    End Select
                Next

                ' MaxNo is stored as collected even when the walk stopped early, so numbers below
                ' a NoData or Needless stop are not read again.
                DoSomethingUsingAlarmData(MeasModule, AlarmList, MaxNo)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Attribute &amp;HAD instance 1, element 1 holds the minimum at byte 0 and the maximum at byte
    ''' 4. Any result other than 1 returns False and leaves both ByRef values untouched.
    ''' </summary>
    Private Function GetMaxMinAlarmNo(ByVal CommRes As Object, ByVal MeasModule As Class2300MeasModule, ByRef MinNo As Integer, ByRef MaxNo As Integer) As Boolean

        Dim Bytes() As Byte = Nothing
        If Me.GetAttributeSingle(CommRes, Bytes, MeasModule.ModuleID, &HAD, 1, 1) <> 1 Then Return False
        MinNo = H2300.ToInteger(Bytes, 0, True)
        MaxNo = H2300.ToInteger(Bytes, 4, True)
        Return True
    End Function

    ''' <summary>
    ''' Element 3 of the same attribute holds only the maximum, at byte 0.
    ''' </summary>
    Private Function GetMaxAlarmNo(ByVal CommRes As Object, ByVal MeasModule As Class2300MeasModule, ByRef MaxNo As Integer) As Boolean

        Dim Bytes() As Byte = Nothing
        If Me.GetAttributeSingle(CommRes, Bytes, MeasModule.ModuleID, &HAD, 1, 3) <> 1 Then Return False
        MaxNo = H2300.ToInteger(Bytes, 0, True)
        Return True
    End Function

    Private Function GetAlarm(ByVal CommRes As Object, ByVal MeasModule As Class2300MeasModule, ByVal AlarmNo As Integer, _
                                                   ByVal AlarmList As List(Of Class2300Alarm), ByVal MinDate As Date) As GetAlarmResult

        ' Builds an eight-byte "D" request: module ID, &H32, attribute &HAD, an instance byte,
        ' then the converted AlarmNo bytes from position 4 on.
        Dim Args As New CommDriver.ClassSendArgs2300
        With Args
            .CommandType = "D"
            'アラーム数  MAX1245
            ReDim .SendData(7)
            With Args
                .CommandType = "D"
                .SendData(0) = CByte(MeasModule.ModuleID)
                .SendData(1) = &H32
                .SendData(2) = &HAD
                '2012.04.03 GP-IB/4CH 3.1.2以降でサポート増えた。　GL と　GP-IB4CH で異なる
                If (ModuleType = SysDefine.E_ModuleType.GL840 OrElse ModuleType = SysDefine.E_ModuleType.GL_NODE) Then
                    If MeasModule.IsEnabledVersionReadAlarmInstID2() Then
                        .SendData(3) = &H2
                    Else
                        .SendData(3) = &H1
                    End If
                Else
                    .SendData(3) = &H1
                End If
                Dim tmp() As Byte = BitConverter.GetBytes(H2300.Conv4ByteEndian(AlarmNo))
                Dim Cnt2 As Integer
                For Cnt2 = 0 To tmp.GetUpperBound(0)
                    .SendData(4 + Cnt2) = tmp(Cnt2)
                Next
            End With
            '2300の規定を超えているので
            .CmdAnalyzeWait = 600
        End With

        ' A result of 0 maps to NoData and 1 continues. Any other value is treated as a comm
        ' error.
        Dim Res As Integer = Me.Send(CommRes, Args)
        If Res = 0 Then
            'データがない場合と、モジュールが対応していない場合がある。
            Return GetAlarmResult.NoData
        ElseIf Res <> 1 Then
            Return GetAlarmResult.CommError
        End If

        Dim ar As CommDriver.ClassRecvArgs2300 = CType(Me.GetRecvArgs(CommRes), CommDriver.ClassRecvArgs2300)
        ' The first two received bytes are dropped. With a RecvSize of 26, Bytes holds 24 bytes
        ' and Bytes(0) is RecvData(2).
        Dim Bytes(ar.RecvSize - 1 - 2) As Byte
        For Cnt As Integer = 0 To ar.RecvSize - 1 - 2
            Bytes(Cnt) = ar.RecvData(Cnt + 2)
        Next

        Dim AlarmWork As New List(Of Class2300Alarm)
        Dim AlarmRes As GetAlarmResult = GetAlarmData(MeasModule, AlarmNo, AlarmWork, MinDate, Bytes)
        ' Parsed alarms are moved only when EnaAlarmList is set, and the EnaWaveList bit is then
        ' cleared from the value returned to AlarmCollect.
        If (AlarmRes And GetAlarmResult.EnaAlarmList) <> 0 Then
            '追加するデータは　終了時刻から　なので、リストは　終了時刻の古い順に整列されている必要がある。
            For Cnt As Integer = AlarmWork.Count - 1 To 0 Step -1
                ' AlarmWork keeps its own order and goes ahead of the newer entries. If AlarmList
                ' holds [alarm 105] and alarm 104 yields [x, y], the list becomes [x, y, alarm
                ' 105].
                AlarmList.Insert(0, AlarmWork(Cnt))
            Next
        End If
        Return AlarmRes And (Not GetAlarmResult.EnaWaveList)

    End Function

    'アラームデータを計測器から取得したバイト列から分解する
    Friend Shared Function GetAlarmData(ByVal MeasModule As Class2300MeasModule, ByVal AlarmNo As Integer, ByVal AlarmList As List(Of Class2300Alarm), _
                                                                 ByVal MinDate As Date, ByVal Bytes() As Byte) As GetAlarmResult

        ' The parse reads the alarm number at byte 0, a date at byte 4, a value or second date at
        ' 8, the level at 12, the type ID at 16, channel bytes at 17 and 18, and the class ID at
        ' 19.
        Dim AlarmDate As Date = H2300.ToDate(Bytes, 4)
        Dim AlarmTID(0) As Integer
        AlarmTID(0) = Bytes(16)
        ' An alarm carries a value when its type ID is below MAX_SEND_ADR and bit 7 of byte 18 is
        ' set.
        Dim IsValueAlarm As Boolean = AlarmTID(0) < MAX_SEND_ADR AndAlso (Bytes(18) And &H80) <> 0


        '一応、チェック
        If AlarmNo <> H2300.ToInteger(Bytes, 0, True) Then
            ClassLog.OutLog(Res_Class235x.Res_StrangeData, 900)
            Return GetAlarmResult.Needless
        End If

        '収集終了日時より以前なら必要なし
        If AlarmDate < MinDate Then
            Return GetAlarmResult.Needless
        End If


        Dim Alarm As New Class2300Alarm With {.AlarmDate = AlarmDate, .AlarmNo = AlarmNo, .AlarmModule = MeasModule}


        Select Case AlarmTID(0)
            ' For power-off entries the date at byte 4 is the recovery time, and the date at byte
            ' 8 becomes AlarmDate.
            Case &H0, &H14
                '電源断の場合
                Alarm.AlarmType = Module2300Alarm.Enum2300Alarm.PowerOff
                Alarm.PowerRecoveryDate = Alarm.AlarmDate
                Alarm.AlarmDate = H2300.ToDate(Bytes, 8)

            ' Only GL820 and GL850 expand these into IO alarms, which AlarmAnalyzeIo puts into the
            ' list directly. The OR with EnaAlarmList makes GetAlarm move them. Other module types
            ' return Needless and stop the walk.
            Case &HB, &HC, &HD
                '2315のイベントアラームである
                If MeasModule.ModuleType = SysDefine.E_ModuleType.GL820 Or _
                                    MeasModule.ModuleType = SysDefine.E_ModuleType.GL850 Then
                    Return AlarmAnalyzeIo(MeasModule, Bytes, AlarmList, AlarmNo, AlarmDate, IsValueAlarm) Or GetAlarmResult.EnaAlarmList
                Else
                    Return GetAlarmResult.Needless
                End If

            Case &H5, &HA
                'GL820,GL850以外の場合もでてくる？
                Return GetAlarmResult.OK

            Case &HE, &HF
                Return GetAlarmResult.OK


            Case &H10, &H11, &H12, &H13
                Return GetAlarmResult.OK

            Case &H15
                ' Wave alarms are put in the work list but flagged only EnaWaveList, so GetAlarm
                ' does not move them into the collected list.
                AlarmList.Add(Alarm)
                Return GetAlarmResult.EnaWaveList

            Case &H16
                Return GetAlarmResult.OK

            Case &H17, &H18, &H19, &H1A
                ' Byte 17 holds an average flag in bit 7 and the channel in bits 0 to 6. An
                ' out-of-range or disabled channel returns OK with nothing added.
                Dim IsAverage As Boolean = (Bytes(17) And &H80) <> 0
                Dim ChNo As Integer = Bytes(17) And &H7F
                If MeasModule.MeasMember.GetUpperBound(0) < ChNo Then
                    Return GetAlarmResult.OK
                ElseIf Not MeasModule.MeasMember(ChNo).Enabled Then
                    Return GetAlarmResult.OK
                End If
                With Alarm
                    '7種
                    AlarmTID(0) = AlarmTID(0) - &H17
                    If IsAverage Then
                        AlarmTID(0) += 2
                    End If
                    .AlarmType = AlarmTID(0)
                    .AlarmLevel = H2300.ToSingle(Bytes, 12, True)
                    .Value = H2300.ToSingle(Bytes, 8, True)
                    .AlarmMember = MeasModule.MeasMember(ChNo)
                End With

            Case Else
                ' Entries whose class ID at byte 19 differs from the module's, and entries for a
                ' disabled channel, are skipped as OK.
                If Bytes(19) <> MeasModule.MonitorClassID Then
                    '今と異機種共存していた場合.
                    Return GetAlarmResult.OK
                ElseIf Not MeasModule.MeasMember(Bytes(18) And &H7F).Enabled Then
                    Return GetAlarmResult.OK
                End If

                With Alarm
                    'ひとつひくためにずっと動かしてきたAlarmTID(0)だが、バージョンアップして
                    '4まで上がったため、これでは14ひくことになり、失敗するので追加
                    If AlarmTID(0) > 4 Then
                        AlarmTID(0) -= 6
                        '今までは1引くため`にここまで来たが、7 と 8 がEvent on担ったため
                    Else
                        AlarmTID(0) -= 1
                    End If
                    .AlarmType = AlarmTID(0)
                    .AlarmLevel = H2300.ToSingle(Bytes, 12, True)
                    If IsValueAlarm Then
                        .Value = H2300.ToSingle(Bytes, 8, True)
                        .AlarmMember = MeasModule.MeasMember(Bytes(18) And &H7F)
                    Else
                        ' Alarms without a value return OK, so nothing is added for them.
                        Return GetAlarmResult.OK
                    End If
                End With

        End Select

        ' Only power-off, channel and value alarms reach this point and are added.
        AlarmList.Add(Alarm)
        Return GetAlarmResult.EnaAlarmList
    End Function

    ''' <summary>
    ''' Compares the before and after words at bytes 14 and 10 for channels 7 down to 0. Each
    ''' changed channel with an enabled member gets an IO_ON or IO_OFF alarm inserted at the front
    ''' of the list.
    ''' </summary>
    Private Shared Function AlarmAnalyzeIo(ByVal MeasModule As Class2300MeasModule, ByVal Bytes() As Byte, _
                                             ByVal AlarmList As List(Of Class2300Alarm), ByVal AlarmNo As Integer, ByVal AlarmDate As Date, ByVal IsVer2Format As Boolean) As GetAlarmResult
        '何も手を加えていない場合
        If IsVer2Format = False Then
            Return GetAlarmResult.OK
        End If

        Dim Before, After As Integer

        '動作モードと比較モードのみ
        After = (H2300.ToInteger(Bytes, 10, True) And &H22226222)
        Before = (H2300.ToInteger(Bytes, 14, True) And &H22226222)
        'Ver2.1以前はチェック48以降（8モジュール目）はなかったため（GP-IB/4CHは15,16まであるが）
        For Cnt As Integer = 7 To 0 Step -1
            'default なら　上位ビットチェック
            Dim beforeDefault As Boolean = Before And &H20000000
            ' Each pass tests bit 29 and then shifts left by 4, so channel 7 tests original bit
            ' 29, channel 6 bit 25, and so on down to channel 0 at bit 1.
            Dim afterDefault As Boolean = After And &H20000000
            After <<= 4
            Before <<= 4
            'disable　このチャンネルが動作モードでない場合
            If beforeDefault = afterDefault OrElse Not MeasModule.MeasMember(Cnt).Enabled Then
                Continue For
            End If

            Dim Alarm As New Class2300Alarm
            With Alarm
                .AlarmModule = MeasModule
                .AlarmNo = AlarmNo
                .AlarmDate = AlarmDate
                .AlarmMember = MeasModule.MeasMember(Cnt)
                ' The state is taken from the before word: a set bit makes IO_ON with value 1, and
                ' a clear bit makes IO_OFF with value 0.
                If beforeDefault Then
                    .Value = 1
                    .AlarmType = Module2300Alarm.Enum2300Alarm.IO_ON
                Else
                    .Value = 0
                    .AlarmType = Module2300Alarm.Enum2300Alarm.IO_OFF
                End If
            End With
            ' Channels are handled 7 down to 0 and each is inserted at the front, so channel 0
            ' ends up first in the list.
            AlarmList.Insert(0, Alarm)
        Next

        Return GetAlarmResult.OK
    End Function


    '
    'リアルタイム表示　表示モードでのアラーム監視処理
    '

    Private Sub MonitorInAlarmWatch(ByVal CommRes As Object)
        ' Sends the monitor command on the caller's connection. Only a result of 1 leads to
        ' analysis of the received arguments on the main thread.
        Dim args As Object = MakeMonitorCommand(True)
        If Me.Send(CommRes, args) <> 1 Then Return

        ExecMainThread(AddressOf MonitorAnalyzeInAlarmWatch, GetRecvArgs(CommRes), True)

    End Sub

    Private Sub MonitorAnalyzeInAlarmWatch(ByVal Args As Object)
        ' Analyzes with the second argument 1, then raises the monitor-completed event through the
        ' main thread.
        MonitorAnalyze(Args, 1)
        ExecMainThread(AddressOf RaiseEventMonitorCompleted, True)
    End Sub

    '----------------------------------------------------------------------------
    Private Function RecvFrom2300_GetWave(ByVal CommRes As Object, ByRef Wave As System.IO.MemoryStream, _
                                    ByVal ModuleID As Integer, ByVal CHNo As Integer) As Integer
        ' Reads one channel's wave in three steps: service call 5 for the memory class, the "wv"
        ' command, then the memory read into Wave. The first result other than 1 is returned, and
        ' the lock is released on every return.
        Dim tmp As String = ""
        Dim res2 As Integer

        Wave = Nothing
        ' In SIMULATION mode 1 is returned while Wave stays Nothing, so callers must handle a
        ' Nothing stream even on success.
        If SIMULATION Then Return 1

        Dim cd As Class235x.CommDetail
        SyncLock SyncObjGetMemory
            res2 = Me.SendServiceMemoryClass(CommRes, ModuleID, 5, cd)
            If res2 <> 1 Then Return res2

            'callされたりするとまずいので、ロック（シングルの可能性大）
            res2 = Me.GetAsciiCommand(CommRes, "wv " & CHNo.ToString, tmp, ModuleID, ComSetting.TimeoutMs, ComSetting.RetryCount, True)
            If res2 <> 1 Then Return res2

            res2 = Me.ReceiveFrom2300_GetMemory(CommRes, Wave, ModuleID)
            If res2 <> 1 Then Return res2

            Return 1

        End SyncLock

    End Function


    '-------------------------------------------------------------------
    '波形クリア
    Friend Function SendTo2300_WaveClear(ByVal CommRes As Object, ByVal ModuleID As Integer, ByVal CHNo As Integer) As Integer
        Dim tmp As String = ""
        Dim res As Integer
        If SIMULATION Then Return 1

        ' The clear gets 3000 ms more than the usual timeout. The pause that follows runs whatever
        ' the result was, before the result is returned.
        res = Me.GetAsciiCommand(CommRes, "wv_clr " & CHNo.ToString, tmp, ModuleID, ComSetting.TimeoutMs + 3000, ComSetting.RetryCount, True)
        Thread.Sleep(1200)
        Return res

    End Function


    '-------------------------------------------------------------------
    '波形クリア
    Friend Function SendTo2300_WaveClearAll(ByVal CommRes As Object, ByVal ModuleID As Integer) As Integer
        Dim tmp As String = ""
        Dim res As Integer
        If SIMULATION Then Return 1

        ' Clears every channel with one command and then makes the same 1.2-second pause as the
        ' single-channel clear.
        res = Me.GetAsciiCommand(CommRes, "wv_clr_all ", tmp, ModuleID, ComSetting.TimeoutMs + 3000, ComSetting.RetryCount, True)
        Thread.Sleep(1200)
        Return res
    End Function

#End Region


End Class
