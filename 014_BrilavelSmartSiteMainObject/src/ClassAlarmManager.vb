' Keeps the live list of unfinished alarms raised by measurement members, communication modules,
' module presence checks and waveform triggers. It records each occurrence, recovery, recognition
' and comment in one XML log file per day, and drives alarm sounds, 2342 channel outputs and
' optional event text files. Member and module events, and public calls from the rest of the
' system, change AlarmList and append clones to four queues; a 500 ms UI timer turns those queues
' into the public events, removes stale entries and re-raises alarms recognized long ago. An entry
' stays in AlarmList until it is both recovered and recognized, where Date.MinValue means still
' pending and Date.FromOADate(0) means not applicable, shown as "-" in CSV output. Log writes go
' through a one-day in-memory cache that is written out at most every 60 seconds, or when another
' day is read or the cache is cleared, and the CSV export reads back the same daily files.
Imports Brilavel.SmartSite.Data
Imports Brilavel.SmartSite.Lib.ModuleSystem
Imports Brilavel.SmartSite.Lib.ModuleValue
Imports Brilavel.SmartSite.Lib.ModuleString
Imports Brilavel.SmartSite.Lib.FormInformation


''' <summary>
''' Owns AlarmList and the daily alarm log files; it is created with the system manager and must be
''' disposed to unhook member events, stop the timer and write out the cache.
''' </summary>
Public Class ClassAlarmManager
    Implements IDisposable, IFileOutListCSV

    'サウンド再生
    Private Enum SoundType
        ''' <summary>
        ''' Selects which sound AlarmSoundOn starts or which stop rule AlarmSoundOff applies;
        ''' ForceOff, like None, simply stops playback.
        ''' </summary>
        None
        Alarm
        ComError
        ForceOff
    End Enum

    'キュー書き込みタイプ
    Private Enum WriteType
        ''' <summary>
        ''' Chooses how WriteAlarm changes the day's log: Occur inserts a new entry and fails on a
        ''' duplicate, Remove deletes one, and the other three replace the matching stored entry in
        ''' place.
        ''' </summary>
        Occur
        Recovery
        Recognized
        Comment
        Remove
    End Enum

    Public Enum EnumAlarmStatus
        ''' <summary>
        ''' Returned by GetAlarmStatus and GetErrorStatus as a bit combination: Occur (1) and
        ''' UnRecognizing (2) are ORed, so 3 means the alarm is still active and not yet recognized.
        ''' </summary>
        Normal = 0
        Occur = 1
        UnRecognizing = 2
    End Enum
    ''' <summary>
    ''' Values stored per alarm type in _ItemAlarmVisible; a type set to ITEM_CHECKED_FALSE gets no
    ''' sound and is marked recognized as not applicable when it occurs.
    ''' </summary>
    Private Const ITEM_VISIBLE_FALSE As Integer = 0
    Private Const ITEM_CHECKED_TRUE As Integer = 1
    Private Const ITEM_CHECKED_FALSE As Integer = 2

#Region "Events"
    ''' <summary>
    ''' These three events and AlarmCommentEdit are raised only from the timer tick, each with an
    ''' array built from the queued clones.
    ''' </summary>
    Public Event AlarmOccur(ByVal sender As ClassAlarmManager, ByVal AlarmList() As ClassAlarmData)
    Public Event AlarmRecovery(ByVal sender As ClassAlarmManager, ByVal AlarmList() As ClassAlarmData)
    Public Event AlarmRecognized(ByVal sender As ClassAlarmManager, ByVal AlarmList() As ClassAlarmData)

    ''' <summary>Alarm List にAlarm がある状態でコメント編集したとき</summary>
    ''' <remarks>sender の AlarmList.Contains(Alarm) を判定させる</remarks>
    Public Event AlarmCommentEdit(ByVal sender As ClassAlarmManager, ByVal Alarm() As ClassAlarmData)

    ''' <summary>
    ''' fAddAlarm is True when the tick raises this for informational comment entries written by
    ''' AddAlarm, and False after restarts and module setting changes.
    ''' </summary>
    Public Event AlarmRefresh(ByVal sender As ClassAlarmManager, ByVal fAddAlarm As Boolean)
#End Region

#Region "PrivateField"
    Private SystemManager As ClassSystemManager
    ''' <summary>
    ''' Live alarms, kept sorted by the ClassAlarmData comparison so BinarySearch can find an entry
    ''' from any equal object; an entry leaves when neither RecoveryDate nor RecognizedDate is
    ''' Date.MinValue any more, or through RemoveAlarm.
    ''' </summary>
    Private AlarmList As New List(Of ClassAlarmData)
    ''' <summary>
    ''' Windows Forms timer, so ticks run on the UI thread and never interleave with other handlers
    ''' on that thread; started in the constructor and stopped on disposal.
    ''' </summary>
    Private EventTimer As New System.Windows.Forms.Timer
    ''' <summary>
    ''' Pending notifications filled by the alarm methods and emptied by EventTimer_Tick, which
    ''' turns each non-empty queue into one event call.
    ''' </summary>
    Private OccurQueue As New List(Of ClassAlarmData)
    Private RecoveryQueue As New List(Of ClassAlarmData)
    Private RecognizedQueue As New List(Of ClassAlarmData)
    Private CommentEditQueue As New List(Of ClassAlarmData)

    ''' <summary>
    ''' Set by AddAlarm when it writes informational comments; the next tick raises
    ''' AlarmRefresh(True) only if no occurrences are queued, and clears it either way.
    ''' </summary>
    Private fRefreshEvent As Boolean
    ''' <summary>
    ''' Sorted days without time of day that have a log file; loaded at construction and saved again
    ''' whenever a new day is added.
    ''' </summary>
    Private AlarmDateList As New List(Of Date)
    ''' <summary>
    ''' Display choice per alarm type, indexed by AlarmType and sized to 16 entries (0 to 15) by the
    ''' constructor.
    ''' </summary>
    Private _ItemAlarmVisible() As Integer
    Private disposedValue As Boolean = False

    'Playing Sound File Path
    Private PlayingFile As String = ""
    ''' <summary>
    ''' Together with PlayingFile, tracks what AlarmSoundOn last started, so repeated alarms don't
    ''' restart the same looping sound and a communication error sound is not replaced by the alarm
    ''' sound.
    ''' </summary>
    Private PlayingType As SoundType = SoundType.None

    'AlarmLog 書き込みキャッシュ
    Private CasheAlarmList As New List(Of ClassAlarmData)
    ''' <summary>
    ''' Day held in CasheAlarmList; Date.MinValue means nothing is cached.
    ''' </summary>
    Private CasheDate As Date = Date.MinValue
    ''' <summary>
    ''' Time of the last FlushCashe call; WriteAlarmList writes to disk only when 60 seconds or more
    ''' have passed since then.
    ''' </summary>
    Private CasheFlushDate As Date = Now
    ''' <summary>
    ''' True when CasheAlarmList holds changes not yet serialized to the file of CasheDate.
    ''' </summary>
    Private fCasheNotFlushData As Boolean

    'Out2342　関係
    Private Const FILENAME_OUT2342 As String = "AlarmOut2342.xml"
    ''' <summary>
    ''' Mappings from an alarm member to a 2342 output member, loaded and filtered by InitOut2342.
    ''' </summary>
    Private Out2342List As New List(Of ClassAlarmOut2342)
    ''' <summary>
    ''' One entry per distinct 2342 module object and channel, recreated empty by
    ''' InitOut2342OutValue and filled on demand by Out2342.
    ''' </summary>
    Private ChList As List(Of ClassOut2342CH)

    '大阪向け　アラームイベント出力
    Private AlarmOptionData As ClassAlarmOptionSoltetia

    Partial Private Class ClassOut2342CH
        Private Obj As Class2342
        Private ChIndex As Integer
        Private fOutAnd As Boolean
        Private ReservedOutValue As Boolean
        Private PrevOutValue As Boolean
        Public Sub New(a_Obj As Class2342, a_ChIndex As Integer, a_fOutAnd As Boolean)
            Obj = a_Obj
            ChIndex = a_ChIndex
            fOutAnd = a_fOutAnd
            ReservedOutValue = fOutAnd
        End Sub
        ''' <summary>
        ''' Compares the module by reference, so two different module objects with the same channel
        ''' index count as different channels.
        ''' </summary>
        Public Function IsSame(ByVal a_Obj As Class2342, ByVal a_ChIndex As Integer) As Boolean
            Return (Obj Is a_Obj) AndAlso (ChIndex = a_ChIndex)
        End Function
        Public Sub ReserveOutValue(ByVal value As Boolean)
            If fOutAnd Then
                ReservedOutValue = ReservedOutValue And value
            Else
                ReservedOutValue = ReservedOutValue Or value
            End If
        End Sub

        Public Sub CHOut()
            ' A True output is skipped only when Obj(ChIndex) is True and the last written value
            ' was also True; every False and every change of value is written.
            Dim fOut As Boolean = True
            If Obj(ChIndex) Then
                If ReservedOutValue AndAlso (ReservedOutValue = PrevOutValue) Then
                    fOut = False
                End If
            End If
            If fOut Then
                Obj.CHOut(ChIndex, ReservedOutValue)
            End If
            ' Resetting to fOutAnd makes every round start a fresh combination, so CHOut is meant
            ' to follow one round of ReserveOutValue calls.
            PrevOutValue = ReservedOutValue
            ReservedOutValue = fOutAnd
        End Sub
    End Class
#End Region

    Public Sub New(ByVal a_SystemManager As ClassSystemManager)
        ' Every alarm type starts visible and checked; SystemManager is assigned first because
        ' ReadAlarmDateList and InitOut2342 need it.
        SystemManager = a_SystemManager
        ReDim _ItemAlarmVisible(15)
        For i As Integer = 0 To _ItemAlarmVisible.GetUpperBound(0)
            _ItemAlarmVisible(i) = ITEM_CHECKED_TRUE
        Next
        AlarmDateList = ReadAlarmDateList()
        InitOut2342()
        With EventTimer
            ' Queues are drained twice a second.
            .Interval = 500
            .Enabled = True
        End With
        AddHandler EventTimer.Tick, AddressOf EventTimer_Tick

        ' Subscribes to every member and module existing now; members that appear later are hooked
        ' through Module_UpdateSetting.
        AddAllHandler(SystemManager.GetAllMeasModule)
        AddHandler SystemManager.ComCheckCompleted, AddressOf ComCheckCompleted

        InitAlarmOptionSoltetia()
    End Sub

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Closes all live alarms with not-applicable dates and writes them, writes out the day
        ' cache, forces the sound off and unhooks every handler before stopping the timer; the
        ' flag makes later calls do nothing.
        If Not Me.disposedValue Then
            ClearAlarmList()
            ClearCashe()
            AlarmSoundOff(SoundType.ForceOff)
            RemoveAllHandler(SystemManager.GetAllMeasModule())
            RemoveHandler SystemManager.ComCheckCompleted, AddressOf ComCheckCompleted
            EventTimer.Stop()
            EventTimer.Dispose()
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    Private Sub RemoveAllHandler(ByVal AllModule() As ClassMeasModule)
        ' Members are unhooked before their module; each RemoveHandler call removes one
        ' subscription of that handler.
        For Each Module1 As ClassMeasModule In AllModule
            For Each Member As ClassMeasMember In Module1.MeasMember
                RemoveEvents(Member)
            Next
            RemoveMeasModuleEvents(Module1)
        Next
    End Sub

    Private Sub AddAllHandler(ByVal AllModule() As ClassMeasModule)
        For Each Module1 As ClassMeasModule In AllModule
            For Each Member As ClassMeasMember In Module1.MeasMember
                AddEvents(Member)
            Next
            AddHandler Module1.UpdateSetting, AddressOf Module_UpdateSetting
            AddHandler Module1.Removing, AddressOf Module_Removing
        Next
    End Sub

    Private Sub RemoveMeasModuleEvents(ByVal MeasModule As ClassMeasModule)
        RemoveHandler MeasModule.UpdateSetting, AddressOf Module_UpdateSetting
        RemoveHandler MeasModule.Removing, AddressOf Module_Removing
    End Sub

    Private Sub RemoveEvents(ByVal Member As ClassMeasMember)
        RemoveHandler Member.AlarmOccur, AddressOf Member_AlarmOccur
        RemoveHandler Member.AlarmOccur_Monitoring, AddressOf Member_AlarmOccur_Monitoring
        RemoveHandler Member.AlarmRecovery, AddressOf Member_AlarmRecovery
        RemoveHandler Member.Removing, AddressOf Member_Removing
    End Sub

    Private Sub AddEvents(ByVal Member As ClassMeasMember)
        AddHandler Member.AlarmOccur, AddressOf Member_AlarmOccur
        AddHandler Member.AlarmOccur_Monitoring, AddressOf Member_AlarmOccur_Monitoring
        AddHandler Member.AlarmRecovery, AddressOf Member_AlarmRecovery
        AddHandler Member.Removing, AddressOf Member_Removing
    End Sub

    '''<summary>モニター中止時のリスタート向け</summary>
    Public Sub ReStart()
        ' Removing before adding leaves each current member and module with a single subscription
        ' even if some were already hooked. Module, member and communication states are then
        ' reset, live alarms are closed with their pending dates marked not applicable, and
        ' listeners are told to rebuild their view.
        Dim AllModule() As ClassMeasModule = SystemManager.GetAllMeasModule()
        RemoveAllHandler(AllModule)
        AddAllHandler(AllModule)
        For Each m As ClassMeasModule In AllModule
            m.InitModuleStatus()
            For Each Member As ClassMeasMember In m.MeasMember
                Member.InitAlarm()
            Next
        Next

        For Each com As ClassComModule In SystemManager.GetAllComModule
            com.InitCommStatus()
        Next
        ' Clears the per-channel output memory, so the next Out2342 round writes every channel
        ' afresh.
        InitOut2342OutValue()
        ClearAlarmList()
        RaiseEvent AlarmRefresh(Me, False)
    End Sub

    Private Sub ClearAlarmList()
        ' A copy is taken first because RemoveAlarm removes each entry from AlarmList; the log is
        ' then updated in one batch instead of once per alarm.
        If AlarmList.Count = 0 Then Exit Sub
        Dim RemovedList As New List(Of ClassAlarmData)
        For i As Integer = 0 To AlarmList.Count - 1
            RemovedList.Add(AlarmList(i))
        Next
        For i As Integer = 0 To RemovedList.Count - 1
            RemoveAlarm(RemovedList(i), False)
        Next
        WriteAlarm(RemovedList)
    End Sub

    Private Sub RemoveAlarm(ByVal a As ClassAlarmData, Optional ByVal fWriteFile As Boolean = True)
        ' Pending dates become Date.FromOADate(0), the not-applicable marker, and the entry is
        ' queued so listeners learn it was closed without a real recognition or recovery; dates
        ' already set are kept and not queued again.
        If a.RecognizedDate = Date.MinValue Then
            a.RecognizedDate = Date.FromOADate(0)
            RecognizedQueue.Add(a)
        End If
        If a.RecoveryDate = Date.MinValue Then
            a.RecoveryDate = Date.FromOADate(0)
            RecoveryQueue.Add(a)
        End If
        ' The Recovery write type replaces the stored entry with the updated one; ClearAlarmList
        ' passes False and writes the whole batch itself.
        If fWriteFile Then
            WriteAlarm(a, WriteType.Recovery)
        End If
        AlarmList.Remove(a)
    End Sub

    Private Sub Member_Removing(ByVal sender As ClassMeasMember)
        ' Matches are collected first because RemoveAlarm changes AlarmList, which cannot be
        ' modified while For Each runs over it.
        Dim RecoveryList As New List(Of ClassAlarmData)
        For Each a As ClassAlarmData In AlarmList
            If a.AlarmMember Is sender Then RecoveryList.Add(a)
        Next

        For Each a As ClassAlarmData In RecoveryList
            RemoveAlarm(a, True)
        Next

        ' The member is unhooked and the cache written out, so its closed alarms reach the file at
        ' once.
        RemoveEvents(sender)
        ClearCashe()
    End Sub

    Private Sub Module_Removing(ByVal a_sender As Object)
        ' Same steps as Member_Removing, but matching on AlarmModule so every alarm tied to the
        ' module is closed.
        Dim sender As ClassMeasModule = DirectCast(a_sender, ClassMeasModule)

        Dim RecoveryList As New List(Of ClassAlarmData)
        For Each a As ClassAlarmData In AlarmList
            If a.AlarmModule Is sender Then RecoveryList.Add(a)
        Next

        For Each a As ClassAlarmData In RecoveryList
            RemoveAlarm(a, True)
        Next

        RemoveMeasModuleEvents(sender)
        ClearCashe()
    End Sub

    Private Sub Module_UpdateSetting(ByVal sender As ClassMeasModule, ByVal fMemberChanged As Boolean)
        ' Ignored while a communication check runs; ComCheckCompleted later restarts everything.
        If SystemManager.IsComChecking Then Exit Sub
        If fMemberChanged Then
            ' Hooks the module's members after a member change; InitOut2342 then drops mappings
            ' whose members are gone or no longer eligible.
            For Each o As ClassMeasMember In sender.MeasMember
                AddEvents(o)
            Next
        End If
        RaiseEvent AlarmRefresh(Me, False)
        InitOut2342()
    End Sub

    Private Sub ComCheckCompleted(ByVal sender As ClassSystemManager)
        ' The cache is written out before ReStart closes alarms, and mappings are reloaded from
        ' file before ReStart clears the channel memory.
        ClearCashe()
        InitOut2342()
        ReStart()
    End Sub

#Region "Measメンバー"
    'メンバー　アラームハンドル
    Private Sub Member_AlarmOccur(ByVal sender As ClassMeasMember, ByVal Value As Single, ByVal LoValue As Single, ByVal HiValue As Single)
        ' The member's measurement time, not the current time, becomes the alarm date and so also
        ' picks the daily log file.
        AlarmOccurFunc(sender, Value, LoValue, HiValue, sender.MeasDatePC)
    End Sub

    'メンバー　アラームハンドル
    'logic不要（文字表示あり）版
    Private Sub Member_AlarmOccur_Monitoring(ByVal sender As ClassMeasMember, ByVal Value As Single, ByVal strValue As String, ByVal LoValue As Single, ByVal HiValue As Single)
        ' Also called by the timer for re-alarms, with the member's current value and text and the
        ' stored limits.
        AlarmOccurMonitoringFunc(sender, Value, strValue, LoValue, HiValue, sender.MeasDatePC)
    End Sub

    'メンバー　注意アラームハンドル
    Private Sub Member_NearAlarmOccur(ByVal sender As ClassMeasMember, ByVal Value As Single, ByVal NearLoValue As Single, ByVal NearHiValue As Single)
        ' Near-alarm variant, recorded with the NEAR_MEAS type so it can exist beside a MEAS alarm
        ' of the same member.
        NearAlarmOccurFunc(sender, Value, NearLoValue, NearHiValue, sender.MeasDatePC)
    End Sub

    'メンバー　復帰ハンドル
    Private Sub Member_AlarmRecovery(ByVal sender As ClassMeasMember)
        ' Recovery is dated with the member's measurement time.
        AlarmRecoveryFunc(sender, sender.MeasDatePC)
    End Sub

    'メンバー　注意アラーム復帰ハンドル
    Private Sub Member_NearAlarmRecovery(ByVal sender As ClassMeasMember)
        NearAlarmRecoveryFunc(sender, sender.MeasDatePC)
    End Sub
#End Region

    Public Function IsNowNoAlarmTime() As Boolean
        ' Checks the current clock, not an alarm's own date; every occurrence path calls it before
        ' creating an entry.
        Return IsNoAlarmTime(Now)
    End Function

    Private Function IsNoAlarmTime(ByVal d As Date) As Boolean
        ' No list means alarms are never suppressed; any enabled span containing the time
        ' suppresses them.
        Dim l As List(Of ClassSystemSetting.ClassTimeSpan) = Me.SystemManager.AlarmSetting.NoAlarmTimeSpanList
        If l Is Nothing Then Return False

        For Each m As ClassSystemSetting.ClassTimeSpan In l
            If ClassAlarmManager.IsNoAlarmTime(d, m) Then Return True
        Next
        Return False
    End Function

    Public Shared Function IsNoAlarmTime(ByVal n As Date, ByVal s As ClassSystemSetting.ClassTimeSpan) As Boolean
        ' Disabled spans never match; n, TimeFrom and TimeTo are passed through ToHMS before
        ' comparing.
        If s.fUse = False Then Return False

        n = ToHMS(n)
        Dim f As Date = ToHMS(s.TimeFrom)
        Dim t As Date = ToHMS(s.TimeTo)

        ' When f <= t the span is inclusive at both ends; otherwise it wraps, so with f 22:00 and
        ' t 06:00 the times 23:00 and 05:00 match while 12:00 does not.
        If f <= t Then
            If f <= n AndAlso n <= t Then Return True
        Else
            If n <= t OrElse f <= n Then Return True
        End If

        Return False
    End Function

    'アラームハンドル　実処理
    Private Sub AlarmOccurFunc(ByVal sender As ClassMeasMember, ByVal Value As Single,
                               ByVal LoValue As Single, ByVal HiValue As Single, ByVal OccurDate As Date)
        ' Plain measurement alarms carry no text value.
        AlarmOccurMeas(sender, Value, "", LoValue, HiValue, OccurDate, ClassAlarmData.AlarmTypeItem.MEAS)
    End Sub

    'アラームハンドル　実処理
    'logic不要（文字表示あり）版
    Private Sub AlarmOccurMonitoringFunc(ByVal sender As ClassMeasMember, ByVal Value As Single, ByVal strValue As String,
                               ByVal LoValue As Single, ByVal HiValue As Single, ByVal OccurDate As Date)
        AlarmOccurMeas(sender, Value, strValue, LoValue, HiValue, OccurDate, ClassAlarmData.AlarmTypeItem.MEAS)
    End Sub
    'アラームハンドル　実処理
    Private Sub NearAlarmOccurFunc(ByVal sender As ClassMeasMember, ByVal Value As Single,
                                   ByVal NearLoValue As Single, ByVal NearHiValue As Single, ByVal OccurDate As Date)
        AlarmOccurMeas(sender, Value, "", NearLoValue, NearHiValue, OccurDate, ClassAlarmData.AlarmTypeItem.NEAR_MEAS)
    End Sub

    'メンバーアラーム実処理　注意、通常アラーム関係なく処理
    Private Sub AlarmOccurMeas(ByVal sender As ClassMeasMember, ByVal Value As Single, ByVal strValue As String,
                               ByVal LoValue As Single, ByVal HiValue As Single, ByVal OccurDate As Date, ByVal AlarmType As Integer)
        ' Suppressed in the no-alarm window: nothing is logged, queued or played, and a later
        ' recovery will find no entry.
        If IsNowNoAlarmTime() Then
            Exit Sub
        End If

        'List の中に該当データがあるならば削除Queueに移す
        For Each a As ClassAlarmData In AlarmList
            ' Only the first entry of this member and type is closed and logged; Exit For is
            ' required because RemoveAlarm removes it from the list being enumerated.
            If a.AlarmMember Is sender AndAlso a.AlarmType = AlarmType Then
                RemoveAlarm(a) '復帰、未認識を記録
                Exit For
            End If
        Next

        ' The new entry starts with both recovery and recognition pending.
        Dim alarm As New ClassAlarmData(sender)
        alarm.AlarmType = AlarmType
        alarm.AlarmDate = OccurDate
        alarm.Value = Value
        alarm.strValue = strValue
        alarm.LoValue = LoValue
        alarm.HiValue = HiValue
        alarm.RecoveryDate = Date.MinValue
        alarm.RecognizedDate = Date.MinValue

        'アラーム種別非表示は　対象外の印をつける
        If Me(alarm.AlarmType) = ITEM_CHECKED_FALSE Then
            ' A hidden type is marked recognized as not applicable and stays silent, so it never
            ' counts in the sound and output checks that look for Date.MinValue.
            alarm.RecognizedDate = Date.FromOADate(0)
        Else
            AlarmSoundOn(SoundType.Alarm)
        End If

        ' BinarySearch returns the bitwise complement of the insertion point when no equal entry
        ' exists, e.g. -3 becomes index 2, keeping the list sorted; when an equal entry exists the
        ' new one is inserted at its position.
        Dim newIndex As Integer = AlarmList.BinarySearch(alarm)
        If newIndex < 0 Then AlarmList.Insert(Not newIndex, alarm) Else AlarmList.Insert(newIndex, alarm)

        '追加イベント
        WriteAlarm(alarm, WriteType.Occur)
        OccurQueue.Add(alarm.Clone)
    End Sub

    Private Sub AlarmRecoveryFunc(ByVal sender As ClassMeasMember, ByVal RecoveryDate As Date)
        ' Recovery for plain measurement alarms; the near variant below uses NEAR_MEAS.
        AlarmRecoveryMeas(sender, RecoveryDate, ClassAlarmData.AlarmTypeItem.MEAS)
    End Sub
    Private Sub NearAlarmRecoveryFunc(ByVal sender As ClassMeasMember, ByVal RecoveryDate As Date)
        AlarmRecoveryMeas(sender, RecoveryDate, ClassAlarmData.AlarmTypeItem.NEAR_MEAS)
    End Sub

    'メンバーアラーム復帰　実処理　注意、通常アラーム関係なく処理
    Private Sub AlarmRecoveryMeas(ByVal sender As ClassMeasMember, ByVal RecoveryDate As Date, ByVal AlarmType As Integer)
        ' Finds the first live entry of this member and type.
        Dim a As ClassAlarmData = Nothing
        For Each o As ClassAlarmData In AlarmList
            If o.AlarmMember Is sender AndAlso o.AlarmType = AlarmType Then
                a = o
                Exit For
            End If
        Next

        ' A recovery without a live entry, such as when the occurrence fell in a no-alarm window
        ' or a restart cleared the list, is only logged.
        If a Is Nothing Then
            '対象外の復帰
            ClassLog.OutLog("ClassFuncAlarm.AlarmRecovery: " + sender.FullName + " Not Found In List!", 900)
            Exit Sub
        End If

        ' A second recovery of the same entry is ignored. After recovery the entry is dropped if
        ' already recognized; otherwise it stays until recognized, at once when AutoRecognized is
        ' set, and AlarmRecognize then removes it.
        If a.RecoveryDate = Date.MinValue Then
            a.RecoveryDate = RecoveryDate
            WriteAlarm(a, WriteType.Recovery)
            RecoveryQueue.Add(a.Clone)
            If a.RecognizedDate <> Date.MinValue Then
                AlarmList.Remove(a)
            Else
                If Me.SystemManager.AlarmSetting.AutoRecognized = True Then AlarmRecognize(a)
            End If
        End If
    End Sub

    'Com Alarm
    Public Sub AlarmCommError(ByVal ComModule As ClassComModule, ByVal OccurDate As Date)
        ' Communication errors follow the same pattern as AlarmOccurMeas, matched by
        ' ErrorComModule, and start the ComError sound, which takes precedence over the alarm
        ' sound.
        If IsNowNoAlarmTime() Then
            Exit Sub
        End If

        'List の中に該当データがあるならば削除Queueに移す
        For Each a As ClassAlarmData In AlarmList
            If a.ErrorComModule Is ComModule Then
                RemoveAlarm(a) '復帰、未認識を記録
                Exit For
            End If
        Next

        Dim alarm As New ClassAlarmData(ComModule)
        alarm.AlarmType = ClassAlarmData.AlarmTypeItem.COMERROR
        alarm.AlarmDate = OccurDate
        alarm.RecoveryDate = Date.MinValue
        alarm.RecognizedDate = Date.MinValue

        'アラーム種別非表示は　対象外の印をつける
        If Me(alarm.AlarmType) = ITEM_CHECKED_FALSE Then
            alarm.RecognizedDate = Date.FromOADate(0)
        Else
            AlarmSoundOn(SoundType.ComError)
        End If

        Dim newIndex As Integer = AlarmList.BinarySearch(alarm)
        If newIndex < 0 Then
            AlarmList.Insert(Not newIndex, alarm)
        Else
            AlarmList.Insert(newIndex, alarm)
        End If

        WriteAlarm(alarm, WriteType.Occur)
        OccurQueue.Add(alarm.Clone)
    End Sub

    Public Sub AlarmCommRecovery(ByVal ComModule As ClassComModule)
        Dim a As ClassAlarmData = Nothing
        For Each o As ClassAlarmData In AlarmList
            If o.ErrorComModule Is ComModule Then
                a = o
                Exit For
            End If
        Next

        If a Is Nothing Then
            ClassLog.OutLog("ClassFuncAlarm.AlarmCommRecovery: " + ComModule.FullName + " Not Found In List!", 900)
            Exit Sub
        End If

        If a.RecoveryDate = Date.MinValue Then
            ' Recovery is stamped with the current time rather than a passed date.
            a.RecoveryDate = Now
            WriteAlarm(a, WriteType.Recovery)
            RecoveryQueue.Add(a.Clone)
            If a.RecognizedDate <> Date.MinValue Then
                AlarmList.Remove(a)
            Else
                If Me.SystemManager.AlarmSetting.AutoRecognized = True Then AlarmRecognize(a)
            End If
        End If
    End Sub

    Public Sub AlarmMeasNotExist(ByVal MeasModule As ClassMeasModule)
        ' Module presence alarm of type NOT_EXIST, dated now, sharing the ComError sound and the
        ' communication-error recognition check.
        If IsNowNoAlarmTime() Then
            Exit Sub
        End If

        'List の中に該当データがあるならば削除Queueに移す
        For Each a As ClassAlarmData In AlarmList
            If a.AlarmModule Is MeasModule AndAlso a.AlarmType = ClassAlarmData.AlarmTypeItem.NOT_EXIST Then
                RemoveAlarm(a) '復帰、未認識を記録
                Exit For
            End If
        Next

        Dim alarm As New ClassAlarmData(MeasModule) '自動でMeasID などセットされる
        alarm.AlarmType = ClassAlarmData.AlarmTypeItem.NOT_EXIST
        alarm.AlarmDate = Now
        alarm.RecoveryDate = Date.MinValue
        alarm.RecognizedDate = Date.MinValue

        'アラーム種別非表示は　対象外の印をつける
        If Me(alarm.AlarmType) = ITEM_CHECKED_FALSE Then
            alarm.RecognizedDate = Date.FromOADate(0)
        Else
            AlarmSoundOn(SoundType.ComError)
        End If
        Dim newIndex As Integer = AlarmList.BinarySearch(alarm)
        If newIndex < 0 Then
            AlarmList.Insert(Not newIndex, alarm)
        Else
            AlarmList.Insert(newIndex, alarm)
        End If
        WriteAlarm(alarm, WriteType.Occur)
        OccurQueue.Add(alarm.Clone)
    End Sub

    Public Sub AlarmMeasExist(ByVal MeasModule As ClassMeasModule)
        ' Matches only the module's NOT_EXIST entry; like the other recovery paths it drops the
        ' entry when it is already recognized.
        Dim a As ClassAlarmData = Nothing
        For Each o As ClassAlarmData In AlarmList
            If o.AlarmModule Is MeasModule AndAlso o.AlarmType = ClassAlarmData.AlarmTypeItem.NOT_EXIST Then
                a = o
                Exit For
            End If
        Next
        If a Is Nothing Then
            ClassLog.OutLog("ClassFuncAlarm.AlarmMeasExist: " + MeasModule.FullName + " Not Found In List!", 900)
            Exit Sub
        End If
        If a.RecoveryDate = Date.MinValue Then
            a.RecoveryDate = Now
            WriteAlarm(a, WriteType.Recovery)
            RecoveryQueue.Add(a.Clone)
            If a.RecognizedDate <> Date.MinValue Then
                AlarmList.Remove(a)
            Else
                If Me.SystemManager.AlarmSetting.AutoRecognized = True Then AlarmRecognize(a)
            End If
        End If
    End Sub

    Friend Sub AlarmWaveTrigger(ByVal Trig As Data.Class2300Alarm)
        ' Waveform triggers have no separate recovery, so RecoveryDate is set to not applicable at
        ' once.
        If IsNowNoAlarmTime() Then
            Exit Sub
        End If
        Dim Member As ClassMeasMember = DirectCast(Trig.AlarmMember, ClassMeasMember)

        'List の中に該当データがあるならば削除する
        For Each a As ClassAlarmData In AlarmList
            If a.AlarmMember Is Member AndAlso a.AlarmType = ClassAlarmData.AlarmTypeItem.TRIGGER Then
                RemoveAlarm(a)
                Exit For
            End If
        Next

        Dim alarm As New ClassAlarmData(Member)
        With alarm
            .AlarmType = ClassAlarmData.AlarmTypeItem.TRIGGER
            .AlarmDate = Trig.AlarmDate
            ' Value, LoValue and HiValue are reused for trigger type, area number and calculated
            ' value; GetWaveFileName reads the first two back and the CSV export formats HiValue.
            .Value = Trig.WaveTriggerType
            .LoValue = Trig.WaveAreaNo
            .HiValue = Trig.WaveCalcValue
            .RecoveryDate = Date.FromOADate(0)

            ' AutoRecognized recognizes at once, hidden types and triggers arriving while not
            ' monitoring are marked not applicable, and only the rest wait for recognition.
            If SystemManager.AlarmSetting.AutoRecognized Then
                .RecognizedDate = Now
            ElseIf (Me(alarm.AlarmType) = ITEM_CHECKED_FALSE) Then
                .RecognizedDate = Date.FromOADate(0)
            ElseIf SystemManager.IsMonitoring = False Then
                .RecognizedDate = Date.FromOADate(0)
            Else
                .RecognizedDate = Date.MinValue
            End If
        End With
        ' Only a new log entry is processed further, so a duplicate trigger leaves AlarmList, the
        ' queue and the sound untouched; only entries still waiting for recognition join
        ' AlarmList, since the rest are already finished.
        If WriteAlarm(alarm, WriteType.Occur) Then
            Dim newIndex As Integer = AlarmList.BinarySearch(alarm)
            If alarm.RecognizedDate = Date.MinValue Then
                If Me(alarm.AlarmType) = ITEM_CHECKED_FALSE Then
                    alarm.RecognizedDate = Date.FromOADate(0)
                Else
                    AlarmSoundOn(SoundType.Alarm)
                End If
                If newIndex < 0 Then AlarmList.Insert(Not newIndex, alarm) Else AlarmList.Insert(newIndex, alarm)
            End If
            OccurQueue.Add(alarm.Clone)
        End If
    End Sub

    ''' <summary>出力済みのデータを追加</summary>
    ''' <param name="EventList"></param>
    ''' <remarks></remarks>
    Public Sub AddEventData(ByVal EventList As List(Of ClassAlarmData))
        ' For events produced elsewhere: like triggers they are recovered at once, but no sound is
        ' started, and the no-alarm check uses each event's own date rather than the current time.
        If EventList IsNot Nothing Then
            For Each e As ClassAlarmData In EventList
                With e
                    .RecoveryDate = Date.FromOADate(0)
                    If SystemManager.AlarmSetting.AutoRecognized Then
                        .RecognizedDate = Now
                    ElseIf SystemManager.IsMonitoring = False OrElse IsNoAlarmTime(e.AlarmDate) Then
                        .RecognizedDate = Date.FromOADate(0)
                    Else
                        .RecognizedDate = Date.MinValue
                    End If
                End With
                ' Events already present in the log are skipped entirely.
                If WriteAlarm(e, WriteType.Occur) Then
                    If e.RecognizedDate = Date.MinValue Then
                        If Me(e.AlarmType) = ITEM_CHECKED_FALSE Then
                            e.RecognizedDate = Date.FromOADate(0)
                        End If
                        Dim newIndex As Integer = AlarmList.BinarySearch(e)
                        If newIndex < 0 Then AlarmList.Insert(Not newIndex, e) Else AlarmList.Insert(newIndex, e)
                    End If
                    OccurQueue.Add(e.Clone)
                End If
            Next
        End If
    End Sub

    Public Sub AlarmRecognize(ByVal Alarm As ClassAlarmData)
        Dim a As ClassAlarmData = Nothing
        ' BinarySearch locates the live entry from any object that compares equal, so a clone
        ' received through an event can be passed here.
        Dim index As Integer = AlarmList.BinarySearch(Alarm)
        If index < 0 Then
            ClassLog.OutLog("ClassFuncAlarm.AlarmRecognize: " + Alarm.ComID.ToString + "-" + Alarm.ModuleID.ToString + "-" + Alarm.MemberIndex.ToString + " Not Found In List!", 900)
            Exit Sub
        Else
            a = AlarmList(index)
        End If

        ' Recognizing twice does nothing. The entry leaves AlarmList if already recovered, and
        ' each sound stops once no pending entry of its kind remains.
        If a.RecognizedDate = Date.MinValue Then
            a.RecognizedDate = Now
            WriteAlarm(a, WriteType.Recognized)
            RecognizedQueue.Add(a.Clone)
            If a.RecoveryDate <> Date.MinValue Then AlarmList.Remove(a)
            '全てのＯＫＡ－ＥＣＲアラームが認識されたかどうかを調べる
            If IsAllComErrorAlarmRecognized Then
                AlarmSoundOff(SoundType.ComError)
            End If
            '全てのMeasアラームが認識されたかどうかを調べる
            If IsAllMeasAlarmRecognized Then
                AlarmSoundOff(SoundType.Alarm)
            End If
        End If
    End Sub

    Public Sub AlarmRecognize(ByVal Member As ClassMeasMember)
        Dim a As ClassAlarmData = Nothing
        ' Recognizes only the first live entry of the member, whatever its type.
        For Each o As ClassAlarmData In AlarmList
            If o.AlarmMember Is Member Then
                a = o
                AlarmRecognize(a)
                Exit For
            End If
        Next

    End Sub

    Public Sub AllAlarmRecognize(ByVal ItemKindVisible As Integer())
        ' The sound stops even when the list is empty or some types are left pending.
        AlarmSoundOff(SoundType.ForceOff)
        If AlarmList.Count = 0 Then Exit Sub
        Dim RecoveryList As New List(Of ClassAlarmData)
        ' Visibility comes from the caller's array rather than the indexer; already recognized
        ' entries keep their date but are queued again.
        For Each a As ClassAlarmData In AlarmList
            If ItemKindVisible(a.AlarmType) = ITEM_CHECKED_TRUE Then
                If a.RecognizedDate = Date.MinValue Then a.RecognizedDate = Now
                RecognizedQueue.Add(a.Clone)
                If a.RecoveryDate <> Date.MinValue Then
                    RecoveryList.Add(a)
                End If
            End If
        Next

        ' The whole live list is rewritten in one batch, including unselected types, whose entries
        ' are unchanged.
        WriteAlarm(AlarmList)

        ' Removal waits until after the loop because AlarmList was being enumerated.
        For Each a As ClassAlarmData In RecoveryList
            AlarmList.Remove(a)
        Next
    End Sub

    Public Sub CommentEdit(ByVal a As ClassAlarmData, Optional ByVal Isnew As Boolean = False)
        ' Comment entries are recognized when first edited; Isnew inserts a new log entry while an
        ' edit replaces the stored entry that compares equal.
        If (a.AlarmType = ClassAlarmData.AlarmTypeItem.Comment) AndAlso (a.RecognizedDate = Date.MinValue) Then
            a.RecognizedDate = Now
        End If
        If Isnew Then '新規作成
            WriteAlarm(a, WriteType.Occur)
        Else '既存コメントの更新
            WriteAlarm(a, WriteType.Comment)
        End If
        CommentEditQueue.Add(a.Clone)
    End Sub

    Public Sub RemoveComment(ByVal a As ClassAlarmData)
        ' Deletes the matching entry from its day's log only; AlarmList and the queues are not
        ' touched.
        WriteAlarm(a, WriteType.Remove)
    End Sub

    Public Function GetWaveFileName(ByVal a As ClassAlarmData, Optional ByVal fMsg As Boolean = True) As List(Of String)
        ' Only triggers have wave files; the owning module is cast to Class2321 and queried with
        ' the stored trigger type and area number.
        If a.AlarmType <> ClassAlarmData.AlarmTypeItem.TRIGGER Then Return Nothing
        Dim WaveList As List(Of String) = DirectCast(a.AlarmMember.Parent, Class2321).GetWaveFile(a.AlarmMember, a.AlarmDate, CUShort(a.Value), CInt(a.LoValue))
        ' Nothing and an empty list are both treated as not found and returned as Nothing, after
        ' an optional message.
        If WaveList Is Nothing OrElse WaveList.Count < 1 Then
            If fMsg Then
                AppMsgBox(
                    String.Format(My.Resources.Res_ClassFuncAlarm.Res_WaveFileNotFound,
                                  String.Empty),
                    MsgBoxStyle.Exclamation)
            End If
            Return Nothing
        End If
        Return WaveList
    End Function

    Public Sub OpenWaveViewer(ByVal a As ClassAlarmData, Optional ByVal fMsg As Boolean = True)
        ' A single file is opened by starting SSWv.exe from the application folder with the path
        ' in quotes; several files go through ClassControlSSSWv, optionally kept on top. Any
        ' exception ends the call without a message.
        If a.AlarmType <> ClassAlarmData.AlarmTypeItem.TRIGGER Then Exit Sub
        Try
            Dim WaveList As List(Of String) = GetWaveFileName(a, fMsg)
            If WaveList Is Nothing OrElse WaveList.Count < 1 Then Exit Sub
            If WaveList.Count = 1 Then
                Shell(Chr(34) + IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "SSWv.exe") + Chr(34) + " " +
                      Chr(34) + WaveList(0) + Chr(34), AppWinStyle.NormalFocus)
            Else
                Dim o As New ClassControlSSSWv(System.Windows.Forms.Application.StartupPath)
                o.ExecSSWv(WaveList.ToArray, True)
                If Me.SystemManager.WaveSetting.TopMost Then o.SetWindowTop()
            End If
        Catch Ex As Exception

        End Try
    End Sub

    '全てのMeasアラームが認識されたかどうかを調べる
    Private Function IsAllMeasAlarmRecognized() As Boolean
        ' Also True when no measurement alarm exists; a not-applicable recognition counts as
        ' recognized.
        For Each a As ClassAlarmData In AlarmList
            If a.IsMeasMemberAlarm AndAlso (a.RecognizedDate = Date.MinValue) Then Return False
        Next
        Return True
    End Function

    '全てのOkaecrアラームが認識されたかどうかを調べる
    Private Function IsAllComErrorAlarmRecognized() As Boolean
        ' Both communication errors and module NOT_EXIST entries count here, matching the ComError
        ' sound both start.
        For Each a As ClassAlarmData In AlarmList
            If ((a.AlarmType = ClassAlarmData.AlarmTypeItem.COMERROR) OrElse (a.AlarmType = ClassAlarmData.AlarmTypeItem.NOT_EXIST)) AndAlso
               (a.RecognizedDate = Date.MinValue) Then Return False
        Next
        Return True
    End Function

    ' --- アラーム種別による表示制御
    Default Public Property ItemKindVisible(ByVal alarmType As Integer) As Integer
        Get
            ' alarmType indexes the 16-entry array directly.
            Return _ItemAlarmVisible(alarmType)
        End Get
        Set(ByVal Value As Integer)
            ' Other values are ignored, so ITEM_VISIBLE_FALSE cannot be stored through this
            ' setter.
            If Value = ITEM_CHECKED_TRUE Or Value = ITEM_CHECKED_FALSE Then
                _ItemAlarmVisible(alarmType) = Value
            End If
        End Set
    End Property

    Public Function GetAlarmStatus(ByVal Member As ClassMeasMember, Optional ByRef AlarmMeasValue As Single = 0) As EnumAlarmStatus
        ' Only the first MEAS entry of the member counts; AlarmMeasValue starts as the live value
        ' and becomes the alarm's recorded value when an entry exists. A pending, unrecognized
        ' alarm gives Occur Or UnRecognizing = 3.
        GetAlarmStatus = EnumAlarmStatus.Normal
        AlarmMeasValue = Member.MeasValue
        For Each a As ClassAlarmData In AlarmList
            If (a.AlarmType = ClassAlarmData.AlarmTypeItem.MEAS) AndAlso (a.AlarmMember Is Member) Then
                If a.RecognizedDate = Date.MinValue Then GetAlarmStatus = GetAlarmStatus Or EnumAlarmStatus.UnRecognizing
                If a.RecoveryDate = Date.MinValue Then GetAlarmStatus = GetAlarmStatus Or EnumAlarmStatus.Occur
                AlarmMeasValue = a.Value
                Exit For
            End If
        Next
    End Function

    'HMeasNotExistの既知　of 引数Module
    Public Function GetErrorStatus(ByVal MeasModule As ClassMeasModule) As EnumAlarmStatus
        ' Same flags for the module's NOT_EXIST entry: UnRecognizing while recognition is pending,
        ' and Occur only while not recovered.
        GetErrorStatus = EnumAlarmStatus.Normal
        For Each a As ClassAlarmData In AlarmList
            If (a.AlarmType = ClassAlarmData.AlarmTypeItem.NOT_EXIST) AndAlso (a.AlarmModule Is MeasModule) Then
                If a.RecognizedDate = Date.MinValue Then GetErrorStatus = GetErrorStatus Or EnumAlarmStatus.UnRecognizing
                If a.RecoveryDate <> Date.MinValue Then Exit For
                GetErrorStatus = GetErrorStatus Or EnumAlarmStatus.Occur
                Exit For
            End If
        Next
    End Function

    'HCOMエラーの既知　of 引数Module
    Public Function GetErrorStatus(ByVal ComModule As ClassComModule) As EnumAlarmStatus
        ' Same logic for the communication module's COMERROR entry.
        GetErrorStatus = EnumAlarmStatus.Normal
        For Each a As ClassAlarmData In AlarmList
            If (a.AlarmType = ClassAlarmData.AlarmTypeItem.COMERROR) AndAlso (a.ErrorComModule Is ComModule) Then
                If a.RecognizedDate = Date.MinValue Then GetErrorStatus = GetErrorStatus Or EnumAlarmStatus.UnRecognizing
                If a.RecoveryDate <> Date.MinValue Then Exit For
                GetErrorStatus = GetErrorStatus Or EnumAlarmStatus.Occur
                Exit For
            End If
        Next
    End Function

    ''' <summary>定期的に　与えられたキューを送信</summary>
    Private Sub EventTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        '=== COM Pull Plug や　N側ModuleOff によって、RecoveryしているのにAlarm Listに残り続けるAlarm を除去
        Dim RecoveryList As New List(Of ClassAlarmData)
        ' Recognized MEAS entries whose member has AlarmEnabled False are closed on every tick;
        ' RemoveAlarm marks the pending recovery as not applicable and logs it.
        For Each a As ClassAlarmData In AlarmList
            If (a.AlarmType = ClassAlarmData.AlarmTypeItem.MEAS) _
            AndAlso (a.RecognizedDate <> Date.MinValue) _
            AndAlso (a.AlarmMember.AlarmEnabled = False) Then
                Call RecoveryList.Add(a)
            End If
        Next
        For Each a As ClassAlarmData In RecoveryList
            Call RemoveAlarm(a)
        Next

        '=============================
        'EventOccurs
        If OccurQueue.Count <> 0 Then
            ' Listeners get the array before the Soltetia event files are written from the same
            ' queue, and the queue is cleared last. A queued occurrence takes the place of the
            ' refresh for this tick.
            RaiseEvent AlarmOccur(Me, OccurQueue.ToArray) : Call ExecuteAlarmOptionSoltetia(OccurQueue, True) : OccurQueue.Clear()
        ElseIf fRefreshEvent Then
            RaiseEvent AlarmRefresh(Me, True)
        End If
        fRefreshEvent = False

        'EventRecoverys
        If RecoveryQueue.Count <> 0 Then
            ' Recoveries also produce Soltetia event files, using each event's recovery number.
            RaiseEvent AlarmRecovery(Me, RecoveryQueue.ToArray) : Call ExecuteAlarmOptionSoltetia(RecoveryQueue, False) : RecoveryQueue.Clear()
        End If

        'EventRecognizeds
        If RecognizedQueue.Count <> 0 Then
            ' Recognitions and comment edits only notify listeners.
            RaiseEvent AlarmRecognized(Me, RecognizedQueue.ToArray)
            RecognizedQueue.Clear()
        End If

        'EventCommentEdits
        If CommentEditQueue.Count <> 0 Then
            RaiseEvent AlarmCommentEdit(Me, CommentEditQueue.ToArray)
            CommentEditQueue.Clear()
        End If

        '=================================================
        '還流アラームの処理
        '=================================================
        If SystemManager.IsMonitoring = False Then
            ' Re-alarming runs only while monitoring and with ReAlarm enabled.
            Exit Sub
        End If
        Dim ss As ClassSystemSetting.StructAlarm = SystemManager.AlarmSetting
        If ss.ReAlarm = False Then
            Exit Sub
        End If
        Dim ReoccurList As New List(Of ClassAlarmData)
        ' Recognized MEAS entries whose real recognition time is ReAlarmInterval seconds or more
        ' in the past are raised again; not-applicable recognitions are excluded. With an interval
        ' of 300, an entry recognized at 10:00:00 qualifies at 10:05:00.
        For Each a As ClassAlarmData In AlarmList
            If (a.AlarmType = ClassAlarmData.AlarmTypeItem.MEAS) _
            AndAlso (a.RecognizedDate <> Date.MinValue) _
            AndAlso (a.RecognizedDate <> Date.FromOADate(0)) _
            AndAlso (CInt(DateDiff(DateInterval.Second, a.RecognizedDate, Now)) >= ss.ReAlarmInterval) Then
                ReoccurList.Add(a)
            End If
        Next

        ' Each re-raise closes the old entry and creates a new unrecognized one with the member's
        ' current value, which starts the sound again; the separate list avoids changing AlarmList
        ' during enumeration.
        For Each a As ClassAlarmData In ReoccurList
            Call Member_AlarmOccur_Monitoring(a.AlarmMember, a.AlarmMember.MeasValue, a.AlarmMember.StrMeasValue, a.LoValue, a.HiValue)
        Next
    End Sub

    '2300定周期出力処理の中等から呼び出される　アラーム追加メソッド
    Friend Sub AddAlarm(ByVal List2300 As List(Of Data.Class2300Alarm))
        ' The whole batch is dropped in the no-alarm window, judged by the current time.
        If IsNowNoAlarmTime() Then
            Exit Sub
        End If

        If List2300.Count = 0 Then Exit Sub

        For Each a As Data.Class2300Alarm In List2300
            ' Informational types become COMMENT entries written only to the log, with recognition
            ' not applicable; they never enter AlarmList and only trigger a refresh on the next
            ' tick.
            If IsAlarmTypeInfomation(a) Then
                '設定変更情報の書き込み
                '  メンバー変更　：．Removing　からAddAlarm(ComID, ModuleID) 呼ばれる
                '  モジュール変更：．Removing　からAddAlarm(ComID, ModuleID) 呼ばれる
                '  Zero変更　　　：．UpdateSettingからAddAlarm(ComID, ModuleID) 呼ばれる
                Dim alarm As New ClassAlarmData(a.AlarmModule)
                alarm.AlarmType = ClassAlarmData.AlarmTypeItem.COMMENT
                alarm.AlarmDate = a.AlarmDate
                alarm.RecoveryDate = a.PowerRecoveryDate
                alarm.RecognizedDate = Date.FromOADate(0)
                WriteAlarm(alarm, WriteType.Occur)
                fRefreshEvent = True

            ElseIf IsAlarmTypeOccur(a) Then
                'アラームの書き込み
                Dim LoValue As Single = -FLT_MAX
                Dim HiValue As Single = FLT_MAX
                ' A Hi alarm stores its level as LoValue and a Lo alarm as HiValue, leaving the
                ' other side at the float limit; a status alarm keeps both limits. A Hi alarm at
                ' level 80 gives LoValue 80 and HiValue FLT_MAX.
                If a.AlarmType = Data.Module2300Alarm.Enum2300Alarm.HiAlarmOccur Then
                    LoValue = a.AlarmLevel
                End If
                If a.AlarmType = Data.Module2300Alarm.Enum2300Alarm.LoAlarmOccur Then
                    HiValue = a.AlarmLevel
                End If
                ' Occurrence and recovery use the 2300 record's date, not the member's measurement
                ' time.
                AlarmOccurFunc(a.AlarmMember, a.Value, LoValue, HiValue, a.AlarmDate)

            ElseIf IsAlarmTypeRecovery(a) Then
                'アラーム復帰の処理
                AlarmRecoveryFunc(a.AlarmMember, a.AlarmDate)

            End If
        Next

    End Sub

    '設定変更情報、アラーム発生、アラーム復帰の判定
    Public Function IsAlarmTypeInfomation(ByVal a As Data.Class2300Alarm) As Boolean
        ' Relies on the information values forming one contiguous range in Enum2300Alarm.
        Return (a.AlarmType >= Data.Module2300Alarm.Enum2300Alarm.ModuleMemberChanged) AndAlso _
            (a.AlarmType <= Data.Module2300Alarm.Enum2300Alarm.ModuleNotifyReady)
    End Function

    Public Function IsAlarmTypeOccur(ByVal a As Data.Class2300Alarm) As Boolean
        Return (a.AlarmType = Data.Module2300Alarm.Enum2300Alarm.HiAlarmOccur) Or _
            (a.AlarmType = Data.Module2300Alarm.Enum2300Alarm.LoAlarmOccur) Or _
            (a.AlarmType = Data.Module2300Alarm.Enum2300Alarm.StatusAlarmOccur)
    End Function

    Public Function IsAlarmTypeRecovery(ByVal a As Data.Class2300Alarm) As Boolean
        Return (a.AlarmType = Data.Module2300Alarm.Enum2300Alarm.HiAlarmRecovery) Or _
            (a.AlarmType = Data.Module2300Alarm.Enum2300Alarm.LoAlarmRecovery) Or _
            (a.AlarmType = Data.Module2300Alarm.Enum2300Alarm.StatusAlarmRecovery)
    End Function

    '発生と同時に復帰　其の１
    Public Sub AddDemandOccur(ByVal Member As ClassMeasMember, ByVal OccurDate As Date,
                              ByVal AlarmType As ClassAlarmData.AlarmTypeItem,
                              ByVal Value As Single, ByVal HiValue As Single)
        ' Demand alarms use the given type with no lower limit; they end through AddDemandRecovery
        ' or AddDemandClear.
        AlarmOccurMeas(Member, Value, "", -FLT_MAX, HiValue, OccurDate, AlarmType)
    End Sub

    '復帰　其の２
    Public Sub AddDemandRecovery(ByVal Member As ClassMeasMember, ByVal RecoveryDate As Date, ByVal AlarmType As ClassAlarmData.AlarmTypeItem)
        AlarmRecoveryMeas(Member, RecoveryDate, AlarmType)
    End Sub

    'デマンド中断は復帰扱い
    Public Sub AddDemandClear(ByVal Member As ClassMeasMember, ByVal RecoveryDate As Date, ByVal AlarmType As ClassAlarmData.AlarmTypeItem)
        ' An interrupted demand is recovered with the not-applicable date, shown as "-" in the CSV
        ' recovery column.
        AlarmRecoveryMeas(Member, Date.FromOADate(0), AlarmType)
    End Sub

    '=============================================================================
    'サウンド再生の過剰呼び出し対策
    Private Sub AlarmSoundOn(ByVal t As SoundType)
        ' Calling again for the sound already playing does nothing, so each new alarm doesn't
        ' restart the loop. A communication error sound replaces an alarm sound, but the alarm
        ' sound never replaces a communication error sound; a failed play leaves the recorded
        ' state unchanged.
        Dim s As ClassSystemSetting.StructAlarm = Me.SystemManager.AlarmSetting
        If t = SoundType.ComError Then
            If s.ComErrorSoundEnabled AndAlso PlayingFile <> s.ComErrorSoundFile Then
                Try
                    My.Computer.Audio.Play(s.ComErrorSoundFile, AudioPlayMode.BackgroundLoop)
                    PlayingFile = s.ComErrorSoundFile
                    PlayingType = SoundType.ComError
                Catch Ex As Exception
                End Try
            End If
        ElseIf t = SoundType.Alarm Then
            If s.AlarmSoundEnabled AndAlso (PlayingType <> SoundType.ComError) AndAlso PlayingFile <> s.AlarmSoundFile Then
                Try
                    My.Computer.Audio.Play(s.AlarmSoundFile, AudioPlayMode.BackgroundLoop)
                    PlayingFile = s.AlarmSoundFile
                    PlayingType = SoundType.Alarm
                Catch Ex As Exception
                End Try
            End If
        End If
    End Sub

    Private Sub AlarmSoundOff(ByVal t As SoundType)

        Dim fQuit As Boolean = False

        ' Alarm keeps a playing communication error sound. ComError stops playback when the alarm
        ' sound is disabled or no measurement alarm waits for recognition; otherwise it clears the
        ' state so AlarmSoundOn switches to the alarm sound. Other types stop unconditionally.
        Select Case t
            Case SoundType.Alarm
                If PlayingType = SoundType.ComError Then Exit Sub '再生中がCOMエラーならOFFせず
                fQuit = True
            Case SoundType.ComError
                If Me.SystemManager.AlarmSetting.AlarmSoundEnabled = False Then
                    fQuit = True
                ElseIf IsAllMeasAlarmRecognized() = True Then
                    fQuit = True
                Else
                    PlayingFile = ""
                    PlayingType = SoundType.None '例外的に
                    AlarmSoundOn(SoundType.Alarm)
                End If
            Case Else
                fQuit = True
        End Select
        If fQuit Then
            My.Computer.Audio.Stop()
            PlayingType = SoundType.None
            PlayingFile = ""
        End If
    End Sub
    '=============================================================================

    'キャッシュをクリアし、最後に書き込み
    Private Sub ClearCashe()
        ' Writes before clearing, so pending changes reach the old day's file; the next read
        ' reloads from disk.
        FlushCashe()
        CasheAlarmList.Clear()
        CasheDate = Date.MinValue
    End Sub

#Region "FileAccess"
    Public Function GetAlarmList(ByVal AlarmDate As Date) As List(Of ClassAlarmData)
        Return ReadAlarmList(AlarmDate)
    End Function

    Private Function ReadAlarmList(ByVal AlarmDate As Date) As List(Of ClassAlarmData)
        ' Only the date part selects the file and the cache.
        AlarmDate = Me.ToYMD(AlarmDate)
        If AlarmDate = Date.MinValue Then
            ClassLog.OutLog("ReadAlarmList: Date is MinValue!", 900)
            Return New List(Of ClassAlarmData)
        End If
        Dim l As New List(Of ClassAlarmData)
        ' A cache hit returns a new list holding the cached entries, so callers can insert or
        ' remove without touching the cache until WriteAlarmList installs their list.
        If AlarmDate = CasheDate Then
            l = New List(Of ClassAlarmData)(CasheAlarmList.ToArray) '返すのはコピー　引数を操作しない
            Return l
        End If
        ' Another day is requested, so pending changes of the cached day are written before the
        ' cache is replaced.
        FlushCashe()
        Dim FileName As String = GetFileName(AlarmDate)
        If IO.File.Exists(FileName) Then
            Try
                ' A missing or unreadable file yields an empty list, which becomes the cached day.
                Dim o As Object = ObjectDeserialize(FileName, l.GetType, 3)
                If o IsNot Nothing Then
                    l = DirectCast(o, List(Of ClassAlarmData))
                End If
            Catch ex As Exception
                ClassLog.OutLog("ClassFuncAlarm.GetAlarmList: " + ex.Message, 900)
            End Try
        End If
        ' Entries are linked to live objects before caching, and entries whose objects are gone
        ' are dropped from both the returned list and the cache.
        SetClassObjectValue(l)
        CasheDate = AlarmDate
        CasheAlarmList = New List(Of ClassAlarmData)(l.ToArray)
        fCasheNotFlushData = False
        Return l
    End Function

    'ClassAlarmDataへのClass インスタンスの設定
    Private Sub SetClassObjectValue(ByVal AList As List(Of ClassAlarmData))
        ' Each stored entry is linked back to its member, module or communication module through
        ' its stored IDs, falling back from member to module to communication module for CNT data.
        ' Entries that cannot be linked are removed from AList, while comments need no link.
        ' Unrecognized entries not live in AlarmList are passed to RecognizeAsDisabled.
        Dim RemovedList As New List(Of ClassAlarmData)
        Dim Com As ClassComModule = Nothing
        Dim Module1 As ClassMeasModule = Nothing
        Dim Member As ClassMeasMember = Nothing
        For Each a As ClassAlarmData In AList
            If a.IsCNTData Then
                Member = Me.SystemManager.GetMeasMember(a.ComID, a.ModuleID, a.ModuleType, a.MaxMemberIndex, a.MemberIndex)
                If Member IsNot Nothing Then
                    a.SetAlarmObject(Member)
                Else
                    Module1 = Me.SystemManager.GetMeasModule(a.ComID, a.ModuleID)
                    If Module1 IsNot Nothing Then
                        a.SetAlarmObject(Module1)
                    Else
                        Com = Me.SystemManager.GetComModule(a.ComID)
                        If Com IsNot Nothing Then
                            a.SetAlarmObject(Com)
                        Else
                            RemovedList.Add(a)
                        End If
                    End If
                End If
            ElseIf a.AlarmType = ClassAlarmData.AlarmTypeItem.COMERROR Then
                Com = Me.SystemManager.GetComModule(a.ComID)
                If Com IsNot Nothing Then
                    a.SetAlarmObject(Com)
                Else
                    RemovedList.Add(a)
                End If
            ElseIf a.AlarmType = ClassAlarmData.AlarmTypeItem.Comment Then
                '何もしない
            ElseIf a.IsMeasMemberAlarm = False Then
                Module1 = Me.SystemManager.GetMeasModule(a.ComID, a.ModuleID)
                If Module1 IsNot Nothing Then
                    a.SetAlarmObject(Module1)
                Else
                    RemovedList.Add(a)
                End If
            Else
                Member = Me.SystemManager.GetMeasMember(a.ComID, a.ModuleID, a.ModuleType, a.MaxMemberIndex, a.MemberIndex)
                If Member IsNot Nothing Then
                    a.SetAlarmObject(Member)
                Else
                    RemovedList.Add(a)
                End If
            End If
            If a.IsUnRecognized AndAlso Me.AlarmList.BinarySearch(a) < 0 Then a.RecognizeAsDisabled()
        Next

        For Each l As ClassAlarmData In RemovedList
            AList.Remove(l)
        Next
    End Sub

    Private Sub WriteAlarmList(ByVal AlarmDate As Date, ByVal l As List(Of ClassAlarmData))
        ' The given list becomes the cache and is marked dirty; the day is added to AlarmDateList,
        ' and the file is written only when 60 seconds have passed since the last flush.
        AlarmDate = ToYMD(AlarmDate)
        CasheAlarmList = l
        fCasheNotFlushData = True
        AddAlarmDateList(AlarmDate)

        'メモリのキャッシュを書き込み
        'キャッシュはコピー、ファイルは引数と同じ
        If (Now - CasheFlushDate).TotalSeconds >= 60 Then
            FlushCashe()
        End If
    End Sub

    Private Sub FlushCashe()
        ' The time is reset even when nothing was dirty, so the 60-second window restarts on every
        ' read of another day.
        CasheFlushDate = Now
        If fCasheNotFlushData Then
            ObjectSerialize(GetFileName(CasheDate), CasheAlarmList, False)
            fCasheNotFlushData = False
        End If
    End Sub

    Private Function GetFileName(ByVal AlarmDate As Date) As String
        ' One file per day under the alarm log path, named from "A", the day string from
        ' getCEDateString and ".xml".
        Return Me.SystemManager.GetAlarmLogPath(True) + "A" + getCEDateString(AlarmDate, True, True, True, True, "_") + ".xml"
    End Function

    Private Function WriteAlarm(ByVal Alarm As ClassAlarmData, ByVal Type As WriteType) As Boolean
        ' Works on a separate copy of the entry's day list and installs it through WriteAlarmList.
        ' AlarmWaveTrigger and AddEventData use the False result to skip duplicates; the other
        ' callers ignore it.
        Dim l As List(Of ClassAlarmData) = ReadAlarmList(Alarm.AlarmDate)
        Dim index As Integer = l.BinarySearch(Alarm)
        If Type = WriteType.Occur Then '発生時
            If index >= 0 Then
                ClassLog.OutLog("ClassFuncAlarm.WriteAlarm: AlarmData Duplicate", 900)
                Return False
            End If
            ' Not index turns the negative search result into the sorted insertion point.
            l.Insert(Not index, Alarm)
        ElseIf Type = WriteType.Remove Then '削除
            If index >= 0 Then
                l.RemoveAt(index)
            Else
                ClassLog.OutLog("ClassFuncAlarm.WriteAlarm: AlarmData Not Found", 900)
                Return False
            End If
        Else '発生以外
            If index >= 0 Then
                ' Replaces the stored entry with the given instance, which carries the new dates
                ' or comment.
                l(index) = Alarm
            Else
                ClassLog.OutLog("ClassFuncAlarm.WriteAlarm: AlarmData Not Found", 900)
                Return False
            End If
        End If
        WriteAlarmList(Alarm.AlarmDate, l)
        Return True
    End Function

    Private Sub WriteAlarm(ByVal WriteList As List(Of ClassAlarmData))
        ' Entries are grouped by consecutive day: each change of day writes the previous day's
        ' list and reads the next one, so a list ordered by date reads each day once. Entries
        ' missing from the log are only logged; nothing is inserted.
        If WriteList Is Nothing OrElse WriteList.Count = 0 Then Exit Sub
        Dim l As List(Of ClassAlarmData) = Nothing
        Dim AlarmDate As Date = Date.MinValue
        For Each a As ClassAlarmData In WriteList
            If AlarmDate <> ToYMD(a.AlarmDate) Then
                If l IsNot Nothing Then WriteAlarmList(AlarmDate, l)
                l = ReadAlarmList(a.AlarmDate)
                AlarmDate = ToYMD(a.AlarmDate)
            End If

            Dim index As Integer = l.BinarySearch(a)
            If index >= 0 Then
                l(index) = a
            Else
                ClassLog.OutLog("ClassFuncAlarm.WriteAlarm x N: AlarmData Not Found", 900)
            End If
        Next
        If l IsNot Nothing Then WriteAlarmList(AlarmDate, l)
    End Sub

    Private Function ToYMD(ByVal d As Date) As Date
        ' Drops the time of day; used as the key for the cache, the file name and the date list.
        Return New Date(d.Year, d.Month, d.Day)
    End Function

    'AlarmDateList
    Public Function GetAlarmDateList() As List(Of Date)
        ' Returns the live list, so callers see days added later.
        Return AlarmDateList
    End Function

    Private Sub AddAlarmDateList(ByVal AlarmDateYMD As Date)
        ' Date.MinValue is rejected; a new day is inserted in sorted order and the whole list is
        ' saved at once, while a known day costs only a search.
        If AlarmDateYMD = Date.MinValue Then
            ClassLog.OutLog("AddAlarmDateList: Date is MinValue!", 900)
            Exit Sub
        End If
        Dim index As Integer = AlarmDateList.BinarySearch(AlarmDateYMD)
        If index < 0 Then
            AlarmDateList.Insert(Not index, AlarmDateYMD)
            ObjectSerialize(GetDateListFileName(), AlarmDateList, False)
        End If
    End Sub

    Private Function ReadAlarmDateList() As List(Of Date)
        ' A missing or unreadable file gives an empty list.
        Dim l As New List(Of Date)
        Dim FileName As String = GetDateListFileName()
        If IO.File.Exists(FileName) Then
            Try
                Dim o As Object = ObjectDeserialize(FileName, l.GetType, 3)
                If o IsNot Nothing Then
                    l = DirectCast(o, List(Of Date))
                End If
            Catch ex As Exception
                ClassLog.OutLog("ClassFuncAlarm.ReadAlarmDateList: " + ex.Message, 900)
            End Try
        End If
        Return l
    End Function

    Private Function GetDateListFileName() As String
        Return Me.SystemManager.GetAlarmLogPath(True) + "AlarmDateList.xml"
    End Function

#End Region

#Region "CSV Output"
    Private Sub OutCSV_1List(ByVal AList As List(Of ClassAlarmData), ByVal tw As IO.StreamWriter, ByVal ItemVisible As Integer())
        ' Types beyond the visibility array are always written, others only when checked. Comment
        ' rows are written only when Value is 0, as the raw comment text; other rows write time,
        ' recovery, ID, module comment, alarm comment, value, information, type and recognition,
        ' separated by commas.
        For Each a As ClassAlarmData In AList
            If (a.AlarmType > ItemVisible.GetUpperBound(0)) OrElse
                (ItemVisible(a.AlarmType) = ITEM_CHECKED_TRUE) Then
                If a.AlarmType = ClassAlarmData.AlarmTypeItem.Comment Then
                    If a.Value = 0 Then tw.WriteLine(a.rpComment)
                Else
                    tw.Write(getCEDateString(a.AlarmDate, False, True, True, False, "-") + a.AlarmDate.ToString(" HH:mm:ss"))
                    ' An empty field means still pending and "-" means not applicable.
                    If a.RecoveryDate = Date.MinValue Then
                        tw.Write(",")
                    ElseIf a.RecoveryDate = Date.FromOADate(0) Then
                        tw.Write(",-")
                    Else
                        tw.Write("," + getCEDateString(a.RecoveryDate, False, True, True, False, "-") + a.RecoveryDate.ToString(" HH:mm:ss"))
                    End If
                    tw.Write("," + a.rpID)
                    tw.Write("," + a.rpModuleComment)
                    tw.Write("," + a.rpAlarmComment)
                    If (a.AlarmType = ClassAlarmData.AlarmTypeItem.MEAS) _
                        OrElse (a.AlarmType = ClassAlarmData.AlarmTypeItem.NEAR_MEAS) Then
                        ' A logic member whose value is FLT_MAX is written as 1.
                        If a.Value = FLT_MAX AndAlso a.AlarmMember.IsLogic Then
                            tw.Write(",1")
                        Else
                            tw.Write("," + a.rpAlarmValueString)
                        End If
                    ElseIf (a.AlarmType = ClassAlarmData.AlarmTypeItem.TRIGGER) AndAlso (a.HiValue <> FLT_MAX) Then
                        '2300/2320
                        Dim s1 As String = ""
                        Dim s2 As String = ""
                        ' Formats the calculated value stored in HiValue with the member's own
                        ' format; only the first output string is written.
                        a.AlarmMember.Format(a.HiValue, s1, s2)
                        tw.Write("," + s1)
                    Else
                        '2342　HiValue = MaxValue
                        tw.Write(",")
                    End If
                    tw.Write("," + a.rpInformation)
                    tw.Write("," + a.rpAlarmType)
                    If a.RecognizedDate = Date.MinValue Then
                        tw.Write(",")
                    ElseIf a.RecognizedDate = Date.FromOADate(0) Then
                        tw.Write(",-")
                    Else
                        tw.Write("," + getCEDateString(a.RecognizedDate, False, True, True, False, "-") + a.RecognizedDate.ToString(" HH:mm:ss"))
                    End If
                    tw.WriteLine()
                End If
            End If
        Next
    End Sub

    Public Function OutCSV(ByVal FileName As String, ByVal StartDate As Date, ByVal StopDate As Date, ByVal IsOutAlarm As Boolean, ByVal ItemVisible As Integer(), Optional ByRef ErrMsg As String = Nothing) As Boolean Implements IFileOutListCSV.OutCSV
        ' Times are dropped, so whole days from StartDate to StopDate inclusive are exported, and
        ' a reversed range returns False without creating the file. Only days listed in
        ' AlarmDateList are read, so days without logs cost no file access.
        StartDate = ToYMD(StartDate)
        StopDate = ToYMD(StopDate)
        If StopDate < StartDate Then Return False
        Dim fReturn As Boolean = False
        Try
            ' The file is overwritten, not appended; the inner handler catches write errors and
            ' the outer one failures to open the file.
            Using tw As New IO.StreamWriter(FileName, False, GetEncodingThisApp)
                Try
                    tw.WriteLine(My.Resources.Res_ClassFuncAlarm.Res_AlarmFileHeader)
                    Dim dt As Date = StartDate
                    Do Until dt > StopDate
                        If AlarmDateList.BinarySearch(dt) >= 0 Then OutCSV_1List(ReadAlarmList(dt), tw, ItemVisible)
                        dt = dt.AddDays(1)
                    Loop
                    ' fReturn becomes True only after every day has been written.
                    tw.Close() : tw.Dispose() : fReturn = True
                Catch Ex As Exception
                    ErrMsg = My.Resources.Res_ClassFuncAlarm.Res_AlarmFileWriteError
                End Try
            End Using
        Catch ex As Exception
            ErrMsg = My.Resources.Res_ClassFuncAlarm.Res_AlarmFileWriteError
        End Try
        Return fReturn
    End Function
#End Region

    'Out2342　関係
#Region "Out2342"
    Private Sub InitOut2342()
        ' Loads the saved mappings if the file exists; otherwise the mappings already in memory
        ' are checked again.
        Dim FileName As String = System.IO.Path.Combine(Me.SystemManager.GetModuleSettingPath(True), FILENAME_OUT2342)
        If System.IO.File.Exists(FileName) Then
            Try
                Dim o As Object = [Lib].ModuleSystem.ObjectDeserialize(FileName, Me.Out2342List.GetType(), 3)
                If o IsNot Nothing Then
                    Me.Out2342List = DirectCast(o, List(Of ClassAlarmOut2342))
                End If
            Catch Ex As Exception
                [Lib].ModuleSystem.ClassLog.OutLog("ClassFuncAlarm.InitOut2342: " + Ex.Message, 900)
            End Try
        End If
        Dim Remove As New List(Of ClassAlarmOut2342)
        For Each a As ClassAlarmOut2342 In Me.Out2342List
            ' Each member is looked up by its internal ID first and, failing that, by
            ' communication, module and member address.
            With a.SaveAlarmMember
                a.AlarmMember = Me.SystemManager.GetMeasMember(.InternalID, .MaxMemberIndex, .MemberIndex)
                If a.AlarmMember Is Nothing Then
                    a.AlarmMember = Me.SystemManager.GetMeasMember(.ComID, .ModuleID, .ModuleType, .MaxMemberIndex, .MemberIndex)
                End If
            End With
            With a.SaveOutputMember
                a.OutputMember = Me.SystemManager.GetMeasMember(.InternalID, .MaxMemberIndex, .MemberIndex)
                If a.OutputMember Is Nothing Then
                    a.OutputMember = Me.SystemManager.GetMeasMember(.ComID, .ModuleID, .ModuleType, .MaxMemberIndex, .MemberIndex)
                End If
            End With

            ' Mappings are dropped when a member can't be found, the alarm member is disabled, or
            ' the output member is not an enabled channel of a 2342 module in PC control mode;
            ' removal follows the loop because Out2342List is being enumerated.
            If (a.AlarmMember Is Nothing) OrElse (a.OutputMember Is Nothing) Then
                Remove.Add(a)
                Continue For
            End If
            If Not a.AlarmMember.Enabled Then
                Remove.Add(a)
                Continue For
            End If
            With a.OutputMember
                If (.Parent.ModuleType <> ModuleTypeEnum.M2342) OrElse Not .Enabled OrElse Not DirectCast(.Parent, Class2342).IsPcControlMode(.MeasMemberIndex) Then
                    Remove.Add(a)
                End If
            End With
        Next
        For Each a As ClassAlarmOut2342 In Remove
            Me.Out2342List.Remove(a)
        Next
        ' Channel memory is recreated, so the remaining mappings start a fresh output round.
        Me.InitOut2342OutValue()
    End Sub

    Public Sub GetOut2342ValidMember(ByVal AlarmMemberList As List(Of ClassMeasMember), ByVal OutputMemberList As List(Of ClassMeasMember))
        ' Fills the caller's lists with the rules InitOut2342 applies: every enabled member may
        ' raise, and only enabled 2342 channels in PC control mode may output.
        Dim AllMember() As ClassMeasMember = Me.SystemManager.GetAllMeasMember()
        AlarmMemberList.Clear()
        OutputMemberList.Clear()
        For Each a As ClassMeasMember In AllMember
            If a.Enabled Then AlarmMemberList.Add(a)
            If (a.Parent.ModuleType = ModuleTypeEnum.M2342) AndAlso a.Enabled Then
                If DirectCast(a.Parent, Class2342).IsPcControlMode(a.MeasMemberIndex) Then OutputMemberList.Add(a)
            End If
        Next
    End Sub

    Public Function GetOut2342List() As List(Of ClassAlarmOut2342)
        Return Me.Out2342List
    End Function

    Public Sub SetOut2342List(ByVal l As List(Of ClassAlarmOut2342))
        ' Save data is prepared on each mapping before the list is serialized; the given list then
        ' becomes the live one as it is.
        For i As Integer = 0 To l.Count - 1
            l(i).MakeDataForSaveLoad()
        Next
        ObjectSerialize(Me.SystemManager.GetModuleSettingPath(True) + FILENAME_OUT2342, l, True)
        Me.Out2342List = l
    End Sub

    'Out2342出力部
    Private Sub InitOut2342OutValue()
        Me.ChList = New List(Of ClassOut2342CH)
    End Sub

    Private Sub Out2342()
        '↓将来に対応 = 現時点ですべて or 
        Dim fOutAnd As Boolean = False
        For Each a As ClassAlarmOut2342 In Me.Out2342List
            Dim b As Class2342 = DirectCast(a.OutputMember.Parent, Class2342)
            Dim ch As ClassOut2342CH = Nothing
            ' Mappings sharing a module object and channel index reuse one ClassOut2342CH, so
            ' their values are combined before a single write.
            For i As Integer = 0 To Me.ChList.Count - 1
                If Me.ChList(i).IsSame(b, a.OutputMember.MeasMemberIndex) Then
                    ch = Me.ChList(i)
                    Exit For
                End If
            Next
            If ch Is Nothing Then
                ch = New ClassOut2342CH(b, a.OutputMember.MeasMemberIndex, fOutAnd)
                Me.ChList.Add(ch)
            End If
            ch.ReserveOutValue(IsMeasAlarmOut(a.AlarmMember))

        Next
        ' Every known channel is written once per round, including channels that received no
        ' reservation this round, which then write False.
        For i As Integer = 0 To Me.ChList.Count - 1
            Me.ChList(i).CHOut()
        Next
    End Sub

    'Memberがにアラームをかかえていて、且つそれが出力対象か？
    Private Function IsMeasAlarmOut(ByVal Member As ClassMeasMember) As Boolean
        ' Counts any measurement member alarm still waiting for recognition, whether or not it has
        ' recovered, so the output stays on until the alarm is recognized.
        For Each a As ClassAlarmData In Me.AlarmList
            If (Member Is a.AlarmMember) AndAlso (a.RecognizedDate = Date.MinValue) AndAlso (a.IsMeasMemberAlarm) Then
                Return True
            End If
        Next
        Return False
    End Function
#End Region

    '大阪向け　アラームイベント出力
#Region "AlarmEventOutputSoltetia"
    Private Function XmlFile() As String
        ' Settings file in the configuration folder.
        Return System.IO.Path.Combine(SystemManager.GetConfigurationPath(True), "AlarmSoltetia.xml")
    End Function

    Private Sub InitAlarmOptionSoltetia()
        ' TryCast leaves AlarmOptionData as Nothing when the deserialized object is not a
        ' ClassAlarmOptionSoltetia, which turns event file output off.
        AlarmOptionData = TryCast(ObjectDeserialize(XmlFile, GetType(ClassAlarmOptionSoltetia), 3), ClassAlarmOptionSoltetia)
    End Sub

    Public Sub SetAlarmOptionSoltetiaData(ByVal Data As ClassAlarmOptionSoltetia)
        ' Takes effect at once and is saved to the settings file.
        AlarmOptionData = Data
        ObjectSerialize(XmlFile, Data, True)
    End Sub

    Public Function GetAlarmOptionSoltetiaData() As ClassAlarmOptionSoltetia
        Return AlarmOptionData
    End Function

    Private Sub ExecuteAlarmOptionSoltetia(ByVal l As List(Of ClassAlarmData), ByVal fOccur As Boolean)
        ' Without settings or events nothing is written. Only MEAS alarms create event
        ' files.
        If (Me.AlarmOptionData Is Nothing) OrElse (Me.AlarmOptionData.EventList Is Nothing) OrElse (Me.AlarmOptionData.EventList.Count = 0) Then Exit Sub
        ' The folder is created on demand; if that fails the user is told and the whole batch is
        ' skipped.
        If Not System.IO.Directory.Exists(Me.AlarmOptionData.OutputFolder) Then
            Try
                System.IO.Directory.CreateDirectory(Me.AlarmOptionData.OutputFolder)
            Catch ex As Exception
                [Lib].FormInformation.ShowForm(New [Lib].FormInformation.ClassInfo With {.Outline = "エラー", .Detail = "アラームイベントファイル用のフォルダが作成できません"}, Nothing)
                Exit Sub
            End Try
        End If
        For Each a As ClassAlarmData In l
            If a.AlarmType = ClassAlarmData.AlarmTypeItem.MEAS Then
                OutEventFile(a, fOccur)
            End If
        Next
    End Sub

    Private Sub OutEventFile(ByVal a As ClassAlarmData, ByVal fOccur As Boolean)
        ' The member is turned into its save form and compared with each event's Member; only the
        ' first matching event is used.
        Dim s As SysDefine.MeasMemberSaveLoad = SysDefine.MakeMeasMemberSaveLoad(a.AlarmMember)
        For Each e As ClassAlarmOptionSoltetia.ClassEvent In Me.AlarmOptionData.EventList
            If s.Equals(e.Member) Then
                Dim EventNumber As Integer
                ' An event number of 0 turns output off for that direction.
                If fOccur Then
                    If e.EVTOccur = 0 Then
                        Exit Sub
                    Else
                        EventNumber = e.EVTOccur
                    End If
                Else
                    If e.EVTRecovery = 0 Then
                        Exit Sub
                    Else
                        EventNumber = e.EVTRecovery
                    End If
                End If
                Dim FileName As String
                With Now
                    ' Named from the current time, not the alarm time: four-digit year,
                    ' MMddHHmmss, then the three-digit PID and event number, so PID 7 with event
                    ' 12 ends in _007_012.txt. A second file with the same name in the same second
                    ' replaces the first.
                    FileName = System.IO.Path.Combine(Me.AlarmOptionData.OutputFolder, .Year.ToString("0000") + .ToString("MMddHHmmss") + "_" + e.PID.ToString("000") + "_" + EventNumber.ToString("000") + ".txt")
                End With
                Try
                    ' The content is the alarm's own date as text; a failure is shown to the user
                    ' and the other alarms in the batch are still processed.
                    My.Computer.FileSystem.WriteAllText(FileName, a.AlarmDate.ToString, False, [Lib].ModuleString.GetEncodingThisApp)
                Catch ex As Exception
                    [Lib].FormInformation.ShowForm(New [Lib].FormInformation.ClassInfo With {.Outline = "エラー", .Detail = "EVTファイル: " + FileName + " が作成できません"}, Nothing)
                End Try
                Exit Sub
            End If
        Next
    End Sub
#End Region

End Class
