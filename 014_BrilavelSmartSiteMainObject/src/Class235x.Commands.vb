' Builds and sends the command frames for one communication module and its attached measurement
' modules, and tracks those modules in MeasModuleList. Most device requests put the module ID, a
' command or service byte, a class ID and an instance ID into a ClassSendArgs2300 and pass it to
' Send. After a successful Send, the reply is read back through GetRecvArgs, whose data starts
' after two leading bytes. Every access to MeasModuleList takes its SyncRoot lock, and
' memory-block downloads are serialized on SyncObjGetMemory. When SIMULATION is set, the receive
' paths return 1 before reading any reply, so out parameters keep their incoming values.
Option Strict Off
Option Explicit On

Imports System.IO
Imports Brilavel.SmartSite.CommDriver
Imports Brilavel.SmartSite.H2300
Imports Brilavel.SmartSite.Lib.ModuleSystem

Partial Public Class Class235x
    Inherits ClassComModule
    Implements I2300ComModule
    #Region "PC側Module定義"
    Public Shared Function ConvIpAddress(ByVal IpAddress As String) As Byte()
        Dim RetCode(3) As Byte
        Dim Temp() As String
        Dim i As Integer

        For i = 0 To RetCode.GetUpperBound(0)
            RetCode(i) = 0
        Next
        If IpAddress = "" Then Return RetCode

        Temp = Split(IpAddress, ".")
        ' Split gives an upper bound of 3 only for four parts, so "1.2.3" (bound 2) and
        ' "1.2.3.4.5" (bound 4) both fall back to the zeroed array.
        If Temp.GetUpperBound(0) <> RetCode.GetUpperBound(0) Then Return RetCode

        For i = 0 To RetCode.GetUpperBound(0)
            RetCode(i) = CByte(Temp(i))
        Next

        Return RetCode
    End Function


    ''' <summary>
    ''' Copies the stored parameter object and the VB6 setting object into the live ClassComSetting.
    ''' The LAN timeout, port and retry overrides are only taken from the ini file for ModuleType 9.
    ''' </summary>
    Private Sub ToComSetting(ByVal ComParam As Class2300ComParameter, ByVal ComSet As DLLDeclare.ClassVB6ComSetting, ByVal ComSetting As ClassComSetting)
        With ComSetting
            .Comment = ComParam.comment

            .CommDevice = ComSet.CommDevice
            .ComPortNo = ComSet.ComPortNo

            .Frh.RetryCount = ComParam.frh_trycount
            .Frh.IDCode = ComParam.frh_id_code
            .Frh.FreqCH = ComParam.frh_freq_ch
            .Frh.FreqBand = ComParam.frh_freq_band
            .Frh.AntennaAB = ToVbBool(ComParam.frh_antenna)

            .Lan.IpAddress = ComSet.IpAddress
            .Lan.SubNet = ComSet.SubNet
            .Lan.GateWay = ComSet.GateWay
            If ModuleType = 9 Then
                Dim UtilPath = AppPathYen & "SSUtil.ini"
                Const SecName As String = "2353"
                .Lan.LanPortNo = ReadIniFile(UtilPath, SecName, "LAN Port No", 50000)
                .TimeoutMs = ReadIniFile(UtilPath, SecName, "Time Out", 3000)
                ' The ini value is a total attempt count and RetryCount stores retries, so the
                ' default of 3 becomes 2.
                .RetryCount = CInt(ReadIniFile(UtilPath, SecName, "Retry Count", 3)) - 1
            End If
            .Lan.PingSend = ComSet.fPingSend
            .Lan.PingIpAddress = ComSet.PingIPAddress
            .Lan.PingInterval = ComSet.PingInterval

        End With
    End Sub

    ''' <summary>
    ''' Builds the parameter structure and the VB6 setting object from the current ComSetting and
    ''' the module slots, then lets DLLDeclare write them to WritePath. It returns the DLL call's
    ''' success flag.
    ''' </summary>
    Public Function WriteVB6File(ByVal WritePath As String) As Boolean

        Dim ComParam As Class2300ComParameter = ToComParameter(ComSetting, MyNode)
        Dim ComSet As New DLLDeclare.ClassVB6ComSetting
        Dim ModuleList() As Integer = MakeModuleIDList()

        ComParam.module_count = CByte(MeasModuleList.Count)
        ' Slot i corresponds to module ID i+1. A slot with no module (-1 from MakeModuleIDList) is
        ' written as &HFF.
        For i = 0 To ModuleList.GetUpperBound(0)
            If ModuleList(i) = -1 Then
                ComParam.module_list(i) = CByte(&HFF)
            Else
                ComParam.module_list(i) = CByte(ModuleList(i))
            End If
        Next

        With ComSetting
            ComSet.CommDevice = .CommDevice
            ComSet.ComPortNo = .ComPortNo
            ComSet.DirectSendComID = CType(ComID, Short)
            ComSet.ComRepeat = 1         '繰り返しテストの設定段数

            ComSet.IpAddress = .Lan.IpAddress
            ComSet.SubNet = .Lan.SubNet
            ComSet.GateWay = .Lan.GateWay

        End With

        Return DLLDeclare.WriteStructFromDLL(WritePath, ComID, ComParam, ComSet)

    End Function


    ''' <summary>
    ''' The public overload always asks for a newly created module with an automatically chosen ID.
    ''' </summary>
    Public Overrides Function AddMeasModule(ByVal ModuleType As Integer) As ClassMeasModule
        Return AddMeasModule(ModuleType, 0, True)
    End Function
    ''' <summary>
    ''' When ID is 0, picks the lowest free module ID from 1 to 63 under the list lock. It then has
    ''' ClassBridge create the module and appends it to MeasModuleList. It returns Nothing when all
    ''' 63 IDs are taken or creation fails. The ID is chosen and the module is added under two
    ''' separate locks, so two concurrent callers could pick the same ID.
    ''' </summary>
    Private Overloads Function AddMeasModule(ByVal ModuleType As Integer, ByVal ID As Integer, ByVal fNewCreate As Boolean) As ClassMeasModule

        If ID = 0 Then
            SyncLock MeasModuleList.SyncRoot
                ID = 1
                Do
                    Dim i As Integer
                    ' After a full scan with no match, For leaves i equal to Count, and that is
                    ' how the loop knows ID is free. Existing IDs 1, 2 and 4 give ID 3.
                    For i = 0 To MeasModuleList.Count - 1
                        If CType(MeasModuleList(i), ClassMeasModule).ModuleID = ID Then
                            Exit For
                        End If
                    Next
                    If i = MeasModuleList.Count Then Exit Do

                    ID += 1
                Loop While ID <= 63
            End SyncLock
            ' ID only reaches 64 when every ID from 1 to 63 was found in use.
            If ID = 64 Then
                Return Nothing
            End If
        End If
        Dim MeasModule As ClassMeasModule = CType(Brilavel.SmartSite.LibBridge.ClassBridge.CreateMeasModule(MyManager, ModuleType, ID, Me, fNewCreate), ClassMeasModule)

        If MeasModule Is Nothing Then Return Nothing

        SyncLock MeasModuleList.SyncRoot
            MeasModuleList.Add(MeasModule)
        End SyncLock
        Return MeasModule
    End Function

    ''' <summary>
    ''' 63 is the same limit as the highest ID that AddMeasModule will assign.
    ''' </summary>
    Public Overrides Function IsMeasModuleCountMax() As Boolean
        SyncLock MeasModuleList.SyncRoot
            Return MeasModuleList.Count = 63
        End SyncLock

    End Function

    ''' <summary>
    ''' Returns 63 slots, indexed by module ID minus 1, each holding that module's type or -1 for an
    ''' unused ID. A module with ID 5 and type 13 sets slot 4 to 13.
    ''' </summary>
    Private Function MakeModuleIDList() As Integer()
        Dim RetInt(62) As Integer
        Dim i As Integer

        For i = 0 To RetInt.GetUpperBound(0)
            RetInt(i) = -1
        Next i

        SyncLock MeasModuleList.SyncRoot
            For i = 0 To MeasModuleList.Count - 1
                With CType(MeasModuleList(i), ClassMeasModule)
                    RetInt(.ModuleID - 1) = .ModuleType
                End With
            Next i
        End SyncLock

        Return RetInt
    End Function

    ''' <summary>
    ''' Converts a received byte slot list into the same 63-slot form as the other overload, mapping
    ''' &amp;HFF to -1. Slots beyond the received length stay 0, not -1.
    ''' </summary>
    Private Function MakeModuleIDList(ByVal module_list() As Byte) As Integer()
        Dim RetInt(62) As Integer
        Dim i As Integer

        ' In simulation no reply is read, so a Nothing list stands for "no modules". Outside
        ' simulation a Nothing list is not handled here.
        If SIMULATION = True AndAlso module_list Is Nothing Then    '受信データがない場合の初期設定
            For i = 0 To RetInt.GetUpperBound(0)
                RetInt(i) = -1
            Next i
            Return RetInt
        End If

        For i = 0 To module_list.GetUpperBound(0)
            If module_list(i) = CByte(&HFF) Then
                RetInt(i) = -1
            Else
                RetInt(i) = module_list(i)
            End If
        Next i
        Return RetInt
    End Function
#End Region

#Region "SetAttribute_Method (MC)"
    ''' <summary>
    ''' Sends the whole data object as one frame. The frame is module ID, command byte &amp;H2, the
    ''' object's class ID and the instance ID, followed by the marshalled structure bytes.
    ''' ConvEndian is called first so the structure bytes go out in the device's byte order.
    ''' </summary>
    Public Function SetAttributeAll(ByVal CommRes As Object, ByVal i2300 As I2300ClassData, ByVal ModuleID As Integer, _
                                   ByVal InstID As Integer) As Integer Implements I2300ComModule.SetAttributeAll

        Dim SendData As New ClassSendArgs2300

        i2300.ConvEndian()

        ' The upper bound 3+size gives exactly 4 header bytes plus size payload bytes, so the copy
        ' at offset 4 fills the array to its end.
        ReDim SendData.SendData(3 + Runtime.InteropServices.Marshal.SizeOf(i2300))
        With SendData
            .CommandType = "D"
            .SendData(0) = CByte(ModuleID)
            .SendData(1) = &H2
            .SendData(2) = i2300.ClassID
            .SendData(3) = CByte(InstID)

            ' The structure is laid out in unmanaged memory and copied back into the byte array,
            ' because Marshal has no direct structure-to-array call. The block is freed right
            ' after the copy.
            Dim p As IntPtr = Runtime.InteropServices.Marshal.AllocHGlobal(Runtime.InteropServices.Marshal.SizeOf(i2300))
            Runtime.InteropServices.Marshal.StructureToPtr(i2300, p, False)
            Runtime.InteropServices.Marshal.Copy(p, .SendData, 4, Runtime.InteropServices.Marshal.SizeOf(i2300))
            Runtime.InteropServices.Marshal.FreeHGlobal(p)
        End With

        SetAttributeAll = Send(CommRes, SendData)
    End Function

    ''' <summary>
    ''' Frame is module ID, &amp;H10, class ID, instance ID and attribute ID, followed by the raw
    ''' value bytes from index 5 on. The array has 5 + Bytes.Length elements.
    ''' </summary>
    Public Function SetAttributeSingle(ByVal CommRes As Object, ByVal Bytes() As Byte, ByVal ModuleID As Integer, _
                                   ByVal ClassID As Integer, ByVal InstID As Integer, _
                                   ByVal AttID As Integer) As Integer Implements I2300ComModule.SetAttributeSingle

        Dim SendData As New ClassSendArgs2300

        ReDim SendData.SendData(4 + Bytes.GetLength(0))
        With SendData
            .CommandType = "D"
            .SendData(0) = CByte(ModuleID)
            .SendData(1) = &H10
            .SendData(2) = CByte(ClassID)
            .SendData(3) = CByte(InstID)
            .SendData(4) = CByte(AttID)
            For i = 0 To Bytes.GetUpperBound(0)
                .SendData(5 + i) = Bytes(i)
            Next
        End With

        SetAttributeSingle = Send(CommRes, SendData)

    End Function


#End Region


#Region "GetAttribute_Method (MC)"
    ''' <summary>
    ''' Requests an object with command byte &amp;H1 and unmarshals the reply into a new structure
    ''' of the same runtime type as i2300. It then replaces the caller's reference with that
    ''' structure and runs ConvEndian to return it to host byte order. Any result other than 1 is
    ''' returned unchanged and i2300 is left untouched.
    ''' </summary>
    Public Function GetAttributeAll(ByVal CommRes As Object, ByRef i2300 As I2300ClassData, ByVal ModuleID As Integer, _
                                   ByVal InstID As Integer) As Integer Implements I2300ComModule.GetAttributeAll

        Dim SendData As New ClassSendArgs2300
        Dim result As Integer
        Dim RecvData As ClassRecvArgs2300
        Dim pNewBlock As IntPtr
        Dim DataObj As Object

        ReDim SendData.SendData(3)
        With SendData
            .CommandType = "D"
            .SendData(0) = CByte(ModuleID)
            .SendData(1) = &H1
            .SendData(2) = i2300.ClassID
            .SendData(3) = CByte(InstID)

            result = Send(CommRes, SendData)
            If result <> 1 Then Return result
            If SIMULATION Then Return 1

            RecvData = CType(GetRecvArgs(CommRes), ClassRecvArgs2300)

            pNewBlock = Runtime.InteropServices.Marshal.AllocHGlobal(Runtime.InteropServices.Marshal.SizeOf(i2300))
            ' The reply payload starts at RecvData index 2. Exactly SizeOf(i2300) bytes are
            ' copied, so the reply must be at least that long plus two.
            Runtime.InteropServices.Marshal.Copy(RecvData.RecvData, 2, pNewBlock, Runtime.InteropServices.Marshal.SizeOf(i2300))

            ' Boxing into Object keeps the concrete type, so PtrToStructure rebuilds the same
            ' class or structure that the caller passed in.
            DataObj = i2300
            DataObj = Runtime.InteropServices.Marshal.PtrToStructure(pNewBlock, DataObj.GetType())
            Runtime.InteropServices.Marshal.FreeHGlobal(pNewBlock)
            i2300 = CType(DataObj, I2300ClassData)
            i2300.ConvEndian()          '受信時

        End With
        Return 1
    End Function

    ''' <summary>
    ''' Same request as GetAttributeAll, but the caller receives the raw receive buffer, including
    ''' its two leading bytes, along with RecvSize. It does no unmarshalling or byte-order
    ''' conversion.
    ''' </summary>
    Public Function GetAttributeAll_AllBytes(ByVal CommRes As Object, ByRef Bytes() As Byte, ByRef Count As Integer, ByVal ModuleID As Integer, _
                                  ByVal ClassID As Integer, ByVal InstID As Integer) As Integer

        Dim SendData As New ClassSendArgs2300
        Dim result As Integer
        Dim RecvData As ClassRecvArgs2300

        ReDim SendData.SendData(3)
        With SendData
            .CommandType = "D"
            .SendData(0) = CByte(ModuleID)
            .SendData(1) = &H1
            .SendData(2) = ClassID
            .SendData(3) = CByte(InstID)

            result = Send(CommRes, SendData)
            If result <> 1 Then Return result
            If SIMULATION Then Return 1

            RecvData = CType(GetRecvArgs(CommRes), ClassRecvArgs2300)
            Bytes = RecvData.RecvData
            Count = RecvData.RecvSize
            Return 1
        End With

    End Function

    ''' <summary>
    ''' Reads one attribute with command byte &amp;HE. Bytes receives the reply minus its first two
    ''' bytes: a RecvSize of 14 gives 12 bytes copied from RecvData(2) through RecvData(13).
    ''' </summary>
    Public Function GetAttributeSingle(ByVal CommRes As Object, ByRef Bytes() As Byte, ByVal ModuleID As Integer, _
                                  ByVal ClassID As Integer, ByVal InstID As Integer, _
                                  ByVal AttID As Integer) As Integer Implements I2300ComModule.GetAttributeSingle

        Dim SendData As New ClassSendArgs2300
        Dim result As Integer
        Dim RecvData As ClassRecvArgs2300

        ReDim SendData.SendData(4)
        With SendData
            .CommandType = "D"
            .SendData(0) = CByte(ModuleID)
            .SendData(1) = &HE
            .SendData(2) = ClassID
            .SendData(3) = CByte(InstID)
            .SendData(4) = CByte(AttID)

            result = Send(CommRes, SendData)

            If result <> 1 Then Return result
            If SIMULATION Then Return 1

            RecvData = CType(GetRecvArgs(CommRes), ClassRecvArgs2300)
            ReDim Bytes(RecvData.RecvSize - 2 - 1)
            For i = 0 To Bytes.GetUpperBound(0)
                Bytes(i) = RecvData.RecvData(i + 2)
            Next
            Return 1
        End With

    End Function

    ''' <summary>
    ''' Sends a text command as a frame of type "H" and, when fSync is True, returns the decoded
    ''' reply text in RetData. TimeoutMs and RetryCount replace the ComSetting values only for this
    ''' one Send, and the saved values are restored right after it.
    ''' </summary>
    Public Function GetAsciiCommand(ByVal CommRes As Object, ByVal Cmd As String, ByRef RetData As String, ByVal ModuleID As Integer, _
                                    ByVal TimeoutMs As Integer, ByVal RetryCount As Integer, _
                                    Optional ByVal fSync As Boolean = True) As Integer

        Dim SendData As New ClassSendArgs2300
        Dim result As Integer
        Dim backupTimeoutMs As Integer
        Dim backupRetryCount As Integer

        ' A non-zero ModuleID wraps the command for that module: ModuleID 3 with Cmd ABC becomes
        ' :can 3,"ABC" before the CR LF is added.
        If ModuleID <> 0 Then
            Cmd = ":can " & ModuleID.ToString & "," & Chr(34) & Cmd & Chr(34)
        End If
        Cmd = Cmd & vbCrLf

        backupTimeoutMs = ComSetting.TimeoutMs
        backupRetryCount = ComSetting.RetryCount
        ComSetting.TimeoutMs = TimeoutMs
        ComSetting.RetryCount = RetryCount
        SendData.CommandType = "H"

        ' One byte per character, taken from Asc, so the command is expected to contain only
        ' single-byte characters.
        ReDim SendData.SendData(Len(Cmd) - 1)
        For i = 0 To Cmd.Length - 1
            SendData.SendData(i) = CByte(Asc(Cmd.Chars(i)))
        Next

        result = Send(CommRes, SendData)

        ComSetting.TimeoutMs = backupTimeoutMs  '応答なし時のリトライがかかっている時間のために暫定
        ComSetting.RetryCount = backupRetryCount

        ' When fSync is False, RetData is not assigned at all and only the send result is
        ' returned.
        If fSync = False Then
            Return result
        End If

        ' RetData is cleared before the result check, so a failed send leaves an empty string
        ' rather than the caller's old text.
        RetData = String.Empty


        If result <> 1 Then Return result
        If SIMULATION Then Return 1

        RetData = GetAsciiCommandReceiveData(CType(GetRecvArgs(CommRes), ClassRecvArgs2300))
        Return 1
    End Function


    ''' <summary>
    ''' Decodes the reply as Shift_JIS, leaving out its last two bytes. A missing reply or one
    ''' shorter than two bytes gives an empty string.
    ''' </summary>
    Function GetAsciiCommandReceiveData(ByVal Args As ClassRecvArgs2300) As String
        If Args Is Nothing OrElse Args.RecvSize < 2 Then
            Return String.Empty
        Else
            Return Text.Encoding.GetEncoding("shift_jis").GetString(Args.RecvData, 0, Args.RecvSize - 2)
        End If
    End Function


#End Region
#Region "SendService_Method(MC)"
    ''' <summary>
    ''' Frame is module ID, the service code, class ID and instance ID. Each value goes through
    ''' CByte, so values outside 0 to 255 raise an exception.
    ''' </summary>
    Public Function SendService(ByVal CommRes As Object, ByVal ModuleID As Integer, _
                                  ByVal ClassID As Integer, ByVal InstID As Integer, _
                                  ByVal Service As Integer) As Integer Implements I2300ComModule.SendService

        Dim SendData As New ClassSendArgs2300

        ReDim SendData.SendData(3)
        With SendData
            .CommandType = "D"
            .SendData(0) = CByte(ModuleID)
            .SendData(1) = CByte(Service)
            .SendData(2) = CByte(ClassID)
            .SendData(3) = CByte(InstID)
        End With

        SendService = Send(CommRes, SendData)

    End Function


#End Region

#Region "SetAttribute_Method (MC本体以外への設定)"
    ''' <summary>
    ''' Prepends the module ID to the caller's bytes and sends them as a "D" frame. The caller
    ''' supplies everything after the module ID.
    ''' </summary>
    Public Function SendAny(ByVal CommRes As Object, ByVal ModuleID As Integer, ByVal Bytes() As Byte) As Integer Implements I2300ComModule.SendAny

        Dim SendData As New ClassSendArgs2300

        ReDim SendData.SendData(Bytes.Length)
        With SendData
            .CommandType = "D"
            .SendData(0) = CByte(ModuleID)
            For i As Integer = 0 To Bytes.GetUpperBound(0)
                .SendData(i + 1) = Bytes(i)
            Next
        End With

        Return Send(CommRes, SendData)

    End Function

#End Region

#Region "ClassSetting_Send Recv"
    ''' <summary>
    ''' Writes the current communication settings as object instance 1 on module 0. ToComParameter
    ''' builds the object from ComSetting and MyNode.
    ''' </summary>
    Public Function SendTo2300_ComParameter(ByVal CommRes As Object) As Integer
        Dim ComParam As Class2300ComParameter = ToComParameter(ComSetting, MyNode)
        Return SetAttributeAll(CommRes, ComParam, &H0, &H1)
    End Function

    ''' <summary>
    ''' Outside simulation, reads the parameter object and replaces ComParam only when the read
    ''' returns 1. In simulation, it fills module_list itself and always returns 1. It uses the
    ''' modules already in MeasModuleList, or a fixed set of six modules when that list is empty.
    ''' </summary>
    Private Function RecvFrom2300_ComParameter(ByVal CommRes As Object, ByRef ComParam As Class2300ComParameter) As Integer

        Dim result As Integer
        Dim DefIData As I2300ClassData = CType(ComParam, I2300ClassData)

        If SIMULATION = False Then
            result = GetAttributeAll(CommRes, DefIData, &H0, &H1)
            If result = 1 Then ComParam = CType(DefIData, Class2300ComParameter)
            Return result
        End If

        ' In simulation this call sends the request but returns before reading a reply, so
        ' DefIData is not used afterward.
        GetAttributeAll(CommRes, DefIData, &H0, &H1)

        For i As Integer = 0 To ComParam.module_list.GetUpperBound(0)
            ComParam.module_list(i) = &HFF   '0xFFが”使用してないスロット”を表す
        Next
        If 0 = MeasModuleList.Count Then
            'Comシュミレーション用　勝手にモジュールを追加
            ComParam.module_list(0) = 0
            ComParam.module_list(1) = 1
            ComParam.module_list(2) = 2
            ComParam.module_list(3) = 3
            ComParam.module_list(4) = 4
            ComParam.module_list(30) = 5
            ComParam.module_list(31) = 13
            ComParam.module_list(40) = 10
            ComParam.module_count = 6
        Else
            SyncLock MeasModuleList.SyncRoot
                For i As Integer = 0 To MeasModuleList.Count - 1
                    With CType(MeasModuleList(i), ClassMeasModule)
                        ' Slot index is module ID minus 1, the same layout that MakeModuleIDList
                        ' uses.
                        ComParam.module_list(.ModuleID - 1) = CType(.ModuleType, Byte)
                    End With
                Next
                ComParam.module_count = CByte(MeasModuleList.Count)
            End SyncLock
        End If
        Return 1

    End Function


    ''' <summary>
    ''' Reads attribute 7 of class &amp;H8F, instance 1 on module 0 as a byte slot list. On success
    ''' it converts the list to the 63-slot integer form. On failure ModuleList is left unchanged.
    ''' </summary>
    Private Function RecvFrom2300_ComParameterModuleList(ByVal CommRes As Object, ByRef ModuleList() As Integer) As Integer
        Dim RecvBytes() As Byte = Nothing
        Dim result As Integer

        result = GetAttributeSingle(CommRes, RecvBytes, &H0, &H8F, &H1, &H7)

        If result = 1 Then ModuleList = MakeModuleIDList(CType(RecvBytes, Byte()))
        Return result
    End Function


    Private Function RecvFrom2300_Time(ByVal CommRes As Object, ByRef Time2300 As Integer) As Integer

        Dim RecvBytes() As Byte = Nothing
        Dim result As Integer

        ' Attribute 1 of class &H65, instance 1 on module 0. Its first bytes are decoded by
        ' ToInteger with the flag set to True.
        result = GetAttributeSingle(CommRes, RecvBytes, &H0, &H65, &H1, &H1)
        If result = 1 Then
            Time2300 = ToInteger(RecvBytes, 0, True)
        End If
        Return result
    End Function


    ''' <summary>
    ''' Sends a "T" frame with no payload. A RetryCount of -1 keeps the current ComSetting value.
    ''' Any other value applies only to this Send and is restored afterward.
    ''' </summary>
    Public Function SendTo2300_Time(ByVal CommRes As Object, Optional ByVal RetryCount As Integer = -1) As Integer
        Dim SendData As New ClassSendArgs2300
        Dim backupRetryCount As Integer
        Dim result As Integer

        SendData.CommandType = "T"
        backupRetryCount = ComSetting.RetryCount
        If RetryCount = -1 Then RetryCount = backupRetryCount
        ComSetting.RetryCount = RetryCount
        result = Send(CommRes, SendData)
        ComSetting.RetryCount = backupRetryCount

        Return result

    End Function

    Public Function SendTo2300_LanParameter(ByVal CommRes As Object) As Integer
        Dim ComParam As Class2300LanParameter = ToLanParameter(ComSetting)
        Return SetAttributeAll(CommRes, ComParam, &H0, &H1)
    End Function

    ''' <summary>
    ''' Reads the module identity and updates the stored Identity only when none is held yet or the
    ''' version differs. With fSaveFile set, it also saves the file, so an unchanged version causes
    ''' no write.
    ''' </summary>
    Public Function RecvFrom2300_ModuleIdentity(ByVal CommRes As Object, ByVal fSaveFile As Boolean) As Integer
        Dim DefIdentity As New ClassModuleIdentity
        Dim result As Integer

        result = H2300.RecvFrom2300_ModuleIdentity(Me, CommRes, DefIdentity)
        If result = 1 Then
            If Identity.DataEnabled = False OrElse Identity.Version <> DefIdentity.Version Then
                Identity.CopyFrom2300(DefIdentity)
                If fSaveFile = True Then SaveFile()
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Requests records from the time Time2300 onward with an "R" frame, then has MakeMeasAssmbly
    ''' fill MeasList from the reply. In simulation nothing is sent and MeasList is left as it was.
    ''' </summary>
    Private Function RecvFrom2300_GetRecord(ByVal CommRes As Object, ByVal Time2300 As Integer, ByVal MeasList As List(Of ClassMeasAssmbly)) As Integer

        Dim SendData As New ClassSendArgs2300
        Dim result As Integer

        If SIMULATION Then Return 1

        With SendData
            .CommandType = "R"
            ReDim .SendData(3)
            ' Packs the time most significant byte first: &H01020304 becomes 01 02 03 04. The And
            ' &HFF mask keeps the shifted values in byte range even when the time is negative.
            .SendData(0) = CType((Time2300 >> 24) And &HFF, Byte)
            .SendData(1) = CType((Time2300 >> 16) And &HFF, Byte)
            .SendData(2) = CType((Time2300 >> 8) And &HFF, Byte)
            .SendData(3) = CType(Time2300 And &HFF, Byte)
            ' Allows 400 ms per measurement module, with a minimum of 1000 ms: 2 modules give 800,
            ' raised to 1000, and 5 modules give 2000.
            .CmdAnalyzeWait = GetAllMeasModule().GetLength(0) * 400
            If .CmdAnalyzeWait < 1000 Then .CmdAnalyzeWait = 1000
        End With
        result = Send(CommRes, SendData)
        If result = 1 Then MakeMeasAssmbly(CType(GetRecvArgs(CommRes), ClassRecvArgs2300), MeasList, Nothing)
        Return result

    End Function

    ''' <summary>
    ''' BlockSize, TopTime and TailTime come from the three Integers that GetBlockInfo reads at
    ''' offsets 0, 4 and 8.
    ''' </summary>
    Public Structure StructBlockInfo
        Public BlockSize As Integer
        Public TopTime As Integer
        Public TailTime As Integer
    End Structure

    ''' <summary>
    ''' Classifies a reply that returned 0 but carries a recognised status pair: NoSupport for
    ''' &amp;H08 &amp;HFF, NoData for &amp;H20 &amp;H02, and NA otherwise.
    ''' </summary>
    Public Enum CommDetail
        NoSupport = -1
        NA = 0
        NoData = 1
    End Enum

    ''' <summary>
    ''' Downloads memory blocks from one module into DataList as streams. DataList is cleared first,
    ''' so on early exit it holds only the blocks fetched so far. A cancel, an empty store or the
    ''' end of the data all return 1, and any other result is returned as soon as it occurs.
    ''' </summary>
    Public Function RecvFrom2300_GetRecordMemoryBlock(ByVal CommRes As Object, ByVal DataList As List(Of MemoryStream), ByVal ModuleID As _
                             Integer, ByVal CancelCallBack As Brilavel.SmartSite.Lib.ModuleSystem.DelegateIsCancel, _
                             Optional ByVal StartTime2300 As Integer = -1) As Integer
        'MC解放処理
        Dim Detail As CommDetail
        Dim result As Integer
        Dim BlockInfo As StructBlockInfo

        SyncLock SyncObjGetMemory
            DataList.Clear()
            If SIMULATION Then Return 1

            ' Service &H5 is sent before the first block-info read. A NoSupport detail from it is
            ' later overwritten by GetBlockInfo.
            result = SendServiceMemoryClass(CommRes, ModuleID, &H5, Detail)

            If result <> 1 Then Return result
            result = GetBlockInfo(CommRes, ModuleID, BlockInfo, Detail)
            If result <> 1 Then Return result
            If Detail = CommDetail.NoData Then Return 1

            ' Skips blocks that lie entirely before the requested start time, but only when the
            ' device did not report NoSupport. With Top 100 and Tail 200, a start of 250 skips the
            ' block and a start of 150 keeps it.
            If StartTime2300 <> -1 AndAlso Detail <> CommDetail.NoSupport Then
                Do While BlockInfo.TopTime < StartTime2300 AndAlso StartTime2300 > BlockInfo.TailTime
                    ' Each skip sends service &H36 followed by &H35 and then re-reads the block
                    ' info. If NoData is reported while skipping, the method ends with an empty
                    ' list.
                    result = SendServiceMemoryClass(CommRes, ModuleID, &H36, Detail)
                    If result <> 1 Then Return result
                    result = SendServiceMemoryClass(CommRes, ModuleID, &H35, Detail)
                    If result <> 1 Then Return result
                    result = GetBlockInfo(CommRes, ModuleID, BlockInfo, Detail)
                    If result <> 1 Then Return result
                    If Detail = CommDetail.NoData Then Return 1
                Loop
            End If



            Do
                ' A cancel between blocks ends the download with result 1, keeping the blocks
                ' already added.
                If Not CancelCallBack Is Nothing AndAlso CancelCallBack() = True Then Return 1
                Dim MeasData As MemoryStream = Nothing
                result = ReceiveFrom2300_GetMemory(CommRes, MeasData, ModuleID)
                If result <> 1 Then Return result
                ' A Nothing stream with result 1 means the device reported &H20 &H02, which ends
                ' the loop normally.
                If MeasData Is Nothing Then Return 1
                DataList.Add(MeasData)
                ' Service &H35 follows every fetched block. A NoData detail from it is ignored
                ' here; the next GetMemory call detects the end instead.
                result = SendServiceMemoryClass(CommRes, ModuleID, &H35, Detail)
            Loop While result = 1

            Return result
        End SyncLock

    End Function

    ''' <summary>
    ''' Fetches one block with service &amp;H34 on class &amp;HAF, instance 1, allowing up to 15000
    ''' ms for the reply. It returns 1 with Data set for a block, and 1 with Data Nothing when the
    ''' reply reports &amp;H20 &amp;H02. It logs and returns 0 for any other status.
    ''' </summary>
    Private Function ReceiveFrom2300_GetMemory(ByVal CommRes As Object, ByRef Data As MemoryStream, ByVal ModuleID As Integer) As Integer

        Dim SendData As New ClassSendArgs2300
        Dim result As Integer
        Dim RecvArgs As ClassRecvArgs2300

        Data = Nothing

        With SendData
            ReDim .SendData(3)
            .CommandType = "D"
            .SendData(0) = CByte(ModuleID)
            .SendData(1) = &H34
            .SendData(2) = &HAF
            .SendData(3) = &H1
            .CmdAnalyzeWait = 15000
        End With

        result = Send(CommRes, SendData)
        'Fe31のときにresult<>0（モジュールデータ破損）となるので回避
        If result <> 0 AndAlso result <> 1 Then Return result

        RecvArgs = CType(GetRecvArgs(CommRes), ClassRecvArgs2300)
        If result = 0 Then
            With RecvArgs
                If .RecvData(2) = &H20 AndAlso .RecvData(3) = &H2 Then
                    result = 1
                Else
                    ClassLog.OutLog("GetMemory Exe Error " & ComID.ToString("00") & "-" & ModuleID.ToString("00"), _
                                            900) '通信状況
                End If
            End With
            Return result
        End If
        With RecvArgs
            ' The stream wraps the received buffer from index 2 without copying it, and leaves out
            ' the two leading bytes.
            Data = New MemoryStream(.RecvData, 2, .RecvSize - 2)
        End With

        Return 1
    End Function

    ''' <summary>
    ''' Sends a service to class &amp;HAF, instance 1. It turns a 0 result with the NoSupport or
    ''' NoData status into 1 and sets Detail, so callers must check Detail as well as the result.
    ''' Other status pairs are logged and stay 0, and any other result passes through with Detail
    ''' NA.
    ''' </summary>
    Private Function SendServiceMemoryClass(ByVal CommRes As Object, ByVal ModuleID As Integer, _
                                            ByVal Service As Integer, ByRef Detail As CommDetail) As Integer
        Dim result As Integer = Me.SendService(CommRes, ModuleID, &HAF, &H1, Service)
        If 1 = result Then
            Detail = CommDetail.NA
        ElseIf 0 = result Then
            With CType(GetRecvArgs(CommRes), ClassRecvArgs2300)
                result = 1
                If .RecvData(2) = &H8 AndAlso .RecvData(3) = &HFF Then
                    Detail = CommDetail.NoSupport
                ElseIf .RecvData(2) = &H20 AndAlso .RecvData(3) = &H2 Then
                    Detail = CommDetail.NoData
                Else
                    Detail = CommDetail.NA
                    result = 0
                    ClassLog.OutLog("SendServiceMemoryClass Exe Error " & ComID.ToString("00") & "-" & ModuleID.ToString("00"), _
                                             900) '通信状況
                End If
            End With
        Else
            Detail = CommDetail.NA
        End If
        Return result
    End Function

    ''' <summary>
    ''' Reads attribute 1 of class &amp;HAF, instance 1, and decodes the block size and time range
    ''' from it. A result of 0 is mapped exactly as in SendServiceMemoryClass, but Info is left
    ''' unchanged in that case.
    ''' </summary>
    Private Function GetBlockInfo(ByVal CommRes As Object, ByVal ModuleID As Integer, ByRef Info As StructBlockInfo, ByRef Detail As CommDetail) As Integer
        Dim Bytes() As Byte = Nothing
        Dim result As Integer = Me.GetAttributeSingle(CommRes, Bytes, ModuleID, &HAF, &H1, &H1)
        If 1 = result Then
            Detail = CommDetail.NA
            Info.BlockSize = ToInteger(Bytes, 0, True)
            Info.TopTime = ToInteger(Bytes, 4, True)
            Info.TailTime = ToInteger(Bytes, 8, True)
        ElseIf 0 = result Then
            With CType(GetRecvArgs(CommRes), ClassRecvArgs2300)
                result = 1
                If .RecvData(2) = &H8 AndAlso .RecvData(3) = &HFF Then
                    Detail = CommDetail.NoSupport
                ElseIf .RecvData(2) = &H20 AndAlso .RecvData(3) = &H2 Then
                    Detail = CommDetail.NoData
                Else
                    Detail = CommDetail.NA
                    result = 0
                    ClassLog.OutLog("GetBlockInfo Exe Error " & ComID.ToString("00") & "-" & ModuleID.ToString("00"), _
                                             900) '通信状況
                End If
            End With
        Else
            Detail = CommDetail.NA
        End If
        Return result
    End Function

#End Region

End Class
