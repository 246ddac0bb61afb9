''' <summary>
''' Reads the status of each module of type MODULE_2354 on a background thread and reports the
''' result once through RecvCompleted. The constructor picks the modules, Start stores the cancel
''' callback and launches ThreadRecv, and ThreadRecv opens, reads and closes each module in turn. It
''' then hands its last status to RaiseEventCompleted through [Lib].ModuleSystem.ExecMainThread.
''' </summary>
Public Class ClassThreadRecv2354Status

    ''' <summary>
    ''' 探索完了イベント
    ''' </summary>
    ''' <remarks></remarks>
    Public Event RecvCompleted(ByVal Sender As Object, _
                               ByVal CommStatus As Integer, _
                               ByVal SuccessList As List(Of Class2354))
    ''' <summary>
    ''' 探索したモジュール一覧
    ''' </summary>
    ''' <remarks></remarks>
    Private cm As New List(Of Class2354)
    ''' <summary>
    ''' 探索成功リスト
    ''' </summary>
    ''' <remarks></remarks>
    Private SuccessList As New List(Of Class2354)
    ''' <summary>
    ''' キャンセルコールバック
    ''' </summary>
    ''' <remarks></remarks>
    Private IsCancelFunc As [Lib].ModuleSystem.DelegateIsCancel

    ''' <summary>
    ''' Only modules whose ModuleType is MODULE_2354 are kept; an input with none leaves cm empty,
    ''' so the thread raises the event at once.
    ''' </summary>
    Public Sub New(ByVal c() As ClassComModule)
        For ch As Integer = 0 To c.Length - 1
            If c(ch).ModuleType = SysDefine.MODULE_2354 Then
                cm.Add(c(ch))
            End If
        Next
    End Sub

    ''' <summary>
    ''' 待機スレッド起動
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Start(ByVal a_IsCancelFunc As [Lib].ModuleSystem.DelegateIsCancel)
        Me.IsCancelFunc = a_IsCancelFunc
        Dim Th As New Threading.Thread( _
            AddressOf ThreadRecv)
        ' As a background thread it does not keep the process alive when the application exits.
        Th.IsBackground = True
        Th.Start()
    End Sub

    Private Sub ThreadRecv()
        Dim WaitResult As Integer
        'モジュールの数だけループ
        For ch As Integer = 0 To cm.Count - 1

            ' Cancellation is checked before each module, so a read already under way always
            ' finishes; a cancel reports status 1.
            If IsCancelFunc IsNot Nothing Then
                If IsCancelFunc.Invoke = True Then
                    WaitResult = 1
                    Exit For
                End If
            End If

            Dim handle As Object = cm(ch).OpenComm(Nothing)

            Dim Status As New Module2354.Class2300MemoryModuleStatus()
            WaitResult = cm(ch).Recv2300_2354Status(handle, Status)
            cm(ch).CloseComm(handle)
            ' Nothing clears SuccessList, so entries from every call to Start accumulate in it.
            SuccessList.Add(cm(ch))
        Next
        ' The status passed on is the last module's read result, 1 after a cancel, or 0 when cm is
        ' empty.
        [Lib].ModuleSystem.ExecMainThread(AddressOf RaiseEventCompleted, WaitResult, True)
    End Sub

    Private Sub RaiseEventCompleted(ByVal CommStatus As Integer)
        RaiseEvent RecvCompleted(Me, _
                                 CommStatus, _
                                 SuccessList)
    End Sub

End Class
