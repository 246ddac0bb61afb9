' Shares up to 16 monitoring channels with the separate SSGraph.exe program through a named,
' page-file-backed memory mapping, and ties each channel to a measurement member of the system.
' FileMapData holds a managed copy of the shared block. Setters change that copy and then push one
' channel's byte slice, the whole block or just the running flag into the mapped view. Getters
' read the copy, except GetKidoFlag, which reads the flag back from the view. Assigned members
' raise events that this class handles to add values to each channel's six-slot ring buffer and to
' refresh its text fields. The constructor maps the view before ReadConfig restores assignments
' from TGMember.xml, and Dispose saves that file before CloseFileMap clears the channels.
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Windows.Forms
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject.My.Resources

Public Class ClassFileMapTG
#Region "定数"
    ''' <summary>
    ''' Index of the last byte in each 64-byte text field. ClearCH keeps a zero there, and the
    ''' string setters copy only this many bytes, so that terminator survives.
    ''' </summary>
    Private Const MAX_MOJI_LENGTH As Integer = 63
    ''' <summary>
    ''' Highest channel index. Channels run from 0 to 15, which gives 16 slots in OneCH and in
    ''' MemberList.
    ''' </summary>
    Private Const MAX_CH_NUMBER As Integer = 15
    ''' <summary>
    ''' Highest ring-buffer index, so each channel stores six samples in slots 0 to 5.
    ''' </summary>
    Private Const MAX_POINT As Integer = 5
    ''' <summary>
    ''' Name under which MakeFileMap first tries to open the mapping and otherwise creates it.
    ''' </summary>
    Private Const GRAPH_FILE_MAP_NAME As String = "SSU_GRAPH_FILE_MAP"
    'API定数
    Private Const PAGE_READWRITE As Long = &H4&
    Private Const STANDARD_RIGHTS_REQUIRED As Long = &HF0000
    Private Const SECTION_QUERY As Long = &H1&
    Private Const SECTION_MAP_WRITE As Long = &H2&
    Private Const SECTION_MAP_READ As Long = &H4&
    Private Const SECTION_MAP_EXECUTE As Long = &H8&
    Private Const SECTION_EXTEND_SIZE As Long = &H10&
    ''' <summary>
    ''' The rights bits are all distinct, so their sum equals their bitwise OR: &amp;HF0000 plus
    ''' &amp;H1F gives &amp;HF001F.
    ''' </summary>
    Private Const SECTION_ALL_ACCESS As Long =
    STANDARD_RIGHTS_REQUIRED + SECTION_QUERY +
    SECTION_MAP_WRITE + SECTION_MAP_READ +
    SECTION_MAP_EXECUTE + SECTION_EXTEND_SIZE
    Private Const FILE_MAP_ALL_ACCESS As Long = SECTION_ALL_ACCESS

    ' コンフィグファイル
    Private Const CONFIG_FILE As String = "TGMember.xml"

#End Region

#Region "構造体定義"
    '⇒ SSGraph.exe 内にも同一定義あり
    <StructLayout(LayoutKind.Sequential)>
    Public Structure stOneCHData
        ''' <summary>
        ''' Packed channel identity, ComID × 65536 + ModuleID × 256 + member index, written by
        ''' AddMember. A value of -1 marks a free channel, which TG_GetChInfo reports as unused.
        ''' </summary>
        Public MemID As Integer
        ''' <summary>
        ''' Slot of the newest sample in the ring buffer, or -1 while the channel holds no samples.
        ''' </summary>
        Public intStart As Short
        ''' <summary>
        ''' Field order and the SizeConst values fix the byte layout of each channel in the shared
        ''' block, so any change here shifts the offsets inside the mapping.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=64)>
        Public TitleStr As Byte()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=64)>
        Public UnitStr As Byte()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=64)>
        Public CommentStr As Byte()
        ''' <summary>
        ''' Holds 1 for a calculation module and 0 for a measurement module, as set through
        ''' SetFlagAttr.
        ''' </summary>
        Public FlagAttr As Short
        ''' <summary>
        ''' Sample times stored as OLE Automation dates, matched slot by slot with Data.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=6)>
        Public DataTime As Double()
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=6)>
        Public Data As Single()
        Public lngTemp1 As Integer ' インフォメーションの位置を入れておく for SSU
        Public lngTemp2 As Integer
        ''' <summary>
        ''' Allocates the arrays at the lengths declared by the MarshalAs SizeConst values (64
        ''' bytes, six samples) and then clears them. A default instance has no arrays, so this must
        ''' run before ClearCH or any marshaling.
        ''' </summary>
        Public Sub [initialize]()
            TitleStr = New Byte(63) {}
            UnitStr = New Byte(63) {}
            CommentStr = New Byte(63) {}
            DataTime = New Double(MAX_POINT) {}
            Data = New Single(MAX_POINT) {}
            ClearCH()
        End Sub

        ''' <summary>
        ''' Resets the channel without reallocating its arrays. The ID and the ring index go to -1,
        ''' each text field becomes empty with a zero also kept in its last byte, and every sample
        ''' becomes FLT_MAX at time 0.
        ''' </summary>
        Public Sub ClearCH()
            MemID = -1
            intStart = -1
            TitleStr(0) = 0
            UnitStr(0) = 0
            CommentStr(0) = 0
            TitleStr(MAX_MOJI_LENGTH) = 0
            UnitStr(MAX_MOJI_LENGTH) = 0
            CommentStr(MAX_MOJI_LENGTH) = 0
            FlagAttr = 0
            For i As Integer = 0 To MAX_POINT
                DataTime(i) = 0
                Me.Data(i) = FLT_MAX
            Next i
            lngTemp1 = 0
            lngTemp2 = 0
        End Sub
    End Structure

    ''' <summary>
    ''' Pack:=1 places OneCH directly after the 4-byte blnKido, which is the offset WriteOneCH adds
    ''' before each channel slice.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)>
    Public Structure stFileMapData
        ' 機能起動モードフラグ(0:起動していない　1:起動している)
        Public blnKido As Integer
        ''' <summary>
        ''' Holds sixteen channels, matching MAX_CH_NUMBER + 1. initialize must fill them before
        ''' Marshal.SizeOf or CopyMemory handles this structure.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=MAX_CH_NUMBER + 1)>
        Public OneCH As stOneCHData()
        ''' <summary>
        ''' Creates all 16 channel entries and clears each one. blnKido keeps whatever value it
        ''' already had.
        ''' </summary>
        Public Sub [initialize]()
            OneCH = New stOneCHData(MAX_CH_NUMBER) {}
            For i As Integer = 0 To MAX_CH_NUMBER
                OneCH(i).initialize()
            Next i
        End Sub
    End Structure

    ''' <summary>
    ''' TGモニタ用設定記憶クラス
    ''' </summary>
    <Serializable>
    Public Class ClassTGMember
        ''' <summary>TGモニタ上のCHNo</summary>
        Public ch_num As Integer
        Public ComID As Integer
        Public ModuleID As Integer
        Public ModuleType As Integer
        ''' <summary>
        ''' Upper bound of the parent's MeasMember array, saved so ReadConfig can pass it to
        ''' GetMeasMember along with the other keys.
        ''' </summary>
        Public MaxMemberIndex As Integer
        Public MemberIndex As Integer
        ''' <summary>
        ''' All keys default to -1 until SetParameter copies real values.
        ''' </summary>
        Public Sub New()
            ch_num = -1
            ComID = -1
            ModuleID = -1
            ModuleType = -1
            MaxMemberIndex = -1
            MemberIndex = -1
        End Sub
        ''' <summary>
        ''' Copies the channel number and the identifying keys of the member and its parent module,
        ''' so the assignment can be serialized without the member object itself.
        ''' </summary>
        Friend Sub SetParameter(ByVal m As ClassMeasMember, _
                                ByVal ch As Integer)
            With m
                Me.ch_num = ch
                Me.ComID = .Parent.ComID
                Me.ModuleID = .Parent.ModuleID
                Me.ModuleType = .Parent.ModuleType
                Me.MaxMemberIndex = .Parent.MeasMember.GetUpperBound(0)
                Me.MemberIndex = .MeasMemberIndex
            End With
        End Sub
    End Class

#End Region

#Region "API定義"
    ''' <summary>
    ''' Passed to CreateFileMapping with a zero descriptor and no handle inheritance, so the mapping
    ''' gets default security.
    ''' </summary>
    Private Structure SECURITY_ATTRIBUTES
        Public nLength As Integer
        Public lpSecurityDescriptor As Integer
        Public blnheritHandle As Integer
    End Structure

    ''' <summary>
    ''' The ANSI entry points are declared. Handles come back as Integer, and 0 means failure.
    ''' </summary>
    Private Declare Function CreateFileMapping Lib "Kernel32" Alias "CreateFileMappingA" (ByVal hFile As IntPtr, _
                                                                                         ByRef lpFileMappigAttributes As SECURITY_ATTRIBUTES, _
                                                                                         ByVal flProtect As Integer, _
                                                                                         ByVal dwMaximumSizeHigh As Integer, _
                                                                                         ByVal dwMaximumSizeLow As Integer, _
                                                                                         ByVal lpName As String) As Integer
    Private Declare Function OpenFileMapping Lib "Kernel32" Alias "OpenFileMappingA" (ByVal dwDesiredAccess As Integer, _
                                                                                      ByVal bInheritHandle As Integer, _
                                                                                      ByVal lpName As String) As Integer

    Private Declare Function MapViewOfFile Lib "Kernel32" (ByVal hFileMappingObject As Integer, _
                                                           ByVal dwDesiredAccess As Integer, _
                                                           ByVal dwFileOffsetHigh As Integer, _
                                                           ByVal dwFileOffsetLow As Integer, _
                                                           ByVal dwNumberOfBytesToMap As Integer) As IntPtr

    Private Declare Function UnmapViewOfFile Lib "Kernel32" (ByVal lpBaseAddress As IntPtr) As Boolean

    ''' <summary>
    ''' Returns zero on failure. MakeFileMap and WriteAllData treat a zero result as failure.
    ''' </summary>
    Private Declare Function FlushViewOfFile Lib "Kernel32" (ByVal lpBaseAddress As IntPtr, _
                                                             ByVal dwNumberOfBytesToFlush As Integer) As Integer

    Private Declare Function CloseHandle Lib          "Kernel32" (ByVal hObject As Integer) As Integer
    ' 以下は VB6用
    Friend Declare Sub CopyMemory Lib "Kernel32" Alias "RtlMoveMemory" (ByVal Destination As IntPtr, _
                                                                        ByRef Source As stFileMapData, _
                                                                        ByVal length As Integer)
    ''' <summary>
    ''' Copies from the view into the structure. GetKidoFlag calls it with a 4-byte length, so only
    ''' the blnKido bytes come from the view.
    ''' </summary>
    Friend Declare Sub CopyMemory Lib "Kernel32" Alias "RtlMoveMemory" (ByRef Source As stFileMapData, _
                                                                        ByVal Destination As IntPtr, _
                                                                        ByVal length As Integer)
    Friend Declare Sub CopyMemory Lib "Kernel32" Alias "RtlMoveMemory" (ByVal Destination As IntPtr, _
                                                                        ByVal Source As IntPtr, _
                                                                        ByVal length As Integer)
    Friend Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (<MarshalAs(UnmanagedType.VBByRefStr)> ByRef Destination As String, _
                                                                        ByVal Source As IntPtr, _
                                                                        ByVal length As Integer)
    ''' <summary>
    ''' Used by the text setters: the string is marshaled as ANSI bytes and copied into the start of
    ''' the byte array.
    ''' </summary>
    Friend Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByVal Destination As Byte(), _
                                                                        <MarshalAs(UnmanagedType.VBByRefStr)> ByRef Source As String, _
                                                                        ByVal length As Integer)
    ''' <summary>
    ''' Passed as the file handle so that CreateFileMapping backs the mapping with the paging file
    ''' instead of a disk file.
    ''' </summary>
    Private Shared ReadOnly InvalidHandleValue As IntPtr = New IntPtr(-1)
#End Region

#Region "変数"
    ''' <summary>
    ''' Mapping handle, 0 when no mapping is open. WriteOneCH and WriteKidoFlag do not write while
    ''' it is 0.
    ''' </summary>
    Private hFileMap As Integer
    ''' <summary>
    ''' Base address of the mapped view, IntPtr.Zero when nothing is mapped.
    ''' </summary>
    Private lpFileMap As IntPtr
    ''' <summary>
    ''' Member assigned to each channel, or Nothing for a free one. The indices match OneCH.
    ''' </summary>
    Private MemberList() As ClassMeasMember
    Private SysManager As ClassSystemManager
    ''' <summary>
    ''' Managed copy of the shared block. Setters change it before writing it to the view.
    ''' </summary>
    Private FileMapData As stFileMapData
    ''' <summary>
    ''' Used only for its marshaled size, which is the byte count of one channel.
    ''' </summary>
    Private DummyOneChData As stOneCHData
#End Region

#Region "変数 コンストラクタ"

    ''' <summary>
    ''' Both structures are initialized before MakeFileMap because its size calculation and initial
    ''' copy need the arrays. The view must exist before ReadConfig, whose AddMember calls write
    ''' each restored channel into it.
    ''' </summary>
    Friend Sub New(ByVal sm As ClassSystemManager)
        SysManager = sm
        FileMapData.initialize()
        DummyOneChData.initialize()

        ReDim MemberList(MAX_CH_NUMBER)
        For CN As Integer = 0 To MAX_CH_NUMBER
            MemberList(CN) = Nothing
        Next CN

        MakeFileMap()
        ' コンフィグロード
        ReadConfig()
    End Sub

    ''' <summary>
    ''' Saving comes before CloseFileMap because closing deletes every member, after which
    ''' SaveConfig would write an empty list.
    ''' </summary>
    Public Sub Dispose()
        ' SSGraph.exeを落とす
        CloseSSGraph()
        ' コンフィグセーブ
        SaveConfig()
        CloseFileMap()
    End Sub

    ''' <summary>
    ''' Frees every channel in the shared view, resets the local copy and overwrites TGMember.xml
    ''' with an empty list, so the cleared state also lasts across a restart.
    ''' </summary>
    Public Sub Initialize()
        DeleteAllMember()
        FileMapData.initialize()
        SaveConfig()
    End Sub

    Public Function TG_GetMaxChNum() As Integer
        Return MAX_CH_NUMBER
    End Function

    ''' <summary>
    ''' Returns False for a channel outside 0 to 15 and leaves the ByRef arguments untouched.
    ''' Otherwise it reports use from the sign of MemID and returns the member, which may be
    ''' Nothing.
    ''' </summary>
    Public Function TG_GetChInfo(ByVal ch As Integer, _
                                 ByRef blnChUse As Boolean, _
                                 ByRef member As ClassMeasMember) As Boolean
        Dim ret_bln As Boolean = False
        If Not (IsChNumNG(ch)) Then
            ret_bln = True
            blnChUse = IIf( _
                FileMapData.OneCH(ch).MemID < 0, _
                False, True)

            member = MemberList(ch)
        End If
        Return ret_bln
    End Function

    ''' <summary>
    ''' Assigning needs a member: ch_use True with Nothing returns False and changes nothing. ch_use
    ''' False frees the channel whether or not a member was assigned.
    ''' </summary>
    Public Function TG_SetChInfo(ByVal ch As Integer, _
                                 ByVal ch_use As Boolean, _
                                 ByVal member As ClassMeasMember) As Boolean
        Dim ret_bln As Boolean = False
        If Not (IsChNumNG(ch)) Then
            If ch_use Then
                If member Is Nothing = False Then
                    AddMember(ch, member)
                Else
                    Exit Function
                End If
            Else
                DeleteMember(ch)
            End If
            ret_bln = True
        End If
        Return ret_bln
    End Function

    ''' <summary>
    ''' Launches SSGraph.exe from the application folder only when the shared running flag is zero.
    ''' The path is quoted so folders with spaces work. A launch failure is shown when fMsg is True
    ''' and otherwise ignored.
    ''' </summary>
    Public Sub StartSSGraph(Optional ByVal fMsg As Boolean = True)
        If GetKidoFlag() = False Then
            Try
                Shell("""" & Path.Combine(Application.StartupPath, "SSGraph.exe") & """", AppWinStyle.NormalFocus)
            Catch ex As Exception
                Dim wstr As String = Res_ClassFileMapTG.Res_SSGraphOpenError & vbCrLf & vbCrLf & Res_Common.Res_Detail & vbCrLf & ex.Message
                If fMsg Then
                    MsgBox(wstr, MsgBoxStyle.Exclamation)
                End If
            End Try
        End If
    End Sub

    Public Sub StopSSGraph()
        CloseSSGraph()
    End Sub

    ''' <summary>
    ''' Handler for a member's Removing event. It frees the channel the member occupies, which also
    ''' detaches the handlers.
    ''' </summary>
    Private Sub MeasRemoved(ByVal sender As ClassMeasMember)
        ' Memberが削除される場合
        Dim ch As Integer = GetChFromMemberList(sender)
        If ch >= 0 Then
            DeleteMember(ch)
        End If
    End Sub

    ''' <summary>
    ''' Handler for new values. It stamps the sample with the current time cut to whole seconds, so
    ''' AddMoniData's under-one-second check compares second-aligned times, and records
    ''' sender.MeasValue.
    ''' </summary>
    Private Sub UpdateMeasValue(ByVal sender As ClassMeasMember, _
                                ByVal value As Single)
        Dim ch As Integer = GetChFromMemberList(sender)
        If ch >= 0 Then
            Dim mt As Date = _
                New Date(Now.Year, Now.Month, Now.Day, Now.Hour, Now.Minute, Now.Second)
            AddMoniData(ch, sender.MeasValue, mt)
        End If
    End Sub

    ''' <summary>
    ''' Handler for setting changes. It rewrites the comment, unit and module comment of the
    ''' member's channel in the shared view.
    ''' </summary>
    Private Sub UpdateSetting(ByVal sender As ClassMeasMember)
        Dim ch As Integer = GetChFromMemberList(sender)
        If ch >= 0 Then
            SetChComment(ch, MemberList(ch).Comment)
            SetChUnit(ch, MemberList(ch).UnitWithoutExp)
            SetModuleComment(ch, MemberList(ch).Parent.ModuleComment)
        End If
    End Sub

    ''' <summary>
    ''' Any previous member is deleted first so its handlers are removed and the channel, samples
    ''' included, starts empty. MemID packs the keys as ComID × 65536 + ModuleID × 256 + index:
    ''' ComID 1, ModuleID 2 and index 3 give 65536 + 512 + 3 = 66051.
    ''' </summary>
    Private Sub AddMember(ByVal ch As Integer, ByVal member As ClassMeasMember)
        If MemberList(ch) Is Nothing = False Then
            DeleteMember(ch)
        End If
        MemberList(ch) = member
        With MemberList(ch)
            SetChMemID(ch, .Parent.ComID * 256 * 256 + .Parent.ModuleID * 256 + .MeasMemberIndex)
            SetChComment(ch, .Comment)
            SetChUnit(ch, .UnitWithoutExp)
            SetModuleComment(ch, .Parent.ModuleComment)
        End With
        ' Handlers are attached after the channel fields are written, so events only arrive once
        ' MemID is set.
        AddHandler MemberList(ch).UpdateMeasValue, AddressOf UpdateMeasValue
        AddHandler MemberList(ch).Removing, AddressOf MeasRemoved
        AddHandler MemberList(ch).UpdateSetting, AddressOf UpdateSetting
    End Sub

    ''' <summary>
    ''' Detaching with the same AddressOf targets stops the old member from driving this channel.
    ''' The channel is then reset through initialize and written out even when no member was
    ''' assigned.
    ''' </summary>
    Private Sub DeleteMember(ByVal ch As Integer)
        If MemberList(ch) Is Nothing = False Then
            RemoveHandler MemberList(ch).UpdateMeasValue, AddressOf UpdateMeasValue
            RemoveHandler MemberList(ch).Removing, AddressOf MeasRemoved
            RemoveHandler MemberList(ch).UpdateSetting, AddressOf UpdateSetting
            MemberList(ch) = Nothing
        End If
        FileMapData.OneCH(ch).initialize()
        WriteOneCH(ch)
    End Sub
    ''' <summary>
    ''' Frees all 16 channels, writing each one to the view separately.
    ''' </summary>
    Private Sub DeleteAllMember()
        For ch As Integer = 0 To MAX_CH_NUMBER
            DeleteMember(ch)
        Next ch
    End Sub

    ''' <summary>
    ''' Opens the mapping if it already exists and maps it as it is, keeping its contents. Otherwise
    ''' it creates the mapping at the marshaled size of FileMapData, maps it and writes the freshly
    ''' initialized block. Returns True only when a view is mapped and, for a new mapping, the first
    ''' write has been flushed.
    ''' </summary>
    Private Function MakeFileMap() As Boolean
        Dim ret_bln As Boolean = False
        Dim sa As SECURITY_ATTRIBUTES
        Try
            hFileMap = OpenFileMapping(FILE_MAP_ALL_ACCESS, _
                                       0, _
                                       GRAPH_FILE_MAP_NAME)
        Catch ex As Exception
            hFileMap = 0
            Exit Function
        End Try
        ' OpenFileMapping returns 0 when no mapping with this name exists yet.
        If hFileMap = 0 Then
            ' ファイルマップの確立
            sa.blnheritHandle = 0
            sa.lpSecurityDescriptor = 0
            sa.nLength = Marshal.SizeOf(sa)

            Try
                ' A zero high size with the marshaled structure size as the low size makes the
                ' mapping exactly one block long.
                hFileMap = CreateFileMapping(InvalidHandleValue, _
                                             sa, _
                                             PAGE_READWRITE, _
                                             0, _
                                             Marshal.SizeOf(FileMapData), _
                                             GRAPH_FILE_MAP_NAME)
            Catch ex As Exception
                hFileMap = 0
                Exit Function
            End Try

            If hFileMap = 0 Then
                Exit Function
            End If
            ' map file の view 化
            lpFileMap = MapViewOfFile(hFileMap, _
                                      FILE_MAP_ALL_ACCESS, _
                                      0, _
                                      0, _
                                      0)

            ' On failure the new handle is closed so no unmapped mapping object is kept open.
            If Me.lpFileMap.Equals(IntPtr.Zero) = True Then
                CloseHandle(hFileMap)
                hFileMap = 0
                Exit Function
            End If
            ' Writes the initialized block, blnKido included, so a reader of the new mapping sees
            ' every channel free.
            CopyMemory(lpFileMap, FileMapData, Marshal.SizeOf(FileMapData))

            If FlushViewOfFile(lpFileMap, Marshal.SizeOf(FileMapData)) = 0 Then
                Exit Function
            End If
        Else
            ' map file の view 化
            lpFileMap = MapViewOfFile(hFileMap, _
                                      FILE_MAP_ALL_ACCESS, _
                                      0, _
                                      0, _
                                      0)
            If Me.lpFileMap.Equals(IntPtr.Zero) = True Then
                Exit Function
            End If
        End If
        ret_bln = True
        Return ret_bln
    End Function

    ''' <summary>
    ''' メモリマップをクローズする
    ''' </summary>
    Private Function CloseFileMap() As Boolean
        Dim ret_bln As Boolean = False
        ' Channels are freed while the view is still mapped because DeleteMember writes each
        ' cleared channel into it.
        For i As Integer = 0 To TG_GetMaxChNum
            If Not (MemberList(i) Is Nothing) Then
                DeleteMember(i)
            End If
        Next i
        ' lpFileMap is reset only when unmapping succeeds.
        If (UnmapViewOfFile(lpFileMap)) Then
            lpFileMap = System.IntPtr.Zero
        End If
        If (hFileMap <> 0) Then
            CloseHandle(hFileMap)
            hFileMap = 0
        End If
        ret_bln = True
        Return ret_bln
    End Function

    ''' <summary>
    ''' Copies the whole block, including blnKido, and returns False when the flush fails.
    ''' </summary>
    Private Function WriteAllData() As Boolean
        CopyMemory(lpFileMap, FileMapData, Marshal.SizeOf(FileMapData))
        Dim ret_bln As Boolean = _
             IIf(FlushViewOfFile(Me.lpFileMap, Marshal.SizeOf(FileMapData)) = 0, _
                 False, True)
        Return ret_bln
    End Function

    ''' <summary>
    ''' Marshals the whole local block into a temporary unmanaged buffer, then copies only channel
    ''' ch's bytes from it to the same offset in the view. The other channels and blnKido in the
    ''' view stay as they were. The offset is 4 bytes for blnKido plus ch times one channel's size,
    ''' so channel 2 starts at 4 + 2 × SizeOf(stOneCHData). Returns False without writing when no
    ''' view is mapped.
    ''' </summary>
    Private Function WriteOneCH(ByVal ch As Integer) As Boolean
        Dim ret_bln As Boolean = False
        If hFileMap <> 0 AndAlso _
           Me.lpFileMap.Equals(IntPtr.Zero) = False Then

            Dim des_ptr As New IntPtr(lpFileMap.ToInt64 + Marshal.SizeOf(FileMapData.blnKido) + _
                                      (Marshal.SizeOf(FileMapData.OneCH(0)) * ch))
            ' Marshaling the full block turns the managed arrays into the flat layout that the
            ' offset arithmetic assumes.
            Dim wptr As IntPtr = Marshal.AllocHGlobal(Marshal.SizeOf(FileMapData))
            Marshal.StructureToPtr(FileMapData, wptr, True)
            Dim sorce_ptr As New IntPtr(wptr.ToInt64 + Marshal.SizeOf(FileMapData.blnKido) + _
                                      (Marshal.SizeOf(FileMapData.OneCH(0)) * ch))

            CopyMemory(des_ptr, sorce_ptr, Marshal.SizeOf(DummyOneChData))

            FlushViewOfFile(des_ptr, Marshal.SizeOf(DummyOneChData))
            Marshal.FreeHGlobal(wptr)
            ret_bln = True
        End If
        Return ret_bln
    End Function

    ''' <summary>
    ''' 機能起動モードフラグをセット(0:起動していない　1:起動している)
    ''' </summary>
    Friend Function SetKidoFlag(ByVal flag As Boolean) As Boolean
        ' Stores 1 or 0 locally, then WriteKidoFlag copies only those 4 bytes into the view.
        FileMapData.blnKido = IIf(flag = True, 1, 0)
        Dim ret_bln As Boolean = WriteKidoFlag()
        Return ret_bln
    End Function

    ''' <summary>
    ''' 機能起動モードフラグをテストする(0:起動していない　1:起動している)
    ''' </summary>
    Friend Function GetKidoFlag() As Boolean
        ' Refreshes blnKido from the first 4 bytes of the view, so a value written there by
        ' another process is seen.
        CopyMemory(FileMapData, lpFileMap, Marshal.SizeOf(FileMapData.blnKido))
        Dim ret_bln As Boolean = IIf(FileMapData.blnKido = 0, False, True)
        Return ret_bln
    End Function

    ''' <summary>
    ''' Copies just the 4-byte flag to the start of the view. No flush is requested.
    ''' </summary>
    Private Function WriteKidoFlag() As Boolean
        Dim ret_bln As Boolean = False
        If hFileMap <> 0 AndAlso _
           Me.lpFileMap.Equals(IntPtr.Zero) = False Then

            CopyMemory(lpFileMap, FileMapData, Marshal.SizeOf(FileMapData.blnKido))

            ret_bln = True
        End If
        Return ret_bln
    End Function

    ''' <summary>
    ''' With blnAllReset True, ch is ignored, every channel is cleared and the whole block is
    ''' written. Otherwise ch must be in range. ClearCH keeps the existing arrays and, unlike
    ''' DeleteMember, leaves MemberList and its handlers in place.
    ''' </summary>
    Friend Sub ClearCHFromMap(ByVal blnAllReset As Boolean, _
                              Optional ByVal ch As Integer = -1)
        If blnAllReset = False And IsChNumNG(ch) Then
            Exit Sub
        End If
        If blnAllReset Then
            For i As Integer = 0 To MAX_CH_NUMBER
                FileMapData.OneCH(i).ClearCH()
            Next i
        Else
            FileMapData.OneCH(ch).ClearCH()
        End If
        If blnAllReset Then
            WriteAllData()
        Else
            WriteOneCH(ch)
        End If

    End Sub

    ''' <summary>
    ''' Sets MemID locally and writes the channel. Returns False for a bad channel or when no view
    ''' is mapped.
    ''' </summary>
    Friend Function SetChMemID(ByVal ch As Integer, _
                               ByVal id As Integer) As Boolean
        Dim ret_bln As Boolean
        If IsChNumNG(ch) Then
            ret_bln = False
        Else
            FileMapData.OneCH(ch).MemID = id
            ret_bln = WriteOneCH(ch)
        End If
        Return ret_bln
    End Function

    ''' <summary>
    ''' Reads the local copy only. Returns -1 both for a bad channel and for a free one.
    ''' </summary>
    Friend Function GetChMemID(ByVal ch As Integer) As Integer
        Dim ret_int As Integer
        If IsChNumNG(ch) Then
            ret_int = -1
        Else
            ret_int = FileMapData.OneCH(ch).MemID
        End If
        Return ret_int
    End Function

    ''' <summary>
    ''' Returns the newest-sample slot, or -1 when the channel is out of range or has no samples.
    ''' </summary>
    Friend Function GetChIndex(ByVal ch As Integer) As Short
        Dim ret_int As Short
        If IsChNumNG(ch) Then
            ret_int = -1
        Else
            ret_int = FileMapData.OneCH(ch).intStart
        End If
        Return ret_int
    End Function

    ''' <summary>
    ''' Copies MAX_MOJI_LENGTH bytes of the ANSI form into CommentStr, so byte 63 keeps its zero and
    ''' longer texts are cut at 63 bytes.
    ''' </summary>
    Friend Function SetChComment(ByVal ch As Integer, _
                                 ByVal strComment As String) As Boolean
        Dim ret_bln As Boolean
        If IsChNumNG(ch) Then
            ret_bln = False
        Else
            CopyMemory(FileMapData.OneCH(ch).CommentStr, strComment, MAX_MOJI_LENGTH)
            ret_bln = WriteOneCH(ch)
        End If
        Return ret_bln
    End Function

    ''' <summary>
    ''' Decodes all 64 bytes with the system ANSI code page, so the field's zero bytes also end up
    ''' as characters in the returned text.
    ''' </summary>
    Friend Function GetChComment(ByVal ch As Integer) As String
        Dim ret_str As String
        If IsChNumNG(ch) Then
            ret_str = ""
        Else
            ret_str = System.Text.Encoding.Default.GetString(FileMapData.OneCH(ch).CommentStr)
        End If
        Return ret_str
    End Function

    ''' <summary>
    ''' Uses the same 63-byte copy as SetChComment, into UnitStr.
    ''' </summary>
    Friend Function SetChUnit(ByVal ch As Integer, _
                              ByVal strUnit As String) As Boolean
        Dim ret_bln As Boolean
        If IsChNumNG(ch) Then
            ret_bln = False
        Else
            CopyMemory(FileMapData.OneCH(ch).UnitStr, strUnit, MAX_MOJI_LENGTH)
            ret_bln = WriteOneCH(ch)
        End If
        Return ret_bln
    End Function

    Friend Function GetChUnit(ByVal ch As Integer) As String
        Dim ret_str As String
        If IsChNumNG(ch) Then
            ret_str = ""
        Else
            ret_str = System.Text.Encoding.Default.GetString(FileMapData.OneCH(ch).UnitStr)
        End If
        Return ret_str
    End Function

    ''' <summary>
    ''' Stores the module comment in TitleStr with the same 63-byte copy.
    ''' </summary>
    Friend Function SetModuleComment(ByVal ch As Integer, _
                                     ByVal strComment As String) As Boolean
        Dim ret_bln As Boolean
        If IsChNumNG(ch) Then
            ret_bln = False
        Else

            CopyMemory(FileMapData.OneCH(ch).TitleStr, strComment, MAX_MOJI_LENGTH)
            ret_bln = WriteOneCH(ch)
        End If
        Return ret_bln
    End Function

    Friend Function GetModuleComment(ByVal ch As Integer) As String
        Dim ret_str As String
        If IsChNumNG(ch) Then
            ret_str = ""
        Else
            ret_str = System.Text.Encoding.Default.GetString(FileMapData.OneCH(ch).TitleStr)
        End If
        Return ret_str
    End Function

    ''' <summary>
    ''' 演算モジュールか計測モジュールかのフラグをセットする
    ''' </summary>
    ''' <param name="ch">ファイルマップのチャネル番号</param>
    ''' <param name="blnAttr">True:演算モジュール　False:計測モジュール</param>
    ''' <returns>True:処理OK　False:処理NG</returns>
    Friend Function SetFlagAttr(ByVal ch As Integer, _
                                ByVal blnAttr As Boolean) As Boolean
        Dim ret_bln As Boolean
        If IsChNumNG(ch) Then
            ret_bln = False
        Else
            FileMapData.OneCH(ch).FlagAttr = _
                IIf(blnAttr = True, 1, 0)
            ret_bln = WriteOneCH(ch)
        End If
        Return ret_bln
    End Function

    ''' <summary>
    ''' 演算モジュールか計測モジュールかのフラグを取得する
    ''' </summary>
    ''' <param name="ch">ファイルマップのチャネル番号</param>
    ''' <returns>True:演算モジュール　False:計測モジュール</returns>
    Friend Function GetFlagAttr(ByVal ch As Integer) As Boolean
        Dim ret_bln As Boolean
        If IsChNumNG(ch) Then
            ret_bln = False
        Else
            ret_bln = IIf(FileMapData.OneCH(ch).FlagAttr = 0, _
                          False, True)
        End If
        Return ret_bln
    End Function

    ''' <summary>
    ''' Appends one sample to the channel's six-slot ring. intStart moves forward and wraps from 5
    ''' to 0, so the seventh sample overwrites the first. A sample less than a second away from the
    ''' newest stored one is dropped and False returned.
    ''' </summary>
    Friend Function AddMoniData(ByVal ch As Integer, _
                                ByVal m_data As Single, _
                                ByVal m_time As Date) As Boolean
        Dim ret_bln As Boolean
        If IsChNumNG(ch) Then
            ret_bln = False
        Else
            With FileMapData.OneCH(ch)
                ' Only a non-empty ring has a newest time to compare against.
                If Not (.intStart < 0) Then
                    Dim memTime As Date = Date.FromOADate(.DataTime(.intStart))
                    Dim ts As TimeSpan = m_time - memTime
                    ' Both conditions hold for any gap shorter than one second. Because
                    ' UpdateMeasValue passes whole-second times, this rejects a second sample
                    ' within the same second.
                    If ts.TotalMilliseconds <= 999 AndAlso _
                       ts.Seconds = 0 Then
                        ' データ保持の点滅MAPにて
                        ' モニタ状態でデータ更新が無い場合の処理
                        ' ※～SSU\SSGraph\Form1.vb内のUpdateから起動される時刻イベントも参照のこと～
                        ret_bln = False
                        Exit Function

                    End If
                End If

                ' Example: intStart 5 becomes 6, exceeds MAX_POINT and wraps to 0. A first sample
                ' moves it from -1 to 0.
                .intStart += 1
                If (.intStart > MAX_POINT) Then
                    .intStart = 0
                End If
                .Data(.intStart) = m_data
                .DataTime(.intStart) = m_time.ToOADate
            End With
            ' The channel slice, carrying both the new sample and intStart, is written to the
            ' view.
            ret_bln = WriteOneCH(ch)
        End If
        Return ret_bln
    End Function
    ''' <summary>
    ''' Returns the newest sample only. Returns False for a bad channel or an empty ring, leaving
    ''' the ByRef arguments unchanged.
    ''' </summary>
    Friend Function GetMoniData(ByVal ch As Integer, _
                                ByRef m_data As Single, _
                                ByRef m_time As Date) As Boolean
        Dim ret_bln As Boolean = False
        If IsChNumNG(ch) = False AndAlso _
           Not (FileMapData.OneCH(ch).intStart < 0) Then
            ret_bln = True
            With FileMapData.OneCH(ch)
                m_data = .Data(.intStart)
                m_time = Date.FromOADate(.DataTime(.intStart))
            End With
        End If
        Return ret_bln
    End Function

    ''' <summary>記録されているデータを全て取得する</summary>
    ''' <param name="ch">FileMapデータのChNo.</param>
    ''' <returns>記録されているデータの数</returns>
    Friend Function GetMoniDataAll(ByVal ch As Integer,
                                   ByRef m_data() As Single,
                                   ByRef m_time() As Date) As Integer
        ' Fills the caller's arrays newest first, walking backward through the ring from intStart.
        ' It returns the highest index filled, one less than the count, or -1 for an empty ring or
        ' an empty array. The number of slots filled follows UBound(m_data), capped at 5, and
        ' m_time needs at least that many elements.
        Dim ret_int As Integer = -1
        Dim up As Integer
        Dim err_int As Integer
        With FileMapData.OneCH(ch)
            If IsChNumNG(ch) Or (.intStart < 0) Then
                Return ret_int
            End If
            err_int = .intStart
            up = UBound(m_data)
            If up >= 0 Then
                If up > MAX_POINT Then
                    up = MAX_POINT
                End If
                ' Example: up 2 and intStart 1 give m_data(0)=Data(1), m_data(1)=Data(0) and
                ' m_data(2)=Data(5). Slots never written hold FLT_MAX at time 0.
                For i As Integer = up To 0 Step -1
                    m_data(up - i) = (.Data(err_int))
                    m_time(up - i) = (Date.FromOADate(.DataTime(err_int)))
                    err_int -= 1
                    If err_int < 0 Then
                        err_int = MAX_POINT
                    End If
                Next i
                ret_int = up
            End If
        End With
        Return ret_int
    End Function

    ''' <summary>
    ''' Builds one ClassTGMember per occupied channel and serializes the list to TGMember.xml, in
    ''' path_name or in the default module setting folder. Any exception gives False.
    ''' </summary>
    Friend Function SaveConfig(Optional ByVal path_name As String = "") As Boolean
        TempConfigData = New List(Of ClassTGMember)   ' ReadConfig leaves it Nothing when no file exists yet
        For ch_num As Integer = 0 To MAX_CH_NUMBER
            If Not (MemberList(ch_num) Is Nothing) Then
                Dim t As New ClassTGMember
                t.SetParameter(MemberList(ch_num), ch_num)
                TempConfigData.Add(t)
            End If
        Next ch_num
        Dim ret_bln As Boolean
        Try
            ModuleSystem.ObjectSerialize(GetConfigFileName(path_name), _
                                         TempConfigData, True)
            ret_bln = True
        Catch ex As Exception
            ret_bln = False
        End Try
        Return ret_bln
    End Function

    ''' <summary>
    ''' Holds the last saved or loaded list. ReadConfig also uses its current type as the target
    ''' type for deserialization.
    ''' </summary>
    Private TempConfigData As New List(Of ClassTGMember)
    ''' <summary>
    ''' Clears every channel first, then reattaches each saved entry whose member the system manager
    ''' still finds; entries it cannot find are skipped. Returns True only when at least one channel
    ''' was restored. On an exception the channels are cleared again and the local block is reset.
    ''' </summary>
    Friend Function ReadConfig(Optional ByVal path_name As String = "") As Boolean
        Dim ret_bln As Boolean
        Dim member_existence As Boolean

        Try
            DeleteAllMember()
            ' コンフィグファイルをロード
            TempConfigData = _
                CType(ModuleSystem.ObjectDeserialize(GetConfigFileName(path_name), _
                                                     TempConfigData.GetType), _
                      List(Of ClassTGMember))
            ' シリアライズ データ無し
            If TempConfigData Is Nothing Then
                ret_bln = False
                Exit Function
            End If
            'データ数 < 1の場合は失敗とする。
            '※Clear()しているので、必ず1つ以上存在するしているため。
            '　シリアライズのコンバートで冒頭に初期値が入ってしまうケースを避ける為
            '　Version1.系　と　Version2.系間　に依るもの
            If TempConfigData.Count < 1 Then
                ret_bln = False
                Exit Function
            End If
            ' メンバーの再構築
            member_existence = False
            For i As Integer = 0 To TempConfigData.Count - 1
                With TempConfigData(i)
                    Dim m As ClassMeasMember
                    ' Looks the member up by the five saved keys. A Nothing result leaves that
                    ' channel free.
                    m = _
                    SysManager.GetMeasMember(.ComID, .ModuleID, .ModuleType, _
                                             .MaxMemberIndex, .MemberIndex)
                    If Not (m Is Nothing) Then
                        AddMember(.ch_num, m)
                        member_existence = True
                    End If
                End With
            Next i
            ret_bln = member_existence

        Catch ex As Exception
            ret_bln = False
            DeleteAllMember()
            FileMapData.initialize()
        End Try
        Return ret_bln
    End Function

    ''' <summary>
    ''' 設定コンフィグファイル名を取得する
    ''' </summary>
    ''' <param name="path_name"></param>
    ''' <returns>ファイルへの完全パス</returns>
    Private Function GetConfigFileName(ByVal path_name As String) As String
        Dim ret_str As String
        ' path_name is joined directly to the file name, so it must end with a directory
        ' separator. An empty value selects the default module setting folder.
        If path_name = "" Then
            ' デフォルト
            ret_str = SysManager.GetModuleSettingPath(True) & CONFIG_FILE
        Else
            ret_str = path_name & CONFIG_FILE
        End If
        Return ret_str
    End Function

    ''' <summary>
    ''' True for any channel outside 0 to 15. The channel accessors call it before indexing OneCH or
    ''' MemberList.
    ''' </summary>
    Private Function IsChNumNG(ByVal ch As Integer) As Boolean
        Dim ret_bln As Boolean = _
            IIf(ch < 0 Or ch > MAX_CH_NUMBER, _
                True, False)
        Return ret_bln
    End Function

    ''' <summary>
    ''' Searches channels with a positive MemID in order and returns the first whose member equals
    ''' the given one, or -1 if none does.
    ''' </summary>
    Private Function GetChFromMemberList(ByVal member As ClassMeasMember) As Integer
        Dim ret_int As Integer
        For ch As Integer = 0 To TG_GetMaxChNum
            If FileMapData.OneCH(ch).MemID > 0 Then
                If MemberList(ch).Equals(member) = True Then
                    ret_int = ch
                    Return ret_int
                End If
            End If
        Next ch
        ret_int = -1
        Return ret_int
    End Function

    ''' <summary>
    ''' Asks the SSGraph.exe started from this application folder to close its main window, without
    ''' waiting for it to exit.
    ''' </summary>
    Private Sub CloseSSGraph()
        Dim p As Process
        p = GetProcess("SSGraph", Path.Combine(Application.StartupPath, "SSGraph.exe"))
        If p Is Nothing = False Then
            p.CloseMainWindow()
        End If
    End Sub

    ''' <summary>
    ''' Finds processes by name first, then compares each main module path case-insensitively, so a
    ''' program with the same name elsewhere is left alone. Returns the first match or Nothing.
    ''' </summary>
    Private Function GetProcess(ByVal strAppName As String, ByVal strFullName As String) As Process
        Dim p() As Process = Process.GetProcessesByName(strAppName)
        If UBound(p) < 0 Then
            Return Nothing
        Else
            For cnt As Integer = 0 To UBound(p)
                If String.Compare(p(cnt).MainModule.FileName, _
                                  strFullName, True) = 0 Then
                    Return p(cnt)
                End If
            Next
            Return Nothing
        End If
    End Function

#End Region


End Class
