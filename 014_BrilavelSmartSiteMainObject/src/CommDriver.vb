' Connects communication modules to the native HiRs.dll driver and runs every request on a
' background worker thread per shared endpoint. ClassDriverManager registers modules by grouping
' them under one ClassDriver for each distinct (device, port, address) combination, and disposes
' that driver when its last module is removed. A ClassCommObject carries ClassSendArgs2300 in, is
' queued on its driver with Send, and gets ClassRecvArgs2300 and a CommStatus back from the worker
' thread. Completion is either awaited synchronously through an event or raised as CommCompleted
' on the main form's thread. InitDLL must run, through the manager's constructor, before any other
' DLL call, and EndDLL runs only after all drivers are closed.
Option Strict Off
Option Explicit On

Imports System.Threading
Imports System.Runtime.InteropServices
Imports Brilavel.SmartSite.LibBridge
Imports Brilavel.SmartSite.Lib
Public Module CommDriver

    ''' <summary>
    ''' Status codes returned by the native calls; the CommStatus enum repeats the same numbers so
    ''' raw DLL results can be stored directly in a CommStatus field.
    ''' </summary>
    Public Const COMM_ERROR As Integer = 0
    Public Const COMM_OK As Integer = 1
    Public Const COMM_TIMEOUT As Integer = 2
    Public Const COMM_NOT_OPEN As Integer = 4
    Public Const COMM_NONEXISTENT As Integer = 5
    Public Const COMM_DISABLE As Integer = 6

    ''' <summary>
    ''' InitDLL and EndDLL bracket the lifetime of ClassDriverManager, which calls them from its
    ''' constructor and from CloseCommDriver.
    ''' </summary>
    Private Declare Sub InitDLL Lib "HiRs.dll" ()
    Private Declare Sub EndDLL Lib "HiRs.dll" ()
    ''' <summary>
    ''' Registers a module ID with the native driver on a serial device or network endpoint; a
    ''' return of 0 is treated as failure by EntryCommModule.
    ''' </summary>
    Private Declare Function DLLEntryCommModule Lib "HiRs.dll" Alias "EntryCommModule" (ByVal MacID As Short, ByVal SendMacID As Short, ByVal CommDevice As Short, ByVal PortNo As Integer, <MarshalAs(UnmanagedType.LPStr)> ByVal Server As String) As Integer
    Private Declare Function DLLEntryCommModuleUDP Lib "HiRs.dll" Alias "EntryCommModuleUDP" (ByVal MacID As Short, ByVal SendMacID As Short, ByVal PortNo As Integer, <MarshalAs(UnmanagedType.LPStr)> ByVal Server As String) As Integer
    ''' <summary>
    ''' The send and receive buffers are declared ByRef Byte, so passing element 0 of a byte array
    ''' hands the DLL the array's storage; RecvSize is written back with the received length.
    ''' </summary>
    Private Declare Function CommPacket Lib "HiRs.dll" Alias "VBCommPacket" (ByVal MacID As Short, ByRef SendBuf As Byte, ByVal SendSize As Integer, ByVal Command As Byte, <[In](), Out()> ByVal Tmo As TIMEOUT, ByRef RecvBuf As Byte, ByRef RecvSize As Integer) As Integer
    ''' <summary>
    ''' Send-only variant with no receive buffer; the worker thread uses it with FirstTimeOut forced
    ''' to 0.
    ''' </summary>
    Private Declare Function SendPacket Lib "HiRs.dll" Alias "VBSendPacketEx" (ByVal MacID As Short, ByRef SendBuf As Byte, ByVal SendSize As Integer, ByVal Command As Byte, ByVal Lparam As Integer, ByVal Mparam As Integer, <[In](), Out()> ByVal Tmo As TIMEOUT) As Integer
    Public Declare Function Set1PacketAppSizeMode Lib "HiRs.dll" (ByVal MacID As Short, ByVal Mode As Integer) As Integer
    Public Declare Sub SetRetryOnConnectError Lib "HiRs.dll" (ByVal OnOff As Integer)
    Private Declare Function CreateUDPDriver Lib "HiRs.dll" () As Integer
    Private Declare Sub DeleteUDPDriver Lib "HiRs.dll" ()
    Private Declare Function GetLanParameterClass Lib "HiRs.dll" (ByVal MacID As Short, <[In](), Out()> ByVal LanParam As Module235x.Class2300LanParameter, ByVal MaxCount As Short) As Integer
    Private Declare Function SetLanParameterClass Lib "HiRs.dll" (ByVal MacID As Short, <[In](), Out()> ByVal LanParam As Module235x.Class2300LanParameter) As Integer
    Private Declare Sub SetLanModuleReBoot Lib "HiRs.dll" (ByVal MacID As Short)
    ''' <summary>
    ''' The DLL fills an Integer buffer starting at the element passed by reference, so the caller
    ''' must pass the first element of an array that is large enough.
    ''' </summary>
    Public Declare Sub GetCommStatistics Lib "HiRs.dll" (ByVal MacID As Short, ByRef pShort10Array As Integer)
    Public Declare Sub ResetCommStatistics Lib "HiRs.dll" (ByVal MacID As Short)
    Public Declare Sub SetEveryDisconnect Lib "HiRs.dll" (ByVal fDisconnect As Integer)

    ''' <summary>
    ''' Maps a status code to a localized long message; any code outside the six known values gets
    ''' the generic Res_Else text.
    ''' </summary>
    Public Function GetCommStatusMessage(ByVal Status As Integer) As String
        Dim Msg As String
        Select Case Status
            Case 1
                Msg = My.Resources.Res_CommDriver.Res_OK
            Case 0
                Msg = My.Resources.Res_CommDriver.Res_ERROR
            Case 2
                Msg = My.Resources.Res_CommDriver.Res_TIMEOUT
            Case 4
                Msg = My.Resources.Res_CommDriver.Res_NOT_OPEN
            Case 5
                Msg = My.Resources.Res_CommDriver.Res_NONEXISTENT
            Case 6
                Msg = My.Resources.Res_CommDriver.Res_DISABLE
            Case Else
                Msg = My.Resources.Res_CommDriver.Res_Else
        End Select
        Return Msg
    End Function

    ''' <summary>
    ''' Short form of GetCommStatusShortMessage's counterpart; unknown codes give an empty string
    ''' rather than a fallback text.
    ''' </summary>
    Public Function GetCommStatusShortMessage(ByVal Status As Integer) As String
        Dim Msg As String
        Select Case Status
            Case 1
                Msg = My.Resources.Res_CommDriver.Res_s_OK
            Case 0
                Msg = My.Resources.Res_CommDriver.Res_s_Error
            Case 2
                Msg = My.Resources.Res_CommDriver.Res_s_TIMEOUT
            Case 4
                Msg = My.Resources.Res_CommDriver.Res_s_NOT_OPEN
            Case 5
                Msg = My.Resources.Res_CommDriver.Res_s_NONEXISTENT
            Case 6
                Msg = My.Resources.Res_CommDriver.Res_s_DISABLE
            Case Else
                Msg = ""
        End Select
        Return Msg
    End Function

    ''' <summary>
    ''' Sequential layout makes the three Int32 fields marshal in declared order, and the In/Out
    ''' attributes on the DLL parameters let the native side read and update the instance.
    ''' </summary>
    <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential)> _
    Public Class TIMEOUT
        Public FirstTimeOut As Int32
        Public OtherTimeOut As Int32
        Public TryCount As Int32

        ''' <summary>
        ''' Returns an independent copy so a caller can change timeouts without affecting the
        ''' original.
        ''' </summary>
        Public Function Clone() As TIMEOUT
            Return New TIMEOUT With {.FirstTimeOut = Me.FirstTimeOut, _
                                     .OtherTimeOut = Me.OtherTimeOut, _
                                     .TryCount = Me.TryCount}
        End Function

    End Class

    Public Enum CommStatus


        COMM_ERROR = 0
        COMM_OK = 1
        COMM_TIMEOUT = 2
        COMM_NOT_OPEN = 4
        COMM_NONEXISTENT = 5
        COMM_DISABLE = 6
        ''' <summary>
        ''' OK is an alias with the same value as COMM_OK, so comparisons against either name behave
        ''' identically.
        ''' </summary>
        OK = COMM_OK
    End Enum

#Region "ClassDriverManager"
    ''' <summary>
    ''' Owns the native driver session and a list of endpoint drivers; modules that resolve to the
    ''' same device, port and address share one worker thread and are served one request at a time.
    ''' </summary>
    Public Class ClassDriverManager
        Implements IDisposable

        ''' <summary>
        ''' Each entry pairs one ClassDriver with the modules registered on its endpoint.
        ''' </summary>
        Private DriverInfoList As List(Of ClassDriverInfo)

        ''' <summary>
        ''' The endpoint key fields are private and set only by the constructor, so an entry's
        ''' identity never changes after it is added to the list.
        ''' </summary>
        Private Class ClassDriverInfo

            Public Driver As CommDriver.ClassDriver
            Public ComModuleList As ArrayList
            Private CommDevice As Integer
            Private PortNo As Integer
            Private IpAdr As String


            Public Sub New(ByVal a_CommDevice As Integer, ByVal a_PortNo As Integer, ByVal a_IpAdr As String)

                CommDevice = a_CommDevice
                PortNo = a_PortNo
                IpAdr = a_IpAdr

                ' Creating the ClassDriver starts its worker thread immediately.
                Driver = New ClassDriver
                ComModuleList = New ArrayList

            End Sub
            ''' <summary>
            ''' Driver.Close blocks until the worker thread has stopped, so this returns only after
            ''' the endpoint's thread is gone.
            ''' </summary>
            Public Sub Dispose()
                Driver.Close()
                Driver = Nothing
                ComModuleList = Nothing
            End Sub

            ''' <summary>
            ''' Linear search matching all three key fields; the address is compared with
            ''' String.Compare, which is case-sensitive, and the first match is returned or Nothing
            ''' if none.
            ''' </summary>
            Public Shared Function Search(ByVal SearchList As List(Of ClassDriverInfo), sCommDevice As Integer, sPortNo As Integer, sIpAdr As String) As ClassDriverInfo

                For Each DriverInfo As ClassDriverInfo In SearchList

                    If DriverInfo.CommDevice = sCommDevice Then
                        If DriverInfo.PortNo = sPortNo Then
                            If String.Compare(DriverInfo.IpAdr, sIpAdr) = 0 Then
                                Return DriverInfo
                            End If
                        End If
                    End If

                Next

                Return Nothing

            End Function

        End Class

        ''' <summary>
        ''' DLL-wide options from the application settings are applied right after InitDLL and
        ''' before any module is registered, so they are in effect for every later connection.
        ''' </summary>
        Sub New()

            InitDLL()

            If ModuleAppSetting.LanEveryDisconnect Then
                CommDriver.SetEveryDisconnect(1)
            End If

            If ModuleAppSetting.LanRetryOnConnectError Then
                CommDriver.SetRetryOnConnectError(1)
            End If

            DriverInfoList = New List(Of ClassDriverInfo)

        End Sub

        ''' <summary>
        ''' Takes element 0 on each pass while counting down, so every entry is removed and its
        ''' worker thread stopped before EndDLL releases the native session.
        ''' </summary>
        Private Sub CloseCommDriver()

            For i As Integer = DriverInfoList.Count - 1 To 0 Step -1
                Dim DriverInfo As ClassDriverInfo = DriverInfoList(0)
                DriverInfoList.RemoveAt(0)
                DriverInfo.Dispose()
            Next

            DriverInfoList = Nothing
            EndDLL()

        End Sub

#Region " IDisposable Support "
        Private disposedValue As Boolean = False        ' IDisposable

        ' This code added by Visual Basic to correctly implement the disposable pattern.
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            ' The flag is set even when disposing is False, so a later Dispose(True) will not
            ' close drivers; cleanup happens only through the public Dispose.
            If Not Me.disposedValue Then
                If disposing Then
                    CloseCommDriver()
                End If

            End If
            Me.disposedValue = True
        End Sub

        ' This code added by Visual Basic to correctly implement the disposable pattern.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

        ''' <summary>
        ''' Registers a module with the native driver and attaches it to the matching endpoint
        ''' driver; returns False, registering nothing, for module types other than Class_HUB and
        ''' Class235x.
        ''' </summary>
        Public Function EntryCommModule(ByVal ComModule As ClassComModule, Optional ByVal WanMode As Boolean = False) As Boolean

            Dim PortNo As Integer = 0
            Dim ServerIp As String = ""
            Dim ErrorStatus As Integer

            If TypeOf ComModule Is Class_HUB Then

                Dim HubModule As Class_HUB = ComModule
                Dim HubSetting As ClassCOMHUBSetting = HubModule.GetSetting

                ' Hub modules are not registered with the DLL and are not matched through Search,
                ' so each hub gets its own new entry and worker thread.
                Dim DriverInfo As New ClassDriverInfo(1, 0, "")
                DriverInfoList.Add(DriverInfo)
                DriverInfo.ComModuleList.Add(ComModule)

                EntryCommModule = True

            ElseIf TypeOf ComModule Is Class235x Then

                Dim cm235x As Class235x = ComModule
                Dim Setting As ClassComSetting = cm235x.GetSetting()
                Dim DirectUdpMode As Boolean = False

                ' CommDevice 0 selects the serial port number with no server address; any other
                ' device uses the LAN or WAN port and address chosen by WanMode.
                If Setting.CommDevice = 0 Then
                    PortNo = Setting.ComPortNo
                    ServerIp = ""

                Else
                    PortNo = IIf(WanMode, Setting.Lan.WanPortNo, Setting.Lan.LanPortNo)
                    ServerIp = IIf(WanMode, Setting.Lan.WanIpAddress, Setting.Lan.IpAddress)
                    ' Direct UDP registration is used only in LAN mode, and only when the port
                    ' equals the one expected for the module type, for example type 207 on 50002
                    ' or any other type on 50001.
                    If WanMode = False Then
                        If ComModule.ModuleType = 207 Then  '8803PowerMeter
                            If PortNo = 50002 Then
                                DirectUdpMode = True
                            End If
                        Else
                            If PortNo = 50001 Then
                                DirectUdpMode = True
                            End If
                        End If

                    End If
                End If

                If DirectUdpMode Then
                    ErrorStatus = DLLEntryCommModuleUDP(ComModule.ComID, Setting.DirectSendComID, PortNo, ServerIp)
                Else
                    ErrorStatus = DLLEntryCommModule(ComModule.ComID, Setting.DirectSendComID, Setting.CommDevice, PortNo, ServerIp)
                End If

                ' A failed DLL registration only shows a message box; the module is still added to
                ' a driver entry below and the function still returns True.
                If ErrorStatus = 0 Then
                    ModuleApp.BugMsgBox(My.Resources.Res_CommDriver.Res_DLLEntry)
                End If

                ' Module types 9 and 16 switch the DLL to its application packet size mode; the
                ' result overwrites ErrorStatus but is not checked.
                If ComModule.ModuleType = 9 OrElse ComModule.ModuleType = 16 Then  '405x ,3803
                    '１パケットのサイズは必ず2048以上になっています。
                    ErrorStatus = Set1PacketAppSizeMode(ComModule.ComID, 1)
                End If


                'ドライバマネージャーリストを検索しドライバ情報取得
                Dim SearchInfo As ClassDriverInfo = ClassDriverInfo.Search(DriverInfoList, Setting.CommDevice, PortNo, ServerIp)

                ' The lookup uses the same port and address that were passed to the DLL, so a WAN
                ' registration and a LAN registration of the same module land on different
                ' drivers.
                If SearchInfo Is Nothing Then
                    SearchInfo = New ClassDriverInfo(Setting.CommDevice, PortNo, ServerIp)
                    DriverInfoList.Add(SearchInfo)
                End If

                SearchInfo.ComModuleList.Add(ComModule)
                EntryCommModule = True
            Else

                EntryCommModule = False

            End If

        End Function

        ''' <summary>
        ''' Returns False when the module is not registered; lookup is by reference identity, so an
        ''' equal but different instance will not be found.
        ''' </summary>
        Public Function RemoveEntryCommModule(ByVal ComModule As ClassComModule) As Boolean

            Dim Info As ClassDriverInfo = SearchDriverInfo(ComModule)
            If Info Is Nothing Then Return False '存在していなかった
            ' When the last module leaves, the entry is removed from the list before Dispose stops
            ' its worker thread.
            Info.ComModuleList.Remove(ComModule)
            If Info.ComModuleList.Count = 0 Then
                '空になれはドライバ自爆
                DriverInfoList.Remove(Info)
                Info.Dispose()
            End If

            Return True

        End Function

        Public Function GetCommDriverCount() As Integer
            Return DriverInfoList.Count
        End Function

        ''' <summary>
        ''' Returns a fresh array copy of the modules on the driver at Index, or Nothing when Index
        ''' is out of range or the driver has no modules.
        ''' </summary>
        Public Function GetCommDriverComModuleList(ByVal Index As Integer) As ClassComModule()

            If (0 <= Index) And (Index < DriverInfoList.Count) Then
                Dim info As ClassDriverInfo = DriverInfoList(Index)

                If info.ComModuleList.Count = 0 Then Return Nothing

                Dim list(info.ComModuleList.Count - 1) As ClassComModule
                For n As Integer = 0 To list.GetUpperBound(0)
                    list(n) = info.ComModuleList(n)
                Next n

                Return list

            Else
                Return Nothing

            End If


        End Function

        ''' <summary>
        ''' Scans every driver's module list for the exact instance and returns the first entry
        ''' holding it.
        ''' </summary>
        Private Function SearchDriverInfo(ByVal ComModule As ClassComModule) As ClassDriverInfo

            For i As Integer = 0 To DriverInfoList.Count - 1
                Dim Info As ClassDriverInfo = DriverInfoList.Item(i)
                For j As Integer = 0 To Info.ComModuleList.Count - 1
                    If ComModule Is Info.ComModuleList.Item(j) Then
                        Return Info
                    End If
                Next
            Next

            Return Nothing

        End Function

        ''' <summary>
        ''' Returns the endpoint's ClassDriver typed as Object; ClassCommObject.Send converts it
        ''' back under Option Strict Off.
        ''' </summary>
        Public Function SearchDriver(ByVal ComModule As ClassComModule) As Object
            '依存を減らしたいため、objectで返している

            Dim Info As ClassDriverInfo = SearchDriverInfo(ComModule)
            Return If(Info Is Nothing, Nothing, Info.Driver)

        End Function

        ''' <summary>
        ''' True only when the DLL reports 1; CloseUdpBroadCastDriver releases what this creates.
        ''' </summary>
        Public Function OpenUdpBroadCastDriver() As Boolean
            Return (CreateUDPDriver() = 1)
        End Function
        Public Sub CloseUdpBroadCastDriver()
            DeleteUDPDriver()
        End Sub

        ''' <summary>
        ''' Passes a fixed MaxCount of 1 and returns the DLL's raw result; the DLL fills the
        ''' supplied LanParam object in place.
        ''' </summary>
        Public Function GetLanParameter(ByVal ComID As Integer, ByVal LanParam As Module235x.Class2300LanParameter) As Integer
            Return GetLanParameterClass(ComID, LanParam, 1)
        End Function

        ''' <summary>
        ''' True only when the DLL returns exactly 1.
        ''' </summary>
        Public Function SetLanParamter(ByVal ComID As Integer, ByVal LanParam As Module235x.Class2300LanParameter) As Boolean
            Return (SetLanParameterClass(ComID, LanParam) = 1)
        End Function

        Public Sub RebootLanModule(ByVal ComID As Integer)
            SetLanModuleReBoot(ComID)
        End Sub

    End Class

#End Region

#Region "Class cmSendArgs2300, ClasscmRecvArgs2300"

    ''' <summary>
    ''' Describes one request for the worker thread; CommandType's first character becomes the
    ''' command byte sent to the DLL.
    ''' </summary>
    Public Class ClassSendArgs2300

        Public CommandType As String
        Public SendData As Byte()
        Public SendOnly As Boolean
        Public RecvBufSize As Integer
        ''' <summary>
        ''' Milliseconds added to the module timeout for the first wait only, e.g. 500 plus a 1000
        ''' ms module timeout gives a 1500 ms first timeout.
        ''' </summary>
        Public CmdAnalyzeWait As Integer = 500

        Public Sub New()
            CommandType = "D"
            ' Default receive buffer of 65 * 1024 = 66560 bytes, allocated fresh by the worker for
            ' each request.
            RecvBufSize = 65 * 1024
        End Sub

    End Class

    ''' <summary>
    ''' RecvSize holds the length written back by the DLL; RecvData may be longer than the received
    ''' data.
    ''' </summary>
    Public Class ClassRecvArgs2300
        Public RecvData As Byte()
        Public RecvSize As Integer
    End Class

#End Region

#Region "Class cmCommObject"

    ''' <summary>
    ''' Carries one request between the caller and a driver thread: Send queues it, the worker fills
    ''' Status and RecvArgs, and DriverCompleted reports the result.
    ''' </summary>
    Friend Class ClassCommObject

        Private ComModule As ClassComModule
        Private SyncEvent As ManualResetEvent
        Private fSync As Boolean
        ''' <summary>
        ''' SendArgs is read by the worker as ClassSendArgs2300; RecvArgs is replaced only when a
        ''' real DLL exchange takes place, not in simulation or when the module is disabled.
        ''' </summary>
        Public SendArgs, RecvArgs As Object
        Public Status As CommStatus
        ''' <summary>
        ''' Raised only for asynchronous sends, and always on the main form's thread.
        ''' </summary>
        Public Event CommCompleted(ByVal c As ClassCommObject, ByVal Status As Integer)

        Public Sub New(ByVal a_ComModule As ClassComModule)
            ComModule = a_ComModule
            SyncEvent = New ManualResetEvent(False)
        End Sub

        Public Sub Dispose()
            ComModule = Nothing
            SendArgs = Nothing
            RecvArgs = Nothing
            SyncEvent.Close()
            SyncEvent = Nothing
        End Sub


        Public ReadOnly Property GetComModule() As ClassComModule
            Get
                Return Me.ComModule
            End Get
        End Property


        ''' <summary>
        ''' Returns COMM_ERROR without queueing when the module has no driver; an asynchronous send
        ''' returns COMM_OK as soon as the request is queued, and a synchronous one blocks until the
        ''' worker signals completion.
        ''' </summary>
        Public Function Send(Optional ByVal a_fSync As Boolean = False) As CommStatus
            'ドライバManagerにドライバの依頼をする

            Dim d As ClassDriver = ComModule.GetSystemManager().GetDriverManager().SearchDriver(ComModule)
            If d Is Nothing Then
                Return CommStatus.COMM_ERROR
            End If
            ' fSync and the event reset must happen before CommRequest, because the worker may
            ' finish the request and call DriverCompleted before this thread reaches WaitOne.
            Me.fSync = a_fSync

            Me.SyncEvent.Reset()
            d.CommRequest(Me)
            If fSync = False Then Return CommStatus.COMM_OK
            SyncEvent.WaitOne()

            Return Me.Status

        End Function

        Private Delegate Sub DelegateRaiseEvent()

        ''' <summary>
        ''' Runs on the driver's worker thread, so SetCommStatus is called from that thread, not the
        ''' UI thread.
        ''' </summary>
        Public Sub DriverCompleted()
            ComModule.SetCommStatus(Status)

            If Me.fSync Then
                Me.SyncEvent.Set()
            Else
                Dim Delegater As New DelegateRaiseEvent(AddressOf Me.RaiseEventCommCompleted)
                ' BeginInvoke returns without waiting, so the worker thread moves on to the next
                ' request while CommCompleted is raised on the main form.
                ModuleSystem.GetMainForm().BeginInvoke(Delegater, New Object() {})
            End If

        End Sub
        Private Sub RaiseEventCommCompleted()
            RaiseEvent CommCompleted(Me, Status)
        End Sub


    End Class
#End Region

#Region "Class cmDriver"

    ''' <summary>
    ''' One background thread per endpoint, processing queued ClassCommObject requests strictly in
    ''' the order they were added.
    ''' </summary>
    Private Class ClassDriver

        Private ThreadObj As Thread
        ''' <summary>
        ''' All queue access also locks SyncRoot so adding, removing and signalling the event happen
        ''' as one step.
        ''' </summary>
        Private CollectionRequest As ArrayList = ArrayList.Synchronized(New ArrayList)
        Private ManualEvent As ManualResetEvent = New ManualResetEvent(False)
        ''' <summary>
        ''' Set to 1 by Close and read with VolatileRead by the worker, which exits on its next wake
        ''' before taking any further queued request.
        ''' </summary>
        Private fThreadEnd As Short = 0

        Public Sub New()
            ThreadObj = New Thread(AddressOf ThreadComm)
            ThreadObj.Start()
        End Sub

        ''' <summary>
        ''' Setting the flag and the event under the queue lock wakes the worker even when the queue
        ''' is empty.
        ''' </summary>
        Public Sub Close()
            SyncLock CollectionRequest.SyncRoot
                Thread.VolatileWrite(fThreadEnd, 1)
                ManualEvent.Set()
            End SyncLock

            ' Keeps the Windows Forms message loop pumping until the worker thread reports
            ' Stopped, then releases the queue and event.
            Do While CBool(Thread.VolatileRead(CType(ThreadObj.ThreadState, Integer)) <> ThreadState.Stopped)
                System.Windows.Forms.Application.DoEvents()
            Loop

            CollectionRequest = Nothing
            ManualEvent.Close()
            ManualEvent = Nothing

        End Sub

        ''' <summary>
        ''' The event stays set while the queue has items, so the worker keeps looping without
        ''' waiting until the queue is drained.
        ''' </summary>
        Public Sub CommRequest(ByVal CommObj As ClassCommObject)

            SyncLock CollectionRequest.SyncRoot

                CollectionRequest.Add(CommObj)
                ManualEvent.Set()

            End SyncLock

        End Sub

        Private Sub ThreadComm()

            Dim CommReqObj As CommDriver.ClassCommObject
            Dim MyCollectionRequest As ArrayList

            Do While True
                ManualEvent.WaitOne()
                ' The end flag is checked right after waking, so a Close issued while requests are
                ' queued stops the thread with them still in the queue.
                If Thread.VolatileRead(fThreadEnd) <> 0 Then Exit Do

                SyncLock CollectionRequest.SyncRoot

                    MyCollectionRequest = CollectionRequest
                    CommReqObj = CType(MyCollectionRequest(0), CommDriver.ClassCommObject)
                    ' The first queued request is removed, and the event is reset only when
                    ' nothing is left, so the next WaitOne blocks.
                    MyCollectionRequest.Remove(MyCollectionRequest(0))

                    If MyCollectionRequest.Count = 0 Then
                        ManualEvent.Reset()
                    End If

                End SyncLock

                ' Simulation mode sleeps a random 50 to 150 ms and reports COMM_OK without calling
                ' the DLL or filling RecvArgs.
                If ModuleSystem.SIMULATION Then
                    Thread.Sleep(H2300.RndInt(50, 150))
                    CommReqObj.Status = CommStatus.COMM_OK
                Else
                    If CommReqObj.GetComModule.Enabled = False Then
                        CommReqObj.Status = CommStatus.COMM_DISABLE
                    Else
                        Dim SendArgs As CommDriver.ClassSendArgs2300 = CommReqObj.SendArgs
                        Dim TmoStr As New TIMEOUT
                        ' Timeouts come from the module plus the request: with TimeoutMs 1000,
                        ' CmdAnalyzeWait 500 and RetryCount 2, the first wait is 1500 ms, later
                        ' waits 1000 ms and TryCount 3.
                        With TmoStr
                            .OtherTimeOut = CommReqObj.GetComModule.TimeoutMs
                            .FirstTimeOut = SendArgs.CmdAnalyzeWait + .OtherTimeOut
                            .TryCount = CommReqObj.GetComModule.RetryCount + 1

                        End With

                        Dim RecvArgs As New ClassRecvArgs2300
                        ' The buffer has exactly RecvBufSize bytes, indexed 0 to RecvBufSize - 1.
                        ReDim RecvArgs.RecvData(SendArgs.RecvBufSize - 1)

                        '---------------------------------------------暫定的に追加(2008.11.13)
                        If SendArgs.CommandType = "T" Then
                            MakeSendTimeData(SendArgs)
                        End If
                        '-----------------------------------------------------------------

                        Dim CommandType As Byte = Asc(SendArgs.CommandType)
                        ' A "T" request has already been rewritten to "D" above, so the command
                        ' byte and the reply check below both treat it as a "D" request.
                        Dim ComID As Short = CommReqObj.GetComModule.ComID

                        ' Send-only requests pass a first timeout of 0 and leave RecvArgs with an
                        ' empty received length.
                        If SendArgs.SendOnly Then
                            TmoStr.FirstTimeOut = 0
                            CommReqObj.Status = SendPacket(ComID, SendArgs.SendData(0), SendArgs.SendData.Length, CommandType, 0, 0, TmoStr)
                        ElseIf SendArgs.SendData Is Nothing Then
                            '今、使われてない
                            CommReqObj.Status = CommPacket(ComID, 0, 0, CommandType, TmoStr, RecvArgs.RecvData(0), RecvArgs.RecvSize)
                        Else
                            CommReqObj.Status = CommPacket(ComID, SendArgs.SendData(0), SendArgs.SendData.Length, CommandType, TmoStr, RecvArgs.RecvData(0), RecvArgs.RecvSize)
                        End If

                        ' A DLL error is reported as COMM_TIMEOUT; any status other than timeout
                        ' is treated as a completed exchange and its reply is inspected.
                        If CommReqObj.Status = CommStatus.COMM_ERROR Then
                            CommReqObj.Status = CommStatus.COMM_TIMEOUT
                        ElseIf CommReqObj.Status <> CommStatus.COMM_TIMEOUT Then
                            '通信は成功した
                            Select Case SendArgs.CommandType
                                Case "D", "M", "R"
                                    ' For "D", "M" and "R" a reply whose second byte is 148 is a
                                    ' negative reply; bytes 0, 2 and 3 all being zero mark the
                                    ' module as nonexistent, otherwise it is an error.
                                    If RecvArgs.RecvData(1) = 148 Then
                                        '通信は成功したが応答エラ
                                        'シミュレーション等でない条件でNackが帰ってきた
                                        '0cm &00 &00なら存在しない。
                                        With RecvArgs
                                            If (.RecvData(0) = 0) And (.RecvData(2) = 0) And (.RecvData(3) = 0) Then
                                                CommReqObj.Status = CommStatus.COMM_NONEXISTENT
                                            Else
                                                CommReqObj.Status = CommStatus.COMM_ERROR
                                            End If
                                        End With
                                    End If
                                Case "T", "E"
                            End Select
                        End If

                        ' The receive buffer is attached to the request even when the status is a
                        ' timeout or error.
                        CommReqObj.RecvArgs = RecvArgs
                        RecvArgs = Nothing

                    End If
                End If

                'Manager側のエンドコールを呼ぶ
                CommReqObj.DriverCompleted()
                ' DriverCompleted is reached for every dequeued request, including simulation and
                ' disabled modules, so synchronous senders are always released.
                CommReqObj = Nothing

            Loop
        End Sub

        ''' <summary>
        ''' Turns a "T" request into a "D" request whose payload is five fixed header bytes followed
        ''' by the current time bytes produced by the helper conversions.
        ''' </summary>
        Private Sub MakeSendTimeData(ByVal SendArgs As CommDriver.ClassSendArgs2300)
            Dim NowTime As Byte() = BitConverter.GetBytes(H2300.Conv4ByteEndian(H2300.To2300Time(Now)))
            ' ReDim takes the upper bound, so the array has 5 + NowTime.Length bytes: indices 0 to
            ' 4 for the header and 5 onward for the time bytes.
            ReDim SendArgs.SendData(4 + NowTime.GetLength(0))

            With SendArgs
                .CommandType = "D"
                .SendData(0) = &H0
                .SendData(1) = &H10
                .SendData(2) = &H65
                .SendData(3) = &H1
                .SendData(4) = &H1
                For i As Integer = 0 To NowTime.GetUpperBound(0)
                    .SendData(5 + i) = NowTime(i)
                Next
            End With
        End Sub

    End Class

#End Region
End Module
