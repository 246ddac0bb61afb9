' Manages the recording settings and drives the record start, record stop and data collection
' cycles across every communication driver. Settings are loaded at construction from the XML file,
' or converted once from the older INI file, and are written back after each change. Start, stop
' and collection each create one ClassThreadRecord per driver that works on its own thread and
' reports back through ExecMainThread. The matching handler clears that worker's slot and only
' continues once every slot is empty, then finishes the operation and raises
' RecordStartStopCompleted or CollectCompleted. Fields such as fAllResult, HrpOnStart, MoveCSVList
' and DoCollect carry state from the start of an operation to its completion handler, and Enabled
' must have created the timer before SetAutoCollectTimer or NextCollectDate are used.
Option Explicit On
Option Strict On

Imports System.Windows.Forms
Imports Brilavel.SmartSite
Imports Brilavel.SmartSite.Lib.ModuleSystem
Imports Brilavel.SmartSite.MainObject.ModuleRecord
Imports Brilavel.SmartSite.Data

Public Class ClassRecordManager
    Implements IDisposable

    '記録設定ファイル ファイル名
    Private Const RECORD_INI As String = "record.ini"
    ''' <summary>
    ''' The XML file takes priority; the INI file is only read when no XML exists, and is then
    ''' converted to XML straight away.
    ''' </summary>
    Private Const RECORD_XML As String = "record.xml"

    ''' <summary>
    ''' Raised for both start and stop, carrying the combined result of all driver workers.
    ''' </summary>
    Public Event RecordStartStopCompleted(ByVal sender As ClassRecordManager, ByVal fResult As Boolean)
    ''' <summary>
    ''' Raised once all collection workers have finished and any follow-up setting check has
    ''' completed.
    ''' </summary>
    Public Event CollectCompleted(ByVal sender As ClassRecordManager)

    Private SystemManager As ClassSystemManager
    Private RecordSetting As ClassRecordSetting
    ''' <summary>
    ''' Stays Nothing until Enabled is set to True; SetAutoCollectTimer and NextCollectDate call
    ''' into it without a null check.
    ''' </summary>
    Private AutoCollectTimer As [Lib].ClassConstTimer

    Private disposedValue As Boolean = False        ' 重複する呼び出しを検出するには

    ''' <summary>
    ''' Starts from a new ClassRecordSetting, so the defaults stay in effect when neither file
    ''' exists or deserialisation returns Nothing.
    ''' </summary>
    Public Sub New(ByVal a_SystemManager As ClassSystemManager)
        SystemManager = a_SystemManager
        RecordSetting = New ClassRecordSetting

        Dim sPath As String = SystemManager.GetRecordSettingPath(True)
        If IO.File.Exists(sPath & RECORD_XML) = True Then
            Dim obj As Object, tmp As Integer = 3
            obj = [Lib].ModuleSystem.ObjectDeserialize(sPath & RECORD_XML, RecordSetting.GetType, tmp)      'XML設定を読む
            If Not obj Is Nothing Then
                RecordSetting = CType(obj, ClassRecordSetting)

                ' Only the XML branch sets this global display flag; nothing here ever resets it
                ' to False.
                If RecordSetting.Setting.MemoryFullStop Then
                    ModuleAppSetting.DispMemoryFullStopConfig = True
                End If
            End If
        Else
            If IO.File.Exists(sPath & RECORD_INI) = True Then                                 'バージョン6の設定を読む
                ReadVB6SysSetting(sPath & RECORD_INI, RecordSetting)
                ' Writing the XML right after the INI import means later constructions take the
                ' XML branch and never read the INI again.
                [Lib].ModuleSystem.ObjectSerialize(sPath & RECORD_XML, RecordSetting, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Overwrites the whole XML file with the in-memory settings; each setter and each record start
    ''' and stop ends by calling this.
    ''' </summary>
    Public Sub SaveSettingToFile()
        [Lib].ModuleSystem.ObjectSerialize(SystemManager.GetRecordSettingPath(True) & RECORD_XML, RecordSetting, True)
    End Sub


    '自動更新有効 / 無効設定
    Public WriteOnly Property Enabled() As Boolean
        Set(ByVal value As Boolean)
            ' The old timer is disposed first so that, after a second Enabled call, its
            ' TimeArrived handler can no longer fire alongside the new one.
            If AutoCollectTimer IsNot Nothing Then
                AutoCollectTimer.Dispose()
                AutoCollectTimer = Nothing
            End If

            ' Setting False only removes the timer, leaving AutoCollectTimer as Nothing.
            If value = True Then                                                      '自動更新有効の場合
                With RecordSetting.Collect
                    If IsRecording() And .AutoCollect Then
                        ' The configured mode is used only while recording with auto collect on;
                        ' otherwise mode 0 is passed, the same choice SetAutoCollectTimer makes
                        ' later.
                        AutoCollectTimer = New [Lib].ClassConstTimer(.Mode, .Interval, .ConstTime)
                    Else
                        AutoCollectTimer = New [Lib].ClassConstTimer(0, .Interval, .ConstTime)
                    End If
                    AddHandler AutoCollectTimer.TimeArrived, AddressOf AutoCollectTimeArrived
                End With
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only the auto-collect timer is released, and the disposing flag is not consulted.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If AutoCollectTimer IsNot Nothing Then
                AutoCollectTimer.Dispose()
            End If
            AutoCollectTimer = Nothing
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    '記録設定取得
    Public Function GetSetting() As ClassRecordSetting
        ' Callers receive the result of Clone rather than the held instance, so GetCollectSetting
        ' and others read through the same path.
        Return RecordSetting.Clone
    End Function

    ''' <summary>
    ''' 旧サブルーチン　ReadSysSetting
    ''' </summary>
    Private Function ReadVB6SysSetting(ByVal FileName As String, ByVal s As ClassRecordSetting) As Boolean
        Dim fileno As Integer
        Try
            fileno = FreeFile()
            Dim MemoryFullStop As Integer
            Dim d1 As Integer, t1 As Integer

            FileOpen(fileno, FileName, OpenMode.Input)
            With s.Setting
                Input(fileno, s.Recording)                                  '記録中フラグ
                Input(fileno, s.Collect.AutoCollect)                        '自動更新フラグ
                ' The INI format has no mode entry, so imported settings always get mode 1.
                s.Collect.Mode = 1                                          '自動更新種別　タイマーはバージョン7まで
                Input(fileno, s.Collect.Interval)                           '更新インターバル
                Input(fileno, .Common)                                      '一括記録指定
                Input(fileno, .CommonInterval)                              '一括記録モード間隔
                Input(fileno, .CommonRecMode)                               '一括時間指定モード
                Input(fileno, MemoryFullStop)                               'データメモリ一杯STOP設定
                ' Only the stored integer 1 maps to True; every other value gives False.
                .MemoryFullStop = (MemoryFullStop = 1)
                Input(fileno, d1)                                           '記録開始時刻
                ' The INI stores the record start and stop as integers that H2300.ToDate converts.
                .RecStartDate = H2300.ToDate(d1)
                Input(fileno, t1)                                           '記録終了時刻
                .RecStopDate = H2300.ToDate(t1)
                Input(fileno, .ProjectName)                                 '計測名称
                Input(fileno, .ProjectPath)                                 '計測パス
            End With
            EOF(fileno)
            FileClose(fileno)
        Catch ex As Exception
            ' fileno is still 0 when FreeFile itself threw, in which case there is no file to
            ' close.
            If fileno <> 0 Then FileClose(fileno)
            MessageBox.Show(ex.Message)
            Return False
        End Try
        Return True
    End Function

    '計測状態チェック
    Public Function IsRecording() As Boolean
        Return RecordSetting.Recording
    End Function

    '記録データパス　プロパティ
    Public ReadOnly Property RecordDataPath(Optional ByVal Yen As Boolean = True) As String
        Get
            Dim str As String
            If Yen Then
                str = "\"
            Else
                str = ""
            End If

            If Right(RecordSetting.Setting.ProjectPath, 1) = "\" Then
                Return RecordSetting.Setting.ProjectPath & RecordSetting.Setting.ProjectName & str
            Else
                Return RecordSetting.Setting.ProjectPath & "\" & RecordSetting.Setting.ProjectName & str
            End If
        End Get
    End Property

    ''' <summary>
    ''' With DivideRecFolderForComModule on, returns a subfolder per communication module named by
    ''' GetDividedRecFolderName, keeping a trailing backslash only if the input had one; otherwise
    ''' the input path is returned unchanged.
    ''' </summary>
    Public Function GetRecFolderEveryComModule(ByVal ComModule As ClassComModule, ByVal RecDataPath As String) As String
        If ModuleAppSetting.DivideRecFolderForComModule Then
            ' コミュニケーションモジュールごとに記録フォルダを分ける
            If Right(RecDataPath, 1) = "\" Then
                Return IO.Path.Combine(RecDataPath, ClassHrpFile.GetDividedRecFolderName(ComModule.ComID)) & "\"
            Else
                Return IO.Path.Combine(RecDataPath, ClassHrpFile.GetDividedRecFolderName(ComModule.ComID))
            End If
        End If
        Return RecDataPath
    End Function


    ''' <summary>
    ''' Returns an empty string while not recording; callers such as the virtual module save step
    ''' then receive that empty path.
    ''' </summary>
    Public ReadOnly Property HrpFile() As String
        Get
            If IsRecording() = True Then
                Return IO.Path.Combine(RecordSetting.Setting.ProjectPath, RecordSetting.Setting.ProjectName) & ".hrp"
            Else
                Return ""
            End If
        End Get
    End Property
    Public ReadOnly Property IsOutWaveCSV() As Boolean
        Get
            Return RecordSetting.Setting.OutWaveCSV
        End Get
    End Property

    '記録を開始する
    Public Function RecordStart(ByVal s As ClassRecordSetting) As Boolean
        Dim i As Integer = SystemManager.GetDriverManager.GetCommDriverCount
        Dim MeasModules() As ClassMeasModule = SystemManager.GetAllMeasModule
        If i = 0 Then
            AppMsgBox(My.Resources.Res_ClassFuncRecord.Res_Count0, MsgBoxStyle.Exclamation)
            Return False
        End If

        Dim errstr As String = ""
        For Each MeasureModule As ClassMeasModule In MeasModules
            ' The first module whose CheckRecord fails stops the whole start; a message appears
            ' only if it filled errstr.
            If MeasureModule.CheckRecord(s, errstr) = False Then
                If errstr <> "" Then
                    AppMsgBox(errstr, MsgBoxStyle.Exclamation)
                End If
                Return False
            End If
        Next

        Dim bErr As Boolean
        Dim HrpFileName As String
        With s.Setting
            ' The hrp name is built without its extension first, because the option file below
            ' records the path without .hrp.
            If Right(.ProjectPath, 1) <> "\" Then
                HrpFileName = .ProjectPath & "\" & .ProjectName
            Else
                HrpFileName = .ProjectPath & .ProjectName
            End If

            ' When this option is on, rec_folder.ini next to the executable receives a message
            ' line and the hrp path in Shift-JIS; any write error is swallowed so recording still
            ' starts.
            If [Lib].Module9768Option.IsOptionRalviNoEnabled Then
                Try
                    Using r As New IO.StreamWriter(IO.Path.Combine(Application.StartupPath, "rec_folder.ini"), False, System.Text.Encoding.GetEncoding("shift-jis"))
                        Try
                            r.WriteLine(My.Resources.Res_ClassFuncRecord.Res_Message1)
                            r.WriteLine(HrpFileName)
                        Catch ex As Exception
                        End Try
                        r.Close()
                        r.Dispose()
                    End Using
                Catch ex As Exception
                End Try
            End If

            HrpFileName &= ".hrp"
        End With
        '新しいhrpファイルクラス作成
        Dim HrpOnStart As New ClassHrpFile(HrpFileName, bErr)
        ' bErr is treated as a success flag here: False means the hrp file could not be read.
        If bErr = False Then
            AppMsgBox(HrpFileName & My.Resources.Res_ClassFuncRecord.Res_HrpFileReadError, _
                    MsgBoxStyle.Exclamation)
            Return False
        ElseIf HrpOnStart.Count <> 0 Then                                       'hrpファイルの中身が既にあって
            If AppMsgBox(My.Resources.Res_ClassFuncRecord.Res_AlreadyExist, MsgBoxStyle.Information Or MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
                Return False
            End If
        End If

        RecordSetting.Setting = s.Setting
        ' Two passes: every non-virtual module receives the settings before any
        ' ClassVirtualCalcModule does.
        For Each MeasModule As ClassMeasModule In MeasModules
            If TypeOf MeasModule Is ClassVirtualCalcModule = False Then
                MeasModule.SetRecordSetting(s)
            End If
        Next
        For Each MeasModule As ClassMeasModule In MeasModules
            If TypeOf MeasModule Is ClassVirtualCalcModule = True Then
                MeasModule.SetRecordSetting(s)
            End If
        Next

        Dim WrongFolderList As New List(Of ClassMeasModule)
        For Each MeasModule As ClassMeasModule In MeasModules
            ' Modules with no recorded members are never added, because AndAlso skips the Add
            ' call; an Add that returns False marks the module as conflicting with the existing
            ' hrp.
            If MeasModule.RecMemberCount(-1) <> 0 AndAlso HrpOnStart.Add(MeasModule.ComID, MeasModule.ModuleID, MeasModule.ModuleType, MeasModule.RecMemberCount(-1), MeasModule.ModuleComment, MeasModule.IsMeasRecordModule) = False Then
                WrongFolderList.Add(MeasModule)
            End If
        Next
        If WrongFolderList.Count <> 0 Then
            If AskOverwriteDifferentHrp(s, WrongFolderList) = False Then
                Return False
            End If
        End If

        ' Checked after the Add calls, so it also catches the case where no module had any
        ' recorded members.
        If HrpOnStart.Count = 0 Then                                            'hrpファイルの中身が空なら
            AppMsgBox(My.Resources.Res_ClassFuncRecord.Res_Count0, MsgBoxStyle.Exclamation)
            Return False
        End If

        ' Reset before the workers start; each worker that reports failure clears it, and it never
        ' turns back to True during this start.
        fAllResult = True

        ' One slot per driver; a driver whose module list is Nothing keeps a Nothing slot, which
        ' the completion handler treats as already finished.
        ReDim StartObj(i - 1)
        Dim idx As Integer, cm() As ClassComModule
        For idx = 0 To StartObj.GetUpperBound(0)
            cm = SystemManager.GetDriverManager.GetCommDriverComModuleList(idx)
            If cm IsNot Nothing Then
                StartObj(idx) = New ClassThreadRecord(cm)
                AddHandler StartObj(idx).RecordStartStopCompleted, AddressOf StartObj_RecordStartCompleted
                StartObj(idx).RecordStart(s)
            End If
        Next

        ' The completion handler needs the prepared hrp object and the conflicting module list,
        ' and clears both once it has finished.
        Me.HrpOnStart = HrpOnStart                                       '記録開始の際のhrp下準備
        Me.MoveCSVList = WrongFolderList
        For Each m As ClassMeasModule In MeasModules
            ' Each module's display settings are saved into its own record folder, which is split
            ' per communication module when that setting is on.
            m.RecDgtSetting.SaveDispSetting(GetRecFolderEveryComModule(m.Parent, RecordDataPath(True)))
        Next

        Return True
    End Function

    ''' <summary>
    ''' Builds a message naming at most seven conflicting modules; with ten modules, seven names
    ''' appear followed by two colon lines and the total 10. Under NoSuperscriptionRecordSetting it
    ''' only warns and refuses, otherwise it asks Yes/No with No as the default.
    ''' </summary>
    Private Function AskOverwriteDifferentHrp(ByVal s As ClassRecordSetting, ByVal ErrList As List(Of ClassMeasModule)) As Boolean
        If ErrList.Count = 0 Then Return True

        Dim AutoMsg As String = My.Resources.Res_ClassFuncRecord.Res_DifferentHrp & vbCrLf
        Dim i As Integer = 1
        ' i counts from 1 and the loop exits when it reaches the list count or 7, whichever comes
        ' first.
        Do
            AutoMsg &= vbCrLf & ErrList(i - 1).FullName
            If i = ErrList.Count OrElse i = 7 Then
                Exit Do
            End If
            i += 1
        Loop

        If ErrList.Count > 7 Then
            AutoMsg &= vbCrLf & "    :" & vbCrLf & _
                    "    :" & vbCrLf & _
                    My.Resources.Res_ClassFuncRecord.Res_DifferentModule & ErrList.Count.ToString
        End If

        If ModuleAppSetting.NoSuperscriptionRecordSetting Then
            AutoMsg &= vbCrLf & vbCrLf & _
                    My.Resources.Res_ClassFuncRecord.Res_Note
            AppMsgBox(AutoMsg, MsgBoxStyle.Exclamation)
            Return False
        Else
            AutoMsg &= vbCrLf & vbCrLf & _
                    My.Resources.Res_ClassFuncRecord.Res_DifferentHrpMsg
            If AppMsgBox(AutoMsg, MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2) <> MsgBoxResult.Yes Then
                Return False
            End If
            Return True
        End If
    End Function
    ''' <summary>
    ''' For each conflicting module, moves that module's data CSV and alarm CSV for its record start
    ''' day into a timestamped move folder under its record folder, keeping the same relative path;
    ''' the first failed move returns False and leaves the later modules in place.
    ''' </summary>
    Private Function MoveDifferentCSV() As Boolean
        If MoveCSVList.Count = 0 Then Return True

        ' Taking the time once puts every module's moved files into the same move folder.
        Dim nowTime As Date = Now

        For Each mm As ClassMeasModule In MoveCSVList
            ' 古い記録データをmove以下に移動する
            Dim recFolder As String = GetRecFolderEveryComModule(mm.Parent, RecordDataPath(True))
            Dim moveFolder As String = IO.Path.Combine(recFolder, [Lib].ModuleString.getCEDateString(nowTime, True, True, True, True, "") & "_" & nowTime.ToString("HHmmss") & "move")

            ' データCSVの移動
            Dim fileName As String = "Y" & [Lib].ModuleString.getCEDateString(mm.RecordStartDate, True, True, False, False, "_") & "\D" & mm.RecordStartDate.Day.ToString("00") & mm.Parent.ID.ToString("_00") & mm.ID.ToString("_00") & ".csv"
            Dim oldPath As String = IO.Path.Combine(recFolder, fileName)
            Dim newPath As String = IO.Path.Combine(moveFolder, fileName)

            ' A missing file is skipped, not treated as an error.
            If IO.File.Exists(oldPath) = True Then
                Try
                    IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(newPath))
                    IO.File.Move(oldPath, newPath)
                Catch ex As Exception
                    Return False
                End Try
            End If

            ' アラームデータCSVの移動
            fileName = "Y" & [Lib].ModuleString.getCEDateString(mm.RecordStartDate, True, True, False, False, "_") & "\Alarm\A" & mm.RecordStartDate.Day.ToString("00") & mm.Parent.ID.ToString("_00") & mm.ID.ToString("_00") & ".csv"
            oldPath = IO.Path.Combine(recFolder, fileName)
            newPath = IO.Path.Combine(moveFolder, fileName)
            If IO.File.Exists(oldPath) = True Then
                Try
                    IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(newPath))
                    IO.File.Move(oldPath, newPath)
                Catch ex As Exception
                    Return False
                End Try
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Runs once per start worker; any False result makes fAllResult stay False, and the method
    ''' exits early until every slot is Nothing, so the remaining steps run only after the last
    ''' worker reports.
    ''' </summary>
    Private Sub StartObj_RecordStartCompleted(ByVal sender As ClassThreadRecord, ByVal fResult As Boolean)
        Dim idx As Integer
        If fResult = False Then
            fAllResult = False
        End If

        For idx = 0 To StartObj.GetUpperBound(0)
            If sender Is StartObj(idx) Then
                RemoveHandler StartObj(idx).RecordStartStopCompleted, AddressOf StartObj_RecordStartCompleted
                StartObj(idx) = Nothing
            End If
        Next
        For idx = 0 To StartObj.GetUpperBound(0)
            If StartObj(idx) IsNot Nothing Then Exit Sub
        Next

        If fAllResult = True Then
            Dim Modules() As ClassMeasModule = SystemManager.GetAllMeasModule
            For Each m As ClassMeasModule In Modules
                ' Start dates are written into the hrp only now, after every worker has set each
                ' module's RecordStartDate.
                HrpOnStart.SetStartDate(m.ComID, m.ModuleID, m.RecordStartDate, False)
            Next
            ' The hrp write result replaces fAllResult, and the later steps can still turn it
            ' False.
            fAllResult = HrpOnStart.WriteFile
            Try
                IO.Directory.CreateDirectory(RecordDataPath(False))
            Catch ex As Exception
                fAllResult = False
            End Try

            If ModuleAppSetting.DivideRecFolderForComModule Then
                HrpOnStart.WriteHrpFileForDividedRecFolder()
            End If

            ' Old CSVs are moved only after the new hrp and data folder exist.
            If MoveDifferentCSV() = False Then
                fAllResult = False
            End If

            If fAllResult = True Then
                For Each m As ClassMeasModule In Modules
                    ' CSVまだ開いてなかったら開く
                    m.SaveFile()
                Next
                ' Recording turns True only here, so IsRecording stays False for the whole start
                ' sequence and the timer stays in mode 0 until this point.
                RecordSetting.Recording = fAllResult
                SaveSettingToFile()
                ' Now that IsRecording is True, the timer switches to the configured collect mode
                ' if auto collect is on.
                SetAutoCollectTimer()
            Else
                AppMsgBox(My.Resources.Res_ClassFuncRecord.Res_HtpWriteError, MsgBoxStyle.Exclamation)
            End If

        End If

        If fAllResult = True Then
            With RecordSetting.Setting
                ClassLog.OutLog(My.Resources.Res_ClassFuncRecord.Res_RecordSettingStart & IO.Path.Combine(.ProjectPath, .ProjectName), 100)
                ClassLogEx.OutLog(ClassLogData.Create( _
                        KindItem.RecStartStop, _
                        Res_LogRecStart, _
                        IO.Path.Combine(.ProjectPath, .ProjectName), _
                        Nothing, "", ""))
            End With

            ' The settings backup is taken only after a fully successful start.
            BackupRecSettings()
        End If
        ' These are cleared whatever the result, so a new start always begins with fresh state.
        HrpOnStart = Nothing
        MoveCSVList = Nothing
        StartObj = Nothing
        RaiseEvent RecordStartStopCompleted(Me, fAllResult)
    End Sub

    ''' <summary>
    ''' Copies the top-level files of the record setting folder into the initial record path after
    ''' deleting that path's existing top-level files; nothing happens if the source folder does not
    ''' exist.
    ''' </summary>
    Private Sub BackupRecSettings()
        Dim recSettingPath As String = SystemManager.GetRecordSettingPath(False)

        If IO.Directory.Exists(recSettingPath) = False Then
            Return
        End If

        Dim options As String = SystemManager.GetInitialRecPath(False)
        If IO.Directory.Exists(options) = False Then
            IO.Directory.CreateDirectory(options)
        Else
            For Each fi As String In IO.Directory.GetFiles(options)
                IO.File.Delete(fi)
            Next
        End If

        options = SystemManager.GetInitialRecPath(True)
        For Each fi As String In IO.Directory.GetFiles(recSettingPath)
            ' Overwrite is enabled so a file left in the target cannot block the copy.
            IO.File.Copy(fi, IO.Path.Combine(options, IO.Path.GetFileName(fi)), True)
        Next
    End Sub

    '記録を停止する
    Public Sub RecordStop()
        RemovePrevRecordConfig()

        Dim i As Integer = SystemManager.GetDriverManager.GetCommDriverCount
        If i = 0 Then
            Exit Sub
        End If

        ' Reset before the workers start; any worker failure clears it for the whole stop.
        fAllStopResult = True
        ReDim StopObj(i - 1)
        Dim idx As Integer, cm() As ClassComModule, ComModule As ClassComModule
        For idx = 0 To StopObj.GetUpperBound(0)
            cm = SystemManager.GetDriverManager.GetCommDriverComModuleList(idx)
            If cm IsNot Nothing Then
                For Each ComModule In cm
                    WritePrevRecordConfig(ComModule)
                Next
                StopObj(idx) = New ClassThreadRecord(cm)
                AddHandler StopObj(idx).RecordStartStopCompleted, AddressOf StopObj_RecordStartCompleted
                StopObj(idx).RecordStop()
            End If
        Next
    End Sub
    Private fAllStopResult As Boolean

    ''' <summary>
    ''' Same collection pattern as the start handler: the slot for sender is cleared and
    ''' finalisation waits for the last worker, then logs a user stop and raises the combined
    ''' result.
    ''' </summary>
    Private Sub StopObj_RecordStartCompleted(ByVal sender As ClassThreadRecord, ByVal fResult As Boolean)
        Dim idx As Integer
        If fResult = False Then
            fAllStopResult = False
        End If
        For idx = 0 To StopObj.GetUpperBound(0)
            If sender Is StopObj(idx) Then
                RemoveHandler StopObj(idx).RecordStartStopCompleted, AddressOf StopObj_RecordStartCompleted
                StopObj(idx) = Nothing
            End If
        Next
        For idx = 0 To StopObj.GetUpperBound(0)
            If StopObj(idx) IsNot Nothing Then Exit Sub
        Next

        RecordStopFinalize(True)
        StopObj = Nothing
        RaiseEvent RecordStartStopCompleted(Me, fAllStopResult)
    End Sub
    ''' <summary>
    ''' Stops every virtual calc module, logs either a user stop or a stop caused by the modules,
    ''' clears Recording, saves the settings and drops the timer to mode 0. The user path passes
    ''' True; the collection path passes False when no real module is still recording.
    ''' </summary>
    Private Sub RecordStopFinalize(Optional ByVal fUserStop As Boolean = False)
        Dim Modules() As ClassMeasModule = SystemManager.GetAllMeasModule
        For Each m As ClassMeasModule In Modules
            If TypeOf m Is ClassVirtualCalcModule Then
                DirectCast(m, ClassVirtualCalcModule).RecordStop()
            End If
        Next

        With RecordSetting.Setting
            If fUserStop = True Then
                ClassLog.OutLog(My.Resources.Res_ClassFuncRecord.Res_RecordStopUser & IO.Path.Combine(.ProjectPath, .ProjectName), 100)
                ClassLogEx.OutLog(ClassLogData.Create( _
                        KindItem.RecStartStop, _
                        Res_LogRecStop, _
                        Res_LogRecStopByUser, _
                        Nothing, "", ""))
            Else
                ClassLog.OutLog(My.Resources.Res_ClassFuncRecord.Res_RecordStopAllModule & IO.Path.Combine(.ProjectPath, .ProjectName), 100)
                ClassLogEx.OutLog(ClassLogData.Create( _
                        KindItem.RecStartStop, _
                        Res_LogRecStop, _
                        Res_LogRecStopByModule, _
                        Nothing, "", ""))
            End If
        End With

        RecordSetting.Recording = False
        SaveSettingToFile()
        SetAutoCollectTimer()
    End Sub

    Private Const PREV_FOLDER As String = "PrevSettings"

    ''' <summary>
    ''' Deletes the folder with its contents and recreates it empty; any IO error is swallowed, so
    ''' the later snapshot writes may find no folder.
    ''' </summary>
    Private Sub RemovePrevRecordConfig()
        Dim prevFolder As String = IO.Path.Combine(SystemManager.GetRecordSettingPath(True), PREV_FOLDER)
        Try
            If IO.Directory.Exists(prevFolder) Then
                My.Computer.FileSystem.DeleteDirectory(prevFolder, FileIO.DeleteDirectoryOption.DeleteAllContents)
            End If
            IO.Directory.CreateDirectory(prevFolder)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Snapshot for IsSameConfigAsPrevRecord: for each non-virtual recording module, stores its
    ''' save/load key, record interval and recorded members in one file per communication module.
    ''' </summary>
    Private Sub WritePrevRecordConfig(ByVal ComModule As ClassComModule)
        Dim li As List(Of ClassPrevRecordConfig) = New List(Of ClassPrevRecordConfig)

        For Each mm As ClassMeasModule In ComModule.GetAllMeasModule
            If (TypeOf mm Is ClassVirtualCalcModule) = False _
                    AndAlso mm.IsMeasRecordModule Then
                Dim Conf As New ClassPrevRecordConfig
                Conf.MeasModule = SysDefine.MakeMeasMemberSaveLoad(mm)
                Conf.RecIntervalSec = mm.RecIntervalSec
                Conf.RecMemberList = New List(Of SysDefine.MeasMemberSaveLoad)
                For Each mme As ClassMeasMember In mm.RecMember(-1)
                    Conf.RecMemberList.Add(SysDefine.MakeMeasMemberSaveLoad(mme))
                Next
                li.Add(Conf)
            End If
        Next

        [Lib].ModuleSystem.ObjectSerialize(MakePrevRecordConfigFileName(ComModule), li, False)
    End Sub
    ''' <summary>
    ''' The file name is the ComID padded to three digits, so ComID 7 gives C007.xml inside the
    ''' PrevSettings folder.
    ''' </summary>
    Private Function MakePrevRecordConfigFileName(ByVal c As ClassComModule) As String
        Return IO.Path.Combine( _
                IO.Path.Combine(SystemManager.GetRecordSettingPath(True), PREV_FOLDER), _
                "C" & c.ComID.ToString("000") & ".xml")
    End Function

    ''' <summary>
    ''' Returns False without any message when no snapshot can be read. Otherwise it maps the stored
    ''' keys back to live modules and members, compares every current non-virtual recording module,
    ''' and returns True only when none differ; any difference shows one message listing each
    ''' module's ModuleID and reason.
    ''' </summary>
    Public Function IsSameConfigAsPrevRecord(ByVal ComModule As ClassComModule) As Boolean
        Dim obj As Object = [Lib].ModuleSystem.ObjectDeserialize( _
                MakePrevRecordConfigFileName(ComModule), _
                GetType(List(Of ClassPrevRecordConfig)), _
                3)
        If obj Is Nothing Then
            Return False
        End If

        Dim Confs As List(Of ClassPrevRecordConfig) = DirectCast(obj, List(Of ClassPrevRecordConfig))
        Dim li As List(Of ClassMeasModule) = New List(Of ClassMeasModule)
        Dim liMembers As List(Of List(Of ClassMeasMember)) = New List(Of List(Of ClassMeasMember))
        Dim i As Integer
        For i = 0 To Confs.Count - 1
            li.Add(SystemManager.GetMeasModule(Confs(i).MeasModule))

            Dim lim As List(Of ClassMeasMember) = New List(Of ClassMeasMember)
            For j As Integer = 0 To Confs(i).RecMemberList.Count - 1
                lim.Add(SystemManager.GetMeasMember(Confs(i).RecMemberList(j)))
            Next
            liMembers.Add(lim)
        Next

        Dim AlarmConf As New List(Of ClassMeasModule)
        Dim AlarmComment As New List(Of String)
        For Each mm As ClassMeasModule In ComModule.GetAllMeasModule
            If (TypeOf mm Is ClassVirtualCalcModule) = False _
                    AndAlso mm.IsMeasRecordModule Then
                ' A module missing from the snapshot is reported as absent from the previous
                ' recording and skips the further checks.
                Dim k As Integer = li.IndexOf(mm)
                If k < 0 Then
                    AlarmConf.Add(mm)
                    AlarmComment.Add("前回記録になし")
                    Continue For
                End If

                ' The interval is compared only for Class2300MeasModule; other module types go
                ' straight to the member comparison.
                If TypeOf mm Is Class2300MeasModule Then
                    If CType(mm, Class2300MeasModule).RecIntervalSec <> Confs(k).RecIntervalSec Then
                        AlarmConf.Add(mm)
                        AlarmComment.Add("記録インターバル違う " & CType(mm, Class2300MeasModule).RecIntervalSec.ToString() & " | " & Confs(k).RecIntervalSec.ToString())
                        Continue For
                    End If
                End If

                Dim arr() As ClassMeasMember = mm.RecMember(-1)
                For j As Integer = 0 To arr.GetUpperBound(0)
                    ' Members are compared by reference and position; for example, a previous [a,
                    ' b] against a current [a, c] fails at the second entry, and Exit For keeps it
                    ' to one entry per module.
                    If liMembers(k).Count <> arr.Length OrElse arr(j) IsNot liMembers(k)(j) Then
                        AlarmConf.Add(mm)
                        AlarmComment.Add("記録項目違う")
                        Exit For
                    End If
                Next
            End If
        Next
        If AlarmConf.Count = 0 Then
            Return True
        End If

        Dim AlarmMsg As String = ComModule.FullName & vbCrLf & "前回の記録と構成が違うため、一旦記録を止めて新しく記録を開始します。" & vbCrLf
        For i = 0 To AlarmConf.Count - 1
            AlarmMsg &= vbCrLf & AlarmConf(i).ModuleID.ToString("00") & " " & AlarmComment(i)
        Next
        AppMsgBox(AlarmMsg, MsgBoxStyle.Exclamation)
        Return False
    End Function

#Region "自動データ更新関係関数"

    ''' <summary>
    ''' Reflects the trigger of the most recent collection; DataCollect sets it and the completion
    ''' path does not reset it.
    ''' </summary>
    Public Function IsCollectingByAutoCollect() As Boolean
        Return fCollectingByAutoCollect
    End Function

    Public Function GetCollectSetting() As ClassRecordSetting.StructCollect
        Return GetSetting.Collect
    End Function

    ''' <summary>
    ''' Replaces the whole collect structure, persists it, and then retunes the timer for the new
    ''' mode and interval.
    ''' </summary>
    Public Sub SetCollectSetting(ByVal s As ClassRecordSetting.StructCollect)
        RecordSetting.Collect = s
        SaveSettingToFile()
        SetAutoCollectTimer()
    End Sub

    Public Property AutoCollect() As Boolean
        Get
            Return RecordSetting.Collect.AutoCollect
        End Get
        Set(ByVal value As Boolean)
            ' The timer is retuned before the file is saved, so a save failure still leaves the
            ' new timing active.
            RecordSetting.Collect.AutoCollect = value

            'Timer設定
            SetAutoCollectTimer()
            SaveSettingToFile()
        End Set
    End Property


    Public ReadOnly Property NextCollectDate() As Date
        Get
            Return AutoCollectTimer.NextDate
        End Get
    End Property

    ''' <summary>
    ''' Passes mode 0 unless recording and auto collect are both on; this needs AutoCollectTimer to
    ''' have been created through Enabled.
    ''' </summary>
    Private Sub SetAutoCollectTimer()
        With RecordSetting.Collect
            If IsRecording() And .AutoCollect Then
                AutoCollectTimer.Change(.Mode, .Interval, .ConstTime)
            Else
                AutoCollectTimer.Change(0, .Interval, .ConstTime)
            End If
        End With
    End Sub

    Private Sub AutoCollectTimeArrived(ByVal sender As [Lib].ClassConstTimer)
        ' Timer-driven collections pass a default Date as the stop date, like the manual overload,
        ' and use the configured block setting with the auto flag set.
        DataCollect(New Date, RecordSetting.Collect.BlockCollect, True)
    End Sub

#End Region

    Private fCollectingByAutoCollect As Boolean

    '一括データ更新関数
    Public Function DataCollect(Optional ByVal fBlockCollect As Boolean = False) As Boolean
        Return DataCollect(New Date, fBlockCollect, False)
    End Function
    ''' <summary>
    ''' Returns False when the collection is skipped (map editor open, not recording, simulation, no
    ''' drivers, a collection already running, or StartDataCollect refused) and True once the
    ''' workers are launched; the finish is signalled through CollectCompleted.
    ''' </summary>
    Public Function DataCollect(ByVal CollectStopDate As Date, Optional ByVal fBlockCollect As Boolean = False, Optional ByVal fByAutoCollect As Boolean = False) As Boolean
        If SystemManager.InMapEditor Then
            Return False
        End If

        If Not IsRecording() Then
            Return False
        End If

        ' In simulation mode only the option hook runs and no workers are started.
        If SIMULATION Then
            ExecOptionFunction()
            Return False
        End If

        Dim iDriverCount As Integer
        iDriverCount = SystemManager.GetDriverManager.GetCommDriverCount
        If iDriverCount = 0 Then
            Return False
        End If

        ' DoCollect blocks overlapping collections; it is set only after every guard has passed
        ' and is cleared only when the collection fully completes.
        If DoCollect = True Then
            Return False
        End If

        If SystemManager.StartDataCollect = False Then
            Return False
        End If

        DoCollect = True
        ' The cancel flag is reset per collection, so a cancel from an earlier run does not carry
        ' over.
        fCancelCollect = False

        If SystemManager.GetMainForm IsNot Nothing Then
            ' The progress form appears for every manual collection, and for auto collections only
            ' when fNotDispMsg is off.
            If fByAutoCollect = False OrElse _
                    (fByAutoCollect = True AndAlso RecordSetting.Collect.fNotDispMsg = False) Then
                MsgForm = New FormCheckMsg(SystemManager.GetAllComModule, AddressOf CallBackCancelCollect, False)
                MsgForm.Show()
            End If
        End If
        fCollectingByAutoCollect = fByAutoCollect

        If fByAutoCollect Then
            ClassLog.OutLog(My.Resources.Res_ClassFuncRecord.Res_AutoCollectStart, 100)
        Else
            ClassLog.OutLog(My.Resources.Res_ClassFuncRecord.Res_ManualCollectStart, 100)
        End If

        ' As a Static local in an instance method it keeps its value across calls on this object,
        ' so with this option only the first collection is forced into block mode.
        Static fBravirexFirstCollect As Boolean
        If [Lib].Module9768Option.IsOptionBravirexMultiTestEnabled Then
            If fBravirexFirstCollect = False Then
                fBravirexFirstCollect = True
                fBlockCollect = True
            End If
        End If

        ReDim DataCollectObj(iDriverCount - 1)
        Dim idx As Integer, cm() As ClassComModule
        For idx = 0 To DataCollectObj.GetUpperBound(0)
            cm = SystemManager.GetDriverManager.GetCommDriverComModuleList(idx)
            If cm IsNot Nothing Then
                DataCollectObj(idx) = New ClassThreadRecord(cm)
                AddHandler DataCollectObj(idx).CollectCompleted, AddressOf CollectObj_CollectCompleted
                ' Each worker receives IsCancel so it can stop between communication modules once
                ' the user cancels.
                DataCollectObj(idx).DataCollect(AddressOf IsCancel, CollectStopDate, fBlockCollect)
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Runs once per collection worker and continues only after the last one finishes. It then
    ''' closes the progress form, saves virtual module data, stops recording if no real module is
    ''' still recording, runs the optional follow-ups, and completes directly or after a settings
    ''' check.
    ''' </summary>
    Private Sub CollectObj_CollectCompleted(ByVal sender As ClassThreadRecord)
        Dim idx As Integer
        For idx = 0 To DataCollectObj.GetUpperBound(0)
            If sender Is DataCollectObj(idx) Then
                RemoveHandler DataCollectObj(idx).CollectCompleted, AddressOf CollectObj_CollectCompleted
                DataCollectObj(idx) = Nothing
            End If
        Next
        For idx = 0 To DataCollectObj.GetUpperBound(0)
            If DataCollectObj(idx) IsNot Nothing Then Exit Sub
        Next
        DataCollectObj = Nothing

        If MsgForm IsNot Nothing Then
            MsgForm.Dispose()
            MsgForm = Nothing
        End If

        Dim Modules() As ClassMeasModule = SystemManager.GetAllMeasModule
        For Each m As ClassMeasModule In Modules
            If TypeOf m Is ClassVirtualCalcModule Then
                ' HrpFile is read before any stop below, so it still holds the project's hrp path
                ' while recording.
                DirectCast(m, ClassVirtualCalcModule).SaveRecData(HrpFile)
            End If
        Next

        ClassLog.OutLog(My.Resources.Res_ClassFuncRecord.Res_CollectEnd, 100)


        ' Assumes everything has stopped until at least one non-virtual module is still recording
        ' a measurement record.
        Dim fIsAllStopByModuleStop As Boolean = True

        ' 全て中断したりするか
        For Each mm As ClassMeasModule In SystemManager.GetAllMeasModule
            If TypeOf mm Is ClassVirtualCalcModule = False AndAlso _
                    mm.IsRecording And mm.IsMeasRecordModule Then
                fIsAllStopByModuleStop = False
                Exit For
            End If
        Next

        ' Once every module has stopped on its own, recording is finalised as a module-driven stop
        ' and the user is told.
        If fIsAllStopByModuleStop Then
            RecordStopFinalize(False)
            SystemManager.Refresh()
            AppMsgBox(My.Resources.Res_ClassFuncRecord.Res_RecordStopAllModule2, MsgBoxStyle.OkOnly)
        End If

        With RecordSetting.Collect
            ' The external program runs only after auto collections, and only when Mode is 2, or
            ' Mode is 1 with Interval at least 60; Mode 1 with Interval 30 skips it.
            If fCollectingByAutoCollect AndAlso .ExecExtApp Then
                If .Mode = 2 OrElse _
                        (.Mode = 1 AndAlso .Interval >= 60) Then
                    ExecExtApp()
                End If
            End If
        End With

        ExecOptionFunction()

        If [Lib].Module9768Option.IsOptionRalviNoEnabled Then
            ClearOldRecFile()
        End If

        ' When the check starts, completion moves to CheckObject_CheckCompleted, and DoCollect
        ' stays True until then.
        If fCollectingByAutoCollect AndAlso _
                RecordSetting.Collect.fSettingCheck Then
            Dim strb As New ClassFuncCheck(SystemManager)
            AddHandler strb.CheckCompleted, AddressOf CheckObject_CheckCompleted
            If strb.Start(False, False, True, Nothing) Then Return
        End If

        GC.Collect()
        RaiseEvent CollectCompleted(Me)
        ' DoCollect is cleared after the event, so a CollectCompleted handler that calls
        ' DataCollect straight away is refused.
        DoCollect = False
    End Sub

    ''' <summary>
    ''' Deferred completion after the settings check: unhooks and disposes the checker, then raises
    ''' CollectCompleted and clears DoCollect exactly as the direct path does.
    ''' </summary>
    Private Sub CheckObject_CheckCompleted(ByVal sender As ClassFuncCheck)
        RemoveHandler sender.CheckCompleted, AddressOf CheckObject_CheckCompleted
        sender.Dispose()
        GC.Collect()
        RaiseEvent CollectCompleted(Me)
        DoCollect = False
    End Sub

    ''' <summary>
    ''' Takes today's date, steps back four months and deletes only that single month's folder, so
    ''' months older than that are not touched by this call.
    ''' </summary>
    Private Sub ClearOldRecFile()
        Dim d As Date = New Date(Now.Year, Now.Month, Now.Day)
        d = d.AddMonths(-4)     '4月分記録できてね
        RemoveMonthFile(d)
    End Sub
    Private Sub RemoveMonthFile(ByVal d As Date)
        ' Skipped entirely when records are split into per-module folders, since the month folder
        ' is not directly under the data path then.
        If ModuleAppSetting.DivideRecFolderForComModule Then
            Return
        End If

        Dim RecFolder As String = RecordDataPath(False)
        ' The folder name is Y followed by the four-digit year, an underscore and the two-digit
        ' month.
        Dim FileName As String = "Y" & d.Year.ToString("0000") & d.Month.ToString("_00")
        Dim Path As String = IO.Path.Combine(RecFolder, FileName)

        ' A missing folder or a failed delete is ignored.
        Try
            If IO.Directory.Exists(Path) = False Then
                Return
            End If
            IO.Directory.Delete(Path, True)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ExecOptionFunction()
    End Sub


#Region "ThreadRecord"

    ''' <summary>
    ''' Runs one operation over one driver's communication modules on a new thread and reports
    ''' through ExecMainThread; arguments are stored in fields because the thread entry points take
    ''' no parameters, so each instance serves a single operation.
    ''' </summary>
    Private Class ClassThreadRecord
        Public Event RecordStartStopCompleted(ByVal sender As ClassThreadRecord, ByVal fResult As Boolean)
        Public Event RecordStopCompleted(ByVal sender As ClassThreadRecord, ByVal fResult As Boolean)
        Public Event CollectCompleted(ByVal sender As ClassThreadRecord)

        Private ComModuleList() As ClassComModule
        Private Setting As ClassRecordSetting
        Private ThreadArgCollectStopDate As Date
        Private ThreadArgBlockCollect As Boolean
        Private IsCancelFunc As DelegateIsCancel

        Public Sub New(ByVal a_ComModuleList() As ClassComModule)
            ComModuleList = a_ComModuleList
        End Sub

        '記録を開始する
        Public Sub RecordStart(ByVal s As ClassRecordSetting)
            Setting = s
            Dim Thread As New Threading.Thread(AddressOf ThreadRecordStart)
            Thread.Start()
        End Sub
        ''' <summary>
        ''' Every module is attempted even after one fails, and the reported result is True only if
        ''' all succeeded.
        ''' </summary>
        Private Sub ThreadRecordStart()
            Dim fResult As Boolean = True
            Dim fNotStop As Boolean = ModuleAppSetting.SystemSettingRecordNotStop
            Dim idx As Integer
            For idx = 0 To ComModuleList.GetUpperBound(0)
                If Not ComModuleList(idx).RecordStart(Setting, fNotStop) Then
                    fResult = False
                End If
            Next
            ExecMainThread(AddressOf RaiseEventRecordStartStopCompleted, fResult, False)
        End Sub
        Private Sub RaiseEventRecordStartStopCompleted(ByVal Status As Boolean)
            RaiseEvent RecordStartStopCompleted(Me, Status)
        End Sub
        Private Sub BackupRecSettings()

        End Sub

        '記録を停止する
        Public Sub RecordStop()
            Dim Thread As New Threading.Thread(AddressOf ThreadRecordStop)
            Thread.Start()
        End Sub
        Private Sub ThreadRecordStop()
            Dim fResult As Boolean = True
            ' The stop passes the inverse of the setting that the start passes unchanged.
            Dim fNotStop As Boolean = Not ModuleAppSetting.SystemSettingRecordNotStop
            Dim idx As Integer
            For idx = 0 To ComModuleList.GetUpperBound(0)
                If Not ComModuleList(idx).RecordStop(fNotStop) Then
                    fResult = False
                End If
            Next
            ExecMainThread(AddressOf RaiseEventRecordStartStopCompleted, fResult, False)
        End Sub

        ' データ収集
        Public Sub DataCollect(ByVal a_IsCancelFunc As DelegateIsCancel, ByVal CollectStopDate As Date, ByVal fBlockCollect As Boolean)
            IsCancelFunc = a_IsCancelFunc
            ThreadArgCollectStopDate = CollectStopDate
            ThreadArgBlockCollect = fBlockCollect
            Dim Thread As New Threading.Thread(AddressOf ThreadCollect)
            Thread.Start()
        End Sub
        ''' <summary>
        ''' The cancel check comes after each module, so the first module is always collected before
        ''' a cancel takes effect; in simulation mode the thread first sleeps 500 ms.
        ''' </summary>
        Private Sub ThreadCollect()
            If SIMULATION Then
                Threading.Thread.Sleep(500)
            End If

            For idx As Integer = 0 To ComModuleList.GetUpperBound(0)
                ComModuleList(idx).DataCollection(ThreadArgCollectStopDate, ThreadArgBlockCollect)
                If IsCancelFunc.Invoke = True Then Exit For
            Next

            ExecMainThread(AddressOf RaiseEventCollectCompleted, False)
        End Sub
        Private Sub RaiseEventCollectCompleted()
            RaiseEvent CollectCompleted(Me)
        End Sub

    End Class

#End Region

    ''' <summary>
    ''' Computes the latest start date and the earliest stop date over the non-virtual recording
    ''' modules. The stop is each module's NextDate minus its IntervalSec, so a next date at ten
    ''' past the hour with IntervalSec 600 contributes the hour itself. When the module list is
    ''' Nothing, both ByRef values are left unchanged.
    ''' </summary>
    Private Sub GetStartStopDate(ByRef StartDate As Date, ByRef StopDate As Date)
        Dim MeasModuleList() As ClassMeasModule = SystemManager.GetAllMeasModule
        If MeasModuleList Is Nothing Then Exit Sub

        StartDate = New Date()
        StopDate = DateTime.MaxValue

        For Each mm As ClassMeasModule In MeasModuleList
            If TypeOf mm Is ClassVirtualCalcModule = False Then
                If mm.IsRecording And mm.IsMeasRecordModule Then
                    Dim cs As ClassCollectionSetting = mm.GetCollectionSetting()
                    ' The first qualifying module supplies its RecordStartDate; later modules can
                    ' only move the start later through their collection StartDate.
                    If StartDate = DateTime.MinValue Then
                        StartDate = mm.RecordStartDate
                    ElseIf StartDate < cs.StartDate Then
                        StartDate = cs.StartDate
                    End If

                    Dim NextDate As Date = cs.NextDate.AddSeconds(-cs.IntervalSec)
                    If StopDate = DateTime.MinValue Then
                        StopDate = NextDate
                    ElseIf StopDate > NextDate Then
                        StopDate = NextDate
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Starts the configured external program with its arguments; any start error is swallowed.
    ''' Close and Dispose release only this Process object, not the started program.
    ''' </summary>
    Private Sub ExecExtApp()
        Dim po As New Process
        Try
            With po.StartInfo
                .FileName = RecordSetting.Collect.ExtAppName
                .Arguments = RecordSetting.Collect.ExtAppArgument
                .WindowStyle = ProcessWindowStyle.Normal
            End With
            po.Start()
        Catch ex As Exception

        Finally
            po.Close()
            po.Dispose()
        End Try
    End Sub

    'データ未取得確認
    Public Function IsNonCollectData() As Boolean
        Dim dt As Date = Now()
        For Each m As ClassMeasModule In SystemManager.GetAllMeasModule
            If TypeOf m Is ClassVirtualCalcModule = False _
                    AndAlso m.IsRecording _
                    AndAlso m.IsMeasRecordModule _
                        AndAlso m.RecordNextDate < Now() Then
                Return True
            End If
        Next
        Return False
    End Function

    'キャンセルフラグ
    Private fCancelCollect As Boolean
    Private MsgForm As Form
    ''' <summary>
    ''' Sets the cancel flag without asking, unlike the form callback below.
    ''' </summary>
    Public Sub CancelCollect()
        fCancelCollect = True
    End Sub
    ''' <summary>
    ''' Called by the progress form; it sets the flag and returns True only when the user confirms
    ''' with Yes.
    ''' </summary>
    Public Function CallBackCancelCollect() As Boolean
        If AppMsgBox(My.Resources.Res_ClassFuncRecord.Res_CancelCollect, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            fCancelCollect = True
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Polled by the worker threads after each communication module.
    ''' </summary>
    Public Function IsCancel() As Boolean
        Return fCancelCollect
    End Function

    'Private
    Private StartObj() As ClassThreadRecord
    Private fAllResult As Boolean
    Private HrpOnStart As ClassHrpFile
    Private MoveCSVList As List(Of ClassMeasModule)
    Private StopObj() As ClassThreadRecord
    Private DataCollectObj() As ClassThreadRecord
    ''' <summary>
    ''' Guards against overlapping collections; see DataCollect and its two completion paths.
    ''' </summary>
    Private DoCollect As Boolean
End Class
