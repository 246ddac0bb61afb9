' Maps every enabled measurement member to a Modbus address and publishes live values through two
' named shared-memory sections. Logic members get one discrete-input address each from 10001, and
' other members get two register addresses each from 30001. A second section holds a per-module
' snapshot laid out by com ID and module ID. The constructor creates the maps, rebuilds the
' address tables from the saved XML (adding new members), saves them and starts the server DLL,
' then subscribes to module events so each UpdateMeasValue copies values into both sections. Both
' tables are kept in ComID/ModuleID/MemberIndex order between calls, because GetIndexList depends
' on it; they are sorted by address only briefly.
Option Explicit On
Option Strict On
Imports System
Imports System.IO
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Windows.Forms
Imports Brilavel.SmartSite.Lib
Public Class ClassModbuserver
#Region "Struct"
    ''' <summary>
    ''' Saved to modbus.xml. DI and REG hold the configured start addresses. StartModbusServer
    ''' passes SortMethod to InitModbusDLL as 0 when True and 1 when False.
    ''' </summary>
    <Serializable()> _
    Structure StructModbusConfig
        Dim DI As Integer
        Dim REG As Integer
        Dim SortMethod As Boolean
    End Structure
    ''' <summary>
    ''' One allocated address range. The member is identified by ComID, ModuleID, MaxMemberIndex and
    ''' MemberIndex, and the range by StartAddress and AddressNum. Lists of these rows are
    ''' serialized to the DI and REG XML files.
    ''' </summary>
    <Serializable()> Class ClassConvTable
        Public ComID As Integer = 0
        Public ModuleID As Integer = 0
        Public ModuleType As Integer = -1
        Public InternalID As Long = -1
        Public MaxMemberIndex As Integer = 0
        Public MemberIndex As Integer = 0
        Public IsLogic As Boolean = False
        Public StartAddress As Integer = 0
        Public AddressNum As Integer = 0
        ''' <summary>
        ''' Copies the member's identity and takes the next free address from the counter that
        ''' matches its kind, advancing that counter by the size used. Example: with reg_addr =
        ''' 30001, a non-logic member gets StartAddress 30001 and AddressNum 2, and reg_addr becomes
        ''' 30003.
        ''' </summary>
        Public Sub SetParameter(ByVal m As ClassMeasMember, ByRef di_addr As Integer, ByRef reg_addr As Integer)
            With m
                Me.ComID = .Parent.ComID
                Me.ModuleID = .Parent.ModuleID
                Me.ModuleType = .Parent.ModuleType
                Me.InternalID = .Parent.InternalID
                ' Stores the module's member upper bound, so GetIndex only matches this row while
                ' the module still has the same number of members.
                Me.MaxMemberIndex = .Parent.MeasMember.GetUpperBound(0)
                Me.MemberIndex = .MeasMemberIndex
                Me.IsLogic = m.IsLogic
                If m.IsLogic Then
                    Me.StartAddress = di_addr
                    Me.AddressNum = 1
                    di_addr += Me.AddressNum
                Else
                    Me.StartAddress = reg_addr
                    Me.AddressNum = 2
                    reg_addr += Me.AddressNum
                End If
            End With
        End Sub
    End Class
    ''' <summary>
    ''' Passed to CreateFileMapping with a zero descriptor and no handle inheritance.
    ''' </summary>
    Private Structure SECURITY_ATTRIBUTES
        Dim nLength As Integer
        Dim lpSecurityDescriptor As Integer
        Dim blnheritHandle As Integer
    End Structure
    ''' <summary>
    ''' Both arrays stay Nothing until initialise runs ReDim to the two region slot counts.
    ''' </summary>
    Structure stDI_REG
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=MEMBER_NUM_DI)> Dim DI() As Single
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=MEMBER_NUM_REG)> Dim REG() As Single
        Public Sub initialise()
            ReDim DI(MEMBER_NUM_DI - 1)
            ReDim REG(MEMBER_NUM_REG - 1)
        End Sub
    End Structure
    ''' <summary>
    ''' fData and iData overlay the same 4 bytes, so one slot holds either a float or an integer,
    ''' chosen per member by WriteOCXData.
    ''' </summary>
    <StructLayout(LayoutKind.Explicit)> Structure stMeasUnion
        <FieldOffset(0)> Public fData As Single
        <FieldOffset(0)> Public iData As Integer
    End Structure
    ''' <summary>
    ''' Sequential layout: an 8-byte OLE date, a 4-byte count, then 32 four-byte slots. This makes
    ''' the 12-byte header plus 128 bytes that FILEMAP_SIZE_OCX_MM (140) reserves per module.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Class stWriteDataOCX
        Public MeasTime As Double
        Public MeasCount As Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=MEMBER_NUM_OCX_MEAS)> Public MeasData(MEMBER_NUM_OCX_MEAS - 1) As stMeasUnion
    End Class
    ''' <summary>
    ''' Wraps a single float so Marshal.SizeOf returns 4, which WriteOneData uses as the slot
    ''' stride.
    ''' </summary>
    Structure stWriteData
        Public data As Single
    End Structure
#End Region
#Region "DLL"
    ''' <summary>
    ''' Mapping handles are held as 32-bit Integer values throughout the class, and 0 means no
    ''' handle.
    ''' </summary>
    Private Declare Function CreateFileMapping Lib "Kernel32" Alias "CreateFileMappingA" (ByVal hFile As IntPtr, _
    ByRef lpFileMappigAttributes As SECURITY_ATTRIBUTES, ByVal flProtect As Integer, _
    ByVal dwMaximumSizeHigh As Integer, ByVal dwMaximumSizeLow As Integer, _
    ByVal lpName As String) As Integer
    Private Declare Function OpenFileMapping Lib "Kernel32" Alias "OpenFileMappingA" (ByVal dwDesiredAccess As Integer, _
    ByVal bInheritHandle As Integer, ByVal lpName As String) As Integer
    Private Declare Function MapViewOfFile Lib "Kernel32" (ByVal hFileMappingObject As Integer, ByVal dwDesiredAccess As Integer, _
    ByVal dwFileOffsetHigh As Integer, ByVal dwFileOffsetLow As Integer, ByVal dwNumberOfBytesToMap As Integer) As IntPtr
    Private Declare Function UnmapViewOfFile Lib "Kernel32" (ByVal lpBaseAddress As IntPtr) As Boolean
    Private Declare Function FlushViewOfFile Lib "Kernel32" (ByVal lpBaseAddress As IntPtr, ByVal dwNumberOfBytesToFlush As Integer) As Integer
    Private Declare Function CloseHandle Lib "Kernel32" (ByVal hObject As Integer) As Integer
    ''' <summary>
    ''' The CopyMemory overloads all alias RtlMoveMemory and differ only in how the arguments are
    ''' marshalled. This class itself uses only the IntPtr-to-IntPtr form.
    ''' </summary>
    Public Declare Sub CopyMemory Lib "Kernel32" Alias "RtlMoveMemory" (ByVal Destination As IntPtr, ByVal Source As IntPtr, ByVal length As Integer)
    Public Declare Sub CopyMemory Lib "Kernel32" Alias "RtlMoveMemory" (ByVal Destination As IntPtr, ByVal Source As Single, ByVal length As Integer)
    Public Declare Sub CopyMemory Lib "Kernel32" Alias "RtlMoveMemory" (ByVal Destination As IntPtr, ByVal Source As Integer, ByVal length As Integer)
    Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByVal Destination As String, ByVal Source As IntPtr, ByVal length As Integer)
    Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByVal Destination As Byte(), ByVal Source As String, ByVal length As Integer)
    Public Declare Sub ZeroMomery Lib "kernel32" Alias "RtlZeroMemory" (ByVal Destnation As IntPtr, ByVal length As Integer)
    Private Declare Function InitModbusDLL Lib "HiModbus.dll" (ByVal RegFormatHiLo As Integer) As Integer
    Private Declare Sub CloseModbusDLL Lib "HiModbus.dll" ()
    ''' <summary>
    ''' Passed as the file handle so CreateFileMapping backs the section with the paging file
    ''' instead of a disk file.
    ''' </summary>
    Private Shared ReadOnly InvalidHandleValue As IntPtr = New IntPtr(-1)
#End Region
#Region "Variable"
    Private Const PAGE_READWRITE As Long = 4
    Private Const STANDARD_RIGHTS_REQUIRED As Long = &HF0000
    Private Const SECTION_QUERY As Long = 1
    Private Const SECTION_MAP_WRITE As Long = 2
    Private Const SECTION_MAP_READ As Long = 4
    Private Const SECTION_MAP_EXECUTE As Long = 8
    Private Const SECTION_EXTEND_SIZE As Long = &H10
    ''' <summary>
    ''' Full section rights. The same value is used both to open an existing mapping and to map its
    ''' view.
    ''' </summary>
    Private Const SECTION_ALL_ACCESS As Long = (STANDARD_RIGHTS_REQUIRED _
            Or SECTION_QUERY _
            Or SECTION_MAP_WRITE _
            Or SECTION_MAP_READ _
            Or SECTION_MAP_EXECUTE _
            Or SECTION_EXTEND_SIZE)
    Private Const FILE_MAP_ALL_ACCESS As Long = SECTION_ALL_ACCESS
    Private SERVER_FILE_NAME As String = "HiModbus.dll"
#Region "DISH,REG"
    ''' <summary>
    ''' Any code that opens a section under this name sees the same memory, which is why MakeFileMap
    ''' opens before it creates.
    ''' </summary>
    Private Const FILE_MAP_NAME As String = "SSU_MODBUS_FILEMAP"
    Private hFileMap As Integer  'File MapÉnÉìÉhÉã
    Private lpFileMap As IntPtr    'File MapÉAÉhÉåÉX

    ''' <summary>
    ''' DI region: 10000 floats = 40000 bytes at offset 0. REG region: 5000 floats = 20000 bytes
    ''' starting at byte 40000. Total: 60000 bytes.
    ''' </summary>
    Private Const MEMBER_NUM_DI As Integer = 10000
    Private Const MEMBER_NUM_REG As Integer = 5000
    Private Const FILEMAP_SIZE_DI As Integer = MEMBER_NUM_DI * 4
    Private Const FILEMAP_SIZE_REG As Integer = MEMBER_NUM_REG * 4
    Private Const FILEMAP_SIZE As Integer = FILEMAP_SIZE_DI + FILEMAP_SIZE_REG
    Private Const OFFS_DI As Integer = 0
    Private Const OFFS_REG As Integer = FILEMAP_SIZE_DI
    ''' <summary>
    ''' Inclusive address ranges. DI slot = address - 10001, so 19999 maps to slot 9998. REG slot =
    ''' (address - 30001) \ 2, so 39999 maps to slot 4999. Both stay inside the region sizes.
    ''' </summary>
    Private Const TOP_DI_ADDRESS As Integer = 10001
    Private Const TOP_REG_ADDRESS As Integer = 30001
    Private Const END_DI_ADDRESS As Integer = 19999
    Private Const END_REG_ADDRESS As Integer = 39999
    ''' <summary>
    ''' Rows are appended unsorted by AddMember, so every path that adds rows sorts them back into
    ''' ID order before values are written.
    ''' </summary>
    Private ConvTableDI As New List(Of ClassConvTable)
    Private ConvTableREG As New List(Of ClassConvTable)
    ''' <summary>
    ''' Next address to hand out. SetParameter advances it, and ReadConfig recomputes it from the
    ''' highest allocated row. Removing rows never lowers it.
    ''' </summary>
    Private FreeDiAddress As Integer
    Private FreeRegAddress As Integer
    Private ModbusConfig As StructModbusConfig
    ''' <summary>
    ''' Set only after InitModbusDLL returns nonzero, and cleared only after CloseModbusDLL returns
    ''' without throwing.
    ''' </summary>
    Private blnModbusServerStarting As Boolean
#End Region
#Region "OCX"
    Private Const FILE_MAP_NAME_OCX As String = "SSU_FILE_MAP"
    Private hFileMapOCX As Integer  'File MapÉnÉìÉhÉã
    Private lpFileMapOCX As IntPtr    'File MapÉAÉhÉåÉX
    ''' <summary>
    ''' Each com block is 8820 bytes (63 modules × 140 bytes). The section holds MEMBER_NUM_OCX_CM
    ''' such blocks, so its size is fixed in the constructor.
    ''' </summary>
    Private Const MEMBER_NUM_OCX_MEAS As Integer = 32
    Private Const MEMBER_NUM_OCX_MM As Integer = 63
    ''' <summary>
    ''' Set in the constructor: 140 when the option is enabled, giving a 1,234,800-byte section,
    ''' otherwise 89, giving 784,980 bytes.
    ''' </summary>
    Private MEMBER_NUM_OCX_CM As Integer
    Private Const FILEMAP_SIZE_OCX_MM As Integer = 140
    Private Const FILEMAP_SIZE_OCX_CM As Integer = 8820
    Private FILEMAP_SIZE_OCX As Integer
    Private SysManager As ClassSystemManager
#End Region
    ''' <summary>
    ''' Modules whose UpdateMeasValue, UpdateSetting and Removing events are currently handled.
    ''' AddMeasModuleList keeps entries unique.
    ''' </summary>
    Private MMList As New List(Of ClassMeasModule)
#End Region
    Private Const CONFIG_FILE_DI As String = "modbus_di.xml"
    Private Const CONFIG_FILE_REG As String = "modbus_reg.xml"
    Private Const CONFIG_FILE_MODBUS As String = "modbus.xml"
    Private Const MODBUS_EXPORT_FILE As String = "modbus_address.csv"
#Region "Constructor/Destructor"
    ''' <summary>
    ''' The OCX section size must be computed before that map is made. The DI/REG map is created
    ''' before ReadConfig, so value writes have a target. The server starts only when
    ''' ReadConfig(True) succeeds. Otherwise the tables are reread without adding modules, and the
    ''' server is left stopped.
    ''' </summary>
    Public Sub New(ByVal sm As ClassSystemManager)
        SysManager = sm
        If True = Module9768Option.IsOptionRalviNoEnabled() Then
            MEMBER_NUM_OCX_CM = FILEMAP_SIZE_OCX_MM
        Else
            MEMBER_NUM_OCX_CM = 89
        End If
        FILEMAP_SIZE_OCX = FILEMAP_SIZE_OCX_CM * MEMBER_NUM_OCX_CM
        MakeFileMap(hFileMap, lpFileMap, FILE_MAP_NAME, FILEMAP_SIZE)
        blnModbusServerStarting = False
        InitMeasModuleList()
        If ReadConfig(True) = False Then
            ReadConfig(False)
        Else
            ConvTableDI.Sort(AddressOf FuncSortByID)
            ConvTableREG.Sort(AddressOf FuncSortByID)
            SaveConfig()
            StartModbusServer(ModbusConfig.SortMethod, True)
        End If
        MakeFileMap(hFileMapOCX, lpFileMapOCX, FILE_MAP_NAME_OCX, FILEMAP_SIZE_OCX)
        AddHandler SysManager.ComCheckCompleted, AddressOf ComCheckCompleted
    End Sub
    ''' <summary>
    ''' Unsubscribes from every module, stops the server, then zeroes and releases both shared
    ''' sections.
    ''' </summary>
    Public Sub Dispose()
        InitMeasModuleList()
        RemoveHandler SysManager.ComCheckCompleted, AddressOf ComCheckCompleted
        CloseModbusServer()
        CloseFileMap()
    End Sub
#End Region
#Region "Event Handler"
    ''' <summary>
    ''' For each member, scans the module's matching rows and writes the value into the slot derived
    ''' from StartAddress. Example: a register at 30005 gives slot (30005 - 30001) \ 2 = 2, at byte
    ''' 40000 + 8. DI slots receive the raw float, not 0/1.
    ''' </summary>
    Private Sub UpdateMeasValue(ByVal sender As ClassMeasModule)
        If IsEnableStartModbusServer() = True Then
            Dim addr As Integer
            Dim l_di As New List(Of Integer)
            Dim l_reg As New List(Of Integer)
            l_di = GetIndexList(ConvTableDI, sender.Parent.ComID, sender.ModuleID)
            l_reg = GetIndexList(ConvTableREG, sender.Parent.ComID, sender.ModuleID)
            For Each m As ClassMeasMember In sender.MeasMember
                If m.IsLogic Then
                    For i As Integer = 0 To l_di.Count - 1
                        If m.MeasMemberIndex = ConvTableDI(l_di(i)).MemberIndex Then
                            addr = ConvTableDI(l_di(i)).StartAddress - TOP_DI_ADDRESS
                            WriteOneData(True, addr, m.MeasValue)
                        End If
                    Next
                Else
                    For i As Integer = 0 To l_reg.Count - 1
                        If m.MeasMemberIndex = ConvTableREG(l_reg(i)).MemberIndex Then
                            addr = (ConvTableREG(l_reg(i)).StartAddress - TOP_REG_ADDRESS) \ 2
                            WriteOneData(False, addr, m.MeasValue)
                        End If
                    Next
                End If
            Next
        End If
        ' The OCX snapshot is written even when the Modbus server is disabled.
        WriteOCXData(sender, Now)
    End Sub
    ''' <summary>
    ''' Returns the positions of all rows for one com/module pair, or an empty list. The early exit
    ''' on a larger ComID only works while the table is in ID order.
    ''' </summary>
    Private Function GetIndexList(ByVal conv_table As List(Of ClassConvTable), ByVal com_id As Integer, ByVal module_id As Integer) As List(Of Integer)
        Dim l As New List(Of Integer)
        For i As Integer = 0 To conv_table.Count - 1
            If conv_table(i).ComID = com_id And conv_table(i).ModuleID = module_id Then
                l.Add(i)
            End If
            If conv_table(i).ComID > com_id Then
                Exit For
            End If
        Next i
        Return l
    End Function
    ''' <summary>
    ''' Replaces the stored manager with the sender, then rebuilds tables and subscriptions against
    ''' it.
    ''' </summary>
    Private Sub ComCheckCompleted(ByVal sender As ClassSystemManager)
        SysManager = sender
        ReadConfigAndRestartServer()
    End Sub
    ''' <summary>
    ''' Only changes to a module's member set cause a rebuild. Other setting changes are ignored.
    ''' </summary>
    Private Sub UpdateSetting(ByVal sender As ClassMeasModule, ByVal fMemberChanged As Boolean)
        If sender Is Nothing Then
            Exit Sub
        End If
        If fMemberChanged = False Then
            Exit Sub
        End If
        ReadConfigAndRestartServer()
    End Sub
    ''' <summary>
    ''' Handlers are dropped first because a successful ReadConfig resubscribes through
    ''' MakeMeasModuleList. On failure the saved tables are reloaded without new members, and the
    ''' server is stopped, not restarted.
    ''' </summary>
    Private Sub ReadConfigAndRestartServer()
        RemoveHandlerAllModule()
        If ReadConfig(True) = False Then
            ReadConfig(False)
            CloseModbusServer()
            Exit Sub
        End If
        ConvTableDI.Sort(AddressOf FuncSortByID)
        ConvTableREG.Sort(AddressOf FuncSortByID)
        SaveConfig()
        RestartModbusServer()
    End Sub
    ''' <summary>
    ''' Drops the module's rows and rebuilds subscriptions from the remaining rows. The tables
    ''' change only in memory here, and any exception is discarded.
    ''' </summary>
    Private Sub Removing(ByVal sender As Object)
        Try
            Dim mm As ClassMeasModule = CType(sender, ClassMeasModule)
            RemoveModule(mm)
            MakeMeasModuleList()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' RemoveHandlerOneModule can use fresh delegate instances because .NET delegates with the same
    ''' target and method compare equal.
    ''' </summary>
    Private Sub AddHandlerOneModule(ByVal mm As ClassMeasModule)
        AddHandler mm.UpdateMeasValue, New ClassMeasModule.UpdateMeasValueEventHandler(AddressOf UpdateMeasValue)
        AddHandler mm.UpdateSetting, New ClassMeasModule.UpdateSettingEventHandler(AddressOf UpdateSetting)
        AddHandler mm.Removing, New ClassMeasModule.RemovingEventHandler(AddressOf Removing)
    End Sub
    Private Function RemoveHandlerAllModule() As Boolean
        For Each mm As ClassMeasModule In MMList
            RemoveHandlerOneModule(mm)
        Next
        Return True
    End Function
    Private Sub RemoveHandlerOneModule(ByVal mm As ClassMeasModule)
        RemoveHandler mm.UpdateMeasValue, New ClassMeasModule.UpdateMeasValueEventHandler(AddressOf UpdateMeasValue)
        RemoveHandler mm.UpdateSetting, New ClassMeasModule.UpdateSettingEventHandler(AddressOf UpdateSetting)
        RemoveHandler mm.Removing, New ClassMeasModule.RemovingEventHandler(AddressOf Removing)
    End Sub
#End Region
#Region "Map File"
    ''' <summary>
    ''' Opens the named section if it already exists and maps it as is, keeping its contents; the
    ''' size argument is then unused. Otherwise it creates a paging-file section of the given size,
    ''' maps the whole view, zeroes it and flushes it. Returns True only on those paths. The handle
    ''' and pointer are returned through the ByRef arguments.
    ''' </summary>
    Private Function MakeFileMap(ByRef hFile As Integer, ByRef lpFile As IntPtr, ByVal map_name As String, ByVal size As Integer) As Boolean
        Dim retval As Boolean = False
        Dim secat As SECURITY_ATTRIBUTES
        Try
            ' OpenFileMapping returns 0 when no section of that name exists, which leads to the
            ' create branch.
            hFile = OpenFileMapping(FILE_MAP_ALL_ACCESS, 0, map_name)
        Catch ex As Exception
            hFile = 0
            GoTo BAIL2
        End Try
        If hFile = 0 Then
            secat.blnheritHandle = 0
            secat.lpSecurityDescriptor = 0
            secat.nLength = Marshal.SizeOf(secat)
            Try
                hFile = CreateFileMapping(ClassModbuserver.InvalidHandleValue, secat, PAGE_READWRITE, 0, size, map_name)
            Catch ex As Exception
                hFile = 0
                GoTo BAIL2
            End Try
            If hFile = 0 Then
                GoTo BAIL2
            End If
            ' A byte count of 0 maps the entire section.
            lpFile = MapViewOfFile(hFile, FILE_MAP_ALL_ACCESS, 0, 0, 0)
            If lpFile.Equals(IntPtr.Zero) Then
                CloseHandle(hFile)
                GoTo BAIL2
            End If
            ZeroMomery(lpFile, size)
            Dim r As Integer = FlushViewOfFile(lpFile, size)
            If r = 0 Then
                GoTo BAIL2
            End If
        Else
            lpFile = MapViewOfFile(hFile, FILE_MAP_ALL_ACCESS, 0, 0, 0)
            If lpFile.Equals(IntPtr.Zero) Then
                GoTo BAIL2
            End If
        End If
BAIL1:
        retval = True
        Return retval
BAIL2:
        Return retval
    End Function
    ''' <summary>
    ''' Zeroes each view before unmapping it, so other openers of the same name see cleared data.
    ''' Each handle is closed even if its unmap fails. Always returns True.
    ''' </summary>
    Private Function CloseFileMap() As Boolean
        If lpFileMap.Equals(IntPtr.Zero) = False Then
            ZeroMomery(lpFileMap, FILEMAP_SIZE)
            FlushViewOfFile(lpFileMap, FILEMAP_SIZE)
            If UnmapViewOfFile(lpFileMap) Then
                lpFileMap = IntPtr.Zero
            End If
        End If
        If hFileMap <> 0 Then
            CloseHandle(hFileMap)
            hFileMap = 0
        End If
        If lpFileMapOCX.Equals(IntPtr.Zero) = False Then
            ZeroMomery(lpFileMapOCX, FILEMAP_SIZE_OCX)
            FlushViewOfFile(lpFileMapOCX, FILEMAP_SIZE_OCX)
            If UnmapViewOfFile(lpFileMapOCX) Then
                lpFileMapOCX = IntPtr.Zero
            End If
        End If
        If hFileMapOCX <> 0 Then
            CloseHandle(hFileMapOCX)
            hFileMapOCX = 0
        End If
        Return True
    End Function
#End Region
#Region "Write Data"
    ''' <summary>
    ''' Writes one float into a slot at base + region offset + 4 × index. Example: DI index 5 goes
    ''' to byte 20. The value is marshalled into a temporary 4-byte buffer and copied. Callers pass
    ''' indexes derived from addresses that AddMember keeps within range. The call does nothing when
    ''' the map is absent.
    ''' </summary>
    Private Sub WriteOneData(ByVal isLogic As Boolean, ByVal index As Integer, ByVal data As Single, Optional ByVal blnFlush As Boolean = True)
        If hFileMap = 0 OrElse lpFileMap.Equals(IntPtr.Zero) = True Then
            Exit Sub
        End If
        Dim p As IntPtr = IntPtr.Zero
        Dim ln_p As IntPtr = IntPtr.Zero
        Dim wd As New stWriteData
        wd.data = data
        Dim n As Integer = Marshal.SizeOf(wd)
        Try
            ln_p = Marshal.AllocHGlobal(n)
            Marshal.StructureToPtr(wd, ln_p, True)
            If isLogic Then
                p = CType(lpFileMap.ToInt64 + OFFS_DI + n * index, IntPtr)
            Else
                p = CType(lpFileMap.ToInt64 + OFFS_REG + n * index, IntPtr)
            End If
            ClassModbuserver.CopyMemory(p, ln_p, n)
            ' Flushes only the 4 bytes just written, not the whole view.
            If blnFlush Then
                FlushViewOfFile(p, n)
            End If
            Marshal.FreeHGlobal(ln_p)
        Catch ex As Exception
            If ln_p.Equals(IntPtr.Zero) = False Then
                Marshal.FreeHGlobal(ln_p)
            End If
            GoTo BAIL2
        End Try

BAIL2:
        Exit Sub
    End Sub
    ''' <summary>
    ''' Skips modules whose ModuleID exceeds 63 or whose ComID exceeds MEMBER_NUM_OCX_CM. It stores
    ''' the time as an OLE Automation date and at most the first 32 members. Logic values become 0
    ''' when below 0.5 and 1 otherwise; other values are stored as floats.
    ''' </summary>
    Private Sub WriteOCXData(ByVal sender As ClassMeasModule, ByVal t As DateTime)
        If sender.ModuleID > MEMBER_NUM_OCX_MM Then
            Exit Sub
        End If
        If sender.Parent.ComID > MEMBER_NUM_OCX_CM Then
            Exit Sub
        End If
        Dim wd As New stWriteDataOCX
        If hFileMapOCX = 0 OrElse lpFileMapOCX.Equals(IntPtr.Zero) = True Then
            Exit Sub
        End If
        Try
            With wd
                .MeasTime = t.ToOADate
                Dim i As Integer = 0
                For Each mm As ClassMeasMember In sender.MeasMember
                    If mm.IsLogic Then
                        .MeasData(i).iData = CInt(IIf(mm.MeasValue < 0.5, 0, 1))
                    Else
                        .MeasData(i).fData = mm.MeasValue
                    End If
                    i += 1
                    If i = MEMBER_NUM_OCX_MEAS Then
                        Exit For
                    End If
                Next
                .MeasCount = i
            End With
        Catch ex As Exception
            Exit Sub
        End Try
        Dim p As IntPtr = IntPtr.Zero
        ' Both IDs are treated as 1-based, so com 1 / module 1 is block 0.
        Dim com_index As Integer = sender.Parent.ComID - 1
        Dim module_index As Integer = sender.ModuleID - 1
        ' Copies only the header plus the used slots (12 + 4 × count bytes), so slots past
        ' MeasCount keep whatever an earlier write left.
        Dim n As Integer = 3 * 4 + wd.MeasCount * 4
        Try
            p = Marshal.AllocHGlobal(Marshal.SizeOf(wd))
            Marshal.StructureToPtr(wd, p, True)
            Dim ln_p As IntPtr = CType(lpFileMapOCX.ToInt64 + (FILEMAP_SIZE_OCX_CM * com_index) + (FILEMAP_SIZE_OCX_MM * module_index), IntPtr)
            ' Block offset example: ComID 2, ModuleID 3 gives 8820 × 1 + 140 × 2 = 9100 bytes from
            ' the base.
            ClassModbuserver.CopyMemory(ln_p, p, n)
            FlushViewOfFile(ln_p, n)
            Marshal.FreeHGlobal(p)
        Catch ex As Exception
            If p.Equals(IntPtr.Zero) = False Then
                Marshal.FreeHGlobal(p)
            End If
            GoTo BAIL2
        End Try
BAIL3:
BAIL2:
        Exit Sub
    End Sub
#End Region
#Region "Server"
    ''' <summary>
    ''' Returns True at once when already running. A zero return or an exception from InitModbusDLL
    ''' leaves the flag False. The warning box appears only when blnMsg is True.
    ''' </summary>
    Private Function StartModbusServer(ByVal blnSortMethod As Boolean, Optional ByVal blnMsg As Boolean = True) As Boolean
        If IsEnableStartModbusServer() = False Then
            Return False
        End If
        If blnModbusServerStarting Then
            Return True
        End If
        Dim msg As String = ""
        Try
            Dim r As Integer = InitModbusDLL(CInt(IIf(blnSortMethod = True, 0, 1)))
            If r <> 0 Then
                blnModbusServerStarting = True
            Else
                blnModbusServerStarting = False
                msg = My.Resources.Res_ClassModbuserver.Res_ModbusServerStartingError
            End If
        Catch ex As Exception
            blnModbusServerStarting = False
            msg = My.Resources.Res_ClassModbuserver.Res_ModbusServerStartingError + vbNewLine + vbNewLine + My.Resources.Res_ClassModbuserver.Res_Detail + vbNewLine + ex.Message
        End Try
        If blnModbusServerStarting = False Then
            If blnMsg = True Then
                MsgBox(msg, MsgBoxStyle.Exclamation)
            End If
        End If
        Return blnModbusServerStarting
    End Function
    Public Sub StopModbusServer()
        CloseModbusServer()
    End Sub
    ''' <summary>
    ''' Requires the option to be enabled and the DLL file to be present in the application startup
    ''' folder. Dir$ returns an empty string when the file is not found.
    ''' </summary>
    Public Function IsEnableStartModbusServer() As Boolean
        If Module9768Option.IsModbusServerEnabled() = False Then
            Return False
        End If
        If Dir$(IO.Path.Combine(Application.StartupPath, SERVER_FILE_NAME)) = "" Then
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' The 500 ms pause happens only when a running server was actually closed. The restart uses
    ''' the saved SortMethod.
    ''' </summary>
    Public Function RestartModbusServer() As Boolean
        If IsEnableStartModbusServer() = False Then
            Return False
        End If
        If CloseModbusServer() = True Then
            Thread.Sleep(500)
        End If
        Return StartModbusServer(ModbusConfig.SortMethod)
    End Function
    ''' <summary>
    ''' Returns True only when a running server was closed. If CloseModbusDLL throws, the flag stays
    ''' set but True is still returned.
    ''' </summary>
    Private Function CloseModbusServer() As Boolean
        If IsEnableStartModbusServer() = False Then
            Return False
        End If
        If blnModbusServerStarting = False Then
            Return False
        End If
        Try
            CloseModbusDLL()
            blnModbusServerStarting = False
        Catch ex As Exception
        End Try
        Return True
    End Function
#End Region
#Region "Sort"
    ''' <summary>
    ''' Orders rows by ComID, then ModuleID, then MemberIndex. GetIndexList's early exit and
    ''' ReadConfig's merge rely on this ordering.
    ''' </summary>
    Private Function FuncSortByID(ByVal a As ClassConvTable, ByVal b As ClassConvTable) As Integer
        If a.ComID = b.ComID Then
            If a.ModuleID = b.ModuleID Then
                Return a.MemberIndex - b.MemberIndex
            Else
                Return a.ModuleID - b.ModuleID
            End If
        Else
            Return a.ComID - b.ComID
        End If
    End Function
    ''' <summary>
    ''' Used only briefly: to find the highest allocated address, and to write the export in address
    ''' order.
    ''' </summary>
    Private Function FuncSortByAddress(ByVal a As ClassConvTable, ByVal b As ClassConvTable) As Integer
        Return a.StartAddress - b.StartAddress
    End Function
#End Region
#Region "MeasModuleList"
    ''' <summary>
    ''' Clears all subscriptions, then subscribes once to each module referenced by any row in
    ''' either table.
    ''' </summary>
    Private Sub MakeMeasModuleList()
        InitMeasModuleList()
        Dim mm As ClassMeasModule
        For i As Integer = 0 To ConvTableDI.Count - 1
            With ConvTableDI(i)
                mm = SysManager.GetMeasModule(.ComID, .ModuleID)
                AddMeasModuleList(mm)
            End With
        Next
        For i As Integer = 0 To ConvTableREG.Count - 1
            With ConvTableREG(i)
                AddMeasModuleList(SysManager.GetMeasModule(.ComID, .ModuleID))
            End With
        Next
    End Sub
    Private Sub InitMeasModuleList()
        ' Iterates over a copy, because the list itself is modified inside the loop.
        Dim ary() As ClassMeasModule = MMList.ToArray
        For i As Integer = 0 To ary.GetUpperBound(0)
            RemoveHandlerOneModule(ary(i))
            MMList.Remove(ary(i))
        Next
    End Sub
    ''' <summary>
    ''' The IndexOf check prevents a second subscription, which would write each value twice.
    ''' </summary>
    Private Sub AddMeasModuleList(ByVal m As ClassMeasModule)
        If MMList.IndexOf(m) < 0 Then
            AddHandlerOneModule(m)
            MMList.Add(m)
        End If
    End Sub
    Private Sub AddMeasModuleList(ByVal mm As ClassMeasMember)
        AddMeasModuleList(mm.Parent)
    End Sub
    Private Sub RemoveMeasModuleList(ByVal m As ClassMeasModule)
        RemoveHandlerOneModule(m)
        MMList.Remove(m)
    End Sub
    Private Sub RemoveMeasModuleList(ByVal mm As ClassMeasMember)
        RemoveMeasModuleList(mm.Parent)
    End Sub
#End Region
#Region "Add/Remove"
    ''' <summary>
    ''' Clears both tables and allocates every address from scratch. The condition is True when
    ''' either argument differs from -1, and then both are stored. A -1 stored this way makes
    ''' AddAllMember keep the current free counter for that kind. Returns an empty string on
    ''' success, after which subscriptions, the saved files and the server are all refreshed.
    ''' </summary>
    Public Function Init(Optional ByVal StartDI As Integer = -1, Optional ByVal StartREG As Integer = -1) As String
        ConvTableDI.Clear()
        ConvTableREG.Clear()
        If StartDI = -1 = False Or StartREG = -1 = False Then
            ModbusConfig.DI = StartDI
            ModbusConfig.REG = StartREG
        End If
        Dim r As String = AddAllMember(ModbusConfig.DI, ModbusConfig.REG)
        If r = "" Then
            MakeMeasModuleList()
            SaveConfig()
            RestartModbusServer()
        End If
        Return r
    End Function
    ''' <summary>
    ''' Stops at the first module that cannot get addresses and returns a message. On that path the
    ''' tables are left partly filled, unsorted and unsaved. Sorting and saving happen only when
    ''' every module fits.
    ''' </summary>
    Public Function AddAllMember(Optional ByVal StartAddressDI As Integer = -1, Optional ByVal StartAddressREG As Integer = -1) As String
        Dim str As String = ""
        If StartAddressDI <> -1 Then
            FreeDiAddress = StartAddressDI
        End If
        If StartAddressREG <> -1 Then
            FreeRegAddress = StartAddressREG
        End If
        Try
            For Each mm As ClassMeasModule In SysManager.GetAllMeasModule
                If mm.MeasMember.GetUpperBound(0) < 0 Then
                    Continue For
                End If
                If AddModule(mm) = False Then
                    str = My.Resources.Res_ClassModbuserver.Res_FreeAddressNothing1 & vbNewLine + My.Resources.Res_ClassModbuserver.Res_FreeAddressNothing12 + vbNewLine + vbNewLine + My.Resources.Res_ClassModbuserver.Res_FreeAddressNothing13
                    Return str
                End If
            Next
            ConvTableDI.Sort(AddressOf FuncSortByID)
            ConvTableREG.Sort(AddressOf FuncSortByID)
            SaveConfig()
        Catch ex As Exception
            str = My.Resources.Res_ClassModbuserver.Res_AssignAddressError + vbNewLine + vbNewLine + ex.Message
            GoTo BAIL2
        End Try

BAIL2:
        Return str
    End Function
    ''' <summary>
    ''' Modules of type SysDefine.MODULE_2343 are skipped but still count as success. A module with
    ''' no members has its rows removed. Disabled members lose their rows. If any member cannot get
    ''' an address, all of the module's rows are removed and False is returned.
    ''' </summary>
    Public Function AddModule(ByVal mm As ClassMeasModule, Optional ByVal blnSort As Boolean = False) As Boolean
        Dim ln As Boolean = False
        Dim blnAddedDI As Boolean = False
        Dim blnAddedREG As Boolean = False
        If mm.ModuleType = SysDefine.MODULE_2343 Then
            Return True
        End If
        If mm.MeasMember.GetUpperBound(0) < 0 Then
            RemoveModule(mm)
            Return True
        End If
        ln = True
        For Each mmm As ClassMeasMember In mm.MeasMember
            If mmm.Enabled = False Then
                RemoveMember(mmm)
                GoTo NEXTMM
            End If
            If mmm.IsLogic Then
                blnAddedDI = True
            Else
                blnAddedREG = True
            End If
            If AddMember(mmm) = False Then
                RemoveModule(mm)
                Return False
            End If
NEXTMM:
        Next
        If blnSort Then
            If blnAddedDI Then
                ConvTableDI.Sort(AddressOf FuncSortByID)
            End If
            If blnAddedREG Then
                ConvTableREG.Sort(AddressOf FuncSortByID)
            End If
        End If
        Return ln
    End Function
    ''' <summary>
    ''' A member that already has a row returns True without a new address. Both counters are
    ''' checked whatever the member's kind, so a full DI range also blocks registers. Registers need
    ''' two addresses, so the last usable register start is 39998.
    ''' </summary>
    Public Function AddMember(ByVal m As ClassMeasMember) As Boolean
        If m.IsLogic Then
            If GetIndex(ConvTableDI, m) <> -1 Then
                Return True
            End If
        Else
            If GetIndex(ConvTableREG, m) <> -1 Then
                Return True
            End If
        End If
        If FreeDiAddress > END_DI_ADDRESS Or FreeRegAddress > END_REG_ADDRESS - 1 Then
            Return False
        End If
        Dim ct As New ClassConvTable
        ct.SetParameter(m, FreeDiAddress, FreeRegAddress)
        If ct.IsLogic Then
            Me.ConvTableDI.Add(ct)
        Else
            Me.ConvTableREG.Add(ct)
        End If
        AddMeasModuleList(m)
        Return True
    End Function
    ''' <summary>
    ''' Rows are matched by InternalID. The loop runs backwards so RemoveAt does not skip the row
    ''' after a removed one.
    ''' </summary>
    Public Sub RemoveModule(ByVal m As ClassMeasModule)
        RemoveModuleSub(ConvTableDI, m)
        RemoveModuleSub(ConvTableREG, m)
    End Sub
    Private Sub RemoveModuleSub(ByVal list1 As List(Of ClassConvTable), ByVal m As ClassMeasModule)
        With list1
            If .Count > 0 Then
                For i As Integer = .Count - 1 To 0 Step -1
                    If list1(i).InternalID = m.InternalID Then
                        .RemoveAt(i)
                    End If
                Next
            End If
        End With
    End Sub
    ''' <summary>
    ''' Removes only the first matching row. Its addresses are not reused, because the free counters
    ''' are left as they are.
    ''' </summary>
    Public Sub RemoveMember(ByVal m As ClassMeasMember)
        Dim r As Integer
        If m.IsLogic Then
            r = GetIndex(ConvTableDI, m)
            If r <> -1 Then
                With ConvTableDI
                    .RemoveAt(r)
                End With
            End If
        Else
            r = GetIndex(ConvTableREG, m)
            If r <> -1 Then
                With ConvTableREG
                    .RemoveAt(r)
                End With
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns the row's position or -1. A row matches only if the module's member count is
    ''' unchanged, so a module whose member array was resized no longer matches its old rows.
    ''' </summary>
    Private Function GetIndex(ByVal data As List(Of ClassConvTable), ByVal m As ClassMeasMember) As Integer
        For i As Integer = 0 To data.Count - 1
            With data(i)
                If .ComID = m.Parent.ComID AndAlso _
                    .ModuleID = m.Parent.ModuleID AndAlso _
                    .MaxMemberIndex = m.Parent.MeasMember.GetUpperBound(0) Then
                    If .MemberIndex = m.MeasMemberIndex Then
                        Return i
                    End If
                End If
            End With
        Next
        Return -1
    End Function
#End Region
#Region "Read Modbus Setting"
    ''' <summary>
    ''' Writes the DI table, the REG table and the start/sort settings to three XML files under the
    ''' module setting path.
    ''' </summary>
    Public Sub SaveConfig()
        Brilavel.SmartSite.Lib.ModuleSystem.ObjectSerialize(SysManager.GetModuleSettingPath(True) & CONFIG_FILE_DI, ConvTableDI, True)
        Brilavel.SmartSite.Lib.ModuleSystem.ObjectSerialize(SysManager.GetModuleSettingPath(True) & CONFIG_FILE_REG, ConvTableREG, True)
        Brilavel.SmartSite.Lib.ModuleSystem.ObjectSerialize(SysManager.GetModuleSettingPath(True) & CONFIG_FILE_MODBUS, ModbusConfig, True)
    End Sub
    ''' <summary>
    ''' Starts from the defaults (10001, 30001, SortMethod True), then takes saved start addresses
    ''' only if they are in range. It rebuilds each table from saved rows whose member still exists
    ''' and is enabled, recomputes the free counters, and with blnAddNewModule allocates addresses
    ''' for any other members. Any failure clears both tables and returns False.
    ''' </summary>
    Private Function ReadConfig(ByVal blnAddNewModule As Boolean) As Boolean
        ConvTableDI.Clear()
        ConvTableREG.Clear()
        ModbusConfig.DI = TOP_DI_ADDRESS
        ModbusConfig.REG = TOP_REG_ADDRESS
        ModbusConfig.SortMethod = True
        Dim o As Object
        Dim mc As StructModbusConfig
        Try
            o = ModuleSystem.ObjectDeserialize(SysManager.GetModuleSettingPath(True) & CONFIG_FILE_MODBUS, ModbusConfig.GetType, 3)
            If o IsNot Nothing Then
                mc = CType(o, StructModbusConfig)
                If IsStartAddressOK(mc.DI, True) Then
                    ModbusConfig.DI = mc.DI
                End If
                If IsStartAddressOK(mc.REG, False) Then
                    ModbusConfig.REG = mc.REG
                End If
                ModbusConfig.SortMethod = mc.SortMethod
            End If
        Catch ex As Exception
            ClassLog.OutLog("ClassModbusServer.ReadConfig: " & ex.Message, 900)
            GoTo BAIL3
        End Try
        ' Seeds the counters so a missing or empty table file still starts allocation at the
        ' configured addresses.
        FreeDiAddress = ModbusConfig.DI
        FreeRegAddress = ModbusConfig.REG
        If File.Exists(SysManager.GetModuleSettingPath(True) & CONFIG_FILE_DI) Then
            Dim obj As Object
            Dim cDI As New List(Of ClassConvTable)
            Try
                obj = ModuleSystem.ObjectDeserialize(SysManager.GetModuleSettingPath(True) & CONFIG_FILE_DI, cDI.GetType, 3)
                If obj Is Nothing Then
                    GoTo BAILLOOP1
                End If
                cDI = CType(obj, List(Of ClassConvTable))
                If cDI.Count < 1 Then
                    GoTo BAILLOOP1
                End If
                cDI.Sort(AddressOf FuncSortByID)
                If ReadConsfigSub(cDI, ConvTableDI, True) = False Then
                    GoTo BAIL3
                End If
            Catch ex As Exception
                ClassLog.OutLog("ClassModbusServer.ReadConfig: " & ex.Message, 900)
                GoTo BAIL3
            End Try
        End If
BAILLOOP1:
        If File.Exists(SysManager.GetModuleSettingPath(True) & CONFIG_FILE_REG) Then
            Dim obj As Object
            Dim cREG As New List(Of ClassConvTable)
            Try
                obj = ModuleSystem.ObjectDeserialize(SysManager.GetModuleSettingPath(True) & CONFIG_FILE_REG, cREG.GetType, 3)
                If obj Is Nothing Then
                    GoTo BAILLOOP2
                End If
                cREG = CType(obj, List(Of ClassConvTable))
                If cREG.Count < 1 Then
                    GoTo BAILLOOP2
                End If
                cREG.Sort(AddressOf FuncSortByID)
                If ReadConsfigSub(cREG, ConvTableREG, False) = False Then
                    GoTo BAIL3
                End If
            Catch ex As Exception
                ClassLog.OutLog("ClassModbusServer.ReadConfig: " & ex.Message, 900)
                GoTo BAIL3
            End Try
        End If
BAILLOOP2:
        ' Recomputes the free counters from the highest allocated row. Example: a highest register
        ' start of 30011 gives a next free address of 30013. The table is then put back into ID
        ' order.
        If ConvTableDI.Count = 0 Then
            FreeDiAddress = ModbusConfig.DI
        Else
            ConvTableDI.Sort(AddressOf FuncSortByAddress)
            FreeDiAddress = ConvTableDI(ConvTableDI.Count - 1).StartAddress + 1
            ConvTableDI.Sort(AddressOf FuncSortByID)
        End If
        If ConvTableREG.Count = 0 Then
            FreeRegAddress = ModbusConfig.REG
        Else
            ConvTableREG.Sort(AddressOf FuncSortByAddress)
            FreeRegAddress = ConvTableREG(ConvTableREG.Count - 1).StartAddress + 2
            ConvTableREG.Sort(AddressOf FuncSortByID)
        End If
        ' Called with no arguments, AddAllMember keeps the counters just computed, so new members
        ' are placed after the existing ones.
        If blnAddNewModule Then
            Dim r As String = AddAllMember()
            If r <> "" Then
                MsgBox(r, MsgBoxStyle.Exclamation)
                GoTo BAIL3
            End If
        End If
        MakeMeasModuleList()
        Return True
BAIL3:
        ConvTableDI.Clear()
        ConvTableREG.Clear()
        Return False
    End Function
    ''' <summary>
    ''' Phase one keeps each saved row whose member can still be found and is enabled, which
    ''' preserves existing addresses. Phase two appends every other enabled member of this kind.
    ''' AddMember ignores members that already have a row. Returns False only when the address range
    ''' runs out.
    ''' </summary>
    Private Function ReadConsfigSub(ByVal data As List(Of ClassConvTable), ByVal output As List(Of ClassConvTable), ByVal isLogic As Boolean) As Boolean
        For i As Integer = 0 To data.Count - 1
            With data(i)
                Dim mm As ClassMeasMember = SysManager.GetMeasMember(.ComID, .ModuleID, .ModuleType, .MaxMemberIndex, .MemberIndex)
                If mm Is Nothing Then
                    Continue For
                End If
                If mm.Enabled Then
                    output.Add(data(i))
                End If
            End With
        Next
        If output.Count < 1 Then
            Return True
        End If
        ' The highest saved address sets the free counter before phase two adds new rows after it.
        output.Sort(AddressOf FuncSortByAddress)
        If isLogic Then
            FreeDiAddress = output(output.Count - 1).StartAddress + 1
        Else
            FreeRegAddress = output(output.Count - 1).StartAddress + 2
        End If
        output.Sort(AddressOf FuncSortByID)
        For Each m As ClassMeasMember In SysManager.GetAllMeasMember
            If m.IsLogic <> isLogic Then
                Continue For
            End If
            If m.Parent.ModuleType = SysDefine.MODULE_2343 Then
                Continue For
            End If
            If m.Enabled = False Then
                Continue For
            End If
            If AddMember(m) = False Then
                ClassLog.OutLog("ClassModbusServer.ReadConfigSub: Error at AddMember", 900)
                Return False
            End If
        Next
        Return True
    End Function
#End Region
#Region "Export"
    ''' <summary>
    ''' With blnRemake, reallocates all addresses first. If that fails, the old settings are
    ''' restored and the tables are reloaded from the files, which Init only overwrites on success.
    ''' The CSV is written to the desktop, a confirmation box is shown, and True is returned only if
    ''' the whole export succeeded.
    ''' </summary>
    Public Function ExportModbusAddress(ByVal blnRemake As Boolean, Optional ByVal StartAddressDI As Integer = -1, Optional ByVal StartAddressREG As Integer = -1) As Boolean
        Dim file_no As Integer
        file_no = FreeFile()
        Dim fname As String
        fname = GetModbusAddressFileName()
        Dim old_config As StructModbusConfig = ModbusConfig
        If blnRemake Then
            If Init(StartAddressDI, StartAddressREG) <> "" Then
                ModbusConfig = old_config
                ReadConfig(False)
                MsgBox(My.Resources.Res_ClassModbuserver.Res_FreeAddressNothing1 & vbNewLine & vbNewLine & My.Resources.Res_ClassModbuserver.Res_FreeAddressNothing2 & vbNewLine & vbNewLine & My.Resources.Res_ClassModbuserver.Res_FreeAddressNothing3, MsgBoxStyle.Exclamation)
                Return False
            End If
        End If
        Try
            FileOpen(file_no, fname, OpenMode.Output, OpenAccess.Default, OpenShare.Default)
        Catch ex As Exception
            MsgBox(My.Resources.Res_ClassModbuserver.Res_RemakeError + vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Exclamation)
            Return False
        End Try
        Dim r As Boolean = ExportModbusAddressSub(file_no)
        FileClose(file_no)
        If r = False Then
            Return False
        End If
        If blnRemake Then
            SaveConfig()
        End If
        MsgBox(String.Format(My.Resources.Res_ClassModbuserver.Res_Remake, fname), MsgBoxStyle.OkOnly)
        Return True
    End Function
    ''' <summary>
    ''' Writes a header line, then one line per row in address order: DI rows first, then REG rows.
    ''' The ID sort order is restored afterwards even if writing fails.
    ''' </summary>
    Private Function ExportModbusAddressSub(ByVal FileNo As Integer) As Boolean
        Dim StrHead As String = My.Resources.Res_ClassModbuserver.Res_StrHead
        Dim SubHead As String = "SSU_MODBUS"
        Dim str1 As String = ""
        Dim retval As Boolean
        Try
            ConvTableDI.Sort(AddressOf FuncSortByAddress)
            ConvTableREG.Sort(AddressOf FuncSortByAddress)
            PrintLine(FileNo, StrHead)
            Dim num As Integer = 0
            Dim id As Long = -1
            For i As Integer = 0 To ConvTableDI.Count - 1
                ' num counts rows in the current run of one module in address order, and resets
                ' whenever InternalID changes. It feeds the last field of the tag name.
                If id <> ConvTableDI(i).InternalID Then
                    num = 0
                    id = ConvTableDI(i).InternalID
                End If
                str1 = SubHead + "," + _
                        MakeGroupName(ConvTableDI(i)) + "," + _
                        MakeTagName(ConvTableDI(i), num) + "," + _
                        MakeFlagName() + "," + _
                        MakeComment(ConvTableDI(i)) + "," + _
                        MakeAddress(ConvTableDI(i)) + "," + _
                        MakeDataType(ConvTableDI(i)) + "," + _
                        MakeSize(ConvTableDI(i))
                PrintLine(FileNo, str1)
                num += 1
            Next
            id = -1
            For i As Integer = 0 To ConvTableREG.Count - 1
                If id <> ConvTableREG(i).InternalID Then
                    num = 0
                    id = ConvTableREG(i).InternalID
                End If
                str1 = SubHead + "," + _
                        MakeGroupName(ConvTableREG(i)) + "," + _
                        MakeTagName(ConvTableREG(i), num) + "," + _
                        MakeFlagName() + "," + _
                        MakeComment(ConvTableREG(i)) + "," + _
                        MakeAddress(ConvTableREG(i)) + "," + _
                        MakeDataType(ConvTableREG(i)) + "," + _
                        MakeSize(ConvTableREG(i))
                PrintLine(FileNo, str1)
                num += 1
            Next
            retval = True
        Catch ex As Exception
            retval = False
        End Try
        ConvTableDI.Sort(AddressOf FuncSortByID)
        ConvTableREG.Sort(AddressOf FuncSortByID)
        Return retval
    End Function
    ''' <summary>
    ''' For example, ComID 3 gives "COMID3".
    ''' </summary>
    Private Function MakeGroupName(ByVal t As ClassConvTable) As String
        Dim r As String = "COMID" & CStr(t.ComID)
        Return r
    End Function
    ''' <summary>
    ''' Builds "T", the model number, then two-digit com ID, module ID and 1-based position.
    ''' Example: the third row of com 1 / module 2 gives "T&lt;model&gt;_01_02_03".
    ''' </summary>
    Private Function MakeTagName(ByVal t As ClassConvTable, ByVal num As Integer) As String
        Dim str As String = ""
        str = "T" & SysDefine.GetModuleModelNumber(t.ModuleType)
        str = str + "_" + Format(t.ComID, "00") + _
            "_" + Format(t.ModuleID, "00") + _
            "_" + Format(num + 1, "00")
        Return str
    End Function
    Private Function MakeFlagName() As String
        Return "0"
    End Function
    ''' <summary>
    ''' Looks up the module again and reads the comment of the member at the stored MemberIndex.
    ''' Returns an empty string when the module is not found.
    ''' </summary>
    Private Function MakeComment(ByVal t As ClassConvTable) As String
        Dim r As String = ""
        Dim mm As ClassMeasModule
        mm = SysManager.GetMeasModule(t.ComID, t.ModuleID)
        If mm Is Nothing Then
            Return r
        End If
        r = mm.MeasMember(t.MemberIndex).Comment
        Return r
    End Function
    Private Function MakeAddress(ByVal t As ClassConvTable) As String
        Dim r As String = CStr(t.StartAddress)
        Return r
    End Function
    Private Function MakeDataType(ByVal t As ClassConvTable) As String
        Dim r As String
        If t.IsLogic Then
            r = "11"
        Else
            r = "4"
        End If
        Return r
    End Function
    ''' <summary>
    ''' Matches AddressNum: 1 address for logic rows, 2 for registers.
    ''' </summary>
    Private Function MakeSize(ByVal t As ClassConvTable) As String
        Dim retval As String
        If t.IsLogic Then
            retval = "1"
        Else
            retval = "2"
        End If
        Return retval
    End Function
#End Region
    ''' <summary>
    ''' Checks against the inclusive ranges 10001–19999 for DI and 30001–39999 for REG.
    ''' </summary>
    Public Function IsStartAddressOK(ByVal address As Integer, ByVal isLogic As Boolean) As Boolean
        If isLogic = True Then
            If address < TOP_DI_ADDRESS Or address > END_DI_ADDRESS Then
                Return False
            Else
                Return True
            End If
        Else
            If address < TOP_REG_ADDRESS Or address > END_REG_ADDRESS Then
                Return False
            Else
                Return True
            End If
        End If
    End Function
    Public Function GetModbusAddressFileName() As String
        Dim r As String = System.IO.Path.Combine(ModuleSystem.DesktopPath, MODBUS_EXPORT_FILE)
        Return r
    End Function
    Public Function GetDIStartAddress() As Integer
        Return ModbusConfig.DI
    End Function
    Public Function GetRegStartAddress() As Integer
        Return ModbusConfig.REG
    End Function
    Public Function GetSortMethod() As Boolean
        Return ModbusConfig.SortMethod
    End Function
    ''' <summary>
    ''' Rejects out-of-range start addresses before changing anything. Without blnRemark, only the
    ''' settings are saved and the server is restarted so SortMethod takes effect. Existing
    ''' addresses stay, and the new starts matter only where a table is empty or on a later
    ''' reallocation. With blnRemark, Init reallocates everything, and on failure the previous
    ''' settings and saved tables are restored.
    ''' </summary>
    Public Function SaveOption(ByVal di_address As Integer, ByVal reg_address As Integer, ByVal sort_method As Boolean, Optional ByVal blnRemark As Boolean = False) As Boolean
        If IsStartAddressOK(di_address, True) = False Then
            Return False
        End If
        If IsStartAddressOK(reg_address, False) = False Then
            Return False
        End If
        Dim old_config As StructModbusConfig = ModbusConfig
        With ModbusConfig
            .DI = di_address
            .REG = reg_address
            .SortMethod = sort_method
        End With
        If blnRemark Then
            If Init(ModbusConfig.DI, ModbusConfig.REG) <> "" Then
                ModbusConfig = old_config
                ReadConfig(False)
                MsgBox(My.Resources.Res_ClassModbuserver.Res_FreeAddressNothing1 & vbNewLine & vbNewLine & My.Resources.Res_ClassModbuserver.Res_FreeAddressNothing2 & vbNewLine & vbNewLine & My.Resources.Res_ClassModbuserver.Res_FreeAddressNothing3, MsgBoxStyle.Exclamation)
                Return False
            End If
            Return True
        End If
        SaveConfig()
        Me.RestartModbusServer()
        Return True
    End Function
End Class
