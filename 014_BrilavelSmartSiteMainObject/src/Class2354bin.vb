' Converts data recorded in a record folder into an HRP file and a companion folder of per-day
' CSV, alarm and wave files, running the conversion on a worker thread. PreCheck reads
' SET\master.ini, checks that an existing HRP file holds the same module types and member counts,
' and tests that the HRP path can be written. StartDataRead starts ThreadReadJob. That job takes
' the recorded time range, writes the HRP module list, reads each module's SET ini file and saves
' display settings. It then calls SaveOneModuleData for each module, which walks the range one day
' at a time. CFSetting carries the setting and recorded range shared by these steps, and the job
' ends by passing its result to JobCompleted through ModuleSystem.ExecMainThread.
Option Explicit On
Option Strict Off
Option Compare Binary

Imports System.IO
Imports Brilavel.SmartSite.Data
Imports Brilavel.SmartSite.Utility
Imports Brilavel.SmartSite
Imports Brilavel.SmartSite.[Lib]
Imports Brilavel.SmartSite.LibBridge
Imports Brilavel.SmartSite.MainObject.My.Resources
Public Class Class2354bin
    ''' <summary>
    ''' HRP file object, replaced at the start of each job and also assigned by HrpFileCompatible
    ''' during PreCheck.
    ''' </summary>
    Private cHrp As ClassHrpFile
    Private CFSetting As Class2354CFSetting
    ''' <summary>
    ''' One entry per module listed in master.ini, in master order, filled by ThreadReadJob from the
    ''' per-module SET ini files.
    ''' </summary>
    Private ModuleSetting() As classMSetting

    Private SystemManager As ClassSystemManager
    Private Result_Msg As String
    Public Event JobCompleted(result As Boolean, strErr As String)
    ''' <summary>
    ''' Receives the error text from SaveOneModuleData through ByRef and is passed out with
    ''' JobCompleted.
    ''' </summary>
    Private ErrorMessage As String = ""

    '★ コンストラクタ　パラメータ：Class2354DataRead
    Public Sub New(ByVal a_setting As ClassSystemSetting.Class2354DataRead, ByVal a_SystemManager As ClassSystemManager)
        Me.SystemManager = a_SystemManager
        CFSetting = New Class2354CFSetting(a_setting)
        Result_Msg = ""
    End Sub
    ' 設定値
    Public Property Setting As ClassSystemSetting.Class2354DataRead
        Get
            ' The getter hands out the result of Clone on the held setting, while the setter
            ' stores the given object itself.
            Setting = CFSetting.Setting.Clone
        End Get
        Set(value As ClassSystemSetting.Class2354DataRead)
            CFSetting.Setting = value
        End Set
    End Property

    Public ReadOnly Property ResultMessage As Boolean
        Get
            Return Result_Msg <> ""
        End Get
    End Property
    ''' <summary>
    ''' Fills one module's configuration from RecFolder\SET\&lt;comm&gt;_&lt;module&gt;.ini, read as
    ''' Shift_JIS; returns False if the file is missing, cannot be opened, has a first-line flag
    ''' other than 1, or has any line too short or non-numeric.
    ''' </summary>
    Private Function ReadModuleConfigFromIniFile(cModuleConfig As classMSetting) As Boolean
        Dim FsName As String
        FsName = IO.Path.Combine(Me.Setting.RecFolder, "SET\" & Get2354IniBaseName(cModuleConfig.CommID, cModuleConfig.ModuleID))
        Dim bRet As Boolean = False
        If File.Exists(FsName) = False Then
            Return False
        End If
        Dim fs As StreamReader
        Try
            ' An open failure returns False before the reader exists, so the Finally below never
            ' sees a null reader.
            fs = New StreamReader(FsName, System.Text.Encoding.GetEncoding("shift_jis"))
        Catch ex As Exception
            Return False
        End Try
        Try
            Dim strTemp() As String
            '秒数設定
            strTemp = Split(fs.ReadLine, ",")
            ' The first line carries the flag in field 1 and the member count in field 2; setting
            ' MemberCount resizes MMSetting, so the member loop reads exactly that many lines.
            If CInt(strTemp(1)) <> 1 Then Return False
            With cModuleConfig
                .MemberCount = CInt(strTemp(2))
                strTemp = Split(fs.ReadLine, ",")
                .IntervalSec = CInt(strTemp(1))
                strTemp = Split(fs.ReadLine, ",")
                .ModuleName = strTemp(1)
                strTemp = Split(fs.ReadLine, ",")
                .Comment = strTemp(1)
                fs.ReadLine()   ' temp skip
                ' Each member line holds attribute, unit, comment, exponent text, exponent value
                ' and digit count; a missing field or bad number throws, is swallowed, and leaves
                ' bRet False.
                For i As Integer = 0 To .MMSetting.Length - 1
                    strTemp = Split(fs.ReadLine, ",")
                    .MMSetting(i).Attribute = strTemp(0)
                    .MMSetting(i).UnitWithoutExp = strTemp(1)
                    .MMSetting(i).Comment = strTemp(2)
                    .MMSetting(i).ExpString = strTemp(3)
                    .MMSetting(i).ExpReal = CInt(strTemp(4))
                    .MMSetting(i).DgtNum = CInt(strTemp(5))
                Next
                bRet = True
            End With
        Catch ex As Exception
        Finally
            ' Runs on every path, including the early Return for a wrong first-line flag.
            fs.Close()
            fs.Dispose()
        End Try
        Return bRet
    End Function
    ''' <summary>
    ''' Two-digit zero-padded IDs, e.g. CommID 3 and ModuleID 12 give "03_12.ini".
    ''' </summary>
    Private Function Get2354IniBaseName(cid As Integer, mid As Integer) As String
        Return cid.ToString("00") & "_" & mid.ToString("00") & ".ini"
    End Function

    '★ 変換開始
    Public Sub StartDataRead()
        Dim m_th As System.Threading.Thread
        m_th = New System.Threading.Thread(AddressOf Me.ThreadReadJob)
        m_th.Start()

    End Sub
    '★ スレッド
    Private Sub ThreadReadJob()
        Dim log_result As Boolean = False
        Dim a_StrErr As String = ""


        '★ 内部データの設定
        Dim a_nStartTime As Integer
        Dim a_nEndTime As Integer
        Dim a_msg As String = ""
        ' If the range cannot be read, StartTime2300 and StopTime2300 keep their earlier values,
        ' which are 0 after construction.
        If Module2354Bin.Get2354RecordRange(Me.CFSetting.Setting.RecFolder, a_nStartTime, a_nEndTime, a_msg) Then
            ' 記録された開始時刻、終了時刻
            Me.CFSetting.StartTime2300 = a_nStartTime
            Me.CFSetting.StopTime2300 = a_nEndTime
        End If
        ' ★ HRPファイルのインスタンス生成
        If Not IsNothing(Me.cHrp) Then
            Me.cHrp = Nothing
        End If
        Dim bHrpSuccess As Boolean
        Me.cHrp = New ClassHrpFile(Me.CFSetting.Setting.HrpFile, bHrpSuccess)
        If bHrpSuccess Then
            ' MakeHrpInfo must add the module list to cHrp before WriteFile writes it out.
            If MakeHrpInfo() Then
                If Me.cHrp.WriteFile() Then
                    Dim minfo() As ClassHrpFile.ClassModuleInfo
                    ' The master file is read again here to get the module list that drives the
                    ' per-module configuration.
                    minfo = ReadMasterFile(bHrpSuccess, a_msg)

                    ReDim ModuleSetting(minfo.Length - 1)
                    For i As Integer = 0 To minfo.Length - 1
                        Dim cConfig As New classMSetting
                        cConfig.CommID = minfo(i).ComID
                        cConfig.ModuleID = minfo(i).ModuleID
                        ' One missing or unreadable module ini ends the whole job with a False
                        ' result.
                        If ReadModuleConfigFromIniFile(cConfig) = False Then GoTo EndSub
                        ModuleSetting(i) = cConfig
                    Next

                    Try
                        ' The companion folder is created before display settings are saved into
                        ' it, for every measurement module known to SystemManager, not only those
                        ' in master.ini.
                        System.IO.Directory.CreateDirectory(Module2354Bin.RemoveExtention(Me.CFSetting.Setting.HrpFile))

                        Dim a_arrMeasModule() As ClassMeasModule = SystemManager.GetAllMeasModule
                        For i As Integer = 0 To a_arrMeasModule.Length - 1
                            a_arrMeasModule(i).RecDgtSetting.SaveDispSetting(Module2354Bin.RemoveExtention(Me.CFSetting.Setting.HrpFile) & "\")
                        Next
                    Catch ex As Exception
                        ModuleApp.SystemError(ex)
                        log_result = False
                        GoTo EndSub
                    End Try
                    ' Modules are converted in master order; the first failure stops the job, with
                    ' the reason left in ErrorMessage.
                    For i = 0 To ModuleSetting.Length - 1
                        If Not SaveOneModuleData(ModuleSetting(i), ErrorMessage) Then
                            GoTo EndSub
                        End If
                    Next i
                    log_result = True
                End If
            End If

        End If
EndSub:
        ' Every exit path reaches this point, and the result is handed to ExecMainThread rather
        ' than raising the event on the worker thread.
        ModuleSystem.ExecMainThread(AddressOf RaiseEventJobCompleted, log_result, True)

    End Sub
    ''' <summary>
    ''' The default of True only applies when called without an argument.
    ''' </summary>
    Private Sub RaiseEventJobCompleted(Optional result As Boolean = True)
        RaiseEvent JobCompleted(result, ErrorMessage)
    End Sub


    ''' <summary>
    ''' Converts one module's recordings day by day over the recorded range, narrowed to the
    ''' configured period when the option is on; returns False on the first folder, CSV or alarm
    ''' failure.
    ''' </summary>
    Private Function SaveOneModuleData(mSetting As classMSetting,
                                       ByRef strErr As String) As Boolean
        Dim baseHrpFolder As String = Module2354Bin.RemoveExtention(Me.CFSetting.Setting.HrpFile)

        Dim iPeriodStart As Integer = 0
        Dim iPeriodEnd As Integer = Integer.MaxValue

        ' With the option off, 0 and Integer.MaxValue leave the recorded range unchanged after the
        ' clamp below.
        If Me.CFSetting.Setting.OptionEnabled Then
            iPeriodStart = H2300.To2300Time(Me.CFSetting.Setting.StartDate)
            iPeriodEnd = H2300.To2300Time(Me.CFSetting.Setting.StopDate)

        End If
        ' Takes the overlap of the period and the recorded range; if start ends up after end, the
        ' loop never runs and the result is True.
        Dim StartTime As Integer = CInt(IIf(iPeriodStart > Me.CFSetting.StartTime2300, iPeriodStart, Me.CFSetting.StartTime2300))
        Dim EndTime As Integer = CInt(IIf(iPeriodEnd < Me.CFSetting.StopTime2300, iPeriodEnd, Me.CFSetting.StopTime2300))
        Dim iTime As Integer = StartTime
        Const OneDaySec As Integer = 60 * 60 * 24  ' アラームデータをCHK

        Dim bResult As Boolean = True

        ' Example: start at day 1 10:00 and end at day 3 08:00 visits day 1 10:00 and day 2 10:00.
        ' Day 3 10:00 overshoots on the end's date and is pulled back to 08:00. The next step, day
        ' 4 08:00, ends the loop.
        While iTime <= EndTime
            Try
                System.IO.Directory.CreateDirectory(Path.Combine(baseHrpFolder, GetDataFolderName(iTime)))
            Catch ex As Exception
                ModuleApp.SystemError(ex)
                strErr = ex.Message
                bResult = False
                Exit While
            End Try

            ' For each day the CSV is made before the alarm file; either failure stops the module.
            If MakeCsvFile(iTime, mSetting, baseHrpFolder, strErr) = False Then
                bResult = False
                Exit While
            End If
            If MakeAlarmFile(iTime, mSetting, baseHrpFolder, strErr) = False Then
                bResult = False
                Exit While
            End If

            iTime += OneDaySec
            ' Without this pull-back, the final partial day would be skipped whenever its end time
            ' falls before the start's time of day.
            If iTime > EndTime AndAlso H2300.ToDate(iTime).Date = H2300.ToDate(EndTime).Date Then
                iTime = EndTime
            End If

        End While
        Return bResult
    End Function

    ''' <summary>
    ''' Converts one day's binary record of a module to a CSV in the companion folder; the source
    ''' and destination names differ only by the fCsvFile flag.
    ''' </summary>
    Private Function MakeCsvFile(iTime As Integer, mSetting As classMSetting, baseHrpFolder As String, ByRef strErr As String) As Boolean
        Dim sFile As String
        sFile = Path.Combine(CFSetting.Setting.RecFolder, GetDataFileName(mSetting.CommID, mSetting.ModuleID, iTime, fCsvFile:=False))

        Dim strHrpFile As String
        strHrpFile = Path.Combine(baseHrpFolder, GetDataFileName(mSetting.CommID, mSetting.ModuleID, iTime, fCsvFile:=True))

        ' A day with no recorded file counts as success, so gaps in the recording do not stop the
        ' conversion.
        If Not File.Exists(sFile) Then  ' nodata 
            Return True
        End If

        Dim bSuccess As Boolean
        Dim cClass2354BinFile = New Class2354BinFile(sFile, mSetting.Comment, mSetting.MMSetting, bSuccess, SystemManager)
        If bSuccess = False Then
            ' Disposed on the failure path as well as after saving.
            cClass2354BinFile.Dispose()
            Return False
        End If

        If Not cClass2354BinFile.SaveCsvFile(strHrpFile, iTime, strErr) Then
            bSuccess = False
        Else
            bSuccess = True
        End If
        cClass2354BinFile.Dispose()

        Return bSuccess
    End Function
    ''' <summary>
    ''' Adds one HRP module entry per master.ini module, each stamped with the recorded start date
    ''' and marked as a measured, already-existing record.
    ''' </summary>
    Private Function MakeHrpInfo() As Boolean
        Dim bSuccess As Boolean
        Dim errMsg As String = ""
        Dim minfo() As ClassHrpFile.ClassModuleInfo
        minfo = ReadMasterFile(bSuccess, errMsg)
        If bSuccess = False Then
            Return False
        End If

        For i As Integer = 0 To minfo.Length - 1
            ' A Nothing slot comes from a short master line; returning here leaves earlier entries
            ' already added to cHrp.
            If minfo(i) Is Nothing Then
                Return False
            End If
            With minfo(i)
                .StartDate = H2300.ToDate(CFSetting.StartTime2300)
                .IsMeasRecord = True
                .IsAlreadyExist = True

            End With
            cHrp.AddInfo(minfo(i))
        Next
        Return True
    End Function

    ''' <summary>
    ''' Merges one day's alarms of a module into the companion folder, skipping alarms already
    ''' present in the destination alarm file and copying wave files only for newly added wave
    ''' alarms.
    ''' </summary>
    Private Function MakeAlarmFile(iTime As Integer, mSetting As classMSetting, baseHrpFolder As String, ByRef strErr As String) As Boolean
        Dim sFile As String
        sFile = Path.Combine(CFSetting.Setting.RecFolder, GetAlarmFileName(mSetting.CommID, mSetting.ModuleID, iTime, fCsvFile:=False))
        Dim dstAlarm As String
        dstAlarm = Path.Combine(baseHrpFolder, GetAlarmFileName(mSetting.CommID, mSetting.ModuleID, iTime, fCsvFile:=True))

        Dim dstWave As String = baseHrpFolder & "\"

        If Not File.Exists(sFile) Then  ' nodata 
            Return True
        End If

        Dim bSuccess As Boolean = True
        Dim cRecModule As Class2300MeasModule = SystemManager.GetMeasModule(mSetting.CommID, mSetting.ModuleID)
        ' A module not known to SystemManager, or one whose recorded member count differs from the
        ' ini, is skipped and still counts as success.
        If cRecModule Is Nothing Then
            Return True
        End If
        If cRecModule.RecMemberCount(-1) <> mSetting.MemberCount Then
            Return True
        End If

        Dim cAlarm As New Class2354AlarmFile(SystemManager)
        Dim HrpAlarmDataList As New List(Of ClassAlarmDataItem)

        ' HRPファイルからアラームリストを作成
        cAlarm.ReadAlarmItemList(dstAlarm, H2300.ToDate(iTime), HrpAlarmDataList)

        Dim bl As List(Of Class2300Alarm)
        Dim ai As ClassAlarmDataItem
        Dim arrAlarmList As New List(Of Class2300Alarm)
        ' Alarmリストの取得
        If cAlarm.GetAlarmList(sFile, cRecModule, iTime, arrAlarmList, False) = False Then
            bSuccess = False
            GoTo EndSub
        End If
        Dim arrAdd As New List(Of Class2300Alarm)
        For k As Integer = 0 To arrAlarmList.Count - 1
            ai = cAlarm.MakeAlarmDataItem(arrAlarmList(k))
            If Not IsSameAlarmItemInList(ai, HrpAlarmDataList) Then
                arrAdd.Add(arrAlarmList(k))
            End If
        Next


        bl = New List(Of Class2300Alarm)
        ' The pass with the flag True gives alarms that carry waves; each is looked up by module,
        ' alarm number and date in RecFolder.
        If cAlarm.GetAlarmList(sFile, cRecModule, iTime, bl, True) = False Then
            bSuccess = False
            GoTo EndSub
        End If
        Dim arrAddSimpleWave As New List(Of Class2300Alarm)

        For i As Integer = 0 To bl.Count - 1
            With bl(i)
                sFile = Path.Combine(CFSetting.Setting.RecFolder, GetWaveFileName(mSetting.ModuleID, .AlarmNo, .AlarmDate))
            End With

            If File.Exists(sFile) Then
                ' A wave read failure ends this loop, but the alarm file below is still saved with
                ' what was queued, and the function returns False.
                If cAlarm.ReadWaveMemoryStream(sFile, cRecModule, bl(i), dstWave) = False Then
                    bSuccess = False
                    Exit For
                End If
                ai = cAlarm.MakeAlarmDataItem(bl(i))
                If Not IsSameAlarmItemInList(ai, HrpAlarmDataList) Then
                    arrAdd.Add(bl(i))
                    arrAddSimpleWave.Add(bl(i))
                End If
            End If

        Next
        ' Plain and wave alarms are saved together in sorted order in a single call.
        arrAdd.Sort()
        If cAlarm.SaveAlarmFile(dstWave, cRecModule, arrAdd) = False Then
            bSuccess = False
        End If

        For i As Integer = 0 To arrAddSimpleWave.Count - 1
            With arrAddSimpleWave(i)
                sFile = Path.Combine(CFSetting.Setting.RecFolder, GetWaveFileName(mSetting.ModuleID, .AlarmNo, .AlarmDate))
            End With

            If File.Exists(sFile) Then
                If cAlarm.SaveWaveFile(sFile, dstWave, cRecModule) = False Then
                    bSuccess = False
                    Exit For
                End If
            End If

        Next

' Reached by every path after cAlarm is created, so it is always disposed.
EndSub:
        cAlarm.Dispose()
        Return bSuccess
    End Function
    ''' <summary>
    ''' Two items match only when alarm date, channel, wave file and kind are all equal; a linear
    ''' scan, and an empty list gives False.
    ''' </summary>
    Private Function IsSameAlarmItemInList(AlarmItem As ClassAlarmDataItem, AlarmItemList As List(Of ClassAlarmDataItem)) As Boolean
        For i As Integer = 0 To AlarmItemList.Count - 1
            Dim bEQ As Boolean = True
            With AlarmItemList(i)
                If .AlarmDate <> AlarmItem.AlarmDate Then
                    bEQ = False
                End If
                If .ChNo <> AlarmItem.ChNo Then
                    bEQ = False
                End If
                If .WaveFile <> AlarmItem.WaveFile Then
                    bEQ = False
                End If
                If .AlarmKind <> AlarmItem.AlarmKind Then
                    bEQ = False
                End If
            End With
            If bEQ Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Fills minfo from master.ini and checks compatibility first; on success it also checks that
    ''' the HRP path can be opened for writing.
    ''' </summary>
    Public Function PreCheck(ByRef msg As String, ByRef minfo() As ClassHrpFile.ClassModuleInfo) As Boolean
        If HrpFileCompatible(minfo, msg) = False Then
            Return False
        End If
        Dim bResult As Boolean = False
        Dim hrpFileNumber As Integer = FreeFile()
        Try
            ' An existing file is opened for Append and closed without writing, leaving its
            ' content as it was. A new file is created then deleted, so no file remains after the
            ' check.
            If File.Exists(Me.Setting.HrpFile) Then
                FileOpen(hrpFileNumber, Me.Setting.HrpFile, OpenMode.Append)
                bResult = True
            Else
                FileOpen(hrpFileNumber, Me.Setting.HrpFile, OpenMode.Output)
                FileClose(hrpFileNumber)
                System.IO.File.Delete(Me.Setting.HrpFile)
                bResult = True
            End If
            bResult = True
        Catch ex As Exception
        Finally
            FileClose(hrpFileNumber)
        End Try

        If bResult = False Then
            ' This message only covers the write test; compatibility failures keep the message set
            ' by HrpFileCompatible.
            msg = Res_Class2354bin.Res_FileCreateError1 & vbCrLf & Res_Class2354bin.Res_FileCreateError2
        End If
        PreCheck = bResult
    End Function
    ' ★出力先HRPファイルが読み込み可能か
    Private Function HrpFileCompatible(ByRef minfo() As ClassHrpFile.ClassModuleInfo, ByRef msg As String) As Boolean
        Dim bSuccess As Boolean
        minfo = ReadMasterFile(bSuccess, msg)

        If bSuccess = False Then
            Return False
        End If
        ' No HRP file yet means nothing can conflict.
        If Not File.Exists(Setting.HrpFile) Then
            Return True
        End If

        Dim bNewHrpSuccess As Boolean
        ' Assigns the shared cHrp field as a side effect.
        cHrp = New ClassHrpFile(Setting.HrpFile, bNewHrpSuccess)
        If bNewHrpSuccess = False Then
            msg = Res_Class2354bin.Res_HrpFileError
            Return False
        End If

        Dim arrInfo() As ClassHrpFile.ClassModuleInfo = cHrp.GetModuleInfoList
        bSuccess = True
        For i As Integer = 0 To arrInfo.Length - 1
            With arrInfo(i)
                For Each bMinfo In minfo
                    ' Only modules present in both lists are compared; modules found on one side
                    ' alone do not fail the check.
                    If .ComID = bMinfo.ComID And .ModuleID = bMinfo.ModuleID Then
                        If .ModuleType <> bMinfo.ModuleType OrElse .RecMemberCount <> bMinfo.RecMemberCount Then
                            bSuccess = False
                            Exit For
                        End If
                    End If
                Next
                If bSuccess = False Then
                    Exit For
                End If
            End With
        Next
        If bSuccess Then
            Return True
        Else
            msg = Res_Class2354bin.Res_hrpFileAddError
            Return False
        End If


    End Function
    ''' <summary>
    ''' Reads the module list from RecFolder\SET\master.ini as Shift_JIS; fSuccess is True only when
    ''' the header and all lines parse.
    ''' </summary>
    Private Function ReadMasterFile(ByRef fSuccess As Boolean, ByRef ErrMsg As String) As ClassHrpFile.ClassModuleInfo()
        fSuccess = False
        Dim minfo(-1) As ClassHrpFile.ClassModuleInfo
        Dim FSName As String = IO.Path.Combine(Me.Setting.RecFolder, "SET\master.ini")
        If File.Exists(FSName) = False Then
            ' A missing file gives an empty array and an error message; an open failure gives an
            ' empty array with ErrMsg unchanged.
            ErrMsg = Res_Class2354bin.Res_RecFolderError
            Return minfo
        End If
        Dim fs As StreamReader
        Try
            fs = New StreamReader(FSName, System.Text.Encoding.GetEncoding("shift_jis"))
        Catch ex As Exception
            Return minfo
        End Try
        Try
            Dim strTemp() As String
            strTemp = Split(fs.ReadLine, ",")
            ' A header with fewer than 5 fields gives an empty array, fSuccess False and no
            ' message.
            If strTemp.Length >= 5 Then
                ' Header field 2 sets the module count; more data lines than that throw an index
                ' error, which is caught and turned into a message and an empty array.
                ReDim minfo(CInt(strTemp(2)) - 1)
                Dim nIndex As Integer = 0
                Do While Not fs.EndOfStream
                    strTemp = Split(fs.ReadLine, ",")
                    Dim cModuleInfo As New ClassHrpFile.ClassModuleInfo
                    ' A line with fewer than 7 fields leaves its slot Nothing while the index
                    ' still advances, keeping slots aligned with line order.
                    If strTemp.Length >= 7 Then
                        With cModuleInfo
                            .ComID = CInt(strTemp(0))
                            .ModuleID = CInt(strTemp(1))
                            .ModuleType = CInt(strTemp(2))
                            .RecMemberCount = CInt(strTemp(3))
                            .Comment = strTemp(4)
                            minfo(nIndex) = cModuleInfo
                        End With
                    End If
                    nIndex += 1
                Loop
                fSuccess = True
            End If
        Catch ex As Exception
            ErrMsg = Res_Class2354bin.Res_SettingFileReadError & vbCrLf & ex.Message
            ReDim minfo(-1)
        Finally
            fs.Close()
            fs.Dispose()
        End Try
        Return minfo
    End Function
    ''' <summary>
    ''' Holds the conversion setting together with the recorded start and stop times in the integer
    ''' time form used by H2300.
    ''' </summary>
    Private Class Class2354CFSetting

        Public Setting As New ClassSystemSetting.Class2354DataRead
        Public StartTime2300 As Integer
        Public StopTime2300 As Integer

        Public Sub New(a_setting As ClassSystemSetting.Class2354DataRead)
            Setting = a_setting
            StartTime2300 = 0
            StopTime2300 = 0
        End Sub

    End Class
    Private Class classMSetting
        Public CommID As Integer
        Public ModuleID As Integer
        Public ModuleName As String
        Public Comment As String
        Public IntervalSec As Integer
        Private Count As Integer
        Public MMSetting(-1) As stMMSetting
        ''' <summary>
        ''' The setter re-dimensions MMSetting without Preserve, dropping any earlier members; a
        ''' value of 0 gives an empty array.
        ''' </summary>
        Public Property MemberCount As Integer
            Get
                Return Count
            End Get
            Set(value As Integer)
                Count = value
                ReDim MMSetting(value - 1)
            End Set
        End Property


    End Class
    ''' <summary>
    ''' One member's settings, filled from one line of the module's ini file.
    ''' </summary>
    Friend Structure stMMSetting
        Public Attribute As String
        Public UnitWithoutExp As String
        Public Comment As String
        Public ExpString As String
        Public ExpReal As Integer
        Public DgtNum As Integer
    End Structure
End Class
