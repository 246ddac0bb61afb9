' Provides the shared base for measurement modules attached to a communication module: it holds
' the module's identity, its array of measurement members, its open monitor windows and its
' collection (recording) settings, and leaves device-specific saving, setting transfer and record
' layout to MustOverride members. Settings come in through MeasMemberSetting and SetMeasMember,
' which rebuilds or updates the members and raises UpdateSetting through ExecMainThread. Measured
' values go through SetMeasValue or SetMeasValue_Monitoring to each member and then raise
' UpdateMeasValue. The constructor loads collection settings from a per-module XML file, from an
' INI file, or from defaults, and NextDate may be moved forward from the newest CSV record found
' on disk. Communication always goes through the parent ClassComModule, either at once with the
' caller's channel or on a worker thread that reports back through SendSettingCompleted.
Imports HiDataBase
Imports Brilavel.SmartSite.Lib.ModuleSystem
Imports Brilavel.SmartSite.Data
Imports Brilavel.SmartSite.LibBridge
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.Com.Standard.ModBus
Imports Brilavel.SmartSite.MainObject.ModuleMeasMember
Imports Brilavel.SmartSite.Lib.ModuleValue
Imports Brilavel.SmartSite.Data.ModuleRecord

Partial Public MustInherit Class ClassMeasModule
    Implements SysDefine.IModule, SysDefine.ISaveLoadObject
    Public MustOverride Function SaveFile() As Boolean Implements SysDefine.ISaveLoadObject.SaveFile, SysDefine.IModule.SaveFile
    Public MustOverride Function LoadFile() As Boolean
    Public MustOverride ReadOnly Property InternalID As Long
    Public MustOverride Sub SetInternalID(ByVal id As Long)
    Public MustOverride ReadOnly Property Version As Integer
    Public MustOverride ReadOnly Property ModuleComment() As String Implements SysDefine.IModule.ModuleComment
    Public MustOverride ReadOnly Property IsNeedSendSetting As Boolean

    Public MustOverride Overloads Function SettingCheck(ByVal CommRes As Object, ByVal fToPC As Boolean, ByRef fResultSame As Boolean) As Integer
    Public MustOverride Function GetSettingFromRealModule(ByVal CommRes As Object) As Integer
    Protected MustOverride Function ShowSettingFormFunc() As DialogResult
    Protected MustOverride Sub RemoveFunc()
    Protected MustOverride Sub DisposeFunc()
    ''' <summary>
    ''' SendSetting calls this on both of its paths: directly with the caller's CommRes, or from a
    ''' worker thread with a channel opened by OpenComm and closed right after. There the result is
    ''' logged as OK only when it equals 1, and it is passed on through SendSettingCompleted.
    ''' </summary>
    Protected MustOverride Function FuncSendSetting(ByVal CommRes As Object) As Integer

    Public MustOverride Sub SetRecordSetting(ByVal s As ClassRecordSetting)
    Public MustOverride Function FormatRecMember(ByVal RecData() As Single) As String()
    Public MustOverride ReadOnly Property RecIntervalSec() As Integer
    ''' <summary>
    ''' Must fill MemberList and AttrList in parallel, one attribute per member. Every RecMember*
    ''' property below reads AttrList(i) as the attribute of MemberList(i), so the two lists have to
    ''' stay the same length and order.
    ''' </summary>
    Protected MustOverride Sub GetRecMember(ByVal MemberList As List(Of ClassMeasMember), ByVal AttrList As List(Of EnumRecAttribute), ByVal RecordMode As Integer, Optional ByVal fEnabledOnly As Boolean = True)

#Region " レコードカラムのアトリビュート" '基底部分
    ''' <summary>
    ''' Values run from Any = -1 up to Logic = 5. AttAve through Logic (0..5) are used directly as
    ''' indexes into AttributeCommentStr and AttributeStr, so members must not be reordered without
    ''' reordering both arrays. Any (-1) would be out of range for either array.
    ''' </summary>
    Public Enum EnumRecAttribute As Integer
        Any = -1
        AttAve
        AttMax
        AttMin
        Inst
        Integ
        Logic
    End Enum
    ''' <summary>
    ''' Indexed by EnumRecAttribute value: positions 0..3 carry resource text for AVE, MAX, MIN and
    ''' INST, while Integ and Logic map to empty strings, so those columns get no suffix in
    ''' RecMemberComment.
    ''' </summary>
    Protected Shared AttributeCommentStr() As String = {
        My.Resources.Res_ClassMeasModule.Res_AVE,
        My.Resources.Res_ClassMeasModule.Res_MAX,
        My.Resources.Res_ClassMeasModule.Res_MIN,
        My.Resources.Res_ClassMeasModule.Res_INST, "", ""}            '大型RS-232Cモニタソフトに合わせる
    ''' <summary>
    ''' Indexed by EnumRecAttribute value in the same order as the enum, giving the attribute tag
    ''' that RecMemberAttribute returns for each record column.
    ''' </summary>
    Private Shared AttributeStr() As String = {"AVE", "MAX", "MIN", "INST", "INTEG", "LOGIC"}  'CSVに合わせる
#End Region

#Region " イベント・デリゲート"
    ''' <summary>
    ''' UpdateMeasValue, UpdateSetting, Removing and SendSettingCompleted are raised through
    ''' ExecMainThread by private RaiseEvent* helpers, while MonitorOpend and MonitorClosed are
    ''' raised directly on the thread that opens or disposes the monitor.
    ''' </summary>
    Public Event UpdateMeasValue(ByVal sender As ClassMeasModule)
    Public Event UpdateSetting(ByVal sender As ClassMeasModule, ByVal fMemberChanged As Boolean)
    Public Event Removing(ByVal sender As Object)
    Public Event SendSettingCompleted(ByVal sender As Object, ByVal CommStatus As Integer)
    Public Event MonitorOpend(ByVal sender As ClassMeasModule)
    Public Event MonitorClosed(ByVal sender As ClassMeasModule)
#End Region

#Region " 初期化・終了"
    Protected MyManager As ClassModuleManager
    Protected SystemManager As ClassSystemManager
    Private m_ModuleID As Integer
    Private m_ModuleType As Integer
    Private m_ComModule As ClassComModule
    Private MonitorFormList As ArrayList
    Private debug_comid As Integer

    ''' <summary>
    ''' The order of assignments matters: InitCollectionSetting builds the record-setting file name
    ''' from SystemManager, the parent ClassComModule and the module ID. MyManager, SystemManager,
    ''' m_ModuleID and m_ComModule must therefore all be set before it runs.
    ''' </summary>
    Sub New(ByVal Manager As ClassModuleManager, _
            ByVal arg_ModuleType As Integer, _
            ByVal arg_ModuleID As Integer, _
            ByVal arg_ComModule As ClassComModule, _
            ByVal fNewCreate As Boolean)

        MyManager = Manager
        SystemManager = Manager.GetSystemManager()

        m_ModuleType = arg_ModuleType

        m_ModuleID = arg_ModuleID
        m_ComModule = arg_ComModule

        ' Wrapped with ArrayList.Synchronized because monitors are added and removed from event
        ' handlers. The members below also lock SyncRoot for multi-step access such as
        ' count-then-copy.
        MonitorFormList = ArrayList.Synchronized(New ArrayList())

        ' When fNewCreate is True, only default collection settings are created and no files are
        ' read.
        InitCollectionSetting(fNewCreate)

        debug_comid = m_ComModule.ComID

    End Sub

    Public Sub Dispose()

        ' The subclass cleanup runs first, while the manager, parent and member references are
        ' still set, and only then are they cleared.
        DisposeFunc()

        MyManager = Nothing
        SystemManager = Nothing
        m_ComModule = Nothing
        m_MeasMember = Nothing
        MonitorFormList = Nothing

    End Sub

    Public Sub Remove()

        ' Subscribers get Removing before anything is torn down, so they can still read this
        ' module's state.
        ExecMainThread(New Delegate_ArgumentIsNothing(AddressOf RaiseEventRemoving), True)

        RemoveFunc()

        'xmlを削除(ただし、マップエディタの場合は除く)
        If SystemManager.InMapEditor = False Then
            MyManager.DeleteXmlSettingFile(Me)

            Dim recordSettingfilePath As String = MakeRecordSettingFileName()
            Try
                System.IO.File.Delete(recordSettingfilePath)
            Catch ex As Exception
                ClassLog.OutLog(recordSettingfilePath & ": " & ex.Message, 900)
            End Try
        End If

        ' This runs last, after RemoveFunc and the file deletion. It calls Remove on each member
        ' and then leaves m_MeasMember as Nothing.
        RemoveAllMeasMember()

    End Sub

    Private Sub RaiseEventRemoving()
        RaiseEvent Removing(Me)
    End Sub


#End Region

#Region " Property"
    Public Function GetSystemManager() As ClassSystemManager
        Return SystemManager
    End Function

    ''' <summary>
    ''' ID and ModuleID both return m_ModuleID; ID is the form exposed through SysDefine.IModule.
    ''' </summary>
    Public ReadOnly Property ID() As Integer Implements SysDefine.IModule.ID
        Get
            ID = m_ModuleID
        End Get
    End Property
    Public ReadOnly Property ModuleID() As Integer
        Get
            ModuleID = m_ModuleID
        End Get
    End Property
    ''' <summary>
    ''' The new ID is applied only inside the map editor. Elsewhere the call is ignored without any
    ''' error, so the module ID fixed at construction stays in use.
    ''' </summary>
    Protected Sub SetModuleID(ID As Integer)
        If SystemManager.InMapEditor Then
            m_ModuleID = ID
        End If
    End Sub
    Public ReadOnly Property ComID() As Integer
        Get
            ComID = m_ComModule.ComID
        End Get
    End Property
    Public ReadOnly Property Parent() As ClassComModule
        Get
            Parent = m_ComModule
        End Get
    End Property
    Public ReadOnly Property ModuleType() As Integer Implements SysDefine.IModule.ModuleType
        Get
            ModuleType = m_ModuleType
        End Get
    End Property
    Public ReadOnly Property FullName() As String Implements SysDefine.IModule.FullName, SysDefine.ISaveLoadObject.FullName
        Get
            FullName = Me.GetFullName
        End Get
    End Property
    Public ReadOnly Property ToStringID() As String
        Get
            ToStringID = Me.GetStringID
        End Get
    End Property

    Private Function GetFullName() As String
        ' Produces "model#serial (comment)" from ModuleHelper and ModuleComment. ToStringID below
        ' uses the same first two parts without the comment.
        Return String.Format("{0}#{1} ({2})", ModuleHelper.GetModelName(Me), ModuleHelper.GetSerialName(Me), ModuleComment)
    End Function

    Private Function GetStringID() As String
        Return String.Format("{0}#{1}", ModuleHelper.GetModelName(Me), ModuleHelper.GetSerialName(Me))
    End Function

    'モジュールタイプデフォルト単位
    Public Enum DefaultUnitType
        Normal = 0
        ContainsSub = 1
        ''' <summary>
        ''' Number is defined as Normal, so both have the value 0 and a comparison cannot tell them
        ''' apart.
        ''' </summary>
        Number = Normal     '定数表示(モジュールのデフォルト単位のみ)
    End Enum
    Overridable ReadOnly Property UnitType() As DefaultUnitType
        Get
            Return DefaultUnitType.Normal
        End Get
    End Property

#End Region

#Region " 測定レンジゲットセット"
    '測定レンジ
    Private m_MeasMember() As ClassMeasMember = New ClassMeasMember() {}
    ''' <summary>
    ''' Kept index-aligned with m_MeasMember: SetMeasMember gives member i the clone of element i,
    ''' and the SetPcAlarm* methods edit element i after finding member i by reference.
    ''' </summary>
    Protected MeasMemberSetting() As ClassMeasMemberSetting

    ''' <summary>
    ''' Returns the internal array object itself; copying it to a local variable copies only the
    ''' reference.
    ''' </summary>
    Public ReadOnly Property MeasMember() As ClassMeasMember()
        Get
            Dim m() As ClassMeasMember = m_MeasMember
            Return m
        End Get
    End Property

    ''' <summary>
    ''' Members are rebuilt only when the count changes (compared by upper bound). For example, with
    ''' 3 existing members and 3 settings, the same member objects just receive new settings and
    ''' fMemberChanged stays False. With 4 settings, all old members are removed, 4 new ones are
    ''' created with indexes 0..3, and UpdateSetting reports True. The very first call starts from
    ''' the empty array (upper bound -1), so any non-empty setting array triggers a rebuild.
    ''' </summary>
    Protected Sub SetMeasMember(ByVal MemberSetting() As ClassMeasMemberSetting)
        Dim fMemberChanged As Boolean = False

        If m_MeasMember.GetUpperBound(0) <> MemberSetting.GetUpperBound(0) Then
            Call RemoveAllMeasMember()
            ReDim m_MeasMember(MemberSetting.GetUpperBound(0))
            Dim i As Integer
            For i = 0 To m_MeasMember.GetUpperBound(0)
                m_MeasMember(i) = New ClassMeasMember(i, Me)
            Next
            fMemberChanged = True
        End If
        For i As Integer = 0 To m_MeasMember.GetUpperBound(0)
            ' Each member is given MemberSetting(i).Clone rather than the caller's array element.
            m_MeasMember(i).SetMemberSetting(MemberSetting(i).Clone)
        Next

        ExecMainThread(New Delegate_ArgumentIsBoolean(AddressOf RaiseEventUpdateSetting), fMemberChanged, True)
    End Sub

    Private Sub RaiseEventUpdateSetting(ByVal fMemberChanged As Boolean)
        RaiseEvent UpdateSetting(Me, fMemberChanged)
    End Sub

    Private Sub RemoveAllMeasMember()
        ' Each member's Remove is called before the array reference is dropped.
        For i As Integer = 0 To m_MeasMember.GetUpperBound(0)
            m_MeasMember(i).Remove()
        Next
        m_MeasMember = Nothing
    End Sub
#End Region

    '旧形式の場合
    Public Overridable Sub SetMeasValue(ByVal MeasValue() As Single, Optional ByVal Args As Object = Nothing)
        ' Values are ignored when there is no array or when its length differs from the member
        ' count, so a partial or mismatched frame never reaches the members.
        If MeasValue Is Nothing Then Return
        If MeasValue.GetLength(0) <> m_MeasMember.GetLength(0) Then Return

        For i As Integer = 0 To m_MeasMember.GetUpperBound(0)
            m_MeasMember(i).SetMeasValue(MeasValue(i), SystemManager.IsIntAlarmWatchMode)
        Next
        ExecMainThread(New Delegate_ArgumentIsNothing(AddressOf RaiseEventUpdateMeasValue), False)
    End Sub

    '新形式(表示単位考慮含む)
    Public Overridable Sub SetMeasValue_Monitoring(ByVal DefaultUnitType As DefaultUnitType, ByVal MeasValue() As Single, Optional ByVal Args As Object = Nothing)
        If MeasValue Is Nothing Then Return
        If MeasValue.GetLength(0) <> m_MeasMember.GetLength(0) Then Return

        ' Without Args, a fresh ClassMeasAssmbly is used. If its ssi is Nothing, digit stays 0 and
        ' SuffixName stays " " for every member, but values.Value(i) is still read for each one.
        Dim values As H2300.ClassMeasAssmbly = New H2300.ClassMeasAssmbly()
        If Args IsNot Nothing Then
            values = CType(Args, H2300.ClassMeasAssmbly)
        End If

        Dim SuffixName As String = " "
        Dim digit As Integer

        For i As Integer = 0 To m_MeasMember.GetUpperBound(0)
            If values.ssi IsNot Nothing Then
                ' The digit count is taken from the decimal text of the raw value, not from any
                ' configured setting.
                digit = GetPrecision(MeasValue(i))
                SuffixName = values.ssi(i)
            End If
            m_MeasMember(i).SetMeasValue_Monitoring(MeasValue(i), values.Value(i), SystemManager.IsIntAlarmWatchMode, digit, SuffixName, DefaultUnitType)
        Next
        ExecMainThread(New Delegate_ArgumentIsNothing(AddressOf RaiseEventUpdateMeasValue), False)
    End Sub

    ''' <summary>
    ''' Counts the characters after the first "." in the invariant-culture text. For example, 12.34
    ''' gives "12.34", the dot is at index 2, and the result is 2. A whole value such as 5 gives
    ''' "5", which has no dot, so the result is 0.
    ''' </summary>
    Private Function GetPrecision(ByVal MeasValue As Single) As Integer
        Dim Precision As Integer
        Dim MeasValueS As String = MeasValue.ToString(Globalization.CultureInfo.InvariantCulture)
        Dim index As Integer = MeasValueS.IndexOf(".")
        If index = -1 Then
            Precision = 0
        Else
            Precision = MeasValueS.Substring(index + 1).Length
        End If
        Return Precision
    End Function

    ''' <summary>
    ''' Returns the first index in ExpStringArray whose entry equals subUnit, and 4 when none
    ''' matches.
    ''' </summary>
    Private Function ToSubUnitIndex(ByVal subUnit As String) As Integer
        For index As Integer = 0 To ExpStringArray.GetUpperBound(0)
            If ExpStringArray(index) = subUnit Then
                Return index
            End If
        Next
        Return 4
    End Function


    Private Sub RaiseEventUpdateMeasValue()
        RaiseEvent UpdateMeasValue(Me)
    End Sub

#Region " アラームの上書き"
    Public Sub SetPcAlarmEnabled(ByVal m As ClassMeasMember, ByVal Enabled As Boolean, Optional ByVal fSaveFile As Boolean = True)
        ' The member is found by reference identity, and its index selects the matching
        ' MeasMemberSetting. The whole setting array is then pushed back through SetMeasMember, so
        ' listeners get UpdateSetting. If m is not one of this module's members, nothing changes
        ' and nothing is saved.
        For i As Integer = 0 To MeasMember.GetUpperBound(0)
            If m Is MeasMember(i) Then
                MeasMemberSetting(i).Alarm.Enabled = Enabled
                Call SetMeasMember(MeasMemberSetting)
                If fSaveFile Then
                    Call SaveFile()
                End If
                Exit For
            End If
        Next
    End Sub

    Public Sub SetPcAlarmHiLoValue(ByVal m As ClassMeasMember, ByVal Lo As Single, ByVal Hi As Single)
        For i As Integer = 0 To MeasMember.GetUpperBound(0)
            If m Is MeasMember(i) Then
                With MeasMemberSetting(i).Alarm
                    ' The alarm is disabled only when both limits sit at the float extremes. For
                    ' example, Lo = -FLT_MAX with Hi = 100 keeps it enabled, and Lo = -FLT_MAX
                    ' with Hi = FLT_MAX turns it off. Unlike SetPcAlarmEnabled, this method does
                    ' not call SaveFile.
                    .Enabled = Not (Lo <= -FLT_MAX AndAlso Hi >= FLT_MAX)
                    .LoValue = Lo
                    .HiValue = Hi
                End With
                Call SetMeasMember(MeasMemberSetting)
                Exit For
            End If
        Next
    End Sub

    Public Sub SetPcAlarmFilter(ByVal f As Integer)
        ' The same filter width is applied to every member's PC alarm, and the result is then
        ' pushed to the members and saved.
        For Each m As ClassMeasMemberSetting In MeasMemberSetting
            m.Alarm.FilterWidth = f
        Next
        Call SetMeasMember(MeasMemberSetting)
        Call SaveFile()
    End Sub


    Public Sub CopyIntAlarmToPCAlarm()
        For Each m As ClassMeasMemberSetting In MeasMemberSetting
            ' Only members whose internal alarm is enabled are copied; for them the PC alarm ends
            ' up enabled with the same limits and filter width. Members with the internal alarm
            ' off keep their PC alarm settings untouched.
            If m.IntAlarm.Enabled Then
                With m.IntAlarm
                    m.Alarm.Enabled = .Enabled
                    m.Alarm.HiValue = .HiValue
                    m.Alarm.LoValue = .LoValue
                    m.Alarm.FilterWidth = .FilterWidth
                End With
            End If
        Next
        Call SetMeasMember(MeasMemberSetting)
        Call SaveFile()
    End Sub
#End Region

#Region " フォームの表示"
    Public Function ShowSettingForm() As DialogResult Implements SysDefine.IModule.ShowSettingForm
        Return ShowSettingFormFunc()
    End Function

    Public ReadOnly Property MonitorFormCount() As Integer
        Get
            ' Locks SyncRoot to match the other monitor-list accesses.
            SyncLock MonitorFormList.SyncRoot
                Return MonitorFormList.Count
            End SyncLock
        End Get
    End Property

    Public Function GetMonitorFormList() As List(Of Object)
        Dim result As New List(Of Object)()
        ' Returns a new list, so callers can iterate it while monitors open or close.
        For Each form In MonitorFormList
            result.Add(form)
        Next
        Return result
    End Function

    Public Sub ShowMonitor(Optional ByVal LayoutData As MonitorSave = Nothing)

        Dim i As Integer
        ' After this loop, i is the index of the first enabled member, or UpperBound + 1 when none
        ' is enabled. That includes the empty case, where -1 + 1 = 0 and the loop body never runs.
        For i = 0 To MeasMember.GetUpperBound(0)
            If MeasMember(i).Enabled Then
                Exit For
            End If
        Next

        ' With no enabled members, a monitor opens only when LayoutData is supplied; otherwise the
        ' user gets a message box and nothing is created.
        If i = MeasMember.GetUpperBound(0) + 1 Then
            If LayoutData Is Nothing Then
                AppMsgBox(Me.FullName & vbCrLf & vbCrLf & My.Resources.Res_ClassMeasModule.Res_LayoutDataNothing, MsgBoxStyle.OkOnly)
                Exit Sub
            End If
        End If

        ' ClassBridge may return Nothing, in which case nothing is added and no event is raised.
        Dim MonitorForm As UserControl = ClassBridge.CreateMonitorWindow(Me, LayoutData)

        If MonitorForm IsNot Nothing Then
            SystemManager.LayoutOwnerControl.Controls.Add(MonitorForm)
            SyncLock MonitorFormList.SyncRoot
                MonitorFormList.Add(MonitorForm)
            End SyncLock

            ' Disposed is the close signal: MonitorForm_Closed removes the control from the list
            ' and unhooks this handler.
            AddHandler MonitorForm.Disposed, AddressOf MonitorForm_Closed

            MonitorForm.Show()
            MonitorForm.Refresh()

            ' MonitorOpend is raised only when this is the first open monitor, pairing with
            ' MonitorClosed when the count falls back to 0.
            If MonitorFormCount = 1 Then
                RaiseEvent MonitorOpend(Me)
            End If
        End If
    End Sub


    Public Sub CloseMonitor()
        ' The array is sized from the count before taking the lock; with no monitors this is an
        ' empty array and nothing is disposed.
        Dim UcArray(MonitorFormCount - 1) As UserControl
        Dim i As Integer

        ' Controls are copied out under the lock, and Dispose is called only after it is released.
        ' Each Dispose fires MonitorForm_Closed, which takes the same lock and removes the control
        ' from MonitorFormList, so disposing while iterating the list would change it under the
        ' loop.
        SyncLock MonitorFormList.SyncRoot
            For i = 0 To MonitorFormList.Count - 1
                UcArray(i) = CType(MonitorFormList(i), UserControl)
            Next
        End SyncLock

        For i = 0 To UcArray.GetUpperBound(0)
            UcArray(i).Dispose()
        Next
    End Sub

    Private Sub MonitorForm_Closed(ByVal sender As Object, ByVal e As EventArgs)
        Dim Uc As UserControl = CType(sender, UserControl)

        ' The handler is unhooked before the list entry is removed, so a control never calls back
        ' here a second time.
        RemoveHandler Uc.Disposed, AddressOf MonitorForm_Closed

        SyncLock MonitorFormList.SyncRoot
            MonitorFormList.Remove(Uc)
        End SyncLock

        If MonitorFormCount = 0 Then RaiseEvent MonitorClosed(Me)
    End Sub
#End Region

#Region " 通信"
    ''' <summary>
    ''' All communication helpers forward to the parent ClassComModule; this class keeps no channel
    ''' state of its own.
    ''' </summary>
    Protected Function OpenComm(ByVal CallBackDelegate As ClassComModule.DelegateCommCompleted) As Object
        Return Parent.OpenComm(CallBackDelegate)
    End Function

    Protected Sub CloseComm(ByVal CommRes As Object)
        Parent.CloseComm(CommRes)
    End Sub

    Protected Function Send(ByVal CommRes As Object, ByVal Args As Object) As Integer
        Send = Parent.Send(CommRes, Args)
    End Function

    Protected Function GetRecvArgs(ByVal CommRes As Object) As Object
        GetRecvArgs = Parent.GetRecvArgs(CommRes)
    End Function
#End Region

#Region " 設定書き込み"
    Public Function SendSetting(Optional ByVal CommRes As Object = Nothing) As Integer
        ' With a caller-supplied channel, the send runs on the caller's thread and returns
        ' FuncSendSetting's result. Without one, a worker thread is started and 0 is returned at
        ' once, so the real status then arrives only through SendSettingCompleted.
        If CommRes IsNot Nothing Then
            Return FuncSendSetting(CommRes)
        Else
            Dim thread As Threading.Thread = New Threading.Thread(AddressOf ThreadSendSetting)
            thread.Start()
            Return 0
        End If
    End Function

    Private Sub ThreadSendSetting()
        Dim fStatus As Integer
        Dim CommRes As Object
        ' The worker opens its own channel with no completion callback and closes it right after
        ' the send, whatever the status.
        CommRes = OpenComm(Nothing)
        fStatus = FuncSendSetting(CommRes)
        CloseComm(CommRes)
        ' The download is logged as OK only when fStatus equals 1; any other value is logged as
        ' NG.
        ClassLogEx.OutLog(ClassLogData.Create( _
            KindItem.DownloadSetting, _
            ModuleLogEx.Res_LogDLSettingWindow, _
            "", _
            Me, _
            IIf(fStatus = 1, ModuleLogEx.Res_LogStrOK, ModuleLogEx.Res_LogStrNG), _
            ""))
        ExecMainThread(New Delegate_ArgumentIsInteger(AddressOf RaiseEventSendSettingCompleted), fStatus, False)
    End Sub

    Private Sub RaiseEventSendSettingCompleted(ByVal CommStatus As Integer)
        RaiseEvent SendSettingCompleted(Me, CommStatus)
    End Sub
#End Region

#Region " レコード"
    Private Function MakeRecordSettingFileName() As String
        ' Builds "R" + server ID + "_" + com ID + "_" + module ID, each as three digits, under the
        ' record-setting path. For example, server 1, com 2 and module 3 give "R001_002_003.xml".
        ' The "_000" format emits the underscore as a literal.
        Return SystemManager.GetRecordSettingPath(True) + _
                "R" & Parent.ParentServer.ID.ToString("000") & _
                Parent.ID.ToString("_000") & _
                ID.ToString("_000") & _
                    ".xml"
    End Function
    '----------------------------------------------------------------------------------
    'コレクション設定の取得/設定
    Dim CollectionSetting As ClassCollectionSetting
    '取得
    Public Function GetCollectionSetting() As ClassCollectionSetting
        ' Callers get a Clone, so the instance held in CollectionSetting is not returned to them.
        Return CollectionSetting.Clone()
    End Function
    '設定
    Public Sub SetCollectionSetting(c As ClassCollectionSetting)
        ' The passed object itself becomes the stored setting and is written to the record-setting
        ' XML at once.
        CollectionSetting = c
        ObjectSerialize(MakeRecordSettingFileName(), c, True)
    End Sub
    Public Sub SaveCollectionSetting()
        ObjectSerialize(MakeRecordSettingFileName(), CollectionSetting, True)
    End Sub
    'コレクション設定の初期化
    Private Sub InitCollectionSetting(fNewCreate As Boolean)

        ' Defaults are in place before any file is read, so every return path below leaves a
        ' usable, non-Nothing setting.
        CollectionSetting = New ClassCollectionSetting()

        If fNewCreate Then Exit Sub 'xml自体がないので初期化する

        Dim fn = MakeRecordSettingFileName()
        If System.IO.File.Exists(fn) Then

            '設定ファイルがある場合、コレクション設定(開始時刻と終了時刻、間隔)を取得
            Dim ver As Integer
            ' ver receives the stored format version. A Nothing result keeps the default settings,
            ' but the recording check below still runs.
            Dim ob = ObjectDeserialize(fn, CollectionSetting.GetType(), ver)
            If Not ob Is Nothing Then
                CollectionSetting = ob
                ' From version 2 on, NextDate may be moved forward to the next interval boundary
                ' after the newest CSV record found on disk, but never backward.
                If ver >= 2 Then
                    Dim latestNextDate As DateTime = GetNextDate(fn)
                    If latestNextDate > CollectionSetting.NextDate Then
                        CollectionSetting.NextDate = latestNextDate
                    End If
                End If
            End If

            ' When the system is not recording, the module is marked as not recording whatever the
            ' file says, and the legacy INI fallback is skipped.
            If Not SystemManager.IsRecording Then
                '止まっている場合はすべて設定してリターン
                CollectionSetting.Recording = False
                Return
            End If

            'Iniファイルが検出された場合の特別処理
        ElseIf SystemManager.IsRecording Then
            ' v2.00互換 次の記録時刻を復旧する.
            Dim path1 As String = SystemManager.GetRecordSettingPath(True) &
                "R" & Parent.ComID.ToString("0000") & "_" & ID.ToString("0000") & ".ini"

            If System.IO.File.Exists(path1) Then
                Dim fno1 As Integer = FreeFile()
                Try
                    FileOpen(fno1, path1, OpenMode.Input)
                    With CollectionSetting
                        Dim unusedInt As Integer
                        ' Fields are read in the fixed file order StartDate, NextDate, two
                        ' integers that are discarded, IntervalSec and Recording. A read error
                        ' shows a message box and keeps whatever fields were already filled.
                        Input(fno1, .StartDate)
                        Input(fno1, .NextDate)
                        Input(fno1, unusedInt) 'CommStatus
                        Input(fno1, unusedInt) 's.CommStartTime
                        Input(fno1, .IntervalSec)
                        Input(fno1, .Recording)
                    End With
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                Finally
                    ' The file handle is released on both the success and the error path before
                    ' the settings are migrated.
                    FileClose(fno1)
                End Try

                'コレクション設定をINIファイルからプレコード設定ファイルに引き継ぐ
                ObjectSerialize(fn, CollectionSetting, True)
            End If
        End If

    End Sub

#Region "Nextdate復元修正"
    '※現状使用していません
    Private Function GetClosestInterval(ByVal IntervalSec As Integer) As DateTime
        ' Rounds the current H2300 time up to the next multiple of IntervalSec, using the same
        ' formula as the overload below.
        Return H2300.ToDate(((H2300.To2300Time(DateTime.Now) \ IntervalSec) + 1) * IntervalSec)
    End Function

    Private Function GetClosestInterval(ByVal IntervalSec As Integer, latestTime As Integer) As DateTime
        ' Integer division plus one always yields a boundary strictly after latestTime. For
        ' example, latestTime 3650 with interval 600 gives 3650 \ 600 = 6, then 7 * 600 = 4200; an
        ' exact boundary of 3600 also gives 4200. An interval of 0 throws, which GetNextDate's Try
        ' turns into a message box.
        Return H2300.ToDate(((latestTime \ IntervalSec) + 1) * IntervalSec)
    End Function

    Private Function Get2300TimeFromYxxFolder(ByVal strPath As String, Optional ByVal fAtTime0 As Boolean = True) As Integer
        ' The year is read from characters 1–4 of the last path segment and the month from
        ' characters 6–7; -1 is returned for an empty name or any component below 1.
        Dim folderName As String = GetFileName(strPath)
        If folderName = "" Then
            Return -1
        End If

        Dim iY As Integer = 0
        Dim iM As Integer = 0
        Dim iD As Integer = 0

        iY = GetYearFromFolderName(folderName)
        iM = GetMonthFromFolderName(folderName)

        If iY < 1 OrElse iM < 1 OrElse iD < 1 Then
            Return -1
        End If

        Return To2300TimeFromYYMMDD(iY, iM, iD, True)
    End Function

    Private Function GetYearFromFolderName(ByVal folderName As String) As Integer
        Try
            ' Characters 1–4 of the folder name, after the leading letter. A name that is too
            ' short or not numeric gives -1 instead of throwing.
            Return CInt(folderName.Substring(1, 4))
        Catch ex As Exception
            Return -1
        End Try
    End Function

    Private Function GetMonthFromFolderName(ByVal folderName As String) As Integer
        Try
            ' Characters 6–7, after the underscore that follows the year; a parse or length
            ' failure gives -1.
            Return CInt(folderName.Substring(6, 2))
        Catch ex As Exception
            Return -1
        End Try
    End Function

    Private Function getDayFromFileName(ByVal fileName As String) As Integer
        Try
            ' Characters 1–2 of the CSV file name give the day; a failure gives -1.
            Return CInt(fileName.Substring(1, 2))
        Catch ex As Exception
            Return -1
        End Try
    End Function

    Private Function GetLatestTimeStamp(ByVal dirPath As String, ByVal filePath As String) As DateTime
        Dim iY As Integer = GetYearFromFolderName(GetFileName(dirPath))
        Dim iM As Integer = GetMonthFromFolderName(GetFileName(dirPath))
        Dim iD As Integer = getDayFromFileName(GetFileName(filePath))
        ' The whole file is read to find the last line. Its first comma-separated field is parsed
        ' as hh:mm:ss, for example "12:34:56,..." gives 12, 34, 56, and combined with the folder's
        ' year and month and the file's day. An empty file leaves lastString as "", so CInt
        ' throws, and GetNextDate's Try catches it.
        Dim fs As System.IO.StreamReader = New System.IO.StreamReader(filePath)
        Dim i As Integer
        Dim lastString As String = ""
        While fs.Peek() >= 0
            lastString = fs.ReadLine()
            i = i + 1
        End While
        fs.Close()
        Dim time As String() = lastString.Split(",")(0).Split(":")
        Return New DateTime(iY, iM, iD, CInt(time(0)), CInt(time(1)), CInt(time(2)))
    End Function

    Private Function To2300TimeFromYYMMDD(ByVal Y As Integer, ByVal M As Integer, ByVal D As Integer, Optional ByVal fAtTime0 As Boolean = True) As Integer
        Dim iH As Integer = 0
        Dim iM As Integer = 0
        Dim [iS] As Integer = 0

        If Not fAtTime0 Then
            iH = 23
            iM = 59
            [iS] = 59
        End If

        ' Returns whole seconds from the fixed epoch DateTime in this call to the given day, at
        ' 00:00:00 or at 23:59:59 when fAtTime0 is False. For example, the day after the epoch
        ' gives 86400, or 86400 + 86399 = 172799 at end of day.
        Return DateDiff(DateInterval.Second, _
            New DateTime(2000, 1, 1, 0, 0, 0), _
            New DateTime(Y, M, D, iH, iM, [iS])
        )
    End Function

    Private Function GetFileName(ByVal strPath As String) As String
        ' Splits on backslash only. "C:\a\b.xml" gives "b.xml", while a bare name with no
        ' backslash gives "" because fewer than two parts come out.
        Dim strSplit As String() = Split(strPath, "\")
        If strSplit.Length < 2 Then
            Return ""
        End If
        Return strSplit(strSplit.Length - 1)
    End Function

    Private Function getCsvName(ByVal xmlName As String) As String
        ' Turns a record-setting XML name into the CSV suffix. For example, "R001_002_003.xml"
        ' becomes parts R001, 002, 003. Numeric parts below 100 are reformatted to two digits (002
        ' to 02, 003 to 03), and the result is "02_03.csv", so the server part is dropped. A
        ' non-numeric part makes CInt throw.
        Dim nameArr As String() = xmlName.Replace(".xml", "").Split("_")
        For i As Integer = 1 To nameArr.Length - 1        '年月日以降が1桁の場合、2桁にする
            If CInt(nameArr(i)) < 100 Then
                nameArr(i) = CInt(nameArr(i)).ToString("00")
            End If
        Next
        Return nameArr(1) + "_" + nameArr(2) + ".csv"
    End Function

    Private Function GetNextDate(xmlFilePath As String) As DateTime 'フォルダ、ファイル内の一番新しい時間
        If String.IsNullOrEmpty(xmlFilePath) Then
            Return DateTime.MinValue
        End If

        Dim recordSetting As ClassRecordSetting
        Try
            ' A failure to read the record settings is shown in a message box, and Nothing is
            ' returned, which for DateTime is DateTime.MinValue, the same value as the other early
            ' exits.
            recordSetting = SystemManager.GetRecordManager.GetSetting()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Return Nothing
        End Try

        If recordSetting Is Nothing Then
            Return DateTime.MinValue
        End If

        Dim basePath As String = System.IO.Path.Combine(recordSetting.Setting.ProjectPath, recordSetting.Setting.ProjectName)
        If String.IsNullOrEmpty(basePath) Then
            Return DateTime.MinValue
        End If


        If Not System.IO.Directory.Exists(basePath) Then
            Return DateTime.MinValue
        End If
        ' Only top-level folders matching Y????_?? are considered; after the ascending sort, the
        ' last entry is the greatest name.
        Dim dirs As String() = System.IO.Directory.GetDirectories(basePath, "Y????_??", System.IO.SearchOption.TopDirectoryOnly)
        If dirs.Length = 0 Then
            Return DateTime.MinValue
        End If

        System.Array.Sort(dirs)

        Dim searchFileName As String = getCsvName(GetFileName(xmlFilePath))
        Dim searchDir As String = ""
        Dim files As String() = Nothing
        Dim file As String = Nothing

        ' Folders are walked from the greatest name down, stopping at the first one containing a
        ' file that matches *D*_ plus the CSV suffix. Within that folder the greatest file name is
        ' taken, so searchDir and file always refer to the same folder.
        For i As Integer = 1 To dirs.Length
            searchDir = dirs(dirs.Length - i)
            files = System.IO.Directory.GetFiles(searchDir, "*D*_" + searchFileName)
            If files.Length <> 0 Then
                System.Array.Sort(files)
                file = files(files.Length - 1)
                Exit For
            End If
        Next

        If String.IsNullOrEmpty(file) Then
            Return DateTime.MinValue
        End If

        Try
            ' The last record's time is converted to H2300 time and rounded up to the next
            ' IntervalSec boundary. Any parse or division failure shows a message box and returns
            ' DateTime.MinValue through Nothing.
            Dim latestTIme As Integer = H2300.To2300Time(GetLatestTimeStamp(searchDir, file))
            Return GetClosestInterval(CollectionSetting.IntervalSec, latestTIme)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Return Nothing
        End Try
    End Function
#End Region

    '記録実行するモジュールタイプか否を返します.
    '主にレコーダモジュールで偽となります.
    Public Overridable Function IsMeasRecordModule() As Boolean
        Return True
    End Function

    'レコード設定が当該モジュールで実行可能かを返します.
    'HiMeasRecordの使用可否などで使います.
    Public Overridable Function CheckRecord(ByVal s As ClassRecordSetting, ByRef msg As String) As Boolean
        Return True
    End Function

    '記録中か否か
    Public Function IsRecording() As Boolean
        ' Reflects the stored collection setting, which InitCollectionSetting forces to False
        ' whenever the system was not recording at load time.
        Return CollectionSetting.Recording
    End Function

    '記録開始/終了時刻の取得
    Public ReadOnly Property RecordStartDate() As DateTime
        Get
            Return Me.CollectionSetting.StartDate
        End Get
    End Property
    Public ReadOnly Property RecordNextDate() As DateTime
        Get
            Return Me.CollectionSetting.NextDate
        End Get
    End Property
    Public ReadOnly Property RecordCompletedDate() As DateTime
        Get
            With CollectionSetting
                ' NextDate minus one interval; for example, an IntervalSec of 60 gives the moment
                ' one minute before the next scheduled record.
                Return .NextDate.AddSeconds(-.IntervalSec)
            End With
        End Get
    End Property


#End Region


#Region " Alarm関連"
    Public Function IsIntAlarmEnabled() As Boolean
        ' True as soon as any member has its internal alarm enabled; an empty member array gives
        ' False.
        For i As Integer = 0 To MeasMember.GetUpperBound(0)
            If MeasMember(i).IntAlarmEnabled Then
                Return True
            End If
        Next
        Return False
    End Function

#End Region


#Region "機能を記録カラムに定義、取得"
    '機能
    Enum BackupIndex
        Nomal    'デフォルト
        Same     'ディレクトリ名と内部IDが一致
        Prev     '内部ID一致でディレクトリ名不一致
        Initial  'その他 
        Fail     'その他 
    End Enum

    '記録および計算モジュール用
    Friend Sub GetRecMemberForCalcModule(ByVal MemberList As List(Of ClassMeasMember), ByVal AttrList As List(Of EnumRecAttribute), ByVal RecordMode As Integer)
        ' Passes no fEnabledOnly, so the default True applies.
        GetRecMember(MemberList, AttrList, RecordMode)
    End Sub

    'ClassMeasRecordとClassMeasModuleの機能
    Public ReadOnly Property RecMember(Optional ByVal RecordMode As Integer = -1) As ClassMeasMember()
        Get
            ' Every RecMember* property calls GetRecMember again instead of caching, so each call
            ' reflects the current member settings. RecordMode -1 is passed through unchanged when
            ' no mode is given.
            Dim MemberList As New List(Of ClassMeasMember)()
            Dim AttrList As New List(Of EnumRecAttribute)()
            GetRecMember(MemberList, AttrList, RecordMode)
            Return MemberList.ToArray()
        End Get
    End Property
    Public ReadOnly Property RecMemberCount(Optional ByVal RecordMode As Integer = -1) As Integer
        Get
            ' Builds the full member array just to take its length.
            Return RecMember(RecordMode).GetLength(0)
        End Get
    End Property
    Public ReadOnly Property RecMemberDgtExpIndex(Optional ByVal RecordMode As Integer = -1) As Integer()
        Get
            Dim MemberList As New List(Of ClassMeasMember)()
            Dim AttrList As New List(Of EnumRecAttribute)()
            GetRecMember(MemberList, AttrList, RecordMode)
            Dim idxList(MemberList.Count - 1) As Integer
            For i As Integer = 0 To MemberList.Count - 1
                idxList(i) = MemberList(i).DgtExpIndex
            Next
            Return idxList
        End Get
    End Property
    Public ReadOnly Property RecMemberDigitNumber(Optional ByVal RecordMode As Integer = -1) As Integer()
        Get
            Dim MemberList As New List(Of ClassMeasMember)()
            Dim AttrList As New List(Of EnumRecAttribute)()
            GetRecMember(MemberList, AttrList, RecordMode)
            Dim idxList(MemberList.Count - 1) As Integer
            For i As Integer = 0 To MemberList.Count - 1
                ' Logic members always report 0 digits, whatever their DigitNumber holds.
                If MemberList(i).IsLogic Then
                    idxList(i) = 0
                Else
                    idxList(i) = MemberList(i).DigitNumber
                End If
            Next
            Return idxList
        End Get
    End Property
    Public ReadOnly Property RecMemberUnit(Optional ByVal RecordMode As Integer = -1) As String()
        Get
            Dim MemberList As New List(Of ClassMeasMember)()
            Dim AttrList As New List(Of EnumRecAttribute)()
            GetRecMember(MemberList, AttrList, RecordMode)
            Dim unitList(MemberList.Count - 1) As String
            For i As Integer = 0 To MemberList.Count - 1
                unitList(i) = MemberList(i).Unit
            Next
            Return unitList
        End Get
    End Property
    Public ReadOnly Property RecMemberUnitWithoutExp(Optional ByVal RecordMode As Integer = -1) As String()
        Get
            Dim MemberList As New List(Of ClassMeasMember)()
            Dim AttrList As New List(Of EnumRecAttribute)()
            GetRecMember(MemberList, AttrList, RecordMode)
            Dim unitList(MemberList.Count - 1) As String
            For i As Integer = 0 To MemberList.Count - 1
                unitList(i) = MemberList(i).UnitWithoutExp
            Next
            Return unitList
        End Get
    End Property
    Public Overridable ReadOnly Property RecMemberComment(Optional ByVal RecordMode As Integer = -1) As String()
        Get
            Dim MemberList As New List(Of ClassMeasMember)()
            Dim AttrList As New List(Of EnumRecAttribute)()
            GetRecMember(MemberList, AttrList, RecordMode)
            Dim commentList(MemberList.Count - 1) As String
            For i As Integer = 0 To MemberList.Count - 1
                ' The member comment gets the attribute's display suffix from AttributeCommentStr.
                ' Integ and Logic columns get an empty suffix, so their text is the comment alone.
                commentList(i) = MemberList(i).Comment & AttributeCommentStr(AttrList(i))
            Next
            Return commentList
        End Get
    End Property
    Public ReadOnly Property RecMemberAttribute(Optional ByVal RecordMode As Integer = -1) As String()
        Get
            Dim MemberList As New List(Of ClassMeasMember)()
            Dim AttrList As New List(Of EnumRecAttribute)()
            GetRecMember(MemberList, AttrList, RecordMode)
            Dim attrList2(MemberList.Count - 1) As String
            For i As Integer = 0 To MemberList.Count - 1
                ' The attribute tag comes from AttributeStr, using the same index order as
                ' EnumRecAttribute.
                attrList2(i) = AttributeStr(AttrList(i))
            Next
            Return attrList2
        End Get
    End Property

    '記録表示設定の取得
    Public ReadOnly Property RecDgtSetting() As ClassDispSetting
        Get
            ' The three lists come from three separate GetRecMember calls; they line up index by
            ' index only as long as the members do not change between those calls.
            Return New ClassDispSetting() With {
                .ComID = Me.ComID,
                .ModuleID = Me.ModuleID,
                .ModuleComment = Me.ModuleComment,
                .CHComment = New List(Of String)(Me.RecMemberComment()),
                .DgtNum = New List(Of Integer)(Me.RecMemberDigitNumber()),
                .DgtExpIndex = New List(Of Integer)(Me.RecMemberDgtExpIndex())
            }
        End Get
    End Property

#End Region

#Region " ステータス制御(通信エラー検出))"
    '□モジュールの切断を検出する機能(通信系アドインに影響を与えない)
    Private fNotExist As Boolean '不在状態ならTrue
    ''' <summary>
    ''' Holds the time of the last successful read. It starts as Nothing (DateTime.MinValue) until
    ''' InitModuleStatus or the first SetModuleStatus call sets it.
    ''' </summary>
    Private LastExistDate As DateTime '測定値ゲット最新時刻を記憶
    Public Sub InitModuleStatus()
        Me.fNotExist = False
        Me.LastExistDate = Now
    End Sub
    ''' <summary>
    ''' Ignored in the map editor. The first call with an unset LastExistDate only records the
    ''' current time. A success clears the absent state, notifying the alarm manager and status
    ''' output only on a real change, and refreshes the timestamp. A failure marks the module absent
    ''' only once, after CommErrorFilterWidth seconds without success. For example, with width 30
    ''' and the last success at t, failures at t+29 change nothing, and a failure at t+30 flags it
    ''' once.
    ''' </summary>
    Public Sub SetModuleStatus(ByVal fExist As Boolean)
        If SystemManager.InMapEditor Then Return
        If LastExistDate = Nothing Then
            LastExistDate = Now
            Return
        End If
        If fExist Then
            If Me.fNotExist Then
                Me.fNotExist = False
                SystemManager.GetAlarmManager.AlarmMeasExist(Me)
                SystemManager.OutMeasModuleStatus(Me, True)
            End If
            Me.LastExistDate = Now
        Else
            If Not fNotExist AndAlso DateDiff(DateInterval.Second, LastExistDate, Now) >= SystemManager.CommErrorFilterWidth Then
                Me.fNotExist = True
                SystemManager.GetAlarmManager.AlarmMeasNotExist(Me)
                SystemManager.OutMeasModuleStatus(Me, False)
            End If
        End If
    End Sub
    Public ReadOnly Property IsExist() As Boolean
        Get
            Return Not Me.fNotExist
        End Get
    End Property
#End Region

#Region "モニタ　デバッグ"
    Private MonDebug As Integer
    Public Property MonitorDebugMode() As Integer
        Get
            Return Me.MonDebug
        End Get
        Set(ByVal Value As Integer)
            Me.MonDebug = Value
        End Set
    End Property
#End Region

#Region "共通機能群へのアクセス(ActualSettings等が保存されたオブジェクト)"
    Public Sub GetSettings(ByRef r As H2300.ClassRecord, ByRef l As Module230x.ClassLowPower, ByRef m() As ClassMeasMemberSetting)
        ' Each listed concrete type is tested in turn; a module matching none of them leaves r, l
        ' and m as the caller passed them.
        If TypeOf Me Is Class_PW3360 Then CType(Me, Class_PW3360).GetSetting(r, l, m)
        If TypeOf Me Is Class_PW3365 Then CType(Me, Class_PW3365).GetSetting(r, l, m)
        If TypeOf Me Is Class_PQ3100 Then CType(Me, Class_PQ3100).GetSetting(r, l, m)
        If TypeOf Me Is Class_LR8400 Then CType(Me, Class_LR8400).GetSetting(r, l, m)
        If TypeOf Me Is Class_LR8401 Then CType(Me, Class_LR8401).GetSetting(r, l, m)
        If TypeOf Me Is Class_LR8402 Then CType(Me, Class_LR8402).GetSetting(r, l, m)
        If TypeOf Me Is Class_LR8410 Then CType(Me, Class_LR8410).GetSetting(r, l, m)
        If TypeOf Me Is Class_LR8416 Then CType(Me, Class_LR8416).GetSetting(r, l, m)
        If TypeOf Me Is Class_LR8450 Then CType(Me, Class_LR8450).GetSetting(r, l, m)
        If TypeOf Me Is Class_PW3390 Then CType(Me, Class_PW3390).GetSetting(r, l, m)
        If TypeOf Me Is Class_3390 Then CType(Me, Class_3390).GetSetting(r, l, m)
        If TypeOf Me Is Class_PW6001 Then CType(Me, Class_PW6001).GetSetting(r, l, m)
        If TypeOf Me Is Class_PQ3198 Then CType(Me, Class_PQ3198).GetSetting(r, l, m)
        If TypeOf Me Is Class_MR6000 Then CType(Me, Class_MR6000).GetSetting(r, l, m)
        If TypeOf Me Is Class_MR8875 Then CType(Me, Class_MR8875).GetSetting(r, l, m)
    End Sub
    Public Sub SetSettings(ByVal r As H2300.ClassRecord, ByVal l As Module230x.ClassLowPower, ByVal m() As ClassMeasMemberSetting, ByVal _ModuleID As Integer)
        ' Uses the same type list as GetSettings; for any other module type the call does nothing.
        If TypeOf Me Is Class_PW3360 Then CType(Me, Class_PW3360).SetSetting(r, l, m, _ModuleID)
        If TypeOf Me Is Class_PW3365 Then CType(Me, Class_PW3365).SetSetting(r, l, m, _ModuleID)
        If TypeOf Me Is Class_PQ3100 Then CType(Me, Class_PQ3100).SetSetting(r, l, m, _ModuleID)
        If TypeOf Me Is Class_LR8400 Then CType(Me, Class_LR8400).SetSetting(r, l, m, _ModuleID)
        If TypeOf Me Is Class_LR8401 Then CType(Me, Class_LR8401).SetSetting(r, l, m, _ModuleID)
        If TypeOf Me Is Class_LR8402 Then CType(Me, Class_LR8402).SetSetting(r, l, m, _ModuleID)
        If TypeOf Me Is Class_LR8410 Then CType(Me, Class_LR8410).SetSetting(r, l, m, _ModuleID)
        If TypeOf Me Is Class_LR8416 Then CType(Me, Class_LR8416).SetSetting(r, l, m, _ModuleID)
        If TypeOf Me Is Class_LR8450 Then CType(Me, Class_LR8450).SetSetting(r, l, m, _ModuleID)
        If TypeOf Me Is Class_PW3390 Then CType(Me, Class_PW3390).SetSetting(r, l, m, _ModuleID)
        If TypeOf Me Is Class_3390 Then CType(Me, Class_3390).SetSetting(r, l, m, _ModuleID)
        If TypeOf Me Is Class_PW6001 Then CType(Me, Class_PW6001).SetSetting(r, l, m, _ModuleID)
        If TypeOf Me Is Class_PQ3198 Then CType(Me, Class_PQ3198).SetSetting(r, l, m, _ModuleID)
        If TypeOf Me Is Class_MR6000 Then CType(Me, Class_MR6000).SetSetting(r, l, m, _ModuleID)
        If TypeOf Me Is Class_MR8875 Then CType(Me, Class_MR8875).SetSetting(r, l, m, _ModuleID)
    End Sub
#End Region

End Class
