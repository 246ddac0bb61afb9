' Keeps a block of bytes in a named Windows file mapping backed by the paging file, so other
' processes can open the same name. MakeFileMap opens the mapping if the name already exists;
' otherwise it creates one sized to the given bytes, maps a view, copies the bytes in and flushes
' them. The handle and view address are held in fields until CloseFileMap releases them, so
' MakeFileMap must come first and CloseFileMap or Dispose must follow.
Imports System.Threading
Imports System.Runtime.InteropServices

Public Class Class2321FileMap

#Region " Windows API "
    ''' <summary>
    ''' Handles come back as Integer, and zero means failure; the rest of the class tests handles
    ''' against that value.
    ''' </summary>
    Private Declare Function CreateFileMapping Lib "Kernel32" Alias _
    "CreateFileMappingA" (ByVal hFile As IntPtr, ByRef _
    lpFileMappigAttributes As SECURITY_ATTRIBUTES, ByVal flProtect As Integer, ByVal _
    dwMaximumSizeHigh As Integer, ByVal dwMaximumSizeLow As Integer, ByVal lpName As _
    String) As Integer

    Private Declare Function OpenFileMapping Lib "Kernel32" Alias _
    "OpenFileMappingA" (ByVal dwDesiredAccess As Integer, ByVal bInheritHandle As _
    Integer, ByVal lpName As String) As Integer

    Private Declare Function MapViewOfFile Lib "Kernel32" (ByVal _
    hFileMappingObject As Integer, ByVal dwDesiredAccess As Integer, ByVal _
    dwFileOffsetHigh As Integer, ByVal dwFileOffsetLow As Integer, ByVal _
    dwNumberOfBytesToMap As Integer) As IntPtr

    Private Declare Function UnmapViewOfFile Lib "Kernel32" (ByVal _
    lpBaseAddress As IntPtr) As Boolean

    Private Declare Function FlushViewOfFile Lib "Kernel32" (ByVal _
    lpBaseAddress As IntPtr, ByVal dwNumberOfBytesToFlush As Integer) As Integer

    Private Declare Function CloseHandle Lib "Kernel32" (ByVal _
    hObject As Integer) As Integer
#End Region


    Private Structure SECURITY_ATTRIBUTES
        Dim nLength As Integer
        Dim lpSecurityDescriptor As IntPtr
        Dim blnheritHandle As Integer
    End Structure

    Private Const PAGE_READWRITE As Long = &H4
    Private Const STANDARD_RIGHTS_REQUIRED As Long = &HF0000
    Private Const SECTION_QUERY As Long = &H1
    Private Const SECTION_MAP_WRITE As Long = &H2
    Private Const SECTION_MAP_READ As Long = &H4
    Private Const SECTION_MAP_EXECUTE As Long = &H8
    Private Const SECTION_EXTEND_SIZE As Long = &H10
    ''' <summary>
    ''' Combines to &amp;HF0000 Or &amp;H1F, which is &amp;HF001F: every section right plus the
    ''' standard required rights.
    ''' </summary>
    Private Const SECTION_ALL_ACCESS As Long = _
    (STANDARD_RIGHTS_REQUIRED Or SECTION_QUERY Or SECTION_MAP_WRITE Or _
    SECTION_MAP_READ Or SECTION_MAP_EXECUTE Or SECTION_EXTEND_SIZE)
    Private Const FILE_MAP_ALL_ACCESS As Long = SECTION_ALL_ACCESS
    Private FileMapName As String
    ''' <summary>
    ''' The mapping handle and view address are shared by MakeFileMap and CloseFileMap; zero in
    ''' either means nothing is held.
    ''' </summary>
    Private hFileMap As Integer
    Private lpFileMap As IntPtr


    Friend Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" ( _
    ByVal Destination As IntPtr, ByVal Source() As Byte, ByVal length As Int32 _
    )

    ''' <summary>
    ''' Passing -1 as the file handle makes CreateFileMapping back the mapping with the paging file
    ''' instead of a disk file.
    ''' </summary>
    Private Shared ReadOnly InvalidHandleValue As New IntPtr(-1)

    ''' <summary>
    ''' Every instance built with the same name reaches the same system-wide mapping.
    ''' </summary>
    Sub New(Optional ByVal filemap_name As String = "SS_WV_MAP")
        FileMapName = filemap_name
    End Sub

    Public Sub Dispose()
        Me.CloseFileMap()
    End Sub

    ''' <summary>
    ''' Returns True once a view is mapped, either of a newly created mapping filled with w or of
    ''' one that already existed.
    ''' </summary>
    Public Function MakeFileMap(ByVal w() As Byte) As Boolean

        Dim mAttr As SECURITY_ATTRIBUTES
        Dim bd As Boolean = False

        Try
            '既に存在する場合は開く
            hFileMap = OpenFileMapping(FILE_MAP_ALL_ACCESS, False, FileMapName)
        Catch ex As Exception
            hFileMap = 0
            GoTo END_SUB
        End Try

        ' A zero handle means no mapping of this name could be opened, so a new one is created
        ' with a size of exactly w.Length bytes.
        If hFileMap = 0 Then

            mAttr.blnheritHandle = 0
            mAttr.lpSecurityDescriptor = IntPtr.Zero
            mAttr.nLength = Marshal.SizeOf(mAttr)

            ' If w is Nothing, reading w.Length inside this Try throws, the exception is caught
            ' and the method returns False.
            Try
                'プロセス間共有メモリを作成
                hFileMap = CreateFileMapping(InvalidHandleValue, mAttr, _
                PAGE_READWRITE, 0, w.Length, FileMapName)
            Catch ex As Exception
                hFileMap = 0
                GoTo END_SUB
            End Try
            If hFileMap = 0 Then GoTo END_SUB

            ' A byte count of zero maps the whole mapping.
            lpFileMap = MapViewOfFile(hFileMap, FILE_MAP_ALL_ACCESS, 0, 0, 0)
            If lpFileMap.Equals(System.IntPtr.Zero) Then
                ' The handle is released here because the caller only gets False and holds no view
                ' to close.
                CloseHandle(hFileMap)
                hFileMap = 0
                GoTo END_SUB
            End If

            CopyMemory(lpFileMap, w, w.Length)

            ' When the flush fails, False is returned but the view and handle stay open, so
            ' CloseFileMap is still needed.
            If FlushViewOfFile(lpFileMap, w.Length) = 0 Then
                GoTo END_SUB
            End If

        Else
            ' An existing mapping is only mapped into this process, and w is not written into it.
            lpFileMap = MapViewOfFile(hFileMap, FILE_MAP_ALL_ACCESS, 0, 0, 0)
            If lpFileMap.Equals(System.IntPtr.Zero) Then GoTo END_SUB
        End If

        bd = True

END_SUB:
        MakeFileMap = bd

    End Function

    ''' <summary>
    ''' Any exception is swallowed and True is returned whatever happens, so the result cannot
    ''' signal failure.
    ''' </summary>
    Public Function CloseFileMap() As Boolean

        Try
            If UnmapViewOfFile(lpFileMap) Then lpFileMap = System.IntPtr.Zero
            ' The Integer converts to Boolean, so any nonzero handle is closed and then reset.
            If hFileMap Then
                CloseHandle(hFileMap)
                hFileMap = 0
            End If
        Catch ex As Exception
        End Try

        System.Threading.Thread.Sleep(10)

        Return True

    End Function


    Public Function GetFileMapName() As String
        Return (Me.FileMapName)
    End Function

End Class
