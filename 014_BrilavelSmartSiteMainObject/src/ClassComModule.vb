' Abstract base for a communication module that owns a list of measurement modules, hands out
' communication resource handles, runs a monitoring cycle and tracks communication-error alarms.
' Subclasses supply the device-specific work through the MustOverride members, such as building
' and analysing monitor commands, saving, loading, recording and collection. The base class
' handles list locking, handle bookkeeping and event raising. Monitoring must run in order:
' OpenMonitorFunction, then repeated SendMonitor calls whose replies come back through
' HandlerMonitorCompleted, then CloseMonitorFunction. Each status value passed to SetCommStatus
' goes through a time filter before a communication-error alarm is raised, and a recovery alarm is
' raised once when status returns to normal. ClassComCommonSetting holds the per-module Enabled
' and MonitorInterval values with their defaults.
Option Strict On
Option Explicit On
Imports Brilavel.SmartSite.Lib.ModuleSystem
Imports Brilavel.SmartSite.Lib

Public MustInherit Class ClassComModule
    Implements SysDefine.IModule, SysDefine.ISaveLoadObject

    Public Event Removing(ByVal sender As Object)
    Public Event Message(ByVal sender As ClassComModule, ByVal Msg As String, ByVal fNewLine As Boolean, ByVal Status As Integer)
    Public Event AddedModuleAuto(ByVal sender As ClassComModule, ByVal AddedModule As ClassMeasModule)
    Public Event DebugMessage(ByVal sender As ClassComModule, ByVal Msg As String)
    Public Event UpdateSetting(ByVal sender As ClassComModule)
    Public Event MonitorCompleted(ByVal sender As ClassComModule)

    ''' <summary>
    ''' The sender passed to this callback is the handle returned by OpenComm, so a caller can tell
    ''' which open resource completed.
    ''' </summary>
    Public Delegate Sub DelegateCommCompleted(ByVal sender As Object, ByVal Args As Object, ByVal CommStatus As Integer)
    ''' <summary>
    ''' fOneRoundEnd is the Boolean returned by the subclass's MonitorAnalyze for that reply.
    ''' </summary>
    Public Delegate Sub DelegateMonitorCompleted(ByVal sender As Object, ByVal CommStatus As Integer, ByVal fOneRoundEnd As Boolean)

#Region "--------- 変数 --------------------------------------------------------------------------------"
    Protected MyManager As ClassModuleManager       'ClassModuleManager
    Protected SystemManager As ClassSystemManager   'ClassSystemManager

    Private m_ComID As Integer
    Private m_ModuleType As Integer
    Protected MyNode As Windows.Forms.TreeNode      'COMモジュールの本体となるTreeNode
    Protected MeasModuleList As ArrayList           'ClassMeasModuleのコレクション
    Private CommResourceList As ArrayList           '現在開かれている通信リソースのリスト

    Protected CommonSetting As ClassComCommonSetting 'COMモジュールの共通設定項目

#End Region

#Region "--------- メソッド ----------------------------------------------------------------------------------------------------"
    Public Sub New(ByVal Manager As ClassModuleManager, ByVal arg_ModuleType As Integer, ByVal arg_ComID As Integer)
        MyManager = Manager
        SystemManager = Manager.GetSystemManager
        m_ModuleType = arg_ModuleType
        m_ComID = arg_ComID

        CommonSetting = New ClassComCommonSetting
        ' Both lists are synchronized wrappers, but every loop or find-then-act sequence below
        ' still locks SyncRoot, because the wrapper only guards single calls.
        MeasModuleList = ArrayList.Synchronized(New ArrayList)
        CommResourceList = ArrayList.Synchronized(New ArrayList)
    End Sub

    ''' <summary>
    ''' Disposes every measurement module without calling its Remove, drops the list, then lets the
    ''' subclass clean up through DisposeFunc before the shared references are cleared.
    ''' </summary>
    Public Sub Dispose()
        If MeasModuleList Is Nothing = False Then
            For i As Integer = 0 To MeasModuleList.Count - 1
                DirectCast(MeasModuleList(i), ClassMeasModule).Dispose()
            Next
            MeasModuleList = Nothing
        End If
        DisposeFunc()

        MyNode = Nothing
        CommResourceList = Nothing
        MyManager = Nothing
        SystemManager = Nothing
    End Sub

    ''' <summary>
    ''' Raises Removing first, then removes and disposes every measurement module, and calls the
    ''' subclass hook RemoveFunc last.
    ''' </summary>
    Public Sub Remove()
        ExecMainThread(New Delegate_ArgumentIsNothing(AddressOf RaiseEventRemoving), True) 'イベントが発生してしまう
        SyncLock MeasModuleList.SyncRoot
            ' The count is read once at the start, and each pass removes the front item, so the
            ' loop depends on every RemoveMeasModule call taking one item out of the list.
            For i As Integer = MeasModuleList.Count - 1 To 0 Step -1
                RemoveMeasModule(DirectCast(MeasModuleList(0), ClassMeasModule))
            Next
            ' Once the list is Nothing, GetAllMeasModule returns an empty array and
            ' _RemoveMeasModule does nothing.
            MeasModuleList = Nothing
        End SyncLock
        RemoveFunc()
    End Sub

    Private Sub RaiseEventRemoving()
        RaiseEvent Removing(Me)
    End Sub

    '
    '   記録および記録マネージャを取得するプロパティ
    '
    Protected ReadOnly Property RecordManager() As ClassRecordManager
        Get
            Return SystemManager.GetRecordManager
        End Get
    End Property
#End Region

#Region "--------- 外部とのインターフェース ------------------------------------------------------------------------------------"

    Public Function GetSystemManager() As ClassSystemManager
        Return SystemManager
    End Function

    Public ReadOnly Property ID() As Integer Implements SysDefine.IModule.ID
        Get
            Return m_ComID
        End Get
    End Property
    Public ReadOnly Property ModuleType() As Integer Implements SysDefine.IModule.ModuleType
        Get
            Return m_ModuleType
        End Get
    End Property
    Public Property ComID() As Integer
        Get
            Return m_ComID
        End Get
        Set(ByVal value As Integer)
            m_ComID = value
        End Set
    End Property

    Public ReadOnly Property FullName() As String Implements SysDefine.IModule.FullName, SysDefine.ISaveLoadObject.FullName
        Get
            ' The format "00 " pads to two digits and adds a space, so ComID 3 with comment "X"
            ' gives "COM ID: 03 (X)".
            Return "COM ID: " & ComID.ToString("00 ") & "(" & ModuleComment & ")"
        End Get
    End Property

    Public ReadOnly Property ParentServer() As SysDefine.IModule
        Get
            Return MyManager.SearchParent(Me)
        End Get
    End Property

    'PCまたは装置ごとに設定された設定情報をまとめたもの
    Public Property Enabled() As Boolean
        Get
            Return CommonSetting.Enabled
        End Get
        Set(ByVal value As Boolean)
            CommonSetting.Enabled = value
            ' Changes made inside the map editor are kept in memory only, while the
            ' MonitorInterval setter below always saves.
            If SystemManager.InMapEditor = False Then
                SaveFile()
            End If
        End Set
    End Property

    Public Property MonitorInterval() As Integer
        Get
            Return CommonSetting.MonitorInterval
        End Get
        Set(ByVal value As Integer)
            CommonSetting.MonitorInterval = value
            SaveFile()
        End Set
    End Property

    Public ReadOnly Property ToStringID() As String
        Get
            ' ComID 7 gives "07-00".
            Return ComID.ToString("00") & "-00"
        End Get
    End Property


    Public Function ShowSettingForm() As System.Windows.Forms.DialogResult Implements SysDefine.IModule.ShowSettingForm
        Return ShowSettingFormFunc()
    End Function

    Public Function GetAllMeasModule() As ClassMeasModule()
        ' An upper bound of -1 makes a zero-length array, which is what callers get when the list
        ' has already been released.
        Dim arr(-1) As ClassMeasModule
        If MeasModuleList Is Nothing Then Return arr

        SyncLock MeasModuleList.SyncRoot
            ' The copy is a snapshot taken under the lock, so callers can walk it while modules
            ' are added or removed elsewhere.
            ReDim arr(MeasModuleList.Count - 1)
            For i As Integer = 0 To arr.GetUpperBound(0)
                arr(i) = DirectCast(MeasModuleList(i), ClassMeasModule)
            Next
        End SyncLock
        Return arr
    End Function
    Public Sub RemoveMeasModule(ByVal MeasModule As ClassMeasModule)
        ' The actual removal runs in _RemoveMeasModule, passed through ExecMainThread.
        ExecMainThread(New Delegate_ArgumentIsObject(AddressOf _RemoveMeasModule), _
                                      MeasModule, _
                                      True)
    End Sub
    Private Sub _RemoveMeasModule(ByVal mo As Object)
        Dim MeasModule As ClassMeasModule = DirectCast(mo, ClassMeasModule)
        If MeasModuleList Is Nothing = False Then
            ' The subclass hook sees the module while it is still in the list.
            RemovingMeasModule(MeasModule)
            Try
                SyncLock MeasModuleList.SyncRoot
                    MeasModuleList.Remove(MeasModule)       'コレクションから削除
                End SyncLock
            Catch ex As Exception
                ' If taking the module out of the list fails, the module is left without Remove or
                ' Dispose being called.
                Exit Sub
            End Try
            ' Remove runs before Dispose, the same order the outer Remove uses on this object.
            MeasModule.Remove()
            MeasModule.Dispose()
        End If
    End Sub
    Protected Overridable Sub RemovingMeasModule(ByVal mo As ClassMeasModule)

    End Sub

    ''' <summary>
    ''' Does a linear search and returns the first module whose ModuleID matches, or Nothing when
    ''' none does.
    ''' </summary>
    Public Function GetMeasModule(ByVal ModuleID As Integer) As ClassMeasModule
        Dim MeasModule As ClassMeasModule = Nothing
        SyncLock MeasModuleList.SyncRoot
            Dim mo As ClassMeasModule
            For i As Integer = 0 To MeasModuleList.Count - 1
                mo = DirectCast(MeasModuleList(i), ClassMeasModule)
                If mo.ModuleID = ModuleID Then
                    MeasModule = mo
                    Exit For
                End If
            Next
        End SyncLock
        Return MeasModule
    End Function

    ''' <summary>
    ''' Wraps one CommDriver.ClassCommObject together with the caller's completion delegate, and is
    ''' the object handed out as an opaque handle by OpenComm.
    ''' </summary>
    Private Class ClassCommResource
        Private CallBackDelegate As DelegateCommCompleted
        Private CommObj As CommDriver.ClassCommObject
        Public Sub New(ByVal a_ComModule As ClassComModule, ByVal a_CallBackDelegate As DelegateCommCompleted)
            CommObj = New CommDriver.ClassCommObject(a_ComModule)
            AddHandler CommObj.CommCompleted, AddressOf CommObj_CommCompleted
            CallBackDelegate = a_CallBackDelegate
        End Sub
        Public Sub Dispose()
            RemoveHandler CommObj.CommCompleted, AddressOf CommObj_CommCompleted
            CommObj.Dispose()
            CommObj = Nothing
        End Sub
        Public Function Send(ByVal Args As Object) As Integer
            CommObj.SendArgs = Args
            ' The flag passed to CommObj.Send is True only when no completion callback was
            ' supplied.
            Return CommObj.Send(CallBackDelegate Is Nothing)
        End Function
        Public Function GetRecvArgs() As Object
            Return CommObj.RecvArgs
        End Function
        Private Sub CommObj_CommCompleted(ByVal c As CommDriver.ClassCommObject, ByVal CommStatus As Integer)
            ' Passes Me rather than the CommObject, so the callback's sender is the same handle
            ' the caller received from OpenComm.
            CallBackDelegate.Invoke(Me, c.RecvArgs, CommStatus)
        End Sub
    End Class

    ''' <summary>
    ''' Each call creates a new resource and keeps it in CommResourceList until CloseComm is called
    ''' with that handle.
    ''' </summary>
    Public Function OpenComm(ByVal CallBackDelegate As DelegateCommCompleted) As Object
        Dim cr As New ClassCommResource(Me, CallBackDelegate)
        SyncLock CommResourceList.SyncRoot
            CommResourceList.Add(cr)
        End SyncLock
        Return cr
    End Function
    Public Sub CloseComm(ByVal CommRes As Object)
        ' The exact-type check means any other object is ignored, and CommRes must not be Nothing
        ' because GetType is called on it.
        If CommRes.GetType Is GetType(ClassCommResource) Then
            DirectCast(CommRes, ClassCommResource).Dispose()
            SyncLock CommResourceList.SyncRoot
                CommResourceList.Remove(CommRes)
            End SyncLock
        End If
    End Sub
    Public Function Send(ByVal CommRes As Object, ByVal Args As Object) As Integer
        ' A handle not created by OpenComm gets 0 back and nothing is sent.
        If CommRes.GetType IsNot GetType(ClassCommResource) Then Return 0
        Return DirectCast(CommRes, ClassCommResource).Send(Args)
    End Function
    Public Function GetRecvArgs(ByVal CommRes As Object) As Object
        If CommRes.GetType IsNot GetType(ClassCommResource) Then Return Nothing
        Return DirectCast(CommRes, ClassCommResource).GetRecvArgs()
    End Function

    Private Hcom As Object
    Private MonitorCallBackDelegate As DelegateMonitorCompleted
    Public Sub OpenMonitorFunction(ByVal CallBackDelegate As DelegateMonitorCompleted)
        '
        '   モニタ開始
        '
        MonitorCallBackDelegate = CallBackDelegate
        ' The monitor resource routes every completion to HandlerMonitorCompleted, which runs
        ' before the caller's delegate.
        Hcom = OpenComm(AddressOf HandlerMonitorCompleted)
        OpenMonitor()
    End Sub
    ''' <summary>
    ''' OpenMonitorFunction must have run first, because Hcom is Nothing before that and after
    ''' CloseMonitorFunction.
    ''' </summary>
    Public Sub SendMonitor(Optional ByVal fRoundFirst As Boolean = False) 'ModuleManagerのタイマー割り込み時毎にコール
        Send(Hcom, MakeMonitorCommand(fRoundFirst))
    End Sub
    Private Sub HandlerMonitorCompleted(ByVal sender As Object, ByVal Args As Object, ByVal CommStatus As Integer)
        ' The subclass analyses the reply first, so the caller's callback and the MonitorCompleted
        ' event both see updated state.
        Dim fOneRoundEnd As Boolean = MonitorAnalyze(Args, CommStatus)
        MonitorCallBackDelegate.Invoke(Me, CommStatus, fOneRoundEnd)
        ExecMainThread(New Delegate_ArgumentIsNothing(AddressOf RaiseEventMonitorCompleted), True)
    End Sub
    Protected Sub RaiseEventMonitorCompleted()
        RaiseEvent MonitorCompleted(Me)
    End Sub
    Public Sub CloseMonitorFunction()
        '
        '   モニタ終了
        '
        CloseMonitor()
        CloseComm(Hcom)
        Hcom = Nothing
    End Sub
    ''' <summary>
    ''' Feeds a result through analysis and raises MonitorCompleted, without invoking the monitor
    ''' callback.
    ''' </summary>
    Public Sub MonitorSetValue(ByVal Args As Object, ByVal CommStatus As Integer)
        ' The event is raised directly here, whereas HandlerMonitorCompleted raises it through
        ' ExecMainThread.
        MonitorAnalyze(Args, CommStatus)
        RaiseEventMonitorCompleted()
    End Sub

#End Region

#Region "--------- メソッド --------------------------------------------------------------------------------------------------"

    Public MustOverride Function SaveFile() As Boolean Implements SysDefine.IModule.SaveFile, SysDefine.ISaveLoadObject.SaveFile
    Public MustOverride Sub Load(ByVal Node As Windows.Forms.TreeNode, ByVal fNewCreate As Boolean)
    Public MustOverride ReadOnly Property ModuleComment() As String Implements SysDefine.IModule.ModuleComment
    Public MustOverride Function AddMeasModule(ByVal ModuleType As Integer) As ClassMeasModule
    Public MustOverride Function IsMeasModuleCountMax() As Boolean

    Public MustOverride Sub MapEditor_Init()
    Public MustOverride Sub MapEditor_Close()
    Public MustOverride Function MapEditor_ShowSendForm() As DialogResult
    Public MustOverride Function MapEditor_IsNeedSendSetting() As Boolean
    Public MustOverride Function MapEditor_GetSendResult() As Boolean
    Public MustOverride Function MapEditor_IsNewModule() As Boolean

    ''' <summary>
    ''' The values are single bits other than Clear, so several results can be held at once.
    ''' </summary>
    Public Enum EnumModuleListCheckResult As Integer
        Clear = 0
        CommError = 1
        Found = 2
        NotFound = 4
        Refresh = 8
    End Enum
    Protected ModuleListCheckResult As EnumModuleListCheckResult
    Public Sub ClearModuleListCheckResult()
        ModuleListCheckResult = EnumModuleListCheckResult.Clear
    End Sub
    Protected Sub SetModuleListCheckResult(ByVal e As EnumModuleListCheckResult)
        ' Results accumulate with Or until ClearModuleListCheckResult is called, so Found (2)
        ' followed by NotFound (4) reads back as 6.
        Me.ModuleListCheckResult = (Me.ModuleListCheckResult Or e)
    End Sub
    Public Function GetModuleListCheckResult() As EnumModuleListCheckResult
        Return Me.ModuleListCheckResult
    End Function
    Public MustOverride Function ModuleListCheck(ByVal fAdd As Boolean, ByVal fDelete As Boolean, ByVal fSamePC As Boolean) As Integer

    Public MustOverride Function RecordStart(ByVal Setting As ModuleRecord.ClassRecordSetting, ByVal fUsePrevCollectedDate As Boolean) As Boolean
    Public MustOverride Function RecordStop(ByVal fSendStopToModule As Boolean) As Boolean

    Public MustOverride Sub DataCollection(ByVal StopDate As Date, ByVal fBlockCollect As Boolean)
    Public MustOverride Sub AlarmCollection(ByVal IsCancelFunc As DelegateIsCancel, ByVal DoMonitor As Boolean)

    Public MustOverride Function TimeAdjust() As Boolean
    Protected MustOverride Sub RemoveFunc()
    Protected MustOverride Sub DisposeFunc()
    Protected MustOverride Function ShowSettingFormFunc() As System.Windows.Forms.DialogResult

    'monitor
    Public MustOverride ReadOnly Property TimeoutMs() As Integer
    Public MustOverride Property RetryCount() As Integer
    Protected MustOverride Sub OpenMonitor()
    Protected MustOverride Sub CloseMonitor()
    Protected MustOverride Function MakeMonitorCommand(ByVal fRoundFirst As Boolean) As Object
    Protected MustOverride Function MonitorAnalyze(ByVal Args As Object, ByVal CommStatus As Integer) As Boolean


    Protected Overloads Sub RaiseEvent_Message(ByVal Msg As String, Optional ByVal fNewLine As Boolean = True, Optional ByVal Status As Integer = 0)
        ExecMainThread(New Delegate_ArgumentsAreStringBooleanInteger(AddressOf RaiseEventMessage), Msg, fNewLine, Status, True)
    End Sub

    Private Sub RaiseEventMessage(ByVal Msg As String, ByVal fNewLine As Boolean, ByVal Status As Integer)
        RaiseEvent Message(Me, Msg, fNewLine, Status)
    End Sub

    Public Sub RaiseEvent_DebugMessage(ByVal Msg As String)
        ' The debug path reuses the three-argument delegate type, so False and 1 are placeholders
        ' that RaiseEventDebugMessage ignores.
        ExecMainThread(New Delegate_ArgumentsAreStringBooleanInteger(AddressOf RaiseEventDebugMessage), Msg, False, 1, True)
    End Sub
    Private Sub RaiseEventDebugMessage(ByVal Msg As String, ByVal Dummy1 As Boolean, ByVal Dummy2 As Integer)
        RaiseEvent DebugMessage(Me, Msg)
    End Sub

    Protected Overloads Sub RaiseEvent_AddedModuleAuto(ByVal MeasModule As ClassMeasModule)
        ExecMainThread(New Delegate_ArgumentIsObject(AddressOf RaiseEventAddedModuleAuto), MeasModule, True)
    End Sub
    Private Sub RaiseEventAddedModuleAuto(ByVal MeasModule As Object)
        RaiseEvent AddedModuleAuto(Me, DirectCast(MeasModule, ClassMeasModule))
    End Sub
    Protected Overloads Sub RaiseEvent_UpdateSetting()
        ExecMainThread(New Delegate_ArgumentIsNothing(AddressOf RaiseEventUpdateSetting), True)
    End Sub
    Private Sub RaiseEventUpdateSetting()
        RaiseEvent UpdateSetting(Me)
    End Sub

#End Region

#Region " CommError Alarm管理用メソッド "
    Dim LastOKDate As Date
    Dim fInError As Boolean
    Public Sub SetCommStatus(ByVal CommStatus As Integer)
        ' Only status 2 counts as success, and every other value except 6 is treated as an error.
        Dim fError As Boolean = (CommStatus <> 2)
        If SystemManager.InMapEditor = True Then
            Return
        End If

        ' A Date field starts at its default value, so the first call after construction only
        ' records the current time.
        If LastOKDate = Nothing Then     'ユーザ設定前（アラームを設定していない状態）のデータを落とす
            LastOKDate = Now
            Return
        End If

        ' Status 6 neither refreshes LastOKDate nor counts toward an error.
        If CommStatus = 6 Then
            Return
        End If

        If fError = False Then
            ' The recovery alarm fires only on the change from error to OK, not on every
            ' successful reply.
            If fInError = True Then
                fInError = False
                ExecMainThread(New Delegate_ArgumentIsNothing(AddressOf AlarmCommRecovery), False)
            End If
            LastOKDate = Now
            Return
        End If

        ' While already in error, further failures raise no more alarms until a success clears the
        ' flag.
        If fInError = True Then Return

        ' Errors are reported only after CommErrorFilterWidth seconds without success. With a
        ' width of 30 and a last OK at 10:00:00, an error at 10:00:20 is ignored, while one at
        ' 10:00:35 raises the alarm stamped 10:00:00.
        If DateDiff(DateInterval.Second, LastOKDate, Now) < SystemManager.CommErrorFilterWidth Then
            Return
        End If

        fInError = True
        ExecMainThread(New Delegate_ArgumentIsDate(AddressOf AlarmCommError), LastOKDate, False)
    End Sub

    ''' <summary>
    ''' Resetting LastOKDate to now restarts the filter window and skips the first-call
    ''' initialisation in SetCommStatus.
    ''' </summary>
    Public Sub InitCommStatus()
        fInError = False
        LastOKDate = Now()
    End Sub
    Public ReadOnly Property IsInCommError() As Boolean
        Get
            Return fInError
        End Get
    End Property
    ''' <summary>
    ''' The alarm manager is told first, then the system manager's status output.
    ''' </summary>
    Private Sub AlarmCommRecovery()
        SystemManager.GetAlarmManager.AlarmCommRecovery(Me)
        SystemManager.OutCommStatus(Me, True)
    End Sub
    Private Sub AlarmCommError(ByVal d As Date)
        SystemManager.GetAlarmManager.AlarmCommError(Me, d)
        SystemManager.OutCommStatus(Me, False)
    End Sub

#End Region

End Class

''' <summary>
''' Marked Serializable so the settings can be written and read as a unit.
''' </summary>
<Serializable()> _
Public Class ClassComCommonSetting
    Public Enabled As Boolean = True
    ''' <summary>
    ''' Default used until a subclass loads or sets another value.
    ''' </summary>
    Public MonitorInterval As Integer = 500
End Class
