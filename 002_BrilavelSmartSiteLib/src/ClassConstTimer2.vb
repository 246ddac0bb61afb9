' Raises TimeArrived every ConstInterval seconds or at fixed times of day, and counts the wait
' with a one-second System.Threading.Timer. Change stores the EnumMode, the interval and the
' times, each passed through ToHMS and then sorted, under SyncObj. It then either stops the timer
' or seeds Counter from GetNextInterval. TimerTick lowers Counter under the lock and at zero
' reloads Counter and NextDate, then raises TimeArrived directly on the timer's thread-pool
' thread.
Imports System.Threading

Public Class ClassConstTimer2

    Public Delegate Sub TimeArrivedEventHandler(ByVal sender As ClassConstTimer2)
    Public Event TimeArrived As TimeArrivedEventHandler

    Private Timer1s As New System.Threading.Timer(AddressOf TimerTick, Nothing, Timeout.Infinite, Timeout.Infinite)
    ''' <summary>
    ''' Off, Interval and ConstTime take the values 0, 1 and 2; MODE_STOP and MODE_CYCLIC are
    ''' aliases that share the values of Off and Interval.
    ''' </summary>
    Public Enum EnumMode
        Off
        Interval
        ConstTime
        MODE_STOP = Off
        MODE_CYCLIC = Interval
    End Enum
    Private ConstMode As EnumMode
    Private ConstInterval As Integer
    Private ConstTime As New List(Of Date)
    Private Counter As Integer
    Public ReadOnly Property NextDate As Date
        Get
            SyncLock (SyncObj)
                Return _NextDate
            End SyncLock
        End Get
    End Property
    Private _NextDate As Date      '次の実行時間


    Private SyncObj As New Object
    Public Sub New(ByVal a_ConstMode As EnumMode, ByVal a_ConstInterval As Integer, ByVal a_ConstTime As List(Of Date))
        Change(a_ConstMode, a_ConstInterval, a_ConstTime)
    End Sub

    ''' <summary>
    ''' Timer1s is set to Nothing after disposal, so a repeated Dispose skips the block.
    ''' </summary>
    Public Sub Dispose()
        If Timer1s IsNot Nothing Then
            Timer1s.Change(Timeout.Infinite, Timeout.Infinite)
            Timer1s.Dispose()
            Timer1s = Nothing
        End If
    End Sub

    Public Sub Change(ByVal a_ConstMode As EnumMode,
                    ByVal a_ConstInterval As Integer,
                    ByVal a_ConstTime As List(Of Date))
        SyncLock (SyncObj)
            ConstMode = a_ConstMode
            ConstInterval = a_ConstInterval
            '引数の型は値型だけです
            ConstTime.Clear()
            If a_ConstTime IsNot Nothing Then
                For Each tempDateTime As Date In a_ConstTime
                    ' The entries here and the current time in GetNextInterval both go through
                    ' ToHMS, so the later comparisons are between values from the same conversion.
                    ConstTime.Add(ToHMS(tempDateTime))
                Next
                ConstTime.Sort()
            End If
            If ConstMode = EnumMode.ConstTime AndAlso ConstTime.Count = 0 Then
                ConstMode = EnumMode.Off 'なにもしない
            End If
            ' An interval below 1 second would leave Counter at zero or less and fire on every
            ' tick, so such a schedule is stopped instead.
            If ConstMode = EnumMode.Interval AndAlso ConstInterval < 1 Then
                ConstMode = EnumMode.Off '停止
            End If
            ' EnumMode.Off is 0, so this is the stopped case.
            If ConstMode = 0 Then
                Timer1s.Change(Timeout.Infinite, Timeout.Infinite)
            Else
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
            Case EnumMode.Interval '1
                Interval = ConstInterval
            Case EnumMode.ConstTime '2
                Dim CurHMS As Date = ToHMS(Current)
                Dim NextHMS As Date
                For Each HMS As Date In ConstTime
                    If HMS > CurHMS Then
                        ' For example, times 08:00 and 17:00 at 16:59:30 give 30 seconds; CInt
                        ' rounds any fractional seconds.
                        Interval = CInt((HMS - CurHMS).TotalSeconds)
                        Exit For
                    End If
                Next
                ' Nothing is later today, so the wait runs to the earliest time tomorrow; 08:00
                ' seen at 18:00 gives 50400 seconds.
                If Interval = -1 Then
                    NextHMS = ConstTime(0).AddDays(1) '翌日の最初の時刻
                    Interval = CInt((NextHMS - CurHMS).TotalSeconds)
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
            If Counter <= 0 Then
                fArrivedTime = True
                Counter = GetNextInterval()
            End If
        End SyncLock
        ' Raised after the lock is released, on the thread-pool thread that ran the timer
        ' callback, so handlers that touch UI controls have to marshal to the UI thread
        ' themselves.
        If fArrivedTime Then RaiseEvent TimeArrived(Me)

    End Sub

End Class
