' Manages one named configuration folder under the application's Settings directory and the
' managers that run it. Open loads the system XML into SystemSetting, then rebuilds the record,
' module, driver, alarm, time-adjust, Modbus, radio-logger and trend-graph objects, each handed
' this instance as owner, and Close and ShutDown take them down again. Path helpers derive every
' settings folder from ConfigName, and list helpers rename, copy, remove and back up sibling
' configurations. Background work is tracked as bit flags in ExecFunction: Start calls set a bit,
' completions clear it, and a reserved shutdown callback fires once the flags reach None.
Imports Brilavel.SmartSite.ModuleRecord
Imports Brilavel.SmartSite.Lib235x
Imports Brilavel.SmartSite.Lib

''' <summary>
''' The three-argument constructor yields a running system. The one-argument constructor only
''' prepares folders, so SystemSetting, DispObjectList and every manager stay Nothing until Open is
''' called, and members that read them throw before then.
''' </summary>
Public Class ClassSystemManager

#Region "Event"
    Public Event MapEditClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
    Public Event MapEditClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
    Public Event MapEditDisposed(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' The ByRef parameters let a handler write a model and serial back into the raiser's variables
    ''' for the given com and module IDs.
    ''' </summary>
    Public Event GetModComToModelSerial(ByVal _ComID As Integer, ByVal _ModID As Integer, ByRef _Model As String, ByRef _Serial As String)

    ''' <summary>
    ''' Raised at the end of every Open, after all managers exist and the monitor and record
    ''' handlers are attached, so subscribers can query any manager from the handler.
    ''' </summary>
    Public Event SystemInitialized(ByVal sender As ClassSystemManager)

    Public Event TimeAdjustSettingChanged(ByVal sender As ClassSystemManager)

    Public Event TimeAdjustCompleted(ByVal sender As ClassSystemManager)
    ''' <summary>
    ''' Raised only by the IntAlarWatchSetting setter, and only when the AlarmWatch flag actually
    ''' flips.
    ''' </summary>
    Public Event AlarmModeChanged(ByVal sender As ClassSystemManager)

#End Region

#Region "Init"
    ''' <summary>
    ''' Replaced on every LoadSetting. All setting properties below read or write through it, so
    ''' they need Open to have run.
    ''' </summary>
    Private SystemSetting As ClassSystemSetting
    ''' <summary>
    ''' Drives ConfigPath and so every path getter. Only the constructors and RenameConfiguration
    ''' change it; renaming does not rebuild the managers.
    ''' </summary>
    Private ConfigName As String
    ''' <summary>
    ''' Names of the folders under Settings that contain a ModuleSettings subfolder, rebuilt by
    ''' CheckModuleList after every rename, copy or remove.
    ''' </summary>
    Private ConfigList As New List(Of String)
    Private fActive As Boolean
    ''' <summary>
    ''' Set only when the constructor is told the system is active; otherwise GetMainForm returns
    ''' Nothing and ReserveShutDown cannot post its callback.
    ''' </summary>
    Private FormMain As Form

    Private ModuleManager As ClassModuleManager
    Private DriverManager As CommDriver.ClassDriverManager
    Private RecordManager As ClassRecordManager

    Private FuncMonitor As ClassFuncMonitor
    Private AlarmManager As ClassAlarmManager
    Private IntAlarmWatcher As ClassIntAlarmWatcher
    Private FuncTimeAdjust As ClassTimeAdjust
    Private FuncModbusServer As ClassModbuserver
    Private FuncRadioLogger As ClassRadioLogger
    Private StatusFileMap As ClassFileMap
    Private FuncTrendGraph As ClassFileMapTG

    ''' <summary>
    ''' Kept directly inside the configuration folder; LoadSetting, SaveSetting and
    ''' CopyConfiguration all build its path from this name.
    ''' </summary>
    Private Const SYSTEM_XML_FILE = "System.xml"

    ''' <summary>
    ''' Picks the configuration and makes sure its folder tree exists, but loads nothing. A Nothing
    ''' name falls back to the last module list name stored in the application settings.
    ''' </summary>
    Public Sub New(ByVal _ConfigName As String)
        If _ConfigName Is Nothing Then
            ConfigName = ModuleAppSetting.GetLastModuleListName
        Else
            ConfigName = _ConfigName
        End If

        ' CreateDirectory also creates missing parents and does nothing for a folder that already
        ' exists, so this block can run on every construction. The Settings root is created first
        ' because every other path sits under it. The multi-test, option and initial-record
        ' folders are not created here.
        Try
            '今後プログラムで作成するディレクトリ
            IO.Directory.CreateDirectory(ModuleSystem.AppPathYen & "Settings")
            IO.Directory.CreateDirectory(GetConfigurationPath(False))
            IO.Directory.CreateDirectory(GetModuleSettingPath(False))
            IO.Directory.CreateDirectory(GetRecordSettingPath(False))
            IO.Directory.CreateDirectory(GetLayoutSettingPath(False))
            IO.Directory.CreateDirectory(GetAlarmLogPath(False))
            IO.Directory.CreateDirectory(GetAlarmSettingsPath(False))              'アラーム帳票
            IO.Directory.CreateDirectory(GetWaveDataPath(False))
            IO.Directory.CreateDirectory(GetModelChSettingsPath(False))
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Application.Exit()
        End Try
    End Sub

    ''' <summary>
    ''' Full start-up: the folder tree is made first, the configuration list is scanned, Open builds
    ''' all managers, and only then is the load logged and the start counter bumped.
    ''' </summary>
    Public Sub New(ByVal a_ConfigName As String, ByVal a_fActive As Boolean, ByVal a_FormMain As Form)
        ConfigName = a_ConfigName

        Try
            '今後プログラムで作成するディレクトリ
            IO.Directory.CreateDirectory(ModuleSystem.AppPathYen & "Settings")
            IO.Directory.CreateDirectory(GetConfigurationPath(False))
            IO.Directory.CreateDirectory(GetModuleSettingPath(False))
            IO.Directory.CreateDirectory(GetRecordSettingPath(False))
            IO.Directory.CreateDirectory(GetLayoutSettingPath(False))
            IO.Directory.CreateDirectory(GetAlarmLogPath(False))
            IO.Directory.CreateDirectory(GetAlarmSettingsPath(False))              'アラーム帳票
            IO.Directory.CreateDirectory(GetWaveDataPath(False))
            IO.Directory.CreateDirectory(GetModelChSettingsPath(False))
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Application.Exit()
        End Try

        ' The form is kept only for an active system; an inactive instance leaves FormMain as
        ' Nothing even when a form is passed.
        fActive = a_fActive
        If fActive Then FormMain = a_FormMain

        '一覧表の作成
        CheckModuleList()

        '設定の読み込み
        Open()

        '通信モジュールログ
        ModuleSystem.ClassLog.OutLog(String.Format(My.Resources.Res_SysMain.Res_ClassLog, ConfigName), 0)
        ClassLogEx.OutLog(ClassLogData.Create(KindItem.ModuleList, ModuleLogEx.Res_LogModuleListLoad, ConfigName, Nothing, "", ""))

        'SysManNewCount
        If ModuleAppSetting.SysManNewCount = Integer.MaxValue Then
            ModuleAppSetting.SysManNewCount = 0
        Else
            ModuleAppSetting.SysManNewCount += 1
        End If
    End Sub

    ''' <summary>
    ''' Settings are loaded first because the managers built below read SystemSetting. Can be called
    ''' again to rebuild: the old record and module managers are disposed first, while an existing
    ''' driver manager is reused.
    ''' </summary>
    Public Sub Open()
        LoadSetting()

        ' Resets the display-object list before the managers are rebuilt, so registrations from an
        ' earlier Open are dropped.
        InitDispObjectManager()

        If (RecordManager IsNot Nothing) Then RecordManager.Dispose()
        If (ModuleManager IsNot Nothing) Then ModuleManager.Dispose()
        RecordManager = New ClassRecordManager(Me)
        ' The com modules enter themselves in the driver manager as they load; Close disposes it.
        If DriverManager Is Nothing Then CreateDriverManager()
        ClassModuleManager.Create(Me, ModuleManager)
        FuncMonitor = New ClassFuncMonitor(Me)
        AlarmManager = New ClassAlarmManager(Me)
        IntAlarmWatcher = New ClassIntAlarmWatcher(Me)
        FuncTimeAdjust = New ClassTimeAdjust(Me)
        FuncModbusServer = New ClassModbuserver(Me)
        FuncRadioLogger = New ClassRadioLogger(Me)

        ' The status file map is built after the module manager because CreateStatusFileMap calls
        ' SetScale, which looks up measurement modules through it.
        If Module9768Option.IsOptionRalviNoEnabled() Then
            StatusFileMap = CreateStatusFileMap()
        End If

        FuncTrendGraph = New ClassFileMapTG(Me)

        ' Handler wiring must follow construction: InitFuncMonitor subscribes to FuncMonitor and
        ' IntAlarmWatcher events, and InitRecordManager enables the record manager created above.
        InitFuncMonitor()
        InitRecordManager()

        RaiseEvent SystemInitialized(Me)

        ' Forces a collection so objects released by the rebuild are reclaimed at once.
        GC.Collect()
    End Sub

    ''' <summary>
    ''' Recording is disabled first so no collection starts while the other services are disposed.
    ''' The record and module managers are kept; Open or ShutDown disposes them.
    ''' </summary>
    Public Sub Close()
        If RecordManager IsNot Nothing Then RecordManager.Enabled = False

        FuncMonitor = Nothing
        If AlarmManager IsNot Nothing Then AlarmManager.Dispose()
        AlarmManager = Nothing
        If IntAlarmWatcher IsNot Nothing Then IntAlarmWatcher.Dispose()
        IntAlarmWatcher = Nothing
        If FuncTimeAdjust IsNot Nothing Then FuncTimeAdjust.Dispose()
        FuncTimeAdjust = Nothing
        If FuncModbusServer IsNot Nothing Then FuncModbusServer.Dispose()
        FuncModbusServer = Nothing
        If FuncRadioLogger IsNot Nothing Then FuncRadioLogger.Dispose()
        FuncRadioLogger = Nothing
        If StatusFileMap IsNot Nothing Then StatusFileMap.Dispose()
        StatusFileMap = Nothing
        If FuncTrendGraph IsNot Nothing Then FuncTrendGraph.Dispose()
        FuncTrendGraph = Nothing

        ' Disposing here means a following Open creates a fresh driver manager, because Open
        ' creates one only when the field is Nothing.
        If DriverManager IsNot Nothing Then
            DriverManager.Dispose()
            DriverManager = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Final teardown: Close stops the services, then the record and module managers are disposed
    ''' and cleared so later calls find Nothing.
    ''' </summary>
    Public Sub ShutDown()
        Close()
        If (RecordManager IsNot Nothing) Then
            RecordManager.Dispose()
            RecordManager = Nothing
        End If
        If ModuleManager IsNot Nothing Then
            ModuleManager.Dispose()
            ModuleManager = Nothing
        End If
    End Sub


    ''' <summary>
    ''' No trailing separator; the getters below append a subfolder and an optional backslash.
    ''' </summary>
    Private ReadOnly Property ConfigPath() As String
        Get
            Return ModuleSystem.AppPathYen & "Settings\" & ConfigName
        End Get
    End Property

    '設定パスの取得
    Public Function GetSettingPath(Optional ByVal Yen As Boolean = True) As String
        ' With Yen True the result ends in a backslash, ready for a file name to be appended; with
        ' False it suits Directory calls.
        Return ModuleSystem.AppPathYen & "Settings" & CType(IIf(Yen, "\", ""), String)
    End Function
    Public Function GetConfigurationName() As String
        Return ConfigName
    End Function
    Public Function GetConfigurationPath(Optional ByVal Yen As Boolean = True) As String
        ' For a configuration named Plant this gives AppPathYen & "Settings\Plant\", or the same
        ' without the final backslash when Yen is False.
        Return ConfigPath & CType(IIf(Yen, "\", ""), String)
    End Function
    Public Function GetModuleSettingPath(Optional ByVal Yen As Boolean = True) As String
        ' Example for Plant with the default: AppPathYen & "Settings\Plant\ModuleSettings\".
        ' CheckModuleList treats a configuration as valid only when this folder exists.
        Return ConfigPath & "\ModuleSettings" & CType(IIf(Yen, "\", ""), String)
    End Function
    Public Function GetRecordSettingPath(Optional ByVal Yen As Boolean = True) As String
        Return ConfigPath & "\RecordSettings" & CType(IIf(Yen, "\", ""), String)
    End Function
    Public Function GetLayoutSettingPath(Optional ByVal Yen As Boolean = True) As String
        Return ConfigPath & "\Layout" & CType(IIf(Yen, "\", ""), String)
    End Function
    Public Function GetAlarmLogPath(Optional ByVal Yen As Boolean = True) As String
        Return ConfigPath & "\AlarmLog" & CType(IIf(Yen, "\", ""), String)
    End Function
    Public Function GetAlarmSettingsPath(Optional ByVal Yen As Boolean = True) As String
        Return ConfigPath & "\AlarmSettings" & CType(IIf(Yen, "\", ""), String)
    End Function
    Public Function GetWaveDataPath(Optional ByVal Yen As Boolean = True) As String
        Return ConfigPath & "\Wave" & CType(IIf(Yen, "\", ""), String)
    End Function
    Public Function GetMultiTestSettingsPath(Optional ByVal Yen As Boolean = True) As String
        Return ConfigPath & "\MultiTestSettings" & CType(IIf(Yen, "\", ""), String)
    End Function

    Public Function GetOptionPath(Optional ByVal Yen As Boolean = True) As String
        Return ConfigPath & "\OptionSettings" & CType(IIf(Yen, "\", ""), String)
    End Function

    Public Function GetInitialRecPath(Optional ByVal Yen As Boolean = False) As String
        ' Unlike most getters, this one and GetModelChSettingsPath default to no trailing
        ' backslash, so callers appending a file name must pass True.
        Return ConfigPath & "\InitialRecSettings" & CType(IIf(Yen, "\", ""), String)
    End Function

    Public Function GetModelChSettingsPath(Optional ByVal Yen As Boolean = False) As String
        Return ConfigPath & "\ModelChSettings" & CType(IIf(Yen, "\", ""), String)
    End Function

    '一覧表の操作
    Private Sub CheckModuleList()
        ' Scans every subfolder of Settings; a folder lacking ModuleSettings is ignored, so an
        ' empty Settings folder yields an empty list.
        ConfigList.Clear()
        For Each cath In IO.Directory.GetDirectories(ModuleSystem.AppPathYen & "Settings")
            ' Dir with the directory attribute on a full folder path returns just the folder name,
            ' so the list holds names, not paths.
            If IO.Directory.Exists(IO.Path.Combine(cath, "ModuleSettings")) Then ConfigList.Add(Dir(cath, FileAttribute.Directory))
        Next
    End Sub
    Public Function GetConfigurationList() As String()
        Return ConfigList.ToArray
    End Function
    ''' <summary>
    ''' Only a name already in ConfigList is checked. Record.xml is deserialized and its Recording
    ''' flag returned; a missing file, a Nothing result or any exception all give False.
    ''' </summary>
    Public Function IsRecordingConfiguration(ByVal ListName As String) As Boolean
        Dim Index As Integer = ConfigList.IndexOf(ListName)
        If Index < 0 Then Return False
        Dim xmlPath = ModuleSystem.AppPathYen & "Settings\" & ListName & "\RecordSettings\Record.xml"
        If Not System.IO.File.Exists(xmlPath) Then Return False
        Try
            Dim _RecordSetting = ModuleSystem.ObjectDeserialize(xmlPath, GetType(ClassRecordSetting), 3)
            If _RecordSetting Is Nothing Then Return False
            Return CType(_RecordSetting, ClassRecordSetting).Recording
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Moves the whole current configuration folder to the trimmed name and points ConfigName at
    ''' it, so every path getter follows. A failure leaves ConfigName unchanged and returns False,
    ''' showing the error only when fMsg is True.
    ''' </summary>
    Public Function RenameConfiguration(ByVal s As String, Optional ByVal fMsg As Boolean = True) As Boolean
        s = Trim(s)
        Try
            ' Directory.Move throws when the target already exists, which sends the call to the
            ' error branch instead of merging folders.
            IO.Directory.Move(ConfigPath, ModuleSystem.AppPathYen & "Settings\" & s)
            ConfigName = s
            CheckModuleList()

            '最後にレコードしていたモジュールリストを記録
            ModuleAppSetting.SetLastModuleListName(s)

            Return True
        Catch ex As Exception
            If fMsg Then MsgBox(My.Resources.Res_SysMain.Res_RenameConfigError & vbCrLf & vbCrLf & My.Resources.Res_Common.Res_Detail & vbCrLf & ex.Message, MsgBoxStyle.Exclamation)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Deletes the named configuration folder recursively. Nothing here stops the current
    ''' configuration from being removed.
    ''' </summary>
    Public Function RemoveConfiguration(ByVal s As String, Optional ByVal fMsg As Boolean = True) As Boolean
        Try
            IO.Directory.Delete(ModuleSystem.AppPathYen & "Settings\" & s, True)
            CheckModuleList()
            Return True
        Catch ex As Exception
            If fMsg Then MsgBox(My.Resources.Res_SysMain.Res_RemoveConfigError & vbCrLf & vbCrLf & My.Resources.Res_Common.Res_Detail & vbCrLf & ex.Message, MsgBoxStyle.Exclamation)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Copies a configuration into a new folder under Settings; the new name is trimmed, the source
    ''' name is not.
    ''' </summary>
    Public Function CopyConfiguration(ByVal Source As String, ByVal NewList As String, Optional ByVal fMsg As Boolean = True) As Boolean
        Source = ModuleSystem.AppPathYen & "Settings\" & Source
        NewList = ModuleSystem.AppPathYen & "Settings\" & Trim(NewList)
        Try
            IO.Directory.CreateDirectory(NewList)
            ' ModuleSettings is copied without an existence check, so a source lacking it throws
            ' and the method returns False. The system XML, Layout, MultiTestSettings and
            ' ModelChSettings are copied only when present; record settings, alarm logs and wave
            ' data are not copied.
            My.Computer.FileSystem.CopyDirectory(IO.Path.Combine(Source, "ModuleSettings"), IO.Path.Combine(NewList, "ModuleSettings"))
            If (IO.File.Exists(IO.Path.Combine(Source, SYSTEM_XML_FILE))) Then IO.File.Copy(IO.Path.Combine(Source, SYSTEM_XML_FILE), IO.Path.Combine(NewList, SYSTEM_XML_FILE), True)
            If (IO.Directory.Exists(IO.Path.Combine(Source, "Layout"))) Then My.Computer.FileSystem.CopyDirectory(IO.Path.Combine(Source, "Layout"), IO.Path.Combine(NewList, "Layout"))
            If (IO.Directory.Exists(IO.Path.Combine(Source, "MultiTestSettings"))) Then My.Computer.FileSystem.CopyDirectory(IO.Path.Combine(Source, "MultiTestSettings"), IO.Path.Combine(NewList, "MultiTestSettings"))

            If (IO.Directory.Exists(IO.Path.Combine(Source, "ModelChSettings"))) Then My.Computer.FileSystem.CopyDirectory(IO.Path.Combine(Source, "ModelChSettings"), IO.Path.Combine(NewList, "ModelChSettings"))

            CheckModuleList()
            Return True
        Catch ex As Exception
            If fMsg Then MsgBox(My.Resources.Res_SysMain.Res_CopyConfigError & vbCrLf & vbCrLf & My.Resources.Res_Common.Res_Detail & vbCrLf & ex.Message, MsgBoxStyle.Exclamation)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Passes the current configuration name so the module manager merges the given lists into it;
    ''' needs Open to have run.
    ''' </summary>
    Public Function ModuleListCombine(ByVal ModList As List(Of String)) As Boolean
        Return ModuleManager.ModuleListCombine(ConfigName, ModList)
    End Function


    ''' <summary>
    ''' With fMode False, each named configuration is copied from Settings into a fixed subfolder of
    ''' FolderPath; with fMode True it is copied from FolderPath back into Settings, because
    ''' CopyList is called with the target path first. Returns 0 when nothing was copied, 1 for
    ''' copies only, 2 when an overwrite was confirmed.
    ''' </summary>
    Public Function BackUpList(ByVal SettingName As String(), ByVal FolderPath As String, ByVal fMode As Boolean, Optional ByVal fMsg As Boolean = True) As Integer
        ' 0 コマンド終了
        ' 1 完了
        ' 2 完了（上書き実行）

        Dim CopySourcePath As String
        Dim CopyTargetPath As String

        Dim NowListName As String = GetConfigurationName()

        Dim BackUpResult As Integer = 0
        Dim BuckUpCount As Integer = 0
        Dim Overwrite As Boolean = False

        If fMode = False Then
            ' Backups always go into the same fixed subfolder, so repeating a backup to the same
            ' folder meets the existing copies and asks to overwrite them.
            FolderPath = IO.Path.Combine(FolderPath, "DASHBOARD_BACKUP")
            IO.Directory.CreateDirectory(FolderPath)
        End If

        ' The loop continues past any failed or declined item, so one bad configuration does not
        ' stop the rest.
        For Index As Integer = 0 To SettingName.Length - 1
            If fMode = True Then
                CopySourcePath = ModuleSystem.AppPathYen & "Settings\" & SettingName(Index)
                CopyTargetPath = FolderPath & "\" & SettingName(Index)
            Else
                CopySourcePath = FolderPath & "\" & SettingName(Index)
                CopyTargetPath = ModuleSystem.AppPathYen & "Settings\" & SettingName(Index)
            End If

            If System.IO.Directory.Exists(CopySourcePath) Then
                ' A restore onto the configuration now loaded is refused while recording, and a
                ' message names it.
                If fMode = True AndAlso SettingName(Index) = NowListName Then
                    If IsRecording() Then
                        MsgBox("[ " & NowListName & " ]" & My.Resources.Res_Common.Res_IsRecording, MsgBoxStyle.OkOnly)
                        Continue For
                    Else
                        ' Overwrite records the first Yes; after it every later existing item is
                        ' overwritten without asking again. Example: three existing items, Yes on
                        ' the first, so the other two are overwritten silently.
                        If Overwrite = False Then
                            If MsgBox("[ " & SettingName(Index) & " ]" & My.Resources.Res_Common.Res_Overwrite, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                BackUpResult = 2
                                BuckUpCount += 1
                                Overwrite = True
                            Else
                                Continue For
                            End If
                        Else
                            BackUpResult = 2
                            BuckUpCount += 1
                        End If
                    End If
                Else
                    If Overwrite = False Then
                        If MsgBox("[ " & SettingName(Index) & " ]" & My.Resources.Res_Common.Res_Overwrite, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            ' CopyList with True deletes the destination before copying, so the
                            ' old copy is replaced, not merged.
                            If CopyList(CopyTargetPath, CopySourcePath, True) = True Then
                                BuckUpCount += 1
                                Overwrite = True
                            Else
                                Continue For
                            End If
                        Else
                            Continue For
                        End If
                    Else
                        If CopyList(CopyTargetPath, CopySourcePath, True) = True Then
                            BuckUpCount += 1
                        Else
                            Continue For
                        End If
                    End If
                End If
            Else
                ' Source folder not present: copied without deleting first.
                If CopyList(CopyTargetPath, CopySourcePath) = True Then
                    BuckUpCount += 1
                Else
                    Continue For
                End If
            End If

            ' A result of 2 from any earlier item sticks; otherwise the first successful item sets
            ' 1.
            If BackUpResult <> 2 Then BackUpResult = 1
        Next

        ' With nothing copied, the backup info and the application files are left alone and 0 is
        ' returned.
        If BuckUpCount = 0 Then Return BackUpResult

        ' After a backup, the info file is written and two application-level XML files are copied
        ' alongside, each only if it exists.
        If fMode = False Then
            'バックアップ情報
            ModuleAppSetting.WriteBackUpInfo(FolderPath, NowListName)

            If IO.File.Exists(IO.Path.Combine(ModuleSystem.AppPathYen, "SSUtil.xml")) Then FileCopyFunc(IO.Path.Combine(ModuleSystem.AppPathYen, "SSUtil.xml"), IO.Path.Combine(FolderPath, "SSUtil.xml"), True)
            If IO.File.Exists(IO.Path.Combine(ModuleSystem.AppPathYen, "User.xml")) Then FileCopyFunc(IO.Path.Combine(ModuleSystem.AppPathYen, "User.xml"), IO.Path.Combine(FolderPath, "User.xml"), True)
        End If

        Return BackUpResult
    End Function

    ''' <summary>
    ''' Shared directory copy used for both backup and restore. With fOverWrite the target folder is
    ''' deleted first. Errors show a message and return False instead of throwing.
    ''' </summary>
    Public Shared Function CopyList(ByVal SourcePath As String, ByVal TargetPath As String, Optional ByVal fOverWrite As Boolean = False) As Boolean
        Try
            If fOverWrite = True Then My.Computer.FileSystem.DeleteDirectory(TargetPath, FileIO.DeleteDirectoryOption.DeleteAllContents)
            My.Computer.FileSystem.CopyDirectory(SourcePath, TargetPath)
            Return True
        Catch ex As Exception
            MsgBox(My.Resources.Res_Common.Res_RestoreIncomplete & vbCrLf & ex.Message, MsgBoxStyle.Exclamation)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' File counterpart of CopyList: optional delete, then copy. IO.File.Delete is a no-op for a
    ''' missing file, so a first copy with overwrite still works.
    ''' </summary>
    Private Function FileCopyFunc(ByVal SourcePath As String, ByVal TargetPath As String, Optional ByVal fOverWrite As Boolean = False) As Boolean
        Try
            If fOverWrite = True Then IO.File.Delete(TargetPath)
            IO.File.Copy(SourcePath, TargetPath)
            Return True
        Catch ex As Exception
            MsgBox(My.Resources.Res_Common.Res_RestoreIncomplete & vbCrLf & ex.Message, MsgBoxStyle.Exclamation)
            Return False
        End Try
    End Function

#End Region

#Region "Setting"
    ''' <summary>
    ''' A missing file yields defaults that are saved at once, creating the file. A file that fails
    ''' to deserialize also yields defaults, but they are not saved, so the bad file stays until the
    ''' next SaveSetting.
    ''' </summary>
    Private Sub LoadSetting()
        Dim xmlPath = GetConfigurationPath(True) & SYSTEM_XML_FILE
        SystemSetting = New ClassSystemSetting
        If Not IO.File.Exists(xmlPath) Then
            SaveSetting()
            Return
        End If
        Try
            SystemSetting = ModuleSystem.ObjectDeserialize(xmlPath, GetType(ClassSystemSetting), 3)
        Catch ex As Exception
            SystemSetting = New ClassSystemSetting
        End Try
    End Sub
    ''' <summary>
    ''' Writes the whole SystemSetting object; properties that do not call this need the caller to
    ''' save afterwards.
    ''' </summary>
    Public Sub SaveSetting()
        ModuleSystem.ObjectSerialize(GetConfigurationPath(True) & SYSTEM_XML_FILE, SystemSetting, True)
    End Sub

    ''' <summary>
    ''' Changes are held in memory only; call SaveSetting to persist them. The same holds for
    ''' UseLanWan and WanMode.
    ''' </summary>
    Public Property CommDetailEnabled() As Boolean
        Set(ByVal value As Boolean)
            SystemSetting.CommDetailEnabled = value
        End Set
        Get
            Return SystemSetting.CommDetailEnabled
        End Get
    End Property

    Public Property UseLanWan() As Boolean
        Set(ByVal value As Boolean)
            SystemSetting.UseLanWan = value
        End Set
        Get
            Return SystemSetting.UseLanWan
        End Get
    End Property

    ''' <summary>
    ''' Reads back true only when both WanMode and UseLanWan are set, but the setter compares
    ''' against the raw WanMode flag, so it can act even while UseLanWan is False.
    ''' </summary>
    Public Property WanMode() As Boolean
        Set(ByVal value As Boolean)

            '設定の変更があるときのみ実行
            If (value <> SystemSetting.WanMode) Then

                SystemSetting.WanMode = value

                'マップエディタ -> ドライバの再設定は行わない
                If (InMapEditor = False) AndAlso (DriverManager IsNot Nothing) Then

                    'ドライバを無効にする
                    DriverManager.Dispose()

                    'ドライバを再設定する
                    DriverManager = New CommDriver.ClassDriverManager

                    For Each comm As ClassComModule In GetAllComModule()
                        DriverManager.EntryCommModule(comm, value)
                    Next

                    'ガーベジコレクション
                    GC.Collect()
                End If
            End If
        End Set
        Get
            Return SystemSetting.WanMode And SystemSetting.UseLanWan
        End Get
    End Property

    ''' <summary>
    ''' Stored and saved immediately on every set.
    ''' </summary>
    Public Property AlarmSetting() As ClassSystemSetting.StructAlarm
        Set(ByVal value As ClassSystemSetting.StructAlarm)
            SystemSetting.Alarm = value
            SaveSetting()
        End Set
        Get
            Return SystemSetting.Alarm
        End Get
    End Property

    ''' <summary>
    ''' Cloned on both set and get, so a caller editing the object it passed in or received cannot
    ''' change the stored setting without setting it again. Data2354Read follows the same pattern.
    ''' </summary>
    Public Property WaveSetting() As ClassSystemSetting.ClassWave
        Set(ByVal value As ClassSystemSetting.ClassWave)
            SystemSetting.Wave = value.Clone
            SaveSetting()
        End Set
        Get
            Return SystemSetting.Wave.Clone
        End Get
    End Property

    Public Property Data2354Read() As ClassSystemSetting.Class2354DataRead
        Set(ByVal value As ClassSystemSetting.Class2354DataRead)
            SystemSetting.Data2354Read = value.Clone
            SaveSetting()
        End Set
        Get
            Return SystemSetting.Data2354Read.Clone
        End Get
    End Property

    Public ReadOnly Property IsAlarmPopup() As Boolean
        Get
            Return SystemSetting.Alarm.PopupList
        End Get
    End Property

    Public Property IntAlarWatchSetting() As ClassSystemSetting.StructIntAlarmWatch
        Set(ByVal value As ClassSystemSetting.StructIntAlarmWatch)
            ' The change test uses the old value, so it must be taken before the assignment below.
            Dim fChangeMode As Boolean = (SystemSetting.IntAlarmWatch.AlarmWatch <> value.AlarmWatch)
            SystemSetting.IntAlarmWatch = value
            SaveSetting()

            'モード変化があるなら、アラームモードが変化する
            If fChangeMode Then
                RaiseEvent AlarmModeChanged(Me)
            End If
        End Set
        Get
            Return SystemSetting.IntAlarmWatch
        End Get
    End Property

    Public ReadOnly Property IsIntAlarmWatchMode() As Boolean
        Get
            Return SystemSetting.IntAlarmWatch.AlarmWatch
        End Get
    End Property

    Public ReadOnly Property CommErrorFilterWidth() As Integer
        Get
            Return SystemSetting.Alarm.ComErrorFilterWidth
        End Get
    End Property

    ''' <summary>
    ''' Both directions copy the ConstTime list, so the stored setting never shares a list with a
    ''' caller. The set saves and then raises TimeAdjustSettingChanged.
    ''' </summary>
    Public Property TimeAdjustSetting() As ClassSystemSetting.StructTimeAdjust
        Set(ByVal value As ClassSystemSetting.StructTimeAdjust)

            ' Only Enabled and ConstTime are transferred; any other field of the stored
            ' time-adjust setting is left as it was.
            With SystemSetting.TimeAdjust
                .Enabled = value.Enabled
                .ConstTime = New List(Of Date)(value.ConstTime)
            End With
            SaveSetting()

            RaiseEvent TimeAdjustSettingChanged(Me)
        End Set
        Get
            Dim _setting As ClassSystemSetting.StructTimeAdjust

            _setting.Enabled = SystemSetting.TimeAdjust.Enabled
            _setting.ConstTime = New List(Of Date)(SystemSetting.TimeAdjust.ConstTime)

            Return _setting
        End Get
    End Property

    Public Property MonitorSetting() As ClassSystemSetting.StructMonitor
        Set(ByVal value As ClassSystemSetting.StructMonitor)
            SystemSetting.Monitor = value
            SaveSetting()
        End Set
        Get
            Return SystemSetting.Monitor
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Nothing unless the system was constructed as active.
    ''' </summary>
    Public Function GetMainForm() As Form
        Return FormMain
    End Function

#Region "MapEditor"
    ''' <summary>
    ''' Checked by the WanMode setter to skip rebuilding drivers while the map editor is open.
    ''' </summary>
    Private _InMapEditor As Boolean
    Public Property InMapEditor() As Boolean
        Set(ByVal value As Boolean)
            _InMapEditor = value
        End Set
        Get
            Return _InMapEditor
        End Get
    End Property
    ''' <summary>
    ''' Holds a single callback; EntryRefresher replaces any earlier one, and Refresh does nothing
    ''' until one is entered.
    ''' </summary>
    Private Refresher As ModuleSystem.Delegate_ArgumentIsNothing
    Public Sub Refresh()
        If Refresher Is Nothing Then Exit Sub
        Refresher()
    End Sub
    Public Sub EntryRefresher(ByVal d As ModuleSystem.Delegate_ArgumentIsNothing)
        Refresher = d
    End Sub
    ''' <summary>
    ''' These three relay the map editor form's events to subscribers of this manager, passing the
    ''' sender and arguments through unchanged.
    ''' </summary>
    Public Sub MapEdit_Closing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        RaiseEvent MapEditClosing(sender, e)
    End Sub
    Public Sub MapEdit_Closed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        RaiseEvent MapEditClosed(sender, e)
    End Sub
    Public Sub MapEdit_Disposed(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent MapEditDisposed(sender, e)
    End Sub
    ''' <summary>
    ''' Stored and returned as given; this class does not read it.
    ''' </summary>
    Private _LayoutOwnerControl As ScrollableControl
    Public Property LayoutOwnerControl() As ScrollableControl
        Set(ByVal value As ScrollableControl)
            _LayoutOwnerControl = value
        End Set
        Get
            Return _LayoutOwnerControl
        End Get
    End Property
    Private _LayoutPictureBox As PictureBox
    Public Property LayoutPictureBox() As PictureBox
        Set(ByVal value As PictureBox)
            _LayoutPictureBox = value
        End Set
        Get
            Return _LayoutPictureBox
        End Get
    End Property
#End Region

    Public ReadOnly Property GetModuleManager() As ClassModuleManager
        Get
            Return ModuleManager
        End Get
    End Property
#Region "簡易モジュール情報"
    Public Function GetRouteTreeNode() As TreeNode
        Return ModuleManager.GetRouteTreeNode
    End Function

    Public Function GetAllComServer() As ClassComServer()
        Return ModuleManager.GetAllComServer
    End Function
    Public Function GetAllComModule() As ClassComModule()
        Return ModuleManager.GetAllComModule
    End Function
    ''' <summary>
    ''' Linear search returning the first com module whose ComID matches, or Nothing.
    ''' </summary>
    Public Function GetComModule(ByVal ComID As Integer) As ClassComModule
        For Each ComModule In ModuleManager.GetAllComModule
            If ComModule.ComID = ComID Then Return ComModule
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Flattens the tree in two passes: count first, then fill. Example: com modules holding 3 and
    ''' 2 measurement modules give an array of 5, ordered com module by com module. With none, ReDim
    ''' to -1 gives an empty array, not Nothing.
    ''' </summary>
    Public Function GetAllMeasModule() As ClassMeasModule()
        Dim comm() As ClassComModule = GetAllComModule()
        Dim MeasModule() As ClassMeasModule

        Dim maxC As Integer = 0
        For i As Integer = 0 To comm.GetUpperBound(0)
            maxC += comm(i).GetAllMeasModule.GetLength(0)
        Next
        ReDim MeasModule(maxC - 1)

        maxC = 0
        For i As Integer = 0 To comm.GetUpperBound(0)
            For j As Integer = 0 To comm(i).GetAllMeasModule.GetUpperBound(0)
                MeasModule(maxC) = comm(i).GetAllMeasModule(j)
                maxC += 1
            Next
        Next
        Return MeasModule
    End Function
    ''' <summary>
    ''' Same two-pass flattening one level down: all members of all measurement modules, in module
    ''' order.
    ''' </summary>
    Public Function GetAllMeasMember() As ClassMeasMember()
        Dim ModuleList() As ClassMeasModule = GetAllMeasModule()
        Dim MemberList() As ClassMeasMember

        Dim maxC As Integer = 0
        For i As Integer = 0 To ModuleList.GetUpperBound(0)
            maxC += ModuleList(i).MeasMember.GetLength(0)
        Next
        ReDim MemberList(maxC - 1)

        maxC = 0
        For i As Integer = 0 To ModuleList.GetUpperBound(0)
            For j As Integer = 0 To ModuleList(i).MeasMember.GetUpperBound(0)
                MemberList(maxC) = ModuleList(i).MeasMember(j)
                maxC += 1
            Next
        Next
        Return MemberList
    End Function

    ''' <summary>
    ''' Com-type entries resolve to the com module by ComID; otherwise a negative MemberIndex means
    ''' the whole measurement module, and any other index a member of it.
    ''' </summary>
    Public Function GetSaveLoadObject(ByVal data As SysDefine.MeasMemberSaveLoad) As SysDefine.ISaveLoadObject
        If SysDefine.IsModuleTypeCom(data.ModuleType) Then
            Return GetComModule(data.ComID)    '通信モジュール
        Else
            If data.MemberIndex < 0 Then
                Return GetMeasModule(data)     '計測モジュール（テレメータ・パスレーザー、SAMSAP4)
            Else
                Return GetMeasMember(data)
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns Nothing when either the com module or a matching ModuleID under it is missing.
    ''' </summary>
    Public Function GetMeasModule(ByVal ComID As Integer, ByVal ModuleID As Integer) As ClassMeasModule
        Dim comm As ClassComModule = GetComModule(ComID)
        If comm Is Nothing Then Return Nothing
        For Each mod1 In comm.GetAllMeasModule
            If mod1.ModuleID = ModuleID Then Return mod1
        Next
        Return Nothing
    End Function

    Public Function GetMeasModule(ByVal data As SysDefine.MeasMemberSaveLoad) As ClassMeasModule

        Dim ModuleList() As ClassMeasModule = GetAllMeasModule()
        Dim TmpMeasModule As ClassMeasModule = Nothing
        ' InternalID 0 means unset, so the ID search runs only for non-zero values.
        If data.InternalID <> 0 Then
            ' データ 内部 ID があれば、それで検索する
            For i As Integer = 0 To ModuleList.GetUpperBound(0)
                If ModuleList(i).InternalID = data.InternalID Then
                    TmpMeasModule = ModuleList(i)
                    Exit For
                End If
            Next
        End If
        ' The fallback also runs when a non-zero InternalID matched nothing, so an entry can still
        ' resolve by address after its module was re-created with a new ID.
        If TmpMeasModule Is Nothing Then
            ' 旧バージョンのファイルだと、内部 ID が存在しないので、
            ' 内部 ID で検索しなかったときには、 通信アドレス + モジュール番号 で検索
            For i As Integer = 0 To ModuleList.GetUpperBound(0)
                If ModuleList(i).ComID = data.ComID AndAlso ModuleList(i).ModuleID = data.ModuleID AndAlso ModuleList(i).ModuleType = data.ModuleType Then
                    TmpMeasModule = ModuleList(i)
                    Exit For
                End If
            Next
        End If

        Return TmpMeasModule

    End Function

    ''' <summary>
    ''' Same two-stage lookup as GetMeasModule(data): InternalID first, then ComID, ModuleID and
    ''' ModuleType.
    ''' </summary>
    Public Function GetMeasModule_Monitor(ByVal data As SysDefine.MeasMemberSaveLoad) As ClassMeasModule
        Dim ModuleList() As ClassMeasModule = GetAllMeasModule()
        Dim TmpMeasModule As ClassMeasModule = Nothing
        If data.InternalID <> 0 Then
            ' データ 内部 ID があれば、それで検索する
            For i As Integer = 0 To ModuleList.GetUpperBound(0)
                If ModuleList(i).InternalID = data.InternalID Then
                    TmpMeasModule = ModuleList(i)
                    Exit For
                End If
            Next
        End If
        If TmpMeasModule Is Nothing Then
            ' 旧バージョンのファイルだと、内部 ID が存在しないので、
            ' 内部 ID で検索しなかったときには、 通信アドレス + モジュール番号 で検索
            For i As Integer = 0 To ModuleList.GetUpperBound(0)
                If ModuleList(i).ComID = data.ComID AndAlso ModuleList(i).ModuleID = data.ModuleID AndAlso ModuleList(i).ModuleType = data.ModuleType Then
                    TmpMeasModule = ModuleList(i)
                    Exit For
                End If
            Next
        End If

        If TmpMeasModule IsNot Nothing Then
            Dim current_max_member = TmpMeasModule.MeasMember.GetUpperBound(0)
            Dim last_max_member = data.MaxMemberIndex
        End If

        Return TmpMeasModule
    End Function

    ''' <summary>
    ''' Out-of-range member indexes return Nothing instead of throwing.
    ''' </summary>
    Public Function GetMeasMember(ByVal data As SysDefine.MeasMemberSaveLoad) As ClassMeasMember
        Dim mod1 As ClassMeasModule = GetMeasModule(data)
        If mod1 Is Nothing Then Return Nothing
        If data.MemberIndex < 0 OrElse data.MemberIndex > mod1.MeasMember.GetUpperBound(0) Then Return Nothing
        Return mod1.MeasMember(data.MemberIndex)
    End Function
#End Region

#Region "新・モジュール情報"
    ''' <summary>
    ''' Succeeds only if the module type matches and the module still has exactly MaxMemberIndex + 1
    ''' members, so a saved reference becomes Nothing after the member count changes. MemberIndex
    ''' must lie in 0..MaxMemberIndex or the array access throws.
    ''' </summary>
    Public Function GetMeasMember(ByVal ComID As Integer, ByVal ModuleID As Integer, ByVal ModuleType As Integer, ByVal MaxMemberIndex As Integer, ByVal MemberIndex As Integer) As ClassMeasMember
        Dim mod1 As ClassMeasModule = GetMeasModule(ComID, ModuleID)
        If mod1 Is Nothing Then Return Nothing
        If mod1.ModuleType <> ModuleType Then Return Nothing
        Dim AllMember() As ClassMeasMember = mod1.MeasMember
        If MaxMemberIndex <> AllMember.GetUpperBound(0) Then Return Nothing
        Return AllMember(MemberIndex)
    End Function

    ''' <summary>
    ''' InternalID 0 never matches. A module whose member count differs is passed over and the
    ''' search continues, so a later module with the same ID and matching count can still be
    ''' returned.
    ''' </summary>
    Public Function GetMeasMember(ByVal InternalID As Long, ByVal MaxMemberIndex As Integer, ByVal MemberIndex As Integer) As ClassMeasMember
        Dim ModuleList() As ClassMeasModule = GetAllMeasModule()
        For i As Integer = 0 To ModuleList.GetUpperBound(0)
            If InternalID <> 0 AndAlso ModuleList(i).InternalID = InternalID Then
                Dim AllMember() As ClassMeasMember = ModuleList(i).MeasMember
                If MaxMemberIndex = AllMember.GetUpperBound(0) Then Return AllMember(MemberIndex)
            End If
        Next
        Return Nothing
    End Function

#End Region

#Region "モニター一覧(GroupBox)"
    ''' <summary>
    ''' Collects every measurement module's monitor form list into one flat list, in module order.
    ''' </summary>
    Public Function GetAllMonitorFormList() As List(Of Object)
        Dim TmpList As New List(Of Object)
        Dim MonitorFormList As List(Of Object)
        For Each mod1 In GetAllMeasModule()
            MonitorFormList = mod1.GetMonitorFormList
            For Each form In MonitorFormList
                TmpList.Add(form)
            Next
        Next
        Return TmpList
    End Function
#End Region

#Region "CommDriver"
    Public Function GetDriverManager() As CommDriver.ClassDriverManager
        Return DriverManager
    End Function
    ''' <summary>
    ''' Replaces the field without disposing any current manager; Open calls this only when the
    ''' field is Nothing.
    ''' </summary>
    Public Function CreateDriverManager() As CommDriver.ClassDriverManager
        DriverManager = New CommDriver.ClassDriverManager
        Return DriverManager
    End Function
    ''' <summary>
    ''' Does nothing when no manager exists.
    ''' </summary>
    Public Sub DeleteDriverManager()
        If DriverManager Is Nothing Then Exit Sub
        DriverManager.Dispose()
        DriverManager = Nothing
    End Sub

#End Region

#Region "レコード"
    Public Function GetRecordManager() As ClassRecordManager
        Return RecordManager
    End Function

    ''' <summary>
    ''' Reads straight from RecordManager, so it throws before Open and after ShutDown.
    ''' </summary>
    Public Function IsRecording() As Boolean
        Return RecordManager.IsRecording
    End Function

    ''' <summary>
    ''' Each record manager built by Open gets its own handler, which clears the DataCollect flag
    ''' when a collection finishes.
    ''' </summary>
    Private Sub InitRecordManager()
        With RecordManager
            AddHandler .CollectCompleted, AddressOf CollectCompleted
            .Enabled = True
        End With
    End Sub

#End Region

#Region "ファイルマップ"
    Public Function GetAlarmManager() As ClassAlarmManager
        Return AlarmManager
    End Function

    Public Function GetIntAlarmWatcher() As ClassIntAlarmWatcher
        Return IntAlarmWatcher
    End Function

    Public Function GetFuncTrandGraph() As ClassFileMapTG
        Return FuncTrendGraph
    End Function

    Public Function GetFuncModbusServer() As ClassModbuserver
        Return FuncModbusServer
    End Function

#End Region

#Region "通信チェック"

    Public Event ComCheckCompleted(ByVal sender As ClassSystemManager)
    Private fChecking As Boolean
    ''' <summary>
    ''' Unlike the other Start calls, this neither checks for a reserved shutdown nor for disabled
    ''' background work.
    ''' </summary>
    Public Sub StartComCheck(ByVal Obj As ClassFuncCheck)
        AddHandler Obj.CheckCompleted, AddressOf ComCheck_Completed

        StartFunction(EnumFunc.ComCheck)
        fChecking = True
    End Sub
    ''' <summary>
    ''' The handler is removed before anything else, so a check object that completes again does not
    ''' re-enter. Subscribers hear ComCheckCompleted before the flag is cleared and any reserved
    ''' shutdown runs.
    ''' </summary>
    Private Sub ComCheck_Completed(ByVal sender As ClassFuncCheck)
        fChecking = False
        RemoveHandler sender.CheckCompleted, AddressOf ComCheck_Completed
        RaiseEvent ComCheckCompleted(Me)

        EndFunction(EnumFunc.ComCheck)
    End Sub
    Public ReadOnly Property IsComChecking() As Boolean
        Get
            Return fChecking
        End Get
    End Property
#End Region

#Region "モニター"

#Region "Monitor"
    Public Event MonitorStarted(ByVal sender As ClassSystemManager)
    Public Event MonitorStopped(ByVal sender As ClassSystemManager)
    ''' <summary>
    ''' Set by StartMonitor, cleared by Stopped; the _IsMonitoring property writes it directly
    ''' without raising events.
    ''' </summary>
    Private fMonitoring As Boolean
    ''' <summary>
    ''' Stays True while a stop waits for wave collection, so repeated StopMonitor calls return
    ''' early.
    ''' </summary>
    Private fRequestStop As Boolean '停止操作が行われている
    Public Property _IsMonitoring() As Boolean
        Get
            Return fMonitoring
        End Get
        Set(ByVal value As Boolean)
            fMonitoring = value
        End Set
    End Property

    ''' <summary>
    ''' Both the monitor function and the internal alarm watcher end monitoring through the same
    ''' Stopped path.
    ''' </summary>
    Private Sub InitFuncMonitor()
        AddHandler FuncMonitor.MonitorStopped, AddressOf Stopped            'モニター機能 停止
        AddHandler IntAlarmWatcher.AlarmWatchStopped, AddressOf Stopped     '内蔵アラーム機能 停止
    End Sub

    Public Function IsMonitoring() As Boolean
        Return fMonitoring
    End Function

    Public ReadOnly Property MonitorStartDate() As Date
        Get
            Return m_MonitorStartDate
        End Get
    End Property
    ''' <summary>
    ''' Starts at the construction time and is reset on each real start of monitoring.
    ''' </summary>
    Private m_MonitorStartDate As Date = Now

    ''' <summary>
    ''' Re-raises MonitorStarted only while monitoring, so late subscribers can be brought up to
    ''' date.
    ''' </summary>
    Public Sub _RaiseEvent_StartMonitor()
        If (fMonitoring = True) Then
            RaiseEvent MonitorStarted(Me)
        End If
    End Sub

    Public Sub _RaiseEvent_StopMonitor()
    End Sub

    ''' <summary>
    ''' Refused once shutdown is reserved; a second call while monitoring returns True without
    ''' raising the event again.
    ''' </summary>
    Public Function StartMonitor() As Boolean
        If IsShutDown() Then Return False
        If fMonitoring Then Return True
        fMonitoring = True
        ' Starting the monitor clears the internal-alarm-watching flag.
        IsIntAlarmWatching = False

        If fMonitoring = True Then
            m_MonitorStartDate = Now
            ClassLogEx.OutLog(ClassLogData.Create(KindItem.Monitor, ModuleLogEx.Res_LogMoniStart, "", Nothing, ModuleLogEx.Res_LogStrOK, ""))
            ModuleSystem.ClassLog.OutLog("Monitor Start", 0)
            StartFunction(EnumFunc.Monitor)

            ' The alarm manager is restarted before MonitorStarted is raised, so subscribers see
            ' it already running.
            AlarmManager.ReStart()

            RaiseEvent MonitorStarted(Me)

        End If
        Return fMonitoring
    End Function

    Public Sub StopMonitor()
        ' Ignored when not monitoring or when a stop is already pending.
        If fMonitoring = False OrElse fRequestStop Then Exit Sub
        fRequestStop = True
        Stopped(Me, New EventArgs)
    End Sub
    ''' <summary>
    ''' While any wave collection runs, the stop is deferred: the flag is noted and
    ''' CompletedWaveCollect calls back here once the last collection ends. Otherwise the flags are
    ''' cleared, the stop is logged and raised, and the Monitor bit is cleared last so a reserved
    ''' shutdown runs after MonitorStopped.
    ''' </summary>
    Private Sub Stopped(ByVal sender As Object, ByVal e As EventArgs)
        If ExecFunction And EnumFunc.WaveCollect Then
            fReservedMonitorStopped = True
            Exit Sub
        End If

        fMonitoring = False
        fRequestStop = False

        ClassLogEx.OutLog(ClassLogData.Create(KindItem.Monitor, ModuleLogEx.Res_LogMoniStop, "", Nothing, ModuleLogEx.Res_LogStrOK, ""))
        ModuleSystem.ClassLog.OutLog("Monitor Stopped", 0)
        RaiseEvent MonitorStopped(Me)

        EndFunction(EnumFunc.Monitor)
    End Sub
    ''' <summary>
    ''' Sets the function's bit; functions already running keep their bits.
    ''' </summary>
    Private Sub StartFunction(ByVal Func As EnumFunc)
        ExecFunction = ExecFunction Or Func
    End Sub
    ''' <summary>
    ''' Clears only the given bit. When a shutdown is reserved and no bit remains, the callback is
    ''' invoked directly on the calling thread.
    ''' </summary>
    Private Sub EndFunction(ByVal Func As EnumFunc)
        ExecFunction = ExecFunction And Not Func
        If fReserveShutDown AndAlso ExecFunction = EnumFunc.None Then
            CallBackShutDownFunc()
        End If
    End Sub

    ''' <summary>
    ''' Bit flags combined in ExecFunction. Example: Monitor plus WaveCollect is 1 + 32 = 33; ending
    ''' Monitor leaves 32, so a reserved shutdown still waits.
    ''' </summary>
    Public Enum EnumFunc
        None = 0
        Monitor = 1
        ComCheck = 2
        DataCollect = 4
        IntAlarmWatch = 8
        TimeAdjust = 16
        WaveCollect = 32
        AsyncComm = 64          '非同期通信処理
        AnyFunc = 128           '任意の関数
    End Enum
    ''' <summary>
    ''' Every running background function sets its bit here; None means the system is idle.
    ''' </summary>
    Private ExecFunction As EnumFunc

    Public Function IsExecFunction() As Boolean
        Return (Not ExecFunction = EnumFunc.None)
    End Function


#Region "DataCollection"

    ''' <summary>
    ''' The And result is non-zero only while DataCollect is set, and a non-zero value converts to
    ''' True.
    ''' </summary>
    Public Function IsDataCollecting() As Boolean
        Return (ExecFunction And EnumFunc.DataCollect)
    End Function

#End Region

#Region "Quit Program"
    ''' <summary>
    ''' Set by ReserveShutDown; from then on the Start calls that check IsShutDown refuse new work.
    ''' </summary>
    Private fCalledShutDown As Boolean
    ''' <summary>
    ''' Makes EndFunction run the callback once the last flag clears.
    ''' </summary>
    Private fReserveShutDown As Boolean
    Private CallBackShutDownFunc As ModuleSystem.Delegate_ArgumentIsNothing

    Private Function IsShutDown() As Boolean
        Return fCalledShutDown
    End Function

    ''' <summary>
    ''' Returns True when nothing runs: the callback is posted through FormMain.BeginInvoke, which
    ''' needs an active system with a main form. Otherwise it returns False, asks each running
    ''' function to cancel, and leaves the callback to EndFunction.
    ''' </summary>
    Public Function ReserveShutDown(ByVal EndFunc As ModuleSystem.Delegate_ArgumentIsNothing) As Boolean
        fCalledShutDown = True
        CallBackShutDownFunc = EndFunc
        If ExecFunction = EnumFunc.None Then
            'すべての処理が終わっている
            'すぐに実行
            FormMain.BeginInvoke(CallBackShutDownFunc)
            Return True
        Else
            '要求する
            fReserveShutDown = True

            ' Each cancel only requests a stop; the matching completion call clears the flag, and
            ' the last one triggers the callback.
            If ExecFunction And EnumFunc.Monitor Then
                StopMonitor()
            End If
            If ExecFunction And EnumFunc.DataCollect Then
                RecordManager.CancelCollect()
            End If
            If ExecFunction And EnumFunc.IntAlarmWatch Then
                IntAlarmWatcher.CancelCollect()
            End If
            If ExecFunction And EnumFunc.TimeAdjust Then
                FuncTimeAdjust.Cancel()
            End If
            If ExecFunction And EnumFunc.WaveCollect Then
                CancelWaveCollect()
            End If
            If ExecFunction And EnumFunc.AnyFunc Then
                For Each Obj In AnyFuncList
                    Obj.Cancel()
                Next
            End If
            Return False
        End If
    End Function

#End Region

#Region "DataCollect"

    ''' <summary>
    ''' Blocks new data collection, time adjustment, wave collection and any-function starts;
    ''' monitoring, alarm collection, asynchronous comms and com checks are not affected.
    ''' </summary>
    Private fDiableBackGroundFunction As Boolean

    Public Sub SetBackGroundFunction(ByVal Enabled As Boolean)
        fDiableBackGroundFunction = Not Enabled
    End Sub
    ''' <summary>
    ''' The record manager's CollectCompleted event clears this flag again through CollectCompleted.
    ''' </summary>
    Public Function StartDataCollect() As Boolean
        If IsShutDown() Then Return False
        If fDiableBackGroundFunction Then Return False
        StartFunction(EnumFunc.DataCollect)
        Return True
    End Function
    Private Sub CollectCompleted(ByVal sender As ClassRecordManager)
        EndFunction(EnumFunc.DataCollect)
    End Sub


#End Region

#Region "IntAlarmWatch"
    Private IsIntAlarmWatching As Boolean
    ''' <summary>
    ''' Checks only for a reserved shutdown, not the background switch.
    ''' </summary>
    Public Function StartAlarmCollect() As Boolean
        If IsShutDown() Then Return False
        StartFunction(EnumFunc.IntAlarmWatch)
        Return True
    End Function
    Public Sub CompletedAlarmCollect()
        EndFunction(EnumFunc.IntAlarmWatch)
    End Sub
#End Region

#Region "TimeAdjust"
    Public Function StartTimeAdjust() As Boolean
        If IsShutDown() Then Return False
        If fDiableBackGroundFunction Then Return False
        StartFunction(EnumFunc.TimeAdjust)
        Return True
    End Function
    ''' <summary>
    ''' The flag is cleared before TimeAdjustCompleted is raised, so a reserved shutdown callback
    ''' can run before subscribers hear the event.
    ''' </summary>
    Public Sub CompletedTimeAdjust()
        EndFunction(EnumFunc.TimeAdjust)
        RaiseEvent TimeAdjustCompleted(Me)
    End Sub

    Public Function TimeAdjust() As Boolean
        Return FuncTimeAdjust.TimeAdjust(True)
    End Function

#End Region

#Region "WaveCollect"
    ''' <summary>
    ''' Several com modules can collect at once; the WaveCollect bit stays set until this list is
    ''' empty.
    ''' </summary>
    Private WaveCollectList As New List(Of Class235x)

    ''' <summary>
    ''' List.Add keeps duplicates, so a module started twice must complete twice before the bit
    ''' clears.
    ''' </summary>
    Public Function StartWaveCollect(ByVal ComModule As Class235x) As Boolean
        If IsShutDown() Then Return False
        If fDiableBackGroundFunction Then Return False
        WaveCollectList.Add(ComModule)
        StartFunction(EnumFunc.WaveCollect)
        Return True
    End Function
    ''' <summary>
    ''' Set by Stopped when a stop arrives during wave collection; cleared when the deferred stop
    ''' runs.
    ''' </summary>
    Private fReservedMonitorStopped As Boolean
    ''' <summary>
    ''' Removes one occurrence. Example: modules A and B collecting, A completes, so the bit stays;
    ''' B completes, so the bit clears and any deferred monitor stop runs.
    ''' </summary>
    Public Sub CompletedWaveCollect(ByVal ComModule As Class235x)
        WaveCollectList.Remove(ComModule)
        If WaveCollectList.Count = 0 Then
            EndFunction(EnumFunc.WaveCollect)

            If fReservedMonitorStopped Then
                fReservedMonitorStopped = False
                Stopped(Nothing, Nothing)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only asks each module to cancel; each must still call CompletedWaveCollect to clear the bit.
    ''' </summary>
    Private Sub CancelWaveCollect()
        For Each comm In WaveCollectList
            comm.CancelWaveCollect()
        Next
    End Sub

#End Region

#Region "非同期の通信処理"
    ''' <summary>
    ''' Same counting scheme as wave collection: the AsyncComm bit clears only when the last module
    ''' completes.
    ''' </summary>
    Private AsyncComm As New List(Of ClassComModule)
    Public Function StartAsyncComm(ByVal ComModule As ClassComModule) As Boolean
        If IsShutDown() Then Return False
        AsyncComm.Add(ComModule)
        StartFunction(EnumFunc.AsyncComm)
        Return True
    End Function
    Public Sub CompletedAsyncComm(ByVal ComModule As ClassComModule)
        AsyncComm.Remove(ComModule)
        If AsyncComm.Count = 0 Then
            EndFunction(EnumFunc.AsyncComm)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Reserved shutdown calls Cancel on every function still listed here.
    ''' </summary>
    Private AnyFuncList As New List(Of IAnyFunction)
    ''' <summary>
    ''' Refused after a reserved shutdown or while background work is disabled; otherwise the
    ''' function is listed and the AnyFunc bit set. The function's Start is not called here.
    ''' </summary>
    Public Function StartAnyFunction(ByVal func As IAnyFunction) As Boolean
        If IsShutDown() Then Return False
        If fDiableBackGroundFunction Then Return False
        AnyFuncList.Add(func)
        StartFunction(EnumFunc.AnyFunc)
        Return True
    End Function
    Public Sub CompletedAnyFunction(ByVal func As IAnyFunction)
        AnyFuncList.Remove(func)
        If AnyFuncList.Count = 0 Then
            EndFunction(EnumFunc.AnyFunc)
        End If
    End Sub
    ''' <summary>
    ''' Cancel must end by calling CompletedAnyFunction, or the AnyFunc bit and any reserved
    ''' shutdown stay pending.
    ''' </summary>
    Public Interface IAnyFunction
        Function Start() As Boolean
        Sub Cancel()
    End Interface
#End Region
#End Region

#Region "DispObjectManager"
    ''' <summary>
    ''' Created anew by each Open, so it is Nothing before the first Open.
    ''' </summary>
    Private DispObjectList As List(Of IDispObject)
    Private Sub InitDispObjectManager()
        DispObjectList = New List(Of IDispObject)
    End Sub
    ''' <summary>
    ''' A duplicate entry is ignored, so each object appears once.
    ''' </summary>
    Public Sub EntryDispObject(ByVal o As IDispObject)
        If DispObjectList.IndexOf(o) >= 0 Then Return

        DispObjectList.Add(o)
    End Sub
    Public Sub RemoveDispObject(ByVal o As IDispObject)
        DispObjectList.Remove(o)
    End Sub
    ''' <summary>
    ''' Linear search returning the first object with the ID, or Nothing.
    ''' </summary>
    Public Function GetDispObject(ByVal ObjectID As Long) As IDispObject
        For Each Obj In DispObjectList
            If Obj.ObjectID = ObjectID Then Return Obj
        Next
        Return Nothing
    End Function
    Public Function GetAllDispObject() As IDispObject()
        Return DispObjectList.ToArray
    End Function
#End Region

#Region "ステータスファイルマップへの出力"
    ''' <summary>
    ''' SetScale runs first so alarm values reach the modules before the map exists. A launch
    ''' failure of the companion executable is swallowed and the map is still returned.
    ''' </summary>
    Public Function CreateStatusFileMap() As ClassFileMap
        SetScale()
        Dim TmpFileMap As New ClassFileMap("SSU_STATUS_FILE_MAP", 8960, 4)


        ' The path is wrapped in quotes so a startup folder containing spaces is passed to Shell
        ' as a single command.
        Dim ProcId As String = """" & IO.Path.Combine(Application.StartupPath, "PcServer2.exe") & """"

        Try
            Shell(ProcId, AppWinStyle.NormalFocus)
        Catch ex As Exception
        End Try

        Return TmpFileMap
    End Function

    ''' <summary>
    ''' Each com module owns a block of 64 slots starting at 64 × (ComID − 1); its own status goes
    ''' in the first slot.
    ''' </summary>
    Public Sub OutCommStatus(ByVal m As ClassComModule, ByVal fOK As Boolean)
        WriteFileMap(0 + (64 * (m.ComID - 1)), fOK)
    End Sub

    ''' <summary>
    ''' A module's slot is offset by its ModuleID inside its com block. Example: ComID 3, ModuleID 5
    ''' gives 64 × 2 + 5 = 133.
    ''' </summary>
    Public Sub OutMeasModuleStatus(ByVal m As ClassMeasModule, ByVal fOK As Boolean)
        WriteFileMap(0 + (64 * (m.ComID - 1)) + m.ModuleID, fOK)
    End Sub

    ''' <summary>
    ''' Writes are dropped when no status map was created.
    ''' </summary>
    Private Sub WriteFileMap(ByVal DataIndex As Integer, ByVal fOK As Boolean)
        If StatusFileMap Is Nothing Then Exit Sub
        ' OK is written as the 4-byte integer 0 and failure as 1.
        Dim Data As Byte() = BitConverter.GetBytes(CInt(IIf(fOK, 0, 1)))
        StatusFileMap.WriteOneData(DataIndex, Data, True)
    End Sub

    ''' <summary>
    ''' Reads a CSV from the application folder and pushes its alarm limits into matching modules. A
    ''' missing file, a wrong field count or any parse error shows a message and stops, leaving
    ''' values already set in place.
    ''' </summary>
    Private Sub SetScale()
        Dim FilePath As String = IO.Path.Combine(ModuleSystem.AppPathYen, "draviria_db.csv")

        If Not IO.File.Exists(FilePath) Then
            MsgBox(FilePath & My.Resources.Res_SysMain.Res_NotFind)
            Exit Sub
        End If

        Dim sr As IO.StreamReader
        Try
            ' Read as Shift-JIS; the first line is discarded as a header.
            sr = New IO.StreamReader(FilePath, System.Text.Encoding.GetEncoding("shift-jis"))
            sr.ReadLine() '先頭行の除去
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try

        ' Counts data rows, apart from skipped ones, for the total check at the end.
        Dim CsvC = 0

        ' Copy of all measurement modules; entries removed when a row sets them, so the rest can
        ' be logged below.
        Dim list As List(Of ClassMeasModule) = New List(Of ClassMeasModule)(GetAllMeasModule)  'バックアップ

        While Not sr.EndOfStream
            Dim line() As String

            Try
                line = Split(sr.ReadLine(), ",")
                ' Every data row must have exactly 9 fields; one bad row aborts the rest of the
                ' file.
                If line.GetLength(0) <> 9 Then
                    sr.Close()
                    sr.Dispose()
                    MsgBox(My.Resources.Res_SysMain.Res_Message1)
                    Exit Sub
                End If


            ' Fields 0 and 1 must be integers. The conversion is implicit, and a failure aborts the
            ' rest of the file.
            Dim ComID As Integer = line(0)
            Dim ModID As Integer = line(1)


            ' Rows whose first field is 89 are skipped and not counted in CsvC.
            If ComID = 89 Then Continue While
            CsvC += 1

            ' A row naming an unknown module is logged and skipped.
            Dim mod1 As ClassMeasModule = GetMeasModule(ComID, ModID)
            If mod1 Is Nothing Then
                ModuleSystem.ClassLog.OutLog(ComID.ToString & "-" & ModID.ToString & "  " & line(2) & My.Resources.Res_SysMain.Res_Message2, 900)
                Continue While
            End If


            If mod1.ModuleType = SysDefine.EnumModuleType.Mod2331 Then
                ' Fields 5 and 6 are scaled by 1000 before being passed on. Example: "1.5" and "2"
                ' become 1500 and 2000.
                CType(mod1, Class2331).SetPcAlarmValue(CSng(line(5)) * 1000, CSng(line(6)) * 1000)

                list.Remove(mod1)
            End If
            Catch ex As Exception
                ' On any exception the reader is closed before the message, so the file handle is
                ' released.
                sr.Close()
                sr.Dispose()
                MsgBox(ex.Message)
                Exit Sub
            End Try
        End While

        sr.Close()
        sr.Dispose()

        ' もっていなかったモジュールの数だけ繰り返し
        For i As Integer = 0 To list.Count - 1
            ' Only modules of the 2331 type are removed from the list above, so every other module
            ' remaining is logged here as well.
            ModuleSystem.ClassLog.OutLog(list(i).ComID.ToString & "-" & list(i).ModuleID.ToString & "  " & list(i).ModuleComment & My.Resources.Res_SysMain.Res_Message3, 900)
        Next

        ' Logs a mismatch between the module count and the counted CSV rows; the values already
        ' set are kept.
        If CsvC <> GetAllMeasModule.GetLength(0) Then
            ModuleSystem.ClassLog.OutLog(My.Resources.Res_SysMain.Res_Message4 & _
                                         GetAllMeasModule.GetLength(0).ToString & _
                                         "   csv: " & CsvC.ToString, 0)
        End If
    End Sub

#End Region

#Region "CH名の変更"

    Public Sub ClearChCountModel()
        ModuleGENNECTSetting.ChCountModelSerial.Clear()
    End Sub
    Public Function GetChCountModel(ByVal _ComID As Integer, ByVal _ModID As Integer) As Integer
        ' Key is ComID and ModID as two-digit numbers joined by '#'. Example: ComID 3, ModID 12
        ' gives "03#12".
        Return ModuleGENNECTSetting.GetChCountModel(String.Format("{0:D2}#{1:D2}", _ComID, _ModID))
    End Function
    Public Sub SetChCountModel(ByVal _ComID As Integer, ByVal _ModID As Integer, ByVal ChCount As Integer)
        ' Non-positive IDs are ignored, so no key is stored for them.
        If _ComID <= 0 OrElse _ModID <= 0 Then Return
        ModuleGENNECTSetting.SetChCountModel(String.Format("{0:D2}#{1:D2}", _ComID, _ModID), ChCount)
    End Sub
    Public Sub AllDeleteChCountModel()
        ModuleGENNECTSetting.DeleteChCountModel(String.Empty)
    End Sub
    Public Sub DeleteChCountModel(ByVal _ComID As Integer, ByVal _ModID As Integer)
        Dim _ComModKey As String = String.Format("{0:D2}#{1:D2}", _ComID, _ModID)
        ModuleGENNECTSetting.GetChCountModel(_ComModKey)
        ModuleGENNECTSetting.DeleteChCountModel(_ComModKey)
    End Sub

#End Region

#Region "民生品Wave"

    ''' <summary>
    ''' モデル
    ''' </summary>
    ''' <remarks></remarks>
    Private m_Model As String = ""

    ''' <summary>
    ''' シリアル
    ''' </summary>
    ''' <remarks></remarks>
    Private m_Serial As String = ""

    ''' <summary>
    ''' チャンネルId一覧
    ''' </summary>
    ''' <remarks>Keyはインデックス</remarks>
    Private m_ChId As New List(Of String)

    ''' <summary>
    ''' チャンネル名称一覧
    ''' </summary>
    ''' <remarks>Keyはインデックス</remarks>
    Private m_ChCommentList As New List(Of String)

    ''' <summary>
    ''' チャンネル単位一覧
    ''' </summary>
    ''' <remarks>Keyはインデックス</remarks>
    Private m_Unit As New List(Of String)

    ''' <summary>
    ''' 新モジュールのセット時に，
    ''' Model，Serialおよび，Idリスト，チャンネル名称（Id単位）リストを受け取り，
    ''' 自分のサブコメントが設定されていない場合に，Idリストの順に単位リストで値があればセットして上書きします
    ''' </summary>
    ''' <param name="_IdUnitDict"></param>
    ''' <param name="_Model"></param>
    ''' <param name="_Serial"></param>
    ''' <param name="_ChIdList"></param>
    ''' <param name="_ChCommentList"></param>
    ''' <param name="_UnitList"></param>
    ''' <remarks></remarks>
    Public Sub SetModuleChannel(ByVal _IdUnitDict As Dictionary(Of String, String), ByVal _Model As String, ByVal _Serial As String, ByVal _ChIdList As List(Of String), ByVal _ChCommentList As List(Of String), ByVal _UnitList As List(Of String))
        ' The lists are not copied: the fields take the caller's list objects, so the unit fill-in
        ' below also changes the caller's unit list.
        m_Model = ""
        m_Serial = ""
        m_ChId = New List(Of String)
        m_ChCommentList = New List(Of String)
        m_Unit = New List(Of String)

        m_Model = _Model
        m_Serial = _Serial
        m_ChId = _ChIdList
        m_ChCommentList = _ChCommentList
        m_Unit = _UnitList
        If m_ChId Is Nothing = False And m_Unit Is Nothing = False Then
            ' Units are filled in only when the ID and unit lists are both non-empty and the same
            ' length; otherwise they are stored as given.
            If m_ChId.Count <> 0 And m_Unit.Count <> 0 And m_ChId.Count = m_Unit.Count Then
                Dim _cnt As Integer = m_ChId.Count
                If _cnt <> 0 Then
                    Dim _id As String
                    For _i As Integer = 0 To _cnt - 1
                        _id = m_ChId(_i)
                        If _IdUnitDict.ContainsKey(_id) Then
                            Dim _Unit1 As String = ""
                            Dim _Unit2 As String = ""
                            _Unit1 = m_Unit(_i)
                            _Unit2 = _IdUnitDict.Item(_id)
                            ' A blank unit is replaced by a non-blank one from the dictionary; a
                            ' unit already set is kept. Example: IDs {A, B}, units {"", "V"} and a
                            ' dictionary of A→mA, B→A give {"mA", "V"}.
                            If String.IsNullOrWhiteSpace(_Unit1) And String.IsNullOrWhiteSpace(_Unit2) = False Then
                                m_Unit(_i) = _Unit2
                            End If
                        End If
                    Next
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' モジュール名デフォルトのコメントを取得する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetModelName() As String
        Return (m_Model)
    End Function

    Public Function GetSerialName() As String
        Return (m_Serial)
    End Function

    ''' <summary>
    ''' Joins model and serial with '#'. Example: model M and serial 7 give "M#7".
    ''' </summary>
    Public Function GetDefaultModuleComment() As String
        Return (String.Format("{0}#{1}", m_Model, m_Serial))
    End Function

    Public Function GetDefaultUnit(ByVal _ChIndex As Integer) As String
        ' Indexes the stored list directly, so an index outside the channel list throws; the same
        ' holds for the channel comment and ID getters.
        Return (m_Unit(_ChIndex))
    End Function

    Public Function GetDefaultChComment(ByVal _ChIndex As Integer) As String
        Return (m_ChCommentList(_ChIndex))
    End Function

    Public Function GetDefaultChId(ByVal _ChIndex As Integer) As String
        Return (m_ChId(_ChIndex))
    End Function

#End Region

End Class
