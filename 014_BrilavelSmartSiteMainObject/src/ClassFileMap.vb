Imports System.Runtime.InteropServices

''' <summary>
''' Named shared memory holding DataCount records of OneDataBytes each; processes that use the same
''' name see the same bytes.
''' </summary>
Public Class ClassFileMap
#Region "API関数 1"
#Region "Win32API関数定義"
    Private Structure SECURITY_ATTRIBUTES
        Dim nLength As Integer
        Dim lpSecurityDescriptor As Integer
        Dim blnheritHandle As Integer
    End Structure
    'The name must not contain backslash characters (\ \ Backslash)
    'Terminal Services: The name can have a "Global\" or "Local\" prefix to explicitly 
    'create the object in the global or session name space. 
    'The remainder of the name can contain any character except the backslash character. For more information, 
    'see Kernel Object Namespaces. Creating a file mapping object in the global name space 
    'from Terminal Services client sessions is not allowed but is available to server sessions.
    'Fast user switching is implemented using Terminal Services sessions. 
    'The first user to log on uses session 0, the next user to log on uses session 1, and so on. 
    'To support fast user switching, a new multi-session model was introduced in the 
    'file mapping object: All sessions other than session 0 are considered to be in 
    'a subdirectory of the BaseNamedObjects object directory. 
    'Also, the handle, name, and object namespace are virtualized 
    'per session; however, all kernel objects can be accessed either by name or by handle. 
    'For more information, see Kernel Object Namespaces.
    Private Declare Function CreateFileMapping Lib "Kernel32" Alias _
       "CreateFileMappingA" (ByVal hFile As IntPtr, _
       ByRef lpFileMappigAttributes As SECURITY_ATTRIBUTES, _
       ByVal flProtect As Integer, _
       ByVal dwMaximumSizeHigh As Integer, _
       ByVal dwMaximumSizeLow As Integer, _
       ByVal lpName As String) As Integer

    Private Declare Function OpenFileMapping Lib "Kernel32" _
     Alias "OpenFileMappingA" (ByVal dwDesiredAccess As Integer, _
     ByVal bInheritHandle As Integer, _
     ByVal lpName As String) As Integer

    Private Declare Function MapViewOfFile Lib "Kernel32" (ByVal hFileMappingObject As Integer, _
       ByVal dwDesiredAccess As Integer, _
       ByVal dwFileOffsetHigh As Integer, _
       ByVal dwFileOffsetLow As Integer, _
       ByVal dwNumberOfBytesToMap As Integer) As Integer

    Private Declare Function UnmapViewOfFile Lib "Kernel32" _
       (ByVal lpBaseAddress As Integer) As Boolean

    Private Declare Function FlushViewOfFile Lib "Kernel32" _
       (ByVal lpBaseAddress As Integer, _
       ByVal dwNumberOfBytesToFlush As Integer) As Integer

    Private Declare Function CloseHandle Lib "Kernel32" _
       (ByVal hObject As Integer) As Integer


    Friend Declare Sub CopyMemory Lib "Kernel32" Alias "RtlMoveMemory" _
    (ByVal Destination As Integer, ByVal Source() As Byte, ByVal length As Integer)


    Friend Declare Sub CopyMemory Lib "Kernel32" Alias "RtlMoveMemory" _
    (ByVal Destination As IntPtr, ByVal Source As IntPtr, ByVal length As Integer)

    Friend Declare Sub CopyMemory Lib "Kernel32" Alias "RtlMoveMemory" _
    (ByVal Destination As IntPtr, ByVal Source As Single, ByVal length As Integer)
    Friend Declare Sub CopyMemory Lib "Kernel32" Alias "RtlMoveMemory" _
    (ByVal Destination As IntPtr, ByVal Source As Integer, ByVal length As Integer)

    Friend Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" _
        (ByRef Destination As String, ByVal Source As IntPtr, ByVal length As Integer)

    Friend Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" _
    (ByVal Destination As Byte(), ByRef Source As String, ByVal length As Integer)
    Friend Declare Sub ZeroMomery Lib "kernel32" Alias "RtlZeroMemory" (ByVal Destnation As Integer, ByVal length As Integer)
#End Region


#End Region

    Private FILE_MAP_NAME As String

    Private Const PAGE_READWRITE As Long = 4

    Private Const STANDARD_RIGHTS_REQUIRED As Long = &HF0000

    Private Const SECTION_QUERY As Long = 1
    Private Const SECTION_MAP_WRITE As Long = 2
    Private Const SECTION_MAP_READ As Long = 4
    Private Const SECTION_MAP_EXECUTE As Long = 8
    Private Const SECTION_EXTEND_SIZE As Long = &H10
    ''' <summary>
    ''' Combined value is &amp;HF0000 Or &amp;H1F = &amp;HF001F.
    ''' </summary>
    Private Const SECTION_ALL_ACCESS As Long = (STANDARD_RIGHTS_REQUIRED Or SECTION_QUERY Or SECTION_MAP_WRITE Or SECTION_MAP_READ Or SECTION_MAP_EXECUTE Or SECTION_EXTEND_SIZE)

    Private Const FILE_MAP_ALL_ACCESS As Long = SECTION_ALL_ACCESS

    Private hFileMap As Integer
    Private lpFileMap As Integer

    Private DataCount As Integer
    Private FILE_MAP_SIZE As Integer
    Private OneDataBytes As Integer


    ''' <summary>
    ''' A file handle of -1 makes the mapping backed by the paging file instead of a disk file.
    ''' </summary>
    Private Shared ReadOnly InvalidHandleValue As IntPtr = New IntPtr(-1)
    Public Sub New(ByVal MapName As String, ByVal a_DataCount As Integer, ByVal a_OneDataBytes As Integer)
        ' On invalid arguments no map is made; both handles stay 0, so WriteOneData and Dispose do
        ' nothing.
        If MapName Is Nothing OrElse MapName = "" OrElse a_DataCount <= 0 OrElse a_OneDataBytes <= 0 Then
            Exit Sub
        End If
        DataCount = a_DataCount
        OneDataBytes = a_OneDataBytes
        FILE_MAP_NAME = MapName
        ' For example, 100 records of 64 bytes give 6400 bytes. A product beyond Integer range
        ' throws OverflowException here.
        FILE_MAP_SIZE = DataCount * OneDataBytes

        Call MakeFileMap()
    End Sub

    ''' <summary>
    ''' Releases the view and handle; call it when done, since nothing else frees them.
    ''' </summary>
    Public Sub Dispose()
        Call CloseFileMap()
    End Sub

    Private Function MakeFileMap() As Boolean

        Dim lpFileMapAttributes As SECURITY_ATTRIBUTES
        Dim F As Boolean

        F = False
        Try
            ' Opening first lets an area made by another process keep its contents; only when none
            ' exists is a new one created and cleared.
            hFileMap = OpenFileMapping(FILE_MAP_ALL_ACCESS, 0, FILE_MAP_NAME)
        Catch ex As Exception
            hFileMap = 0
            GoTo Make_Exit
        End Try

        If hFileMap = 0 Then
            lpFileMapAttributes.blnheritHandle = 0
            lpFileMapAttributes.lpSecurityDescriptor = 0
            ' Three Integer fields make this 12 bytes.
            lpFileMapAttributes.nLength = Marshal.SizeOf(lpFileMapAttributes)

            Try
                '물리메모리에 Mapping시킬수 있는 Handle을 만듬. 
                'INVALID_HANDLE_VALUE(=-1)은  물리메모리(Page File)에 Mapping 할 파일이 없음. 
                'FILE_MAP_SIZE은 File Mapping object  maximum Size
                'FILE_MAP_NAME은 File Mapping object  Name
                '
                'If Handle is Nothing then GetLastErr() = ERROR_NOT_ENOUGH_MEMORY(=8)
                'it tells you you need to free up memory. You don't have to close the 
                'handles in that case because there's no new handle.

                hFileMap = CreateFileMapping(InvalidHandleValue, lpFileMapAttributes, PAGE_READWRITE, 0, FILE_MAP_SIZE, FILE_MAP_NAME)

            Catch ex As Exception
                hFileMap = 0
                GoTo Make_Exit
            End Try

            If hFileMap = 0 Then
                GoTo Make_Exit
            End If

            'File View로 Mapping함
            lpFileMap = MapViewOfFile(hFileMap, FILE_MAP_ALL_ACCESS, 0, 0, 0)
            If lpFileMap = 0 Then
                Call CloseHandle(hFileMap)
                hFileMap = 0
                GoTo Make_Exit
            Else
                'mapping된 메모리를 0으로 Setting 함
                Call ZeroMomery(lpFileMap, FILE_MAP_SIZE)
                ' If the flush fails, the handle and view stay open; CloseFileMap still releases
                ' them.
                If FlushViewOfFile(lpFileMap, FILE_MAP_SIZE) = 0 Then
                    GoTo Make_Exit
                End If
            End If
        Else
            'CreateFileMapping(INVALID_HANDLE_VALUE......)대신 OpenFileMapping() 사용
            lpFileMap = MapViewOfFile(hFileMap, FILE_MAP_ALL_ACCESS, 0, 0, 0)
            If lpFileMap = 0 Then
                GoTo Make_Exit
            End If
        End If

        F = True

Make_Exit:
        Return F
    End Function

    Private Function CloseFileMap() As Boolean
        If lpFileMap <> 0 Then
            ' Other processes still mapping this name will see all records zeroed after this.
            Call ZeroMomery(lpFileMap, FILE_MAP_SIZE)
            Call FlushViewOfFile(lpFileMap, FILE_MAP_SIZE)
            ' The address is cleared only when unmapping succeeds.
            If UnmapViewOfFile(lpFileMap) Then
                lpFileMap = 0
            End If
        End If
        If hFileMap <> 0 Then
            Call CloseHandle(hFileMap)
            hFileMap = 0
        End If
        Return True
    End Function

    Public Sub WriteOneData(ByVal DataIndex As Integer, ByVal Bytes As Byte(), Optional ByVal blnFlush As Boolean = True)
        If hFileMap = 0 OrElse lpFileMap = 0 Then
            Exit Sub
        End If
        ' Valid indexes are 0 to DataCount - 1. Only the first OneDataBytes bytes of a longer
        ' array are copied.
        If DataIndex < 0 OrElse DataIndex >= DataCount OrElse Bytes.GetLength(0) < OneDataBytes Then
            Exit Sub
        End If
        Try
            Dim iptr As Integer
            ' For example, index 3 with 64-byte records writes at 192 bytes past the base.
            iptr = lpFileMap + DataIndex * OneDataBytes
            Call CopyMemory(iptr, Bytes, OneDataBytes)
            ' Passing False skips the flush for this record.
            If blnFlush Then
                Call FlushViewOfFile(iptr, OneDataBytes)
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
