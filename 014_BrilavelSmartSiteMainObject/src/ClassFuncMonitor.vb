''' <summary>
''' Runs periodic monitoring of the communication modules, one ClassMonitorControl per driver that
''' has modules. Each control polls its modules one at a time in round-robin order, paced by a 250
''' ms Windows Forms timer and each module's MonitorInterval, and sends again only after the
''' module's completion callback has cleared the busy flag. StopMonitor asks every control to stop;
''' a control with a send in flight stops only when that send completes. Once all controls report
''' stopped, a one-shot timer disposes them and raises the outer MonitorStopped from a later tick.
''' </summary>
Friend Class ClassFuncMonitor
    ''' <summary>
    ''' コンポーネントごとに制御する必要がある
    ''' </summary>
    ''' <remarks></remarks>
    Private Class ClassMonitorControl
        Implements IDisposable


        Public Delegate Sub MonitorStoppedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
        Public Event MonitorStopped As MonitorStoppedEventHandler
        Private ComList As List(Of ClassComModule)

        ''' <summary>
        ''' Tick間隔
        ''' </summary>
        ''' <remarks></remarks>
        Private TickList As New List(Of Integer)
        ''' <summary>
        ''' MonIndex points at the next module to poll in ComList, and TickList holds each module's
        ''' elapsed milliseconds at the same index.
        ''' </summary>
        Private MonIndex As Integer
        Private Const TIMER_INTERVAL As Integer = 250
        Private ControlTimer As System.Windows.Forms.Timer
        ''' <summary>
        ''' fDoComm is True from SendMonitor until CommCompleted; fRequestStop marks a stop asked
        ''' for during that window; fStopped feeds IsStopped.
        ''' </summary>
        Private fDoComm As Boolean
        Private fRequestStop As Boolean
        Private fStopped As Boolean

        Public Sub New(ByVal a_ComModule As List(Of ClassComModule))
            ComList = a_ComModule
            For Each cm As ClassComModule In ComList
                ' CommCompleted is registered as each module's callback, and it is what clears
                ' fDoComm and moves polling on.
                cm.OpenMonitorFunction(AddressOf CommCompleted)
                ' Seeding each counter with its own interval makes every module due on the first
                ' tick.
                TickList.Add(cm.MonitorInterval)
            Next
            ControlTimer = New System.Windows.Forms.Timer()
            With ControlTimer
                .Enabled = False
                .Interval = TIMER_INTERVAL
                AddHandler .Tick, AddressOf Timer_Tick
            End With
        End Sub

#Region "IDisposable Support"
        Private disposedValue As Boolean = False        ' 重複する呼び出しを検出するには

        ' IDisposable
        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not Me.disposedValue Then
                ControlTimer.Dispose()
                For Each m As ClassComModule In ComList
                    m.CloseMonitorFunction()
                Next
            End If
            Me.disposedValue = True
        End Sub

        ' このコードは、破棄可能なパターンを正しく実装できるように Visual Basic によって追加されました。
        Public Sub Dispose() Implements IDisposable.Dispose
            ' このコードを変更しないでください。クリーンアップ コードを上の Dispose(disposing As Boolean) に記述します。
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

        Public Sub StartMonitor()
            '# SmartSite_1106
            '# フラグリセット追加（MonitorStop中にエラーが発生した場合を考慮)
            fDoComm = False
            fRequestStop = False
            fStopped = False

            MonIndex = 0
            For i As Integer = 0 To ComList.Count - 1
                TickList(i) = ComList(i).MonitorInterval
            Next
            ControlTimer.Enabled = True
        End Sub

        Public Sub StopMonitor()
            ' The timer is disabled first so no further tick can start a send.
            ControlTimer.Enabled = False
            ' With a send in flight the stop is deferred to CommCompleted, which raises
            ' MonitorStopped when that send completes.
            If fDoComm Then
                fRequestStop = True
            Else
                fStopped = True
                RaiseEvent MonitorStopped(Me, Nothing)
            End If
        End Sub

        ''' <summary>
        ''' CommStatus and fOneRoundEnd are ignored; without a stop request it tries the next module
        ''' at once, which sends only if that module is already due.
        ''' </summary>
        Private Sub CommCompleted(ByVal sender As Object, ByVal CommStatus As Integer, ByVal fOneRoundEnd As Boolean)
            fDoComm = False
            If fRequestStop Then
                fStopped = True
                RaiseEvent MonitorStopped(Me, Nothing)
            Else
                NextMonitor()
            End If
        End Sub

        Private Sub Timer_Tick(ByVal sender As Object, ByVal e As EventArgs)
            ' Ignores a tick handled after the timer was disabled.
            If ControlTimer.Enabled = False Then Exit Sub
            ' Every counter grows by 250 per tick, so a module with a 1000 ms interval is due
            ' after four ticks.
            For i As Integer = 0 To TickList.Count - 1
                TickList(i) += TIMER_INTERVAL
            Next
            NextMonitor()
        End Sub
        Private Sub NextMonitor()
            If fDoComm Then Exit Sub

            '# SmartSite_1106
            '# 同期対応
            Dim vTickList As Integer = TickList(MonIndex)
            Dim vComList As Integer = ComList(MonIndex).MonitorInterval

            ' Polling does not skip ahead: if the module at MonIndex has 750 of 1000 ms, later
            ' modules wait even if they are due.
            If vTickList < vComList Then Exit Sub

            fDoComm = True
            TickList(MonIndex) = 0
            ' fOneRoundEnd = Falseは、1巡目の測定トリガか間欠トリガいずれかが押された場合
            ComList(MonIndex).SendMonitor(False)
            If MonIndex = ComList.Count - 1 Then
                MonIndex = 0
            Else
                MonIndex += 1
            End If
        End Sub

        Public ReadOnly Property IsStopped() As Boolean
            Get
                Return fStopped
            End Get
        End Property
    End Class

    Public Event MonitorStopped(ByVal sender As Object, ByVal e As EventArgs)
    Private SystemManager As ClassSystemManager
    Private MonitorControlList As New List(Of ClassMonitorControl)

    Public Sub New(ByVal a_SystemManager As ClassSystemManager)
        SystemManager = a_SystemManager
    End Sub

    ''' <summary>
    ''' Returns True only when at least one control was started; drivers with Nothing or an empty
    ''' module list get none.
    ''' </summary>
    Public Function StartMonitor() As Boolean
        Dim CommCount As Integer

        CommCount = SystemManager.GetDriverManager.GetCommDriverCount
        If CommCount = 0 Then Return False

        MonitorControlList.Clear()

        For i As Integer = 0 To (CommCount - 1)

            Dim ComModuleList() As ClassComModule = SystemManager.GetDriverManager.GetCommDriverComModuleList(i)
            If ComModuleList IsNot Nothing Then
                Dim OpenList As New List(Of ClassComModule)
                For Each cm As ClassComModule In ComModuleList
                    OpenList.Add(cm)
                Next
                If OpenList.Count = 0 Then Continue For
                Dim MonitorControl As New ClassMonitorControl(OpenList)
                MonitorControlList.Add(MonitorControl)
                AddHandler MonitorControl.MonitorStopped, AddressOf MonitorControl_MonitorStopped
                MonitorControl.StartMonitor()
            End If

        Next


        Return (MonitorControlList.Count > 0)
    End Function

    Public Sub StopMonitor()
        For Each m As ClassMonitorControl In MonitorControlList
            m.StopMonitor()
        Next
    End Sub

    Private Sub MonitorControl_MonitorStopped(ByVal sender As Object, ByVal e As EventArgs)
        ' The first control still running ends the check, so only the last control to stop gets
        ' past this loop.
        For Each m As ClassMonitorControl In MonitorControlList
            If m.IsStopped = False Then Exit Sub
        Next

        Dim MonitorEndExec As New System.Windows.Forms.Timer
        MonitorEndExec.Interval = 10
        AddHandler MonitorEndExec.Tick, AddressOf RaiseEventTimer_Tick
        MonitorEndExec.Enabled = True
    End Sub
    Private Sub RaiseEventTimer_Tick(sender As Object, e As EventArgs)
        With DirectCast(sender, System.Windows.Forms.Timer)
            .Enabled = False
            .Dispose()
        End With

        ' Disposing each control closes its modules' monitor functions before the list is cleared
        ' and the event raised.
        For Each mc As ClassMonitorControl In MonitorControlList
            mc.Dispose()
        Next
        MonitorControlList.Clear()

        RaiseEvent MonitorStopped(Me, Nothing)
    End Sub
End Class
