''' <summary>
''' Checks the module lists of the communication drivers in parallel, one worker thread per driver
''' that has modules left to check, and raises CheckCompleted once every started thread has
''' reported. Start sizes CheckObj to the driver count and fills only the slots of drivers that got
''' a thread. Each completion, delivered through ExecMainThread, clears its own slot, and the
''' handler that finds every slot empty logs the end and raises the event. The flags passed to Start
''' reach each module's ModuleListCheck unchanged.
''' </summary>
Public Class ClassFuncCheck
    Implements IDisposable

    Private SystemManager As ClassSystemManager

    Public Sub New(ByVal a_SystemManager As ClassSystemManager)
        SystemManager = a_SystemManager
    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean = False        ' 重複する呼び出しを検出するには

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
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

    Public Event CheckCompleted(ByVal sender As ClassFuncCheck)
    Private CheckObj() As ClassThreadCheck
    ''' <summary>
    ''' WakeupLogFileの追加、削除、同一PC判定処理の開始
    ''' </summary>
    ''' <param name="fAdd">追加処理するか</param>
    ''' <param name="fDelete">削除処理するか</param>
    ''' <param name="fSamePC">同一PCか再度判定するか</param>
    ''' <param name="ExecList">実行する、すべて実行するならnothing</param>
    ''' <returns></returns>
    ''' <remarks>
    ''' 一般の場合 truetrueFalse
    ''' 同一PC選択、途中で切り替わった場合 FalseFalseTrue
    ''' </remarks>
    Public Function Start(ByVal fAdd As Boolean, ByVal fDelete As Boolean, ByVal fSamePC As Boolean, Optional ByVal ExecList As List(Of ClassComModule) = Nothing) As Boolean
        Dim A As Integer = SystemManager.GetDriverManager.GetCommDriverCount
        ' With no drivers nothing is logged or started, and CheckObj keeps its previous contents.
        If A = 0 Then Return False
        [Lib].ModuleSystem.ClassLog.OutLog(String.Format(My.Resources.Res_ClassFuncCheck.Res_GetCommDriverStart, fAdd.ToString, fDelete.ToString, fSamePC.ToString), 50)
        CheckObj = Nothing
        ' There is one slot per driver index, so three drivers give slots 0 to 2; slots of skipped
        ' drivers stay Nothing.
        ReDim CheckObj(A - 1)
        Dim fStarted As Boolean = False
        For i As Integer = 0 To CheckObj.GetUpperBound(0)
            Dim ComModuleList() As ClassComModule = SystemManager.GetDriverManager.GetCommDriverComModuleList(i)
            If ComModuleList IsNot Nothing Then
                ' Starts from a copy of the whole list and removes each module ExecList does not
                ' contain; a driver with M1, M2 and M3 and an ExecList holding only M2 keeps just
                ' M2.
                Dim exlst As New List(Of ClassComModule)(ComModuleList)
                If ExecList IsNot Nothing Then
                    For MI As Integer = 0 To ComModuleList.GetUpperBound(0)
                        If ExecList.IndexOf(ComModuleList(MI)) < 0 Then exlst.Remove(ComModuleList(MI))
                    Next
                End If
                ' A driver left with no modules gets no thread. If no driver gets one, False is
                ' returned and CheckCompleted is not raised.
                If exlst.Count > 0 Then
                    CheckObj(i) = New ClassThreadCheck(exlst.ToArray, fAdd, fDelete, fSamePC)
                    ' The handler is attached before the thread starts, so a completion cannot
                    ' arrive before it is in place.
                    AddHandler CheckObj(i).CheckCompleted, AddressOf CheckObj_CheckCompleted
                    CheckObj(i).Start()
                    fStarted = True
                End If
            End If
        Next
        Return fStarted
    End Function

    Private Class ClassThreadCheck
        Public Event CheckCompleted(ByVal sender As Object, ByVal Status As Integer)
        Private ComModuleList() As ClassComModule
        Private fAdd As Boolean
        Private fDelete As Boolean
        Private fSamePC As Boolean

        Public Sub New(ByVal a_ComModuleList() As ClassComModule, ByVal a_fAdd As Boolean, ByVal a_fDelete As Boolean, ByVal a_fSamePC As Boolean)
            ComModuleList = a_ComModuleList
            fAdd = a_fAdd
            fDelete = a_fDelete
            fSamePC = a_fSamePC
        End Sub
        Public Sub Start()
            Dim th As New System.Threading.Thread(AddressOf ThreadCheck)
            th.Start()
        End Sub
        Private Sub ThreadCheck()
            ' In SIMULATION mode each thread first waits 500 ms.
            If [Lib].ModuleSystem.SIMULATION Then System.Threading.Thread.Sleep(500)
            Dim CommStatus As Integer
            ' CommStatus is overwritten on each pass, so the status reported is that of the last
            ' module in the list.
            For i As Integer = 0 To ComModuleList.GetUpperBound(0)
                CommStatus = ComModuleList(i).ModuleListCheck(Me.fAdd, Me.fDelete, Me.fSamePC)
            Next
            ' The completion is passed to ExecMainThread rather than raised from this worker
            ' thread.
            [Lib].ModuleSystem.ExecMainThread(AddressOf RaiseEventCheckCompleted, CommStatus, False)
        End Sub

        Private Sub RaiseEventCheckCompleted(ByVal CommStatus As Integer)
            RaiseEvent CheckCompleted(Me, CommStatus)
        End Sub
    End Class

    ''' <summary>
    ''' Empty slots, whether from skipped drivers or earlier completions, count as finished; with
    ''' slot 1 skipped, the completions of slots 0 and 2 end the round. Status is not used here.
    ''' </summary>
    Private Sub CheckObj_CheckCompleted(ByVal sender As Object, ByVal Status As Integer)
        For i As Integer = 0 To CheckObj.GetUpperBound(0)
            If sender Is CheckObj(i) Then CheckObj(i) = Nothing
        Next

        For i As Integer = 0 To CheckObj.GetUpperBound(0)
            If CheckObj(i) IsNot Nothing Then Exit Sub
        Next

        [Lib].ModuleSystem.ClassLog.OutLog(My.Resources.Res_ClassFuncCheck.Res_GetCommDriverEnd, 50)

        RaiseEvent CheckCompleted(Me)
    End Sub
End Class
