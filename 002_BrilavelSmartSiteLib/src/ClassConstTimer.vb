' Raises TimeArrived either every ConstInterval seconds or at fixed times of day, and counts the
' wait with a one-second System.Threading.Timer. Change stores the mode, the interval and the
' sorted time list under SyncObj. It then either stops the timer or loads Counter from
' GetNextInterval and starts one-second ticks. Each TimerTick lowers Counter under the same lock;
' at zero it reloads Counter and NextDate from GetNextInterval and passes RaiseEventTimeArrived to
' ExecMainThread once the lock is released. Mode 1 is interval, mode 2 is times of day and mode 0
' stops the timer.
Imports System.Threading

Public Class ClassConstTimer
    Implements IDisposable

    Public Delegate Sub TimeArrivedEventHandler(ByVal sender As ClassConstTimer)
    Public Event TimeArrived As TimeArrivedEventHandler

    ''' <summary>
    ''' Created stopped; only Change starts or stops it, and the constructor calls Change, so the
    ''' schedule given there takes effect at once.
    ''' </summary>
    Private Timer1s As New System.Threading.Timer(AddressOf TimerTick, Nothing, Timeout.Infinite, Timeout.Infinite)
    Private ConstMode As Integer
    Private ConstInterval As Integer
    Private ConstTime As New List(Of Date)
    ''' <summary>
    ''' Seconds left until TimeArrived; lowered by one on each tick and reloaded from
    ''' GetNextInterval when it runs out.
    ''' </summary>
    Private Counter As Integer
    Public ReadOnly Property NextDate As Date
        Get
            SyncLock (SyncObj)
                Return _NextDate
            End SyncLock
        End Get
    End Property
    Private _NextDate As Date      '次の実行時間


    ''' <summary>
    ''' Guards the mode fields, Counter and _NextDate, which are shared between callers of Change or
    ''' NextDate and the timer callbacks on thread-pool threads.
    ''' </summary>
    Private SyncObj As New Object
    Public Sub New(ByVal a_ConstMode As Integer, ByVal a_ConstInterval As Integer, ByVal a_ConstTime As List(Of Date))
        Change(a_ConstMode, a_ConstInterval, a_ConstTime)
    End Sub

#Region " IDisposable Support "
    Private disposedValue As Boolean = False    ' 重複する呼び出しを検出するには

    ' リソースを解放します。
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Stops the timer before disposing it; disposedValue makes a second Dispose do nothing.
        If Not Me.disposedValue Then
            Timer1s.Change(Timeout.Infinite, Timeout.Infinite)
            Timer1s.Dispose()
        End If
        Me.disposedValue = True
    End Sub

    ' このコードは、破棄可能なパターンを正しく実装できるように Visual Basic によって追加されました。
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    Public Sub Change(ByVal a_ConstMode As Integer,
                    ByVal a_ConstInterval As Integer,
                    ByVal a_ConstTime As List(Of Date))
        SyncLock (SyncObj)
            ConstMode = a_ConstMode
            ConstInterval = a_ConstInterval
            '引数の型は値型だけです
            ConstTime.Clear()
            If a_ConstTime IsNot Nothing Then
                For Each cTime As Date In a_ConstTime
                    ConstTime.Add(cTime)
                Next 'cTime
                ConstTime.Sort()
            End If
            ' A times-of-day schedule with no times has nothing to wait for, and GetNextInterval
            ' would read ConstTime(0), so it is turned into mode 0.
            If ConstMode = 2 AndAlso ConstTime.Count = 0 Then
                ConstMode = 0 'なにもしない
            End If
            If ConstMode = 0 Then
                Timer1s.Change(Timeout.Infinite, Timeout.Infinite)
            Else
                ' Counter is loaded before the timer restarts, so the first tick counts down the
                ' new schedule; with interval 60 the event fires on the 60th one-second tick.
                Counter = GetNextInterval()
                Timer1s.Change(1000, 1000)
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' タイマーが実行されるまでの秒数を返します。
    ''' </summary>
    Private Function GetNextInterval() As Integer
        Dim Interval As Integer = -1
        Dim Current As Date = Now
        Select Case ConstMode
            Case 1 'インタバル
                Interval = ConstInterval
            Case 2 '一定時間
                ' TimeSerial yields a time on the base date, so ConstTime entries are compared as
                ' times of day on that same date; with entries 08:00 and 17:00 at 16:59:30, the
                ' first later entry gives 30 seconds.
                Dim CurHMS As Date = TimeSerial(Current.Hour, Current.Minute, Current.Second)
                Dim NextHMS As Date
                For Each HMS As Date In ConstTime
                    If HMS > CurHMS Then
                        Interval = CInt(DateDiff(DateInterval.Second, CurHMS, HMS))
                        Exit For
                    End If
                Next
                ' No entry is later today, so the wait runs to the earliest time tomorrow (the
                ' list is sorted): at 18:00 with 08:00 first, 14 hours or 50400 seconds.
                If Interval = -1 Then
                    NextHMS = ConstTime(0).AddDays(1) '翌日の最初の時刻
                    Interval = CInt(DateDiff(DateInterval.Second, CurHMS, NextHMS))
                End If
            Case Else
                _NextDate = Date.MinValue
                Return -1
        End Select
        _NextDate = Current.AddSeconds(Interval)
        Return Interval
    End Function

    Private Sub TimerTick(ByVal state As Object)
        Dim fArrivedTime As Boolean = False
        SyncLock (SyncObj)
            Counter -= 1
            ' Zero or less means the time is due; the schedule is reloaded here, under the lock,
            ' so a Change running at the same moment cannot slip in between the countdown and the
            ' reload.
            If Counter <= 0 Then
                fArrivedTime = True
                Counter = GetNextInterval()
            End If
        End SyncLock

        ' The flag is taken inside the lock, but the event is dispatched after SyncObj is
        ' released, so handlers do not run while the lock is held.
        If fArrivedTime Then
            ExecMainThread(AddressOf RaiseEventTimeArrived, False)
        End If
    End Sub

    Private Sub RaiseEventTimeArrived()
        RaiseEvent TimeArrived(Me)
    End Sub

End Class
