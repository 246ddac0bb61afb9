' Wraps a native settings library and the Windows shell for the rest of the program. Each
' ReadStructFromDLL or WriteStructFromDLL overload picks its native entry point by the type of
' settings object passed in, first hands SettingPath to SetFolderName, then returns True only when
' the native result is 1. The two array overloads read into a flat Integer buffer and unpack it
' one element at a time. ReadVB6PCSettingFile reads a 34-record per-channel binary file in either
' the current or an older record layout, and ToClassMeasMemberSetting copies one such record into
' a measurement member setting.
Option Strict Off
Option Explicit On

Imports Brilavel.Common
Imports Brilavel.Common.CommonDefinitions
Imports Brilavel.SmartSite.MainObject.ModuleMeasMember

Public Module  DLLDeclare
    ''' <summary>
    ''' Standard Win32 values: 1 is the normal window show mode for ShellExecute, and 31 is the
    ''' error return meaning no application is associated with the file type; ShellExecute returns a
    ''' value of 32 or less on failure.
    ''' </summary>
    Public Const SW_SHOWNORMAL As Integer = 1
    Public Const SE_ERR_NOASSOC As Integer = 31

    ''' <summary>
    ''' The ANSI entry point is named exactly, so String arguments are marshaled as ANSI strings.
    ''' </summary>
    <System.Runtime.InteropServices.DllImportAttribute("shell32.dll", EntryPoint:="ShellExecuteA", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
    Public Function ShellExecute(ByVal hWnd As Integer, ByVal lpOperation As String, _
                ByVal lpFile As String, ByVal lpParameters As String, _
                ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer
    End Function

    ''' <summary>
    ''' Record layout for one channel's display settings as read with FileGet, so field order and
    ''' sizes define the bytes on disk and must not be rearranged.
    ''' </summary>
    Public Structure PCSettingType
        ''' <summary>
        ''' VBFixedArray(43) gives upper bound 43, so the comment is 44 bytes; FileGet reads bytes
        ''' up to that size, and Byte2String stops at the first zero byte.
        ''' </summary>
        <VBFixedArray(43)> Public comment_ch() As Byte
        Public dgt_mode As Byte
        Public dgt_num As Byte
        Public dgt_exp As Byte
        Public scale_mode As Byte
        ''' <summary>
        ''' Two-element arrays holding the low and high points that ToClassMeasMemberSetting copies
        ''' into the two-point scale settings.
        ''' </summary>
        <VBFixedArray(1)> Public meas_value() As Single
        <VBFixedArray(1)> Public disp_value() As Single

        ''' <summary>
        ''' Array fields of a structure start as Nothing, so Init must run before the arrays are
        ''' indexed; ReDim sizes them to match their VBFixedArray bounds.
        ''' </summary>
        Public Sub Init()
            ReDim comment_ch(43)
            ReDim meas_value(1)
            ReDim disp_value(1)
        End Sub

    End Structure

    ''' <summary>
    ''' One channel's full record: display settings followed by alarm settings, in the same order as
    ''' the current file layout.
    ''' </summary>
    Public Structure CHSettingType
        Public PcSet As PCSettingType
        Public AlarmSet As AlarmType
        Public Sub Init()
            PcSet.Init()
        End Sub
    End Structure

    ''' <summary>
    ''' Passes a folder as a separate call rather than as an argument, so every wrapper below calls
    ''' this immediately before its read or write.
    ''' </summary>
    <System.Runtime.InteropServices.DllImportAttribute("HiLib.dll", EntryPoint:="SetFolderName", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
    Public Sub SetFolderName(ByVal s As String)
    End Sub



    ''' <summary>
    ''' The two StringBuilders are output buffers filled by the native code, so callers must give
    ''' them enough capacity before the call.
    ''' </summary>
    <System.Runtime.InteropServices.DllImportAttribute("HiLib.dll", EntryPoint:="ftosi", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
    Public Sub ftosi(ByVal Value As Single, ByVal Meas As System.Text.StringBuilder, ByVal Unit As System.Text.StringBuilder, ByVal FullKeta As Integer)
    End Sub

    ''' <summary>
    ''' The In and Out attributes on a class parameter make the marshaler copy the object's fields
    ''' to native memory and back, so the native writes reach the managed object.
    ''' </summary>
    <System.Runtime.InteropServices.DllImportAttribute("HiLib.dll", EntryPoint:="InitStructLowpower", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
    Private Sub InitStructLowpower(<System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OutAttribute()> ByVal l As Module230x.Class2300LowPower, _
                ByVal ModuleType As Byte)
    End Sub

    ''' <summary>
    ''' ModuleType is narrowed from Integer to Byte for the native call; under Option Strict Off
    ''' this converts implicitly and fails for values outside 0 to 255.
    ''' </summary>
    Public Sub InitStruct(ByVal ptr As Module230x.Class2300LowPower, ByVal ModuleType As Integer)
        InitStructLowpower(ptr, ModuleType)
    End Sub

    <System.Runtime.InteropServices.DllImportAttribute("HiLib.dll", EntryPoint:="ReadSettingFileLowpower", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
    Private Function ReadSettingFileLowpower(ByVal ComID As Integer, _
                ByVal ModuleID As Integer, _
                <System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OutAttribute()> ByVal r As H2300.Class2300Record, _
                <System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OutAttribute()> ByVal l As Module230x.Class2300LowPower) _
    As Integer
    End Function

    ''' <summary>
    ''' Overload for the low-power module class; the compiler selects among the ReadStructFromDLL
    ''' overloads by the class type of the last argument.
    ''' </summary>
    Public Function ReadStructFromDLL(ByVal SettingPath As String, _
                ByVal ComID As Integer, ByVal ModID As Integer, _
                ByVal rec As H2300.Class2300Record, _
                ByVal ptr As Module230x.Class2300LowPower) _
    As Boolean
        SetFolderName(SettingPath)
        ' Only a native return of exactly 1 counts as success; 0 and any other code give False.
        Return (ReadSettingFileLowpower(ComID, ModID, rec, ptr) = 1)
    End Function

    <System.Runtime.InteropServices.DllImportAttribute("HiLib.dll", EntryPoint:="ReadSettingFilePower", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
    Private Function ReadSettingFilePower(ByVal ComID As Integer, ByVal ModuleID As Integer, <System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OutAttribute()> ByVal r As H2300.Class2300Record, <System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OutAttribute()> ByVal p As Module2331.Class2300Power) As Integer
    End Function

    Public Function ReadStructFromDLL(ByVal SettingPath As String, _
                ByVal ComID As Integer, ByVal ModID As Integer, _
                ByVal rec As H2300.Class2300Record, _
                ByVal ptr As Module2331.Class2300Power) _
    As Boolean
        SetFolderName(SettingPath)
        Return (ReadSettingFilePower(ComID, ModID, rec, ptr) = 1)
    End Function

    <System.Runtime.InteropServices.DllImportAttribute("HiLib.dll", EntryPoint:="ReadSettingFilePowerXCH", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
    Private Function ReadSettingFilePowerXCH(ByVal ComID As Integer, ByVal ModuleID As Integer, <System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OutAttribute()> ByVal r As H2300.Class2300Record, <System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OutAttribute()> ByVal p As Module2332.Class2300PowerXch) As Integer
    End Function

    Public Function ReadStructFromDLL(ByVal SettingPath As String, _
                ByVal ComID As Integer, ByVal ModID As Integer, _
                ByVal rec As H2300.Class2300Record, _
                ByVal ptr As Module2332.Class2300PowerXch) _
    As Boolean
        SetFolderName(SettingPath)
        Return (ReadSettingFilePowerXCH(ComID, ModID, rec, ptr) = 1)
    End Function

    <System.Runtime.InteropServices.DllImportAttribute("HiLib.dll", EntryPoint:="ReadSettingFileRSLink", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
    Private Function ReadSettingFileRSLink(ByVal ComID As Integer, ByVal ModuleID As Integer, <System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OutAttribute()> ByVal r As H2300.Class2300Record, <System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OutAttribute()> ByVal l As Module2343.Class2300RsLink) As Integer
    End Function

    Public Function ReadStructFromDLL(ByVal SettingPath As String, _
                ByVal ComID As Integer, ByVal ModID As Integer, _
                ByVal rec As H2300.Class2300Record, _
                ByVal ptr As Module2343.Class2300RsLink) _
    As Boolean
        SetFolderName(SettingPath)
        Return (ReadSettingFileRSLink(ComID, ModID, rec, ptr) = 1)
    End Function

    <System.Runtime.InteropServices.DllImportAttribute("HiLib.dll", EntryPoint:="ReadSettingFile2341", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
    Private Function ReadSettingFile2341(ByVal ComID As Integer, ByVal ModuleID As Integer, <System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OutAttribute()> ByVal r As H2300.Class2300Record, <System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OutAttribute()> ByVal pIo As Module2341.Class2300IoParameter, ByRef pInt As Integer) As Integer
    End Function

    <System.Runtime.InteropServices.DllImportAttribute("HiLib.dll", EntryPoint:="ReadSettingFile2342", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
    Private Function ReadSettingFile2342(ByVal ComID As Integer, ByVal ModuleID As Integer, <System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OutAttribute()> ByVal r As H2300.Class2300Record, <System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OutAttribute()> ByVal pIo As Module2341.Class2300IoParameter, ByRef pInt As Integer) As Integer
    End Function

    ''' <summary>
    ''' Reads an array of input-parameter structures. pin must already be a non-empty array of the
    ''' wanted length, because pin(0) sets the element size and pin's length sets how many elements
    ''' are filled.
    ''' </summary>
    Public Function ReadStructFromDLL(ByVal SettingPath As String, _
                ByVal ComID As Integer, ByVal ModID As Integer, _
                ByVal rec As H2300.Class2300Record, _
                ByVal pio As Module2341.Class2300IoParameter, _
                ByRef pin() As Module2341.Class2300InParameter) _
    As Boolean
        SetFolderName(SettingPath)
        ' Element size in 32-bit words. If an element marshals to 24 bytes, size is 6, and for 8
        ' elements the buffer holds 48 integers.
        Dim size As Integer = System.Runtime.InteropServices.Marshal.SizeOf(pin(0)) / 4
        ' One contiguous Integer buffer large enough for every element, since the native function
        ' writes all records into a single block.
        Dim buf(size * pin.GetLength(0) - 1) As Integer
        ' Passing buf(0) ByRef gives the native code the address of the first element, so it
        ' writes straight into the whole array.
        Dim r As Integer = ReadSettingFile2341(ComID, ModID, rec, pio, buf(0))

        ' Scratch native block the size of one element, reused for every element in the loop.
        Dim ptr As IntPtr = System.Runtime.InteropServices.Marshal.AllocHGlobal(System.Runtime.InteropServices.Marshal.SizeOf(pin(0)))
        For j As Integer = 0 To pin.GetUpperBound(0)
            ' Copies the size integers for element j, starting at offset size*j, into the scratch
            ' block; with size 6, element 2 comes from buf(12) to buf(17).
            System.Runtime.InteropServices.Marshal.Copy(buf, size * j, ptr, size)
            ' Rebuilds element j from the raw bytes; assigning back into the ByRef array is how
            ' the caller receives the values.
            pin(j) = CType(System.Runtime.InteropServices.Marshal.PtrToStructure(ptr, pin(j).GetType()), Module2341.Class2300InParameter)
        Next
        ' Frees the scratch block once; it is not used after this line.
        System.Runtime.InteropServices.Marshal.FreeHGlobal(ptr)

        ' The elements are unpacked whatever the native result was, so a False return can still
        ' come with the array overwritten by buffer contents.
        Return (r = 1)
    End Function

    ''' <summary>
    ''' Same buffer-and-unpack steps as the input-parameter overload, but for output-parameter
    ''' structures through the other native entry point; pout must be non-empty and already sized.
    ''' </summary>
    Public Function ReadStructFromDLL(ByVal SettingPath As String, _
                ByVal ComID As Integer, ByVal ModID As Integer, _
                ByVal rec As H2300.Class2300Record, _
                ByVal pio As Module2341.Class2300IoParameter, _
                ByRef pout() As Module2342.Class2300OutParameter) _
    As Boolean
        SetFolderName(SettingPath)
        ' Word count per element, computed the same way as for input parameters.
        Dim size As Integer = System.Runtime.InteropServices.Marshal.SizeOf(pout(0)) / 4
        Dim buf(size * pout.GetLength(0) - 1) As Integer
        Dim r As Integer = ReadSettingFile2342(ComID, ModID, rec, pio, buf(0))

        Dim ptr As IntPtr = System.Runtime.InteropServices.Marshal.AllocHGlobal(System.Runtime.InteropServices.Marshal.SizeOf(pout(0)))
        For j As Integer = 0 To pout.GetUpperBound(0)
            System.Runtime.InteropServices.Marshal.Copy(buf, size * j, ptr, size)
            pout(j) = CType(System.Runtime.InteropServices.Marshal.PtrToStructure(ptr, pout(j).GetType()), Module2342.Class2300OutParameter)
        Next
        System.Runtime.InteropServices.Marshal.FreeHGlobal(ptr)

        Return (r = 1)
    End Function

    ''' <summary>
    ''' Fixed-width settings block nested inside ClassVB6ComSetting; each ByValTStr field marshals
    ''' as a fixed run of ANSI characters, so the string fields set the size and offsets the native
    ''' side sees.
    ''' </summary>
    Public Structure VB6FasSetting
        Public FasMacID As Short
        ''' <summary>
        ''' With ByValTStr a string longer than SizeConst minus one is cut short, because the last
        ''' position holds the terminating null.
        ''' </summary>
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=44)> Public Comment As String
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=30)> Public IPAddress As String
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=30)> Public SubNetMask As String
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=30)> Public GateWay As String
        Public SlotSetting As Short
        Public fUseDialUp As Short
        Public RecordItem As Short
        Public IntervalMinute As Short
        Public DataDrive As Short
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=256)> Public DialUpName As String
        Public MailUse As Short
        Public DNS_Use As Short
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=50)> Public DNS_DomainName As String
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=30)> Public DNS_ServerIPAddress As String
        Public POP_Use As Short
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=30)> Public POP_ServerIPAddress As String
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=50)> Public POP_ServerName As String
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=20)> Public POP_UserName As String
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=20)> Public POP_Password As String
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=30)> Public SMTP_ServerIPAddress As String
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=50)> Public SMTP_ServerName As String
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=50)> Public SMTP_From As String
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=50)> Public SMTP_To1 As String
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=50)> Public SMTP_To2 As String
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=50)> Public SMTP_To3 As String
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=10)> Public WEB_UserName As String
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=10)> Public WEB_Password As String

        ''' <summary>
        ''' Empty; kept so callers can initialise this structure the same way as the others.
        ''' </summary>
        Public Sub Init()
        End Sub
    End Structure

    ''' <summary>
    ''' Sequential layout keeps the fields in declaration order when marshaled, and being a class it
    ''' is passed to the native code by reference.
    ''' </summary>
    <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential)> _
    Friend Class ClassVB6ComSetting
        Public ComPortNo As Short
        Public FreqCH As Short
        Public FreqBand As Short
        Public IDCode As UShort
        Public ComRepeat As Short
        Public DirectSendComID As Short
        Public CommDevice As Short
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=30)> Public IpAddress As String
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=30)> Public SubNet As String
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=30)> Public GateWay As String
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=6)> Public MacAddress As String
        Public fWithFaServer As Short
        Public FasSet As VB6FasSetting
        ''' <summary>
        ''' Fixed 512-character block marshaled between FasSet and the ping fields; it fixes the
        ''' offsets of PingIPAddress and later fields.
        ''' </summary>
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=512)> Public Dummy As String
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=30)> Public PingIPAddress As String
        Public PingInterval As Integer
        Public fPingSend As Short

        ''' <summary>
        ''' Calls the nested structure's Init, which has no body, so all fields keep their default
        ''' values.
        ''' </summary>
        Public Sub New()
            FasSet.Init()
        End Sub
    End Class

    ''' <summary>
    ''' PtrSize lets the native side check how many bytes the managed layout of the communication
    ''' settings occupies.
    ''' </summary>
    <System.Runtime.InteropServices.DllImportAttribute("HiLib.dll", EntryPoint:="ReadSettingFileComEx", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
    Private Function ReadSettingFileComEx(ByVal ComID As Integer, <System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OutAttribute()> ByVal c As Module235x.Class2300ComParameter, <System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OutAttribute()> ByVal cs As ClassVB6ComSetting, ByVal PtrSize As Integer) As Integer
    End Function

    ''' <summary>
    ''' Reads communication settings per ComID only; there is no module ID for this record.
    ''' </summary>
    Friend Function ReadStructFromDLL(ByVal SettingPath As String, ByVal ComID As Integer, ByVal ptr As Module235x.Class2300ComParameter, ByVal ComSet As ClassVB6ComSetting) As Boolean
        SetFolderName(SettingPath)
        ' Marshal.SizeOf returns the unmanaged size of ClassVB6ComSetting, so changing any field
        ' or SizeConst above changes the size passed here.
        Return (ReadSettingFileComEx(ComID, ptr, ComSet, Runtime.InteropServices.Marshal.SizeOf(ComSet)) = 1)
    End Function

    ''' <summary>
    ''' Returns Nothing when the file is missing, has an unexpected length, or fails to read;
    ''' otherwise 34 channel records, indexes 0 to 33.
    ''' </summary>
    Public Function ReadVB6PCSettingFile(ByVal SettingPath As String, ByVal ComID As Integer, ByVal ModID As Integer) As CHSettingType()
        Dim n As Integer
        ' 34 records for both layouts; file length is checked against 34 times each layout's
        ' record length.
        Dim CHSetting(33) As CHSettingType
        Dim chSet_ver0(33) As CHSettingType_Ver0
        Dim ff As Integer
        ff = FreeFile()

        ' Builds names like AL0003_0012.bin for ComID 3 and ModID 12 by padding both IDs to four
        ' digits.
        Dim FileSpec As String = SettingPath & "\AL" & ComID.ToString("0000") & "_" & ModID.ToString("0000") & ".bin"

        If (Not System.IO.File.Exists(FileSpec)) Then
            Return Nothing
        End If

        Try
            Dim Flen As Long = FileLen(FileSpec)
            ' The current layout is recognised only when the length is exactly 34 times the
            ' current record length; a partial or padded file drops to the next check.
            If Flen = Len(CHSetting(0)) * CHSetting.GetLength(0) Then
                ' Record length matches the current structure so each FileGet reads one whole
                ' channel record.
                FileOpen(ff, FileSpec, OpenMode.Binary, OpenAccess.Read, OpenShare.Default, Len(CHSetting(0)))
                For n = 0 To CHSetting.GetUpperBound(0)
                    FileGet(ff, CHSetting(n))
                Next n
                FileClose(ff)
            ElseIf Flen = Len(chSet_ver0(0)) * chSet_ver0.GetLength(0) Then
                FileOpen(ff, FileSpec, OpenMode.Binary, OpenAccess.Read, OpenShare.Default, Len(chSet_ver0(0)))
                For n = 0 To CHSetting.GetUpperBound(0)
                    FileGet(ff, chSet_ver0(n))
                    ' Init is needed here because these records are built field by field rather
                    ' than filled by FileGet, so the display arrays must be allocated first.
                    CHSetting(n).Init()
                    CHSetting(n).AlarmSet = chSet_ver0(n).AlarmSet
                    CHSetting(n).PcSet.comment_ch = chSet_ver0(n).comment_ch
                    With CHSetting(n).PcSet
                        ' Zero values make ToClassMeasMemberSetting skip the custom digit and
                        ' scaling settings, since it applies them only when dgt_mode is 1 and
                        ' scale_mode is 2.
                        .dgt_mode = 0
                        .scale_mode = 0
                    End With
                Next n
                FileClose(ff)
            Else
                ' Unrecognised file length: no file was opened in this branch, so nothing needs
                ' closing.
                Return Nothing
            End If
        Catch ex As Exception
            ' Read errors are shown to the user and turned into Nothing rather than passed up to
            ' the caller.
            System.Windows.Forms.MessageBox.Show(ex.Message)
            Return Nothing
        End Try

        Return CHSetting

    End Function

    <System.Runtime.InteropServices.DllImportAttribute("HiLib.dll", EntryPoint:="WriteSettingFilePower", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
    Private Function WriteSettingFilePower(ByVal ComID As Integer, _
                ByVal ModuleID As Integer, _
                <System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OutAttribute()> ByVal r As H2300.Class2300Record, _
                <System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OutAttribute()> ByVal p As Module2331.Class2300Power) _
    As Integer
    End Function

    <System.Runtime.InteropServices.DllImportAttribute("HiLib.dll", EntryPoint:="WriteSettingFileComEx", CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
    Private Function WriteSettingFileComEx(ByVal ComID As Integer, _
                <System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OutAttribute()> ByVal c As Module235x.Class2300ComParameter, _
                <System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.OutAttribute()> ByVal cs As ClassVB6ComSetting, _
                ByVal PtrSize As Integer) _
    As Integer
    End Function

    ''' <summary>
    ''' Writes the power-module settings back through the native library with the same folder and
    ''' result rules as the reads.
    ''' </summary>
    Public Function WriteStructFromDLL(ByVal SettingPath As String, _
                ByVal ComID As Integer, ByVal ModID As Integer, _
                ByVal rec As H2300.Class2300Record, _
                ByVal ptr As Module2331.Class2300Power) _
    As Boolean
        SetFolderName(SettingPath)
        Return (WriteSettingFilePower(ComID, ModID, rec, ptr) = 1)
    End Function

    ''' <summary>
    ''' Writes communication settings; as with the read, the managed size of ComSet is passed
    ''' alongside the object.
    ''' </summary>
    Friend Function WriteStructFromDLL(ByVal SettingPath As String, _
                ByVal ComID As Integer, _
                ByVal ptr As Module235x.Class2300ComParameter, _
                ByVal ComSet As ClassVB6ComSetting) _
    As Boolean
        SetFolderName(SettingPath)
        Return (WriteSettingFileComEx(ComID, ptr, ComSet, Runtime.InteropServices.Marshal.SizeOf(ComSet)) = 1)
    End Function

    ''' <summary>
    ''' Copies one channel record into Member. Alarm limits, scaling and digit fields are written
    ''' only when their mode selects them, so otherwise Member keeps the values it already had.
    ''' </summary>
    Public Sub ToClassMeasMemberSetting(ByVal Member As ClassMeasMemberSetting, ByVal CHSet As CHSettingType)
        With Member
            .Comment = Byte2String(CHSet.PcSet.comment_ch)
            ' Enabled is true only for alarm_mode 1; any other value disables the alarm.
            .Alarm.Enabled = (CHSet.AlarmSet.alarm_mode = 1)
            .Alarm.ResultHold = (CHSet.AlarmSet.alarm_out = 1)
            ' Limits are copied only for an enabled alarm, so a disabled alarm leaves Member's old
            ' limits unchanged.
            If .Alarm.Enabled Then
                .Alarm.LoValue = CHSet.AlarmSet.alarm_l_fvalue
                .Alarm.HiValue = CHSet.AlarmSet.alarm_h_fvalue
            End If
            ' Only scale_mode 2 copies the two measured and two display points, taken from element
            ' 0 as low and element 1 as high.
            If CHSet.PcSet.scale_mode = 2 Then
                .Disp.ScaleMode = 2
                .Disp.Scale2PMeasLo = CHSet.PcSet.meas_value(0)
                .Disp.Scale2PMeasHi = CHSet.PcSet.meas_value(1)
                .Disp.Scale2PDispLo = CHSet.PcSet.disp_value(0)
                .Disp.Scale2PDispHi = CHSet.PcSet.disp_value(1)
            End If
            ' Only dgt_mode 1 marks the digits as customised and copies the digit count and
            ' exponent index.
            If CHSet.PcSet.dgt_mode = 1 Then
                .Disp.DgtCustomized = True
                .Disp.DgtNum = CHSet.PcSet.dgt_num
                .Disp.DgtExpIndex = CHSet.PcSet.dgt_exp
            End If
        End With
    End Sub

    ''' <summary>
    ''' Decodes a null-terminated byte array as Shift_JIS text.
    ''' </summary>
    Private Function Byte2String(ByVal Bytes() As Byte) As String
        Dim j As Integer
        ' Leaves j at the index of the first zero byte; with no zero, the loop ends with j one
        ' past the upper bound, so the whole array is decoded.
        For j = 0 To Bytes.GetUpperBound(0)
            If Bytes(j) = 0 Then
                Exit For
            End If
        Next

        Dim vi As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift_jis")
        ' j is used as the byte count: for bytes 41 42 00 the result is two characters, and an
        ' empty array gives an empty string.
        Return vi.GetString(Bytes, 0, j)

    End Function

    ''' <summary>
    ''' Older per-channel record without display settings; used only for reading files in the older
    ''' layout.
    ''' </summary>
    Private Structure CHSettingType_Ver0
        <VBFixedArray(43)> Public comment_ch() As Byte
        Public AlarmSet As AlarmType
        Public Sub Init()
            ReDim comment_ch(43)
        End Sub
    End Structure

    ''' <summary>
    ''' Alarm part of each channel record, read straight from the file by FileGet, so field order
    ''' and types define its bytes.
    ''' </summary>
    Public Structure AlarmType
        Public alarm_mode As Byte 'アラームの有無
        Public mode_flag As Byte 'アラームデータの上書き,保持機能の有無
        Public com_id As Byte 'マクロスタートCOM
        Public module_id As Byte 'スタートモジュール
        Public ch_no As Byte 'スタートCH
        Public dummy As Byte 'ダミー
        Public alarm_h_fvalue As Single '上限アラームの値
        Public alarm_l_fvalue As Single '下限アラームの値
        Public alarm_out As Byte 'アラーム時の動作
        Public item_index As Byte
    End Structure

End Module
