' Builds LZH archives through the native unlha32 library: the public LhaArchive overloads first
' stage the given files or folder into an "SSUWork" folder under the user's temp path, delete any
' archive already at the target, and then archive everything in that staging folder.
' FolderCompress skips staging and archives a folder where it lies. Every path ends in the private
' five-argument LhaArchive, which probes the library, builds one command line and calls Unlha. A
' nonzero result is turned into a resource message by ErrorMessage_Unlha32. Failures come back as
' False or Nothing, and the reason is left in the shared _CompressErrMessage. Each staging call
' deletes and recreates the same temp folder, so two archiving calls in flight at once would share
' and wipe each other's staged files.
Imports System.IO
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic

''' <summary>
''' The constants below are the return codes Unlha can give, from &amp;H8005 to &amp;H804D;
''' ErrorMessage_Unlha32 compares the Unlha result against them. ERROR_METHOD, ERROR_PASSWORD_FILE,
''' ERROR_VERSION, ERROR_TOO_MANY_FILES and ERROR_COMMENT_HEADER have no case there, so they get the
''' default message.
''' </summary>
Public Class ClassCompress

    '/* 解凍ルーチンエラーコード        */
    Private Const ERROR_DISK_SPACE As Long = &H8005
    '/* ディスク容量不足のエラーが発生 */
    Private Const ERROR_READ_ONLY As Long = &H8006
    '/* 書き込み可能属性を持つ         */
    '/* ファイルを読み込み禁止にした   */
    Private Const ERROR_USER_SKIP As Long = &H8007
    '/* ユーザスキップ(中止)の発生       */
    Private Const ERROR_UNKNOWN_TYPE As Long = &H8008
    '/* 未対応種類(属性)ファイルの発生   */
    Private Const ERROR_METHOD As Long = &H8009
    '/* 未対応圧縮方式ファイルの発生     */
    Private Const ERROR_PASSWORD_FILE As Long = &H800A
    '/* パスワードファイル/発生          */
    Private Const ERROR_VERSION As Long = &H800B
    '/* LHAヘッダのバージョン不正        */
    Private Const ERROR_FILE_CRC As Long = &H800C
    '/* 解凍されたファイルのCRC不正      */
    Private Const ERROR_FILE_OPEN As Long = &H800D
    '/* ファイルを開けない               */
    Private Const ERROR_MORE_FRESH As Long = &H800E
    '/* アーカイブファイルの更新日時が新 */
    Private Const ERROR_NOT_EXIST As Long = &H800F
    '/* 既存のファイルがない             */
    Private Const ERROR_ALREADY_EXIST As Long = &H8010
    '/* 同名のファイルがある             */
    Private Const ERROR_TOO_MANY_FILES As Long = &H8011
    '/* ファイル数が多すぎる             */
    Private Const ERROR_MAKEDIRECTORY As Long = &H8012
    '/* ディレクトリ作成失敗             */
    Private Const ERROR_CANNOT_WRITE As Long = &H8013
    '/* ファイル書き込み不可             */
    Private Const ERROR_HUFFMAN_CODE As Long = &H8014
    '/* ハフマンコード表作成エラー       */
    Private Const ERROR_COMMENT_HEADER As Long = &H8015
    '/* コメントヘッダ不正               */
    Private Const ERROR_HEADER_CRC As Long = &H8016
    '/* ヘッダのCRC不正                  */
    Private Const ERROR_HEADER_BROKEN As Long = &H8017
    '/* ヘッダが壊れている               */

    '/* 圧縮・伸長ルーチンエラーコード  */
    Private Const ERROR_ARC_FILE_OPEN As Long = &H8018
    '/* アーカイブファイルをオープン出来ないとき   */
    Private Const ERROR_NOT_ARC_FILE As Long = &H8019
    '/* アーカイブファイルでないとき */
    Private Const ERROR_CANNOT_READ As Long = &H801A
    '/* アーカイブファイルをリードできないとき */
    Private Const ERROR_FILE_STYLE As Long = &H801B
    '/* ファイル形式が不正 */
    Private Const ERROR_COMMAND_NAME As Long = &H801C
    '/* コマンド名が不正 */
    Private Const ERROR_MORE_HEAP_MEMORY As Long = &H801D
    '/* メモリ不足 */
    Private Const ERROR_ENOUGH_MEMORY As Long = &H801E
    '/* メモリを確保できないとき   */
    Private Const ERROR_ALREADY_RUNNING As Long = &H801F
    '/* すでに動いているとき */
    Private Const ERROR_USER_CANCEL As Long = &H8020
    '/* ユーザーによるキャンセル  */
    Private Const ERROR_HARC_ISNOT_OPENED As Long = &H8021
    '/* OPENされていない */
    Private Const ERROR_NOT_SEARCH_MODE As Long = &H8022
    '/* del が /e なしで実行された */
    Private Const ERROR_NOT_SUPPORT As Long = &H8023
    '/* 未対応機能を動かそうとした  */
    Private Const ERROR_TIME_STAMP As Long = &H8024
    '/* タイムスタンプが不正  */
    Private Const ERROR_TMP_OPEN As Long = &H8025
    '/* テンポラリファイルを作成できない  */
    Private Const ERROR_LONG_FILE_NAME As Long = &H8026
    '/* 長いファイル名なので変換できない */
    Private Const ERROR_ARC_READ_ONLY As Long = &H8027
    '/* 読み込み禁止ファイルをLArcしようとした */
    Private Const ERROR_SAME_NAME_FILE As Long = &H8028
    '/* 同名ファイルを置き換えられない */
    Private Const ERROR_NOT_FIND_ARC_FILE As Long = &H8029
    '/* LArcのときファイルがみつかんない  */
    Private Const ERROR_RESPONSE_READ As Long = &H802A
    '/* レスポンスファイルが読めない  */
    Private Const ERROR_NOT_FILENAME As Long = &H802B
    '/* 入力するファイル名がない  */
    Private Const ERROR_TMP_COPY As Long = &H802C
    '/* テンポラリファイルへコピー中にエラー */
    Private Const ERROR_EOF As Long = &H802D
    '/* 予期しないEOFに遭遇 */
    Private Const ERROR_ADD_TO_LARC As Long = &H802E
    '/* LArcのサブルーチンでエラー発生  */
    Private Const ERROR_TMP_BACK_SPACE As Long = &H802F
    '/* テンポラリファイルにバックスペースしようとした  */
    Private Const ERROR_SHARING As Long = &H8030
    '/* ファイル共有エラー  */
    Private Const ERROR_NOT_FIND_FILE As Long = &H8031
    '/* ファイルが見つからない  */
    Private Const ERROR_LOG_FILE As Long = &H8032
    '/* ログファイルにかき込めない  */

    '/* ファイルI/O・文字列操作・リソース・システムルーチンエラーコード */
    Private Const ERROR_NO_DEVICE As Long = &H8033
    '/* デバイス不良              */
    Private Const ERROR_GET_ATTRIBUTES As Long = &H8034
    '/* 属性取得エラー            */
    Private Const ERROR_SET_ATTRIBUTES As Long = &H8035
    '/* 属性設定エラー            */
    Private Const ERROR_GET_INFORMATION As Long = &H8036
    '/* 情報取得エラー            */
    Private Const ERROR_GET_POINT As Long = &H8037
    '/* ポインタ取得エラー                */
    Private Const ERROR_SET_POINT As Long = &H8038
    '/* ポインタ移動エラー                */
    Private Const ERROR_CONVERT_TIME As Long = &H8039
    '/* ファイルシステム時刻変換エラー    */
    Private Const ERROR_GET_TIME As Long = &H803A
    '/* ファイルシステム時刻取得エラー    */
    Private Const ERROR_SET_TIME As Long = &H803B
    '/* ファイルシステム時刻設定エラー    */
    Private Const ERROR_CLOSE_FILE As Long = &H803C
    '/* クローズエラー                    */
    Private Const ERROR_HEAP_MEMORY As Long = &H803D
    '/* ヒープ不足                        */
    Private Const ERROR_HANDLE As Long = &H803E
    '/* ハンドル操作エラー                */

    '/* 一般エラーコード */
    Private Const ERROR_TIME_STAMP_RANGE As Long = &H803F
    'between 1981/01/01 00:00:00 and 2079/12/31 23:59:58 */
    Private Const ERROR_MAKE_ARCHIVE As Long = &H8040
    '/* アーカイブファイル作成失敗  */
    Private Const ERROR_NOT_CONFIRM_NAME As Long = &H8041
    '/* 確認ウィンドウ作成失敗  */
    Private Const ERROR_UNEXPECTED_EOF As Long = &H8042
    '/* 予期しないEOFに遭遇 */
    Private Const ERROR_INVALID_END_MARK As Long = &H8043
    '/* EOFマークが不正で終了 */
    Private Const ERROR_INVOLVED_LZH As Long = &H8044
    '/* LHAファイルの終わりが正しくない */
    Private Const ERROR_NO_END_MARK As Long = &H8045
    '/* LHAファイルの終わりが正しくない */
    Private Const ERROR_HDR_INVALID_SIZE As Long = &H8046
    '/* ヘッダレベル0/1のヘッダサイズが不定 */
    Private Const ERROR_UNKNOWN_LEVEL As Long = &H8047
    '/* ヘッダレベルが不定 */
    Private Const ERROR_BROKEN_DATA As Long = &H8048
    '/* 圧縮データが壊れている */
    Private Const ERROR_INVALID_PATH As Long = &H8049
    '/* ファイル名にパスが含まれている */
    Private Const ERROR_TOO_BIG As Long = &H804A
    '/* ファイルサイズが4Gバイト以上 */
    Private Const ERROR_EXECUTABLE_FILE As Long = &H804B
    '/* ヘッダに実行属性が含まれている */
    Private Const ERROR_INVALID_VALUE As Long = &H804C
    '/* 不正な値（適切でない文字等）が含まれている */
    Private Const ERROR_HDR_EXPLOIT As Long = &H804D

#Region " private "
    ''' <summary>
    ''' Used only as a probe that the library can be loaded. If the DLL cannot be found or bound,
    ''' P/Invoke throws on this call, and the private LhaArchive catches that and fails with
    ''' Res_Messages74.
    ''' </summary>
    <DllImportAttribute("unlha32")> _
    Private Shared Function UnlhaGetVersion() As UInt16
    End Function

    ''' <summary>
    ''' True while the library reports that it is already busy; the private LhaArchive refuses to
    ''' start a new command in that case rather than queueing one.
    ''' </summary>
    <DllImportAttribute("unlha32")> _
    Private Shared Function UnlhaGetRunning() As Boolean
    End Function

    <DllImportAttribute("unlha32")> _
    Private Shared Function UnlhaCheckArchive(ByVal szFileName As String, ByVal iMode As Integer) As Boolean
    End Function

    ''' <summary>
    ''' Runs one command line given as a single string. This class always passes 0 for the window
    ''' handle, Nothing for the output buffer and 0 for its size, so no text output is collected.
    ''' Only the integer result is used: 0 is success, and any other value is looked up in
    ''' ErrorMessage_Unlha32.
    ''' </summary>
    <DllImportAttribute("unlha32")> _
    Private Shared Function Unlha(ByVal hwnd As Integer, ByVal szCmdLine As String, _
                   ByVal szOutput As String, ByVal dwSize As Integer) As Integer
    End Function

    ''' <summary>
    ''' Name of the staging folder under Path.GetTempPath. Both CopytoWorkFolder variants delete and
    ''' recreate it on every call, and LhaWorkFolderArchive uses it as its default base folder, so
    ''' the three must build the same path.
    ''' </summary>
    Private Const SSUWorkFolder As String = "SSUWork"

    ''' <summary>
    ''' Shared by every caller. It is set only on failure and reset only by the instance
    ''' constructor, so after a success it can still hold the text of an earlier failure.
    ''' </summary>
    Private Shared _CompressErrMessage As String

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Read this only after a False or Nothing result, because successful calls do not clear it.
    ''' </summary>
    Public Shared ReadOnly Property CompressErrMessage() As String
        Get
            Return _CompressErrMessage
        End Get
    End Property

    Sub New()
        ' All members are Shared, so this instance constructor is the only code that clears the
        ' shared message; building an instance resets it for every caller.
        _CompressErrMessage = String.Empty
    End Sub

    ''' <summary>
    ''' フォルダを圧縮(lzh)
    ''' </summary>
    ''' <param name="Folder">圧縮するフォルダ</param>
    ''' <returns>圧縮したファイルパス、失敗した場合nullを返す</returns>
    Public Shared Function FolderCompress(ByVal Folder As String) As String

        ' A missing folder returns Nothing without touching _CompressErrMessage.
        If Not Directory.Exists(Folder) Then Return Nothing
        ' The archive sits beside the folder, not inside it: "C:\data\Set1\" or "C:\data\Set1"
        ' both become "C:\data\Set1.lzh", because one trailing backslash is removed first.
        Dim zipFile As String = DelDirSeparator(Folder) & ".lzh"
        ' Passing Folder as BaseFolder archives it in place with no staging copy. Unlike the
        ' LhaArchive overloads, an existing archive at that path is not deleted first.
        Return If(LhaWorkFolderArchive(zipFile, Folder), zipFile, Nothing)
    End Function

    ''' <summary>
    ''' Runs the same kind of command as the private LhaArchive, but with fixed paths and a fixed
    ''' list of six CSV names kept with their subfolders. On failure it shows a message box instead
    ''' of setting _CompressErrMessage.
    ''' </summary>
    Private Shared Function LhaArchivetest() As Boolean
        Dim intRet As Integer
        Dim ArchiveType = "u"
        Dim Option1 = "-a1 -x1 -r1"
        Dim myArchive = "D:\work\D28_22_01.lzh"
        Dim BaseDir = "D:\Temp\"
        Dim myFiles = MakeArchiveFiles(
            New List(Of String) _
                ({ _
                "Y2007_11\D28_22_01.csv", _
                 "Y2007_11\D28_22_11.csv", _
                 "Y2007_11\D28_89_63.csv", _
                 "Y2007_12\D28_22_01.csv", _
                 "Y2007_12\D28_22_11.csv", _
                 "Y2007_12\D28_89_63.csv" _
               }))

        If myFiles.Equals(String.Empty) Then
        End If

        ' The resulting line is "u -a1 -x1 -r1 D:\work\D28_22_01.lzh D:\Temp\ " followed by the
        ' file list from MakeArchiveFiles. The archive path is passed as is here, whereas the
        ' private LhaArchive quotes it.
        intRet = Unlha(0&, String.Format("{0} {1} {2} {3} {4}", _
                                         ArchiveType, Option1, myArchive, _
                                         AddDQuotesToFileName(BaseDir), myFiles), Nothing, 0&)

        If Not intRet = 0 Then
            MsgBox(CommonResource.My.Resources.Res_ClassCompress.Res_Message1 & ErrorMessage_Unlha32(intRet))
        End If
        Return (intRet = 0)
    End Function

    ''' <summary>
    ''' LZHファイルへ書庫処理
    ''' </summary>
    ''' <param name="archiveFiles">書庫化したいファイル名称（パス付文字列の集合体）</param>
    ''' <returns>bool</returns>
    Public Shared Function LhaArchive(ByVal archiveFiles As List(Of String)) As Boolean
        ' Same as passing an empty BaseDir, so the files land at the root of the archive.
        Return LhaArchive(String.Empty, archiveFiles)
    End Function
    Public Shared Function LhaArchive(ByVal arcFolder As String) As Boolean
        ' Same as passing an empty BaseDir, so the folder's contents land at the root of the
        ' archive.
        Return LhaArchive(String.Empty, arcFolder)
    End Function

    ''' <summary>
    ''' LZHファイルへ書庫処理(圧縮ファイル内のベースとなるフォルダを引数可能)
    ''' </summary>
    ''' <param name="BaseDir">圧縮ファイル内に含めるベースディレクトリー名</param>
    ''' <param name="archiveFiles">書庫化したいファイル名称（パス付文字列の集合体）</param>
    Public Shared Function LhaArchive(ByVal BaseDir As String, ByVal archiveFiles As List(Of String)) As Boolean
        ' Nothing or an empty list fails before the staging folder is touched, and leaves the
        ' message unchanged.
        If archiveFiles Is Nothing OrElse archiveFiles.Count = 0 Then
            Return False
        End If

        ' Staging comes first. If copying fails, no archive is deleted and the library is never
        ' called.
        If Not CopytoWorkFolder(BaseDir, archiveFiles) Then
            _CompressErrMessage = CommonResource.My.Resources.Res_ClassCompress.Res_Messages70
            Return False
        End If

        Dim strZipFileName As String
        ' BaseDir must not be Nothing, since Equals is called on it. Only the first file's folder
        ' is used for the name. For files in "C:\a\b\", an empty BaseDir gives "C:\a\b.lzh" beside
        ' that folder, while BaseDir "Set1" gives "C:\a\b\Set1.lzh" inside it.
        If BaseDir.Equals(String.Empty) Then
            strZipFileName = DelDirSeparator(Path.GetDirectoryName(archiveFiles(0))) & ".lzh"
        Else
            strZipFileName = Path.Combine(Path.GetDirectoryName(archiveFiles(0)), BaseDir & ".lzh")
        End If

        Try
            ' Any archive already at the target is removed so the library writes a new file. If
            ' the removal throws, the method fails with Res_Messages71 and the staged copies stay
            ' in the temp folder.
            If My.Computer.FileSystem.FileExists(strZipFileName) Then
                My.Computer.FileSystem.DeleteFile(strZipFileName)
            End If
        Catch ex As Exception
            _CompressErrMessage = CommonResource.My.Resources.Res_ClassCompress.Res_Messages71
            Return False
        End Try

        ' No BaseFolder is passed, so the whole staging folder is archived, including the BaseDir
        ' subfolder when one was made.
        Return LhaWorkFolderArchive(strZipFileName)

    End Function

    Public Shared Function LhaArchive(ByVal BaseDir As String, ByVal arcFolder As String) As Boolean
        ' Unlike the list overload, the archive name here ignores BaseDir. BaseDir only adds a top
        ' folder inside the archive.
        If String.IsNullOrEmpty(arcFolder) Then Return False
        If Not CopytoWorkFolder(BaseDir, arcFolder) Then
            _CompressErrMessage = CommonResource.My.Resources.Res_ClassCompress.Res_Messages72
            Return False
        End If

        ' For arcFolder "C:\data\Set1\", the target is "C:\data\Set1.lzh", beside the source
        ' folder.
        Dim zipFile As String = DelDirSeparator(arcFolder) & ".lzh"
        Try
            If My.Computer.FileSystem.FileExists(zipFile) Then
                My.Computer.FileSystem.DeleteFile(zipFile)
            End If
        Catch ex As Exception
            _CompressErrMessage = CommonResource.My.Resources.Res_ClassCompress.Res_Messages73
            Return False
        End Try
        ' The staging folder now holds a copy of arcFolder's contents, and that copy is what gets
        ' archived.
        Return LhaWorkFolderArchive(zipFile)
    End Function

    ''' <summary>
    ''' LZHファイルへ書庫処理()
    ''' </summary>
    ''' <param name="LzhFile">書庫ファイル名称（パス付文字列）</param>
    ''' <param name="BaseFolder">書庫化したいファイルのあるフォルダ</param>
    ''' <returns>成功した場合True、失敗した場合Falseを返す</returns>
    Private Shared Function LhaWorkFolderArchive(ByVal LzhFile As String, Optional ByVal BaseFolder As String = Nothing) As Boolean

        ' The command and options are the same for every archive made by this class; only the
        ' archive path and base folder vary.
        Dim ArchiveType As String = "u"
        Dim Options As String = "-a1 -x1 -r1"
        If BaseFolder Is Nothing Then
            ' Rebuilds the same temp path that CopytoWorkFolder fills: Path.Combine and the
            ' backslash concatenation used there give the same result.
            BaseFolder = IO.Path.Combine(IO.Path.GetTempPath, ClassCompress.SSUWorkFolder)
        End If

        Dim aFiles As New List(Of String)
        ' A single wildcard entry tells the library to take every file under the base folder, so
        ' what gets archived is decided by what was staged or what the folder holds.
        aFiles.Add("*.*")
        ' The trailing backslash is added so the base folder reads as a directory on the command
        ' line, for example "C:\Users\x\AppData\Local\Temp\SSUWork\".
        Return LhaArchive(ArchiveType, Options, LzhFile, AddDirSeparator(BaseFolder), aFiles)
    End Function

    ''' <summary>
    ''' LZHファイルへ書庫処理
    ''' </summary>
    ''' <param name="strCommand">"u"のみ</param>
    ''' <param name="strOption">-a1 -x1 -r1</param>
    ''' <param name="Lzhfile">書庫ファイル名称（パス付文字列）</param>
    ''' <param name="BaseDir">パス</param>
    ''' <param name="archiveFiles">書庫化したいファイル名称（パス付文字列の集合体）</param>
    Private Shared Function LhaArchive(ByVal strCommand As String, ByVal strOption As String, ByVal Lzhfile As String, ByVal BaseDir As String, ByVal archiveFiles As List(Of String)) As Boolean

        ' Only Nothing is rejected here; an empty list is caught below, once MakeArchiveFiles
        ' returns an empty string.
        If archiveFiles Is Nothing Then
            Return False
        End If

        Try
            Dim winVersion As UShort
            ' The version is only written to the console. What matters is whether the call throws,
            ' which shows that the DLL cannot be used.
            winVersion = UnlhaGetVersion()
            Console.WriteLine(CommonResource.My.Resources.Res_ClassCompress.Res_Version, winVersion)
        Catch ex As Exception
            _CompressErrMessage = CommonResource.My.Resources.Res_ClassCompress.Res_Messages74
            Return False
        End Try

        ' This is checked after the probe, because calling it would also throw if the library were
        ' missing.
        If UnlhaGetRunning() Then
            _CompressErrMessage = CommonResource.My.Resources.Res_ClassCompress.Res_Messages75
            Return False
        End If

        Dim strFiles As String = String.Empty
        strFiles = MakeArchiveFiles(archiveFiles)

        ' Happens only for an empty list, since each entry adds text to the string.
        If strFiles.Equals(String.Empty) Then
            _CompressErrMessage = CommonResource.My.Resources.Res_ClassCompress.Res_Messages76
            Return False
        End If

        Dim intRet As Integer
        ' Example command: u -a1 -x1 -r1 "C:\my data\Set1.lzh" C:\Temp\SSUWork\ *.* — a path is
        ' wrapped in quotes only when it contains a space or a comma.
        intRet = Unlha(0, String.Format("{0} {1} {2} {3} {4}", _
                                        strCommand, strOption, AddDQuotesToFileName(Lzhfile), AddDQuotesToFileName(BaseDir), strFiles), Nothing, 0)

        If Not intRet = 0 Then
            ' The failure text is a fixed prefix followed by the library-specific reason for the
            ' code.
            _CompressErrMessage = CommonResource.My.Resources.Res_ClassCompress.Res_Messages77 & ErrorMessage_Unlha32(intRet)
            Return False
        End If

        ' Nonzero results have already returned, so this line is only reached with True.
        Return (intRet = 0)

    End Function

#End Region

#Region "private method"

    Private Shared Function CopytoWorkFolder(ByVal archiveFiles As List(Of String)) As Boolean
        ' Stages the files flat at the root of the staging folder.
        Return CopytoWorkFolder(String.Empty, archiveFiles)
    End Function

    Private Shared Function CopytoWorkFolder(ByVal BaseDir As String, ByVal archiveFiles As List(Of String)) As Boolean

        ' Checked before the staging folder is wiped, so a Nothing list leaves any earlier staging
        ' in place.
        If archiveFiles Is Nothing Then
            Return False
        End If

        ' The folder is removed with all its contents and then recreated, so nothing from an
        ' earlier run can end up in the new archive.
        Dim strUnlhaPath = AddDirSeparator(Path.GetTempPath) & ClassCompress.SSUWorkFolder
        Try
            If My.Computer.FileSystem.DirectoryExists(strUnlhaPath) Then
                My.Computer.FileSystem.DeleteDirectory(strUnlhaPath, DeleteDirectoryOption.DeleteAllContents)
            End If
            My.Computer.FileSystem.CreateDirectory(strUnlhaPath)
        Catch ex As Exception
            _CompressErrMessage = CommonResource.My.Resources.Res_ClassCompress.Res_Messages78
            Return False
        End Try

        Dim destPath As String
        ' With a BaseDir, files go into a subfolder of that name, so inside the archive they
        ' appear under BaseDir\; without one, they sit at the root.
        If String.IsNullOrEmpty(BaseDir) Then
            destPath = AddDirSeparator(strUnlhaPath)
        Else
            destPath = AddDirSeparator(strUnlhaPath) & BaseDir
            If Not My.Computer.FileSystem.DirectoryExists(destPath) Then
                My.Computer.FileSystem.CreateDirectory(destPath)
            End If
            destPath = AddDirSeparator(destPath)
        End If
        ' Only each file's name is kept, so the source folders are flattened. "C:\x\a.csv" and
        ' "C:\y\a.csv" both become destPath\a.csv, and because overwrite is True the later file in
        ' the list replaces the earlier one without any error.
        For Each strFile In archiveFiles
            Dim destFileName As String
            destFileName = IO.Path.Combine(destPath, IO.Path.GetFileName(strFile))
            Try
                My.Computer.FileSystem.CopyFile(strFile, destFileName, True)
            Catch ex As Exception
                _CompressErrMessage = CommonResource.My.Resources.Res_ClassCompress.Res_Messages79
                ' The first copy that fails stops the loop. Files copied before it stay staged but
                ' are never archived, because the caller returns False.
                Return False
            End Try
        Next

        Return True
    End Function

    Private Shared Function CopytoWorkFolder(ByVal arcFolder As String) As Boolean
        ' Stages the folder's contents at the root of the staging folder.
        Return CopytoWorkFolder(String.Empty, arcFolder)
    End Function

    Private Shared Function CopytoWorkFolder(ByVal BaseDir As String, ByVal arcFolder As String) As Boolean
        If String.IsNullOrEmpty(arcFolder) Then Return False

        ' Same wipe-and-recreate as the list variant, so both variants share one staging folder
        ' and each clears out the other.
        Dim strUnlhaPath = AddDirSeparator(IO.Path.GetTempPath()) & ClassCompress.SSUWorkFolder
        Try
            If My.Computer.FileSystem.DirectoryExists(strUnlhaPath) Then
                My.Computer.FileSystem.DeleteDirectory(strUnlhaPath, DeleteDirectoryOption.DeleteAllContents)
            End If
            My.Computer.FileSystem.CreateDirectory(strUnlhaPath)
        Catch ex As Exception
            _CompressErrMessage = CommonResource.My.Resources.Res_ClassCompress.Res_Messages78
            Return False
        End Try

        Dim destPath As String
        If String.IsNullOrEmpty(BaseDir) Then
            destPath = AddDirSeparator(strUnlhaPath)
        Else
            destPath = AddDirSeparator(strUnlhaPath) & BaseDir
            If Not My.Computer.FileSystem.DirectoryExists(destPath) Then
                My.Computer.FileSystem.CreateDirectory(destPath)
            End If
            destPath = AddDirSeparator(destPath)
        End If

        Try
            ' The contents of arcFolder are copied, not the folder itself.
            ' "C:\data\Set1\sub\f.csv" becomes SSUWork\sub\f.csv, or SSUWork\BaseDir\sub\f.csv
            ' when a BaseDir is given.
            My.Computer.FileSystem.CopyDirectory(arcFolder, destPath)
        Catch ex As Exception
            _CompressErrMessage = CommonResource.My.Resources.Res_ClassCompress.Res_Messages80
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Joins the entries into the file-list part of the command line. Each name is prefixed by a
    ''' space, quoted if needed and followed by CRLF. Trim removes only spaces, so for {"a.csv", "b
    ''' c.csv"} the result is "a.csv" &amp; vbCrLf &amp; " ""b c.csv""" &amp; vbCrLf. An empty list
    ''' gives an empty string, which the caller treats as failure.
    ''' </summary>
    Private Shared Function MakeArchiveFiles(ByVal strfiles As List(Of String)) As String

        If strfiles Is Nothing Then
            Return String.Empty
        End If

        Dim buf As String = String.Empty

        For Each strFile As String In strfiles
            buf = buf & " " & AddDQuotesToFileName(strFile) & vbCrLf
        Next

        Return Trim(buf)
    End Function

    Private Shared Function AddDQuotesToFileName(ByVal strFileName As String) As String
        ' Names holding a space or a comma are wrapped in double quotes: "my file.csv" becomes
        ' """my file.csv""". Any other name is returned unchanged, and Nothing comes back as
        ' Nothing because InStr returns 0 for it.
        If InStr(strFileName, " ") > 0 Or InStr(strFileName, ",") > 0 Then
            Return """" & strFileName & """"
        Else
            Return strFileName
        End If
    End Function

    Private Shared Function AddDirSeparator(ByVal strPathName As String) As String
        ' Trailing spaces are trimmed before the test, and a backslash is added only when one is
        ' missing: "C:\a " gives "C:\a\", and "C:\a\" stays as it is.
        If Right(RTrim(strPathName), 1) <> "\" Then
            Return RTrim(strPathName) & "\"
        Else
            Return RTrim(strPathName)
        End If
    End Function
    Private Shared Function DelDirSeparator(ByVal strPathName As String) As String
        ' Trailing spaces are trimmed and at most one trailing backslash is dropped: "C:\a\" gives
        ' "C:\a", while "C:\a\\" gives "C:\a\".
        If Right(RTrim(strPathName), 1) <> "\" Then
            Return RTrim(strPathName)
        Else
            Return Left(RTrim(strPathName), (RTrim(strPathName).Length - 1))
        End If
    End Function
    ''' <summary>
    ''' Maps an Unlha return code to a resource message. Callers pass an Integer, which widens to
    ''' Long, so the Long constants match it directly.
    ''' </summary>
    Private Shared Function ErrorMessage_Unlha32(ByVal errCode As Long) As String

        Dim ErrMsg As String
        Select Case errCode
            Case 0
                ' Code 0 means success; it has its own message even though the callers shown only
                ' call this method for nonzero codes.
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages68
            Case ERROR_DISK_SPACE
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages1
            Case ERROR_READ_ONLY
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages2
            Case ERROR_USER_SKIP
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages3
            Case ERROR_UNKNOWN_TYPE
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages4
            Case ERROR_FILE_CRC
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages5
            Case ERROR_FILE_OPEN
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages6
            Case ERROR_MORE_FRESH
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages7
            Case ERROR_NOT_EXIST
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages8
            Case ERROR_ALREADY_EXIST
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages9
            Case ERROR_MAKEDIRECTORY
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages10
            Case ERROR_CANNOT_WRITE
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages11
            Case ERROR_HUFFMAN_CODE
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages12
            Case ERROR_HEADER_CRC
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages13
            Case ERROR_HEADER_BROKEN
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages14
            Case ERROR_ARC_FILE_OPEN
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages15
            Case ERROR_NOT_ARC_FILE
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages16
            Case ERROR_CANNOT_READ
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages17
            Case ERROR_FILE_STYLE
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages18
            Case ERROR_COMMAND_NAME
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages19
            Case ERROR_MORE_HEAP_MEMORY
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages20
            Case ERROR_ENOUGH_MEMORY
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages21
            Case ERROR_ALREADY_RUNNING
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages22
            Case ERROR_USER_CANCEL
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages23
            Case ERROR_HARC_ISNOT_OPENED
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages24
            Case ERROR_NOT_SEARCH_MODE
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages25
            Case ERROR_NOT_SUPPORT
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages26
            Case ERROR_TIME_STAMP
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages27
            Case ERROR_TMP_OPEN
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages28
            Case ERROR_LONG_FILE_NAME
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages29
            Case ERROR_ARC_READ_ONLY
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages30
            Case ERROR_SAME_NAME_FILE
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages31
            Case ERROR_NOT_FIND_ARC_FILE
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages32
            Case ERROR_RESPONSE_READ
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages33
            Case ERROR_NOT_FILENAME
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages34
            Case ERROR_TMP_COPY
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages35
            Case ERROR_EOF
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages36
            Case ERROR_ADD_TO_LARC
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages37
            Case ERROR_TMP_BACK_SPACE
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages38
            Case ERROR_SHARING
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages39
            Case ERROR_NOT_FIND_FILE
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages40
            Case ERROR_LOG_FILE
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages41
            Case ERROR_NO_DEVICE
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages42
            Case ERROR_GET_ATTRIBUTES
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages43
            Case ERROR_SET_ATTRIBUTES
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages44
            Case ERROR_GET_INFORMATION
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages45
            Case ERROR_GET_POINT
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages46
            ' ERROR_GET_POINT and ERROR_SET_POINT share Res_Messages46, so those two codes show
            ' the same text.
            Case ERROR_SET_POINT
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages46
            Case ERROR_CONVERT_TIME
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages47
            Case ERROR_GET_TIME
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages48
            Case ERROR_SET_TIME
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages49
            Case ERROR_CLOSE_FILE
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages50
            Case ERROR_HEAP_MEMORY
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages51
            Case ERROR_HANDLE
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages52
            Case ERROR_TIME_STAMP_RANGE
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages53
            Case ERROR_MAKE_ARCHIVE
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages54
            Case ERROR_NOT_CONFIRM_NAME
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages55
            Case ERROR_UNEXPECTED_EOF
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages56
            Case ERROR_INVALID_END_MARK
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages57
            Case ERROR_INVOLVED_LZH
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages58
            Case ERROR_NO_END_MARK
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages59
            Case ERROR_HDR_INVALID_SIZE
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages60
            Case ERROR_UNKNOWN_LEVEL
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages61
            Case ERROR_BROKEN_DATA
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages62
            Case ERROR_INVALID_PATH
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages63
            Case ERROR_TOO_BIG
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages64
            Case ERROR_EXECUTABLE_FILE
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages65
            Case ERROR_INVALID_VALUE
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages66
            Case ERROR_HDR_EXPLOIT
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages67
            Case Else
                ' Any code without a case gets this message, including the five defined constants
                ' that have no case and any value outside &H8005 to &H804D.
                ErrMsg = CommonResource.My.Resources.Res_ClassCompress.Res_Messages69
        End Select

        Return ErrMsg

    End Function

#End Region

End Class
