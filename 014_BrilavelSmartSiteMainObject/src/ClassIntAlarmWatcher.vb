''' <summary>
''' Repeats an alarm collection over the communication drivers on a ConstTimer, one worker thread
''' per driver per round. The timer is created only when SystemManager raises SystemInitialized, so
''' StartAlarmWatch, StopAlarmWatch and Dispose rely on that event having fired. Each timer arrival
''' either starts a round, if SystemManager allows it and none is running, or completes a requested
''' stop. A round ends when the last thread reports through ExecMainThread; EndCollectRound then
''' notifies SystemManager and, if a stop was requested meanwhile, finishes it.
''' </summary>
Public Class ClassIntAlarmWatcher

    Private SystemManager As ClassSystemManager
    Private ConstTimer As [Lib].ClassConstTimer
    ''' <summary>
    ''' fWatching spans StartAlarmWatch to WatchStopped, fDoCollect spans a single round, and
    ''' fCancelCollect is read by the worker threads through IsCancel.
    ''' </summary>
    Private fWatching As Boolean
    Private fRequestStop As Boolean
    Private fDoCollect As Boolean
    Private fCancelCollect As Boolean

    Public Sub New(ByVal a_SystemManager As ClassSystemManager)
        SystemManager = a_SystemManager
        AddHandler SystemManager.SystemInitialized, AddressOf SystemInitialized
    End Sub

    Public Sub Dispose()
        ConstTimer.Dispose()
    End Sub

    Private Sub SystemInitialized(ByVal sender As ClassSystemManager)
        ' Removing the handler keeps the timer from being created twice.
        RemoveHandler SystemManager.SystemInitialized, AddressOf SystemInitialized
        ConstTimer = New [Lib].ClassConstTimer(0, 2, Nothing)
        AddHandler ConstTimer.TimeArrived, AddressOf CollectTimeArrived
    End Sub

    ''' <summary>
    ''' CollectCount counts the rounds run without DoMonitor since the last round that had it set.
    ''' </summary>
    Private CollectCount As Integer
    Public Sub StartAlarmWatch()
        If fWatching Then
            Return
        End If
        fWatching = True
        fRequestStop = False
        CollectCount = 0

        ConstTimer.Change(1, SystemManager.IntAlarWatchSetting.Interval, Nothing)
    End Sub

    Public Sub StopAlarmWatch()
        If fWatching = False Then
            Return
        End If
        fRequestStop = True
        ' During a round the worker threads are told to cancel, and EndCollectRound finishes the
        ' stop once the last one reports.
        If fDoCollect Then
            ConstTimer.Change(0, 1, Nothing)
            CancelCollect()
        Else
            ' With no round running, the next timer arrival sees fRequestStop and calls
            ' WatchStopped.
            ConstTimer.Change(1, 1, Nothing)
        End If
        Return
    End Sub

    Public Event AlarmWatchStopped(ByVal sender As Object, ByVal e As EventArgs)
    Private Sub WatchStopped()
        ConstTimer.Change(0, 1, Nothing)
        fWatching = False
        RaiseEvent AlarmWatchStopped(Me, Nothing)
    End Sub

    Private Sub CollectTimeArrived(ByVal sender As [Lib].ClassConstTimer)
        If fRequestStop Then
            WatchStopped()
        Else
            AlarmCollect()
        End If
        Return
    End Sub

    Private Class ClassThreadCollect
        Public Delegate Sub CollectCompletedEventHandler(ByVal sender As ClassThreadCollect)
        Public Event CollectCompleted As CollectCompletedEventHandler
        Private ComModuleList() As ClassComModule
        Private IsCancelFunc As [Lib].ModuleSystem.DelegateIsCancel
        Private DoMonitor As Boolean
        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        ''' <param name="a_ComModuleList"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal a_ComModuleList() As ClassComModule)
            ComModuleList = a_ComModuleList
        End Sub
        ''' <summary>
        ''' The fields are set before the thread starts, so ThreadCollect sees them.
        ''' </summary>
        Public Sub AlarmCollect(ByVal a_IsCancelFunc As [Lib].ModuleSystem.DelegateIsCancel, ByVal a_DoMonitor As Boolean)
            Dim th As New System.Threading.Thread(AddressOf ThreadCollect)
            DoMonitor = a_DoMonitor
            IsCancelFunc = a_IsCancelFunc
            th.Start()
        End Sub

        Private Sub ThreadCollect()
            ' Cancel is checked after each module, so the module in progress always finishes its
            ' collection.
            For i As Integer = 0 To (ComModuleList.GetUpperBound(0))
                ComModuleList(i).AlarmCollection(IsCancelFunc, DoMonitor)
                If IsCancelFunc.Invoke() Then Exit For
            Next
            [Lib].ModuleSystem.ExecMainThread(AddressOf RaiseEventCollectCompleted, False)
            Return
        End Sub

        Private Sub RaiseEventCollectCompleted()
            RaiseEvent CollectCompleted(Me)
        End Sub
    End Class
    Private CollectThreadObj() As ClassThreadCollect
    ''' <summary>
    ''' AlarmCollect命令実行
    ''' </summary>
    ''' <returns>True:　AlarmCollect命令実行， False:　AlarmCollect命令実行せず</returns>
    ''' <remarks></remarks>
    Public Function AlarmCollect() As Boolean


        If [Lib].ModuleSystem.SIMULATION Then
            Return False
        End If


        Dim ComModuleCount As Integer
        ComModuleCount = SystemManager.GetDriverManager.GetCommDriverCount
        If ComModuleCount = 0 Then Return False
        ' Rounds never overlap; a timer arrival during a running round does nothing.
        If fDoCollect Then Return False

        ' If SystemManager refuses, no flag or counter changes.
        If SystemManager.StartAlarmCollect = False Then Return False
        fDoCollect = True
        fCancelCollect = False

        Dim Mon As Boolean = False
        ' With WatchTimesUntilMonitor = 3, the rounds with CollectCount 0, 1 and 2 run without
        ' monitoring, and the fourth runs with it and resets the count, so every fourth round
        ' monitors.
        If CollectCount >= SystemManager.IntAlarWatchSetting.WatchTimesUntilMonitor Then Mon = True

        ' Drivers whose module list is Nothing leave their slot empty, which the completion
        ' handler treats as finished.
        ReDim CollectThreadObj(ComModuleCount - 1)
        Dim fStarted As Boolean = False
        For i As Integer = 0 To CollectThreadObj.GetUpperBound(0)
            Dim ComModuleList() As ClassComModule = SystemManager.GetDriverManager.GetCommDriverComModuleList(i)
            If ComModuleList IsNot Nothing Then
                CollectThreadObj(i) = New ClassThreadCollect(ComModuleList)
                AddHandler CollectThreadObj(i).CollectCompleted, AddressOf CollectObj_CollectCompleted
                CollectThreadObj(i).AlarmCollect(AddressOf IsCancel, Mon)
                fStarted = True
            End If
        Next

        ' With no thread started no completion will arrive, so the round ends here.
        If fStarted = False Then
            EndCollectRound()
            Return False
        End If

        ' The counter only moves when at least one thread was started.
        If Mon Then
            CollectCount = 0
        Else
            CollectCount += 1
        End If
        Return True
    End Function


    ''' <summary>
    ''' Clears the reporting thread's slot and unhooks it; the round ends only when every slot is
    ''' empty.
    ''' </summary>
    Private Sub CollectObj_CollectCompleted(ByVal sender As ClassThreadCollect)
        For i As Integer = 0 To CollectThreadObj.GetUpperBound(0)
            If sender Is CollectThreadObj(i) Then
                RemoveHandler sender.CollectCompleted, AddressOf CollectObj_CollectCompleted
                CollectThreadObj(i) = Nothing
            End If
        Next

        For i As Integer = 0 To CollectThreadObj.GetUpperBound(0)
            If CollectThreadObj(i) IsNot Nothing Then Exit Sub
        Next
        EndCollectRound()
    End Sub

    ''' <summary>Ends a collect round: clears the slots and tells SystemManager.</summary>
    Private Sub EndCollectRound()
        ' The state is cleared before SystemManager is told, and a pending stop is completed last.
        CollectThreadObj = Nothing
        fDoCollect = False

        SystemManager.CompletedAlarmCollect()

        If fRequestStop Then
            WatchStopped()
        End If

    End Sub

    Public Sub CancelCollect()
        fCancelCollect = True
    End Sub

    Private Function IsCancel() As Boolean
        Return fCancelCollect
    End Function

End Class
