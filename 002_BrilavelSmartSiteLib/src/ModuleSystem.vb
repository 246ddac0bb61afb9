' Shared helpers for a Windows Forms application: running delegates on the UI thread, message
' boxes titled with the application name, settings and data folder paths, XML settings files with
' backups, a buffered daily CSV log, INI access and a simulation flag. SetMainFormAndMainThread
' must run first on the UI thread, because ExecMainThread recognises that thread only by the name
' it assigns and marshals calls through the form it stores. ObjectSerialize copies the current
' file to backup\prev before writing and copies the new file to backup\same afterwards.
' ObjectDeserialize falls back to those copies, and then to an initial file, when a read fails.
' Failures are reported through ClassLog.OutLog, which buffers lines and appends them to files
' under HomePath\log.
Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices
Imports System
Imports System.IO
Imports System.Xml.Serialization
Imports System.Text
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Reflection

Public Module ModuleSystem

    ''' <summary>
    ''' Name given to the UI thread; ExecMainThread compares the current thread's name with it to
    ''' decide whether to run the delegate directly.
    ''' </summary>
    Private Const MAIN_THREAD_NAME As String = "Main"
    ''' <summary>
    ''' Form used as the marshalling target; while it is Nothing, every ExecMainThread overload runs
    ''' the delegate on the calling thread.
    ''' </summary>
    Private MainForm As Windows.Forms.Form

    Public Enum backupSource
        Original = 1
        Same = 2
        Prev = 3
    End Enum

    ''' <summary>
    ''' Fixed delegate signatures accepted by the ExecMainThread overloads, so callers can hand over
    ''' a typed method without late binding under Option Strict.
    ''' </summary>
    Public Delegate Function DelegateIsCancel() As Boolean
    Public Delegate Sub Delegate_ArgumentIsBoolean(ByVal Value As Boolean)
    Public Delegate Sub Delegate_ArgumentIsDate(ByVal d As DateTime)
    Public Delegate Sub Delegate_ArgumentIsInteger(ByVal Value As Integer)
    Public Delegate Sub Delegate_ArgumentIsNothing()
    Public Delegate Sub Delegate_ArgumentIsObject(ByVal Obj As Object)
    Public Delegate Sub Delegate_ArgumentIsString(ByVal s As String)
    Public Delegate Sub Delegate_ArgumentsAre3Singles(ByVal s1 As Single, ByVal s2 As Single, ByVal s3 As Single)
    Public Delegate Sub Delegate_ArgumentsAre3Singles1String(ByVal s1 As Single, ByVal s2 As String, ByVal s3 As Single, ByVal s4 As Single)
    Public Delegate Sub Delegate_ArgumentsAreObjectArray(ByVal Obj As Object())
    Public Delegate Sub Delegate_ArgumentsAreStringBooleanInteger(ByVal Msg As String, ByVal fNewLine As Boolean, ByVal Status As Integer)
    Public Delegate Sub Delegate_ArgumentsAreStringx3BooleanInteger(ByVal Msg1 As String, ByVal Msg2 As String, ByVal Msg3 As String, ByVal fNewLine As Boolean, ByVal Status As Integer)

#Region "アプリケーション名"
    ''' <summary>
    ''' Title used by AppMsgBox; it stays empty until SetApplicationName is called, and message
    ''' boxes then get no explicit title.
    ''' </summary>
    Private AppName As String = String.Empty
    Sub SetApplicationName(ByVal Name As String)
        AppName = Name
    End Sub
#End Region

    ''' <summary>
    ''' Must be called on the UI thread. The thread is named only if it has no name yet, so a thread
    ''' that already has a different name is not recognised as main, and calls from it are still
    ''' routed through Invoke.
    ''' </summary>
    Public Sub SetMainFormAndMainThread(ByVal f As Windows.Forms.Form)
        If Threading.Thread.CurrentThread.Name Is Nothing Then
            Threading.Thread.CurrentThread.Name = MAIN_THREAD_NAME
        End If
        MainForm = f
    End Sub
    Public Function GetMainForm() As Windows.Forms.Form
        Return MainForm
    End Function

    '***************************************************************************************
    '　メインスレッドで実行
    '　　Func：実行させる関数のデリゲート
    '　　Obj：実行する関数が必要とするオブジェクト
    Public Sub ExecMainThread(ByVal Func As Delegate_ArgumentsAreStringBooleanInteger, ByVal s As String, ByVal b As Boolean, ByVal i As Integer, Optional ByVal fSync As Boolean = True)
        ' Runs Func directly when no form is registered or the caller is the named main thread.
        ' Otherwise Invoke blocks until the UI thread has run it, and BeginInvoke queues it and
        ' returns at once. With BeginInvoke, only errors raised while posting reach this Catch,
        ' because the delegate runs later on the UI thread.
        Try
            If MainForm Is Nothing OrElse Threading.Thread.CurrentThread.Name = MAIN_THREAD_NAME Then
                'メインスレッドならすぐに実行
                Func(s, b, i)
            Else
                If fSync Then
                    MainForm.Invoke(Func, s, b, i)
                Else
                    MainForm.BeginInvoke(Func, s, b, i)
                End If
            End If
        Catch ex As Exception
            ' MsgID 0 makes OutLog write the buffer to disk at once instead of waiting for the
            ' refresh interval.
            s = "ExecMainThreadError: method=" & Func.Method.Name & " " & ex.Message
            ClassLog.OutLog(s, 0)
        End Try
    End Sub
    Public Sub ExecMainThread(ByVal Func As Delegate_ArgumentsAre3Singles1String, ByVal s1 As Single, ByVal s2 As String, ByVal s3 As Single, ByVal s4 As Single, Optional ByVal fSync As Boolean = True)
        Try
            If MainForm Is Nothing OrElse Threading.Thread.CurrentThread.Name = MAIN_THREAD_NAME Then
                Func(s1, s2, s3, s4)
            Else
                If fSync Then
                    MainForm.Invoke(Func, s1, s2, s3, s4)
                Else
                    MainForm.BeginInvoke(Func, s1, s2, s3, s4)
                End If
            End If
        Catch ex As Exception
            Dim msg As String = "ExecMainThreadError: method=" & Func.Method.Name & " " & ex.Message
            ClassLog.OutLog(msg, 0)
        End Try
    End Sub
    Public Sub ExecMainThread(ByVal Func As Delegate_ArgumentsAre3Singles, ByVal s1 As Single, ByVal s2 As Single, ByVal s3 As Single, Optional ByVal fSync As Boolean = True)
        Try
            If MainForm Is Nothing OrElse Threading.Thread.CurrentThread.Name = MAIN_THREAD_NAME Then
                'メインスレッドならすぐに実行
                Func(s1, s2, s3)
            Else
                If fSync Then
                    MainForm.Invoke(Func, s1, s2, s3)
                Else
                    MainForm.BeginInvoke(Func, s1, s2, s3)
                End If
            End If
        Catch ex As Exception
            Dim msg As String = "ExecMainThreadError: method=" & Func.Method.Name & " " & ex.Message
            ClassLog.OutLog(msg, 0)
        End Try
    End Sub
    Public Sub ExecMainThread(ByVal Func As Delegate_ArgumentIsBoolean, ByVal Value As Boolean, Optional ByVal fSync As Boolean = True)
        Try
            If MainForm Is Nothing OrElse Threading.Thread.CurrentThread.Name = MAIN_THREAD_NAME Then
                'メインスレッドならすぐに実行
                Func(Value)
            Else
                If fSync Then
                    MainForm.Invoke(Func, Value)
                Else
                    MainForm.BeginInvoke(Func, Value)
                End If
            End If
        Catch ex As Exception
            Dim msg As String = "ExecMainThreadError: method=" & Func.Method.Name & " " & ex.Message
            ClassLog.OutLog(msg, 0)
        End Try
    End Sub
    Public Sub ExecMainThread(ByVal Func As Delegate_ArgumentIsInteger, ByVal Value As Integer, Optional ByVal fSync As Boolean = True)
        Try
            If MainForm Is Nothing OrElse Threading.Thread.CurrentThread.Name = MAIN_THREAD_NAME Then
                'メインスレッドならすぐに実行
                Func(Value)
            Else
                If fSync Then
                    MainForm.Invoke(Func, Value)
                Else
                    MainForm.BeginInvoke(Func, Value)
                End If
            End If
        Catch ex As Exception
            Dim msg As String = "ExecMainThreadError: method=" & Func.Method.Name & " " & ex.Message
            ClassLog.OutLog(msg, 0)
        End Try
    End Sub
    Public Sub ExecMainThread(ByVal Func As Delegate_ArgumentIsNothing, Optional ByVal fSync As Boolean = True)
        Try
            If MainForm Is Nothing OrElse Threading.Thread.CurrentThread.Name = MAIN_THREAD_NAME Then
                'メインスレッドならすぐに実行
                Func()
            Else
                If fSync Then
                    ' Passing Nothing as the argument array calls the parameterless delegate with
                    ' no arguments.
                    MainForm.Invoke(Func, Nothing)
                Else
                    MainForm.BeginInvoke(Func, Nothing)
                End If
            End If
        Catch ex As Exception
            Dim msg As String = "ExecMainThreadError: method=" & Func.Method.Name & " " & ex.Message
            ClassLog.OutLog(msg, 0)
        End Try
    End Sub
    Public Sub ExecMainThread(ByVal Func As Delegate_ArgumentIsObject, ByVal Obj As Object, Optional ByVal fSync As Boolean = True)
        Try
            If MainForm Is Nothing OrElse Threading.Thread.CurrentThread.Name = MAIN_THREAD_NAME Then
                'メインスレッドならすぐに実行
                Func(Obj)
            Else
                If fSync Then
                    MainForm.Invoke(Func, Obj)
                Else
                    MainForm.BeginInvoke(Func, Obj)
                End If
            End If
        Catch ex As Exception
            Dim msg As String = "ExecMainThreadError: method=" & Func.Method.Name & " " & ex.Message
            ClassLog.OutLog(msg, 0)
        End Try
    End Sub
    Public Sub ExecMainThread(ByVal Func As Delegate_ArgumentsAreObjectArray, ByVal Obj As Object(), Optional ByVal fSync As Boolean = True)
        Try
            If MainForm Is Nothing OrElse Threading.Thread.CurrentThread.Name = MAIN_THREAD_NAME Then
                'メインスレッドならすぐに実行
                Func(Obj)
            Else
                ' The array is wrapped in a one-element Object array because Invoke takes its
                ' arguments as a ParamArray. Passing Obj directly would spread its elements into
                ' separate arguments that no longer match the single Object() parameter.
                If fSync Then
                    MainForm.Invoke(Func, New Object() {Obj})
                Else
                    MainForm.BeginInvoke(Func, New Object() {Obj})
                End If
            End If
        Catch ex As Exception
            Dim msg As String = "ExecMainThreadError: method=" & Func.Method.Name & " " & ex.Message
            ClassLog.OutLog(msg, 0)
        End Try
    End Sub
    Public Sub ExecMainThread(ByVal Func As Delegate_ArgumentIsString, ByVal s As String, Optional ByVal fSync As Boolean = True)
        Try
            If MainForm Is Nothing OrElse Threading.Thread.CurrentThread.Name = MAIN_THREAD_NAME Then
                'メインスレッドならすぐに実行
                Func(s)
            Else
                If fSync Then
                    MainForm.Invoke(Func, s)
                Else
                    MainForm.BeginInvoke(Func, s)
                End If
            End If
        Catch ex As Exception
            Dim msg As String = "ExecMainThreadError: method=" & Func.Method.Name & " " & ex.Message
            ClassLog.OutLog(msg, 0)
        End Try
    End Sub
    Public Sub ExecMainThread(ByVal Func As Delegate_ArgumentIsDate, ByVal d As DateTime, Optional ByVal fSync As Boolean = True)
        Try
            If MainForm Is Nothing OrElse Threading.Thread.CurrentThread.Name = MAIN_THREAD_NAME Then
                'メインスレッドならすぐに実行
                Func(d)
            Else
                If fSync Then
                    MainForm.Invoke(Func, d)
                Else
                    MainForm.BeginInvoke(Func, d)
                End If
            End If
        Catch ex As Exception
            Dim msg As String = "ExecMainThreadError: method=" & Func.Method.Name & " " & ex.Message
            ClassLog.OutLog(msg, 0)
        End Try
    End Sub


    Public Sub ExecMainThread(ByVal Func As Delegate_ArgumentsAreStringx3BooleanInteger, ByVal Msg1 As String, ByVal Msg2 As String, ByVal Msg3 As String, ByVal fNewLine As Boolean, ByVal Status As Integer, Optional ByVal fSync As Boolean = True)
        Try
            If MainForm Is Nothing OrElse Threading.Thread.CurrentThread.Name = MAIN_THREAD_NAME Then
                'メインスレッドならすぐに実行
                Func(Msg1, Msg2, Msg3, fNewLine, Status)
            Else
                If fSync Then
                    MainForm.Invoke(Func, Msg1, Msg2, Msg3, fNewLine, Status)
                Else
                    MainForm.BeginInvoke(Func, Msg1, Msg2, Msg3, fNewLine, Status)
                End If
            End If
        Catch ex As Exception
            Dim msg As String = "ExecMainThreadError: method=" & Func.Method.Name & " " & ex.Message
            ClassLog.OutLog(msg, 0)
        End Try
    End Sub
#Region "メインスレッドでメッセージボックス表示"
    ''' <summary>
    ''' Always marshals synchronously through MainForm, so the caller waits until the box is closed.
    ''' Unlike ExecMainThread, it has no path for a MainForm of Nothing, so SetMainFormAndMainThread
    ''' must have run first. The user's button choice is not returned.
    ''' </summary>
    Public Sub MsgBoxMain(ByVal s As String, Optional ByVal m As MsgBoxStyle = vbOKOnly)
        'メインスレッドが実行するなら開始まで待つ

        MainForm.Invoke(New DelegateMsgBox(AddressOf FuncMsgBox), s, m)
    End Sub
    Private Delegate Sub DelegateMsgBox(ByVal s As String, ByVal m As MsgBoxStyle)
    Private Sub FuncMsgBox(ByVal s As String, ByVal m As MsgBoxStyle)
        AppMsgBox(s, m)
    End Sub
    'アプリケーション名表示
    Public Function AppMsgBox(ByVal Msg As String, Optional ByVal Style As MsgBoxStyle = MsgBoxStyle.OkOnly) As MsgBoxResult
        ' Once an application name is set it becomes the title bar text; otherwise no title is
        ' passed to MsgBox.
        If IsNullOrEmpty(AppName) = True Then
            Return MsgBox(Msg, Style, Nothing)
        Else
            Return MsgBox(Msg, Style, AppName)
        End If
    End Function
#End Region

#Region "Shutdown中のファイルセーブ"
    ''' <summary>
    ''' Set during Windows shutdown. While it is True, ObjectSerialize writes nothing, reports
    ''' success and only records the skipped file name in the My.Application log.
    ''' </summary>
    Private _ExitByWindowsShutDown As Boolean
    Public Property ExitByWindowsShutDown() As Boolean
        Set(ByVal value As Boolean)
            _ExitByWindowsShutDown = value
        End Set
        Get
            Return _ExitByWindowsShutDown
        End Get
    End Property

#End Region



#Region "変更するかも"
    '***************************************
    '//設定ファイル、データファイル
    Private _HomePath As String = Application.StartupPath
    Public ReadOnly Property HomePath() As String
        Get
            Return _HomePath
        End Get
    End Property
    ''' <summary>
    ''' Guarantees a trailing backslash so file names can be appended directly; for example, C:\App
    ''' becomes C:\App\ and C:\App\ is left unchanged. The backup, error-copy and log paths are all
    ''' built from this value.
    ''' </summary>
    Public ReadOnly Property HomePathYen() As String
        Get
            Dim h As String = _HomePath
            If Microsoft.VisualBasic.Right(h, 1) <> "\" Then h = h & "\"
            Return h
        End Get
    End Property
    Public Sub SetHomePath(ByVal p As String)
        _HomePath = p
    End Sub
    Public ReadOnly Property AppPathYen() As String
        Get
            Dim p As String = Application.StartupPath
            If Microsoft.VisualBasic.Right(p, 1) <> "\" Then p = p & "\"
            Return p
        End Get
    End Property
    ''' <summary>
    ''' The settings and home paths both default to the executable folder until a setter changes
    ''' them. The setters store the value exactly as given, and only the Yen properties add the
    ''' backslash.
    ''' </summary>
    Private _SettingPath As String = Application.StartupPath
    Public ReadOnly Property SettingPath() As String
        Get
            Return _SettingPath
        End Get
    End Property
    Public ReadOnly Property SettingPathYen() As String
        Get
            Dim p As String = _SettingPath
            If Microsoft.VisualBasic.Right(p, 1) <> "\" Then p = p & "\"
            Return p
        End Get
    End Property
    Public Sub SetSettingPath(ByVal p As String)
        _SettingPath = p
    End Sub
    ''' <summary>
    ''' Defaults to the user's Documents folder; the DataPath getter repairs the value if it is
    ''' empty.
    ''' </summary>
    Private _DataPath As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
    Public ReadOnly Property DataPath() As String
        Get
            ' An empty value falls back to the executable folder, or to C:\ if reading that folder
            ' throws. The repaired value is stored, so later reads skip this step.
            If String.IsNullOrEmpty(_DataPath) OrElse _DataPath = "" Then
                'ファイルアクセスがおかしい場合のセフティー
                Try
                    _DataPath = Application.StartupPath
                Catch ex As Exception
                    _DataPath = "C:\"
                End Try
            End If
            Return _DataPath
        End Get
    End Property
    Public ReadOnly Property DataTempPath() As String
        Get
            ' Folder inside DataPath named after the executable without its extension plus Temp;
            ' for example, Viewer.exe gives DataPath\ViewerTemp. The folder is not created here.
            Return Path.Combine(DataPath, Path.GetFileNameWithoutExtension(Application.ExecutablePath) & "Temp")
        End Get
    End Property
    Public ReadOnly Property DesktopPath() As String
        Get
            Return Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
        End Get
    End Property
    Public ReadOnly Property DataPathYen() As String
        Get
            Dim p As String = DataPath
            If Microsoft.VisualBasic.Right(p, 1) <> "\" Then p = p & "\"
            Return p
        End Get
    End Property
    Public Sub SetDataPath(ByVal p As String)
        _DataPath = p
    End Sub
#End Region
#Region "設定ファイルをシリアライズ/デシリアライズ"
    ''' <summary>
    ''' Target of the marshalled error display in ObjectDeserialize. Element 0 must be the info
    ''' object and element 1 the caption; TryCast yields Nothing for either one if its type differs.
    ''' </summary>
    Private Sub ShowErrorInformation(ByVal Obj() As Object)
        FormInformation.ShowForm(TryCast(Obj(0), FormInformation.ClassInfo), TryCast(Obj(1), String))
    End Sub
    ''' <summary>
    ''' Writes SaveObj as XML with XmlSerializer, so its type must be public and have a
    ''' parameterless constructor. Returns False only when an exception is caught; the results of
    ''' the backup calls do not affect the return value.
    ''' </summary>
    Public Function ObjectSerialize(ByVal FileName As String, ByVal SaveObj As Object, Optional ByVal fBackup As Boolean = True) As Boolean
        If ExitByWindowsShutDown Then
            My.Application.Log.WriteEntry(DateTime.Now.ToString & ",ObjectSerialize,ExitByWinShutDown," & FileName)
            Return True
        End If

        'テキストライターの宣言
        Dim sw As TextWriter = Nothing
        Try
            'バックアップ
            If fBackup = True Then
                ' Before overwriting, the existing file is copied to backup\prev, but only if it
                ' is non-empty and still deserializes as this type, so a damaged file never
                ' replaces the last good prev copy.
                FileBackup(FileName, SaveObj.GetType(), True)
            End If
            'フォルダーの作成
            Directory.CreateDirectory(Path.GetDirectoryName(FileName))
            'ファイルオープン
            sw = New StreamWriter(FileName)
            'Formatterの作成
            Dim Formatter As New XmlSerializer(SaveObj.GetType)
            'シリアライズ書き込み実行
            Formatter.Serialize(sw, SaveObj)
            ' The writer is closed before the second backup so the file is complete and unlocked
            ' when FileBackup reads and copies it.
            If sw IsNot Nothing Then sw.Close() : sw.Dispose()

            'バックアップ
            If fBackup = True Then
                ' After writing, the new file is validated by deserializing it and is copied to
                ' backup\same, which ObjectDeserialize restores first when the main file cannot be
                ' read.
                FileBackup(FileName, SaveObj.GetType(), False)
            End If

        Catch ex As Exception
            ClassLog.OutLog("ObjectSerialize: " & FileName & ": " & ex.Message, 900)
            ' On failure the partly written file is left in place and backup\same is not
            ' refreshed.
            If sw IsNot Nothing Then sw.Close() : sw.Dispose()
            Return False
        End Try
        Return True
    End Function

    '過去の設定ファイルの入れ替えを行う
    Private Function FileBackup(ByVal FileName As String, ByVal type As Type, ByVal fPrev As Boolean) As Boolean
        ' A missing file counts as success because there is nothing to back up.
        If Not IO.File.Exists(FileName) Then Return True
        Try
            Dim fi As System.IO.FileInfo = New System.IO.FileInfo(FileName)
            ' An empty file stops a prev backup but lets a same backup continue to the content
            ' check below.
            If fi.Length <= 0 Then
                If fPrev = True Then ClassLog.OutLog("prevFileBackup:設定ファイルサイズ異常" & FileName, 900)
                If fPrev = False Then ClassLog.OutLog("sameFileBackup:設定ファイルサイズ異常" & FileName, 900)
                If fPrev = True Then Return False 'prevの時のみエラー　sameの時は処理する
            End If
        Catch ex As Exception
            ClassLog.OutLog("Error:" & ex.Message, 900)
        End Try
        Dim sr As StreamReader = Nothing
        ' The file must deserialize to a non-Nothing object of the given type before it may
        ' overwrite a backup. Any read or parse error returns False and leaves the existing backup
        ' untouched.
        Try
            sr = New StreamReader(FileName)
            Dim Formatter As New XmlSerializer(type)
            If Formatter.Deserialize(sr) Is Nothing Then
                If fPrev = True Then
                    ClassLog.OutLog("prevFileBackup:設定ファイル内容異常" & FileName, 900)
                Else
                    ClassLog.OutLog("sameFileBackup:設定ファイル内容異常" & FileName, 900)
                End If
                Return False
            End If
        Catch ex As Exception
            If fPrev = True Then
                ClassLog.OutLog("prevFileBackup:設定ファイル内容異常" & FileName, 900)
            Else
                ClassLog.OutLog("sameFileBackup:設定ファイル内容異常" & FileName, 900)
            End If
            Return False
        Finally
            If sr IsNot Nothing Then sr.Close() : sr.Dispose()
        End Try

        Dim fRtn As Boolean = True
        Try
            ' The copy overwrites the earlier backup, so each backup folder holds only one
            ' generation per settings file.
            Dim BackupName As String = BackupFileName(FileName, fPrev)
            Directory.CreateDirectory(Path.GetDirectoryName(BackupName))
            System.IO.File.Copy(FileName, BackupName, True)
        Catch ex As Exception
            fRtn = False
        End Try
        Return fRtn
    End Function

    'バックアップファイルデータパスを返す
    Private Function BackupFileName(ByVal FileName As String, Optional ByVal fPrev As Boolean = False) As String
        ' Inserts backup\prev\ or backup\same\ right after the home folder. For example, with
        ' HomePath C:\App, C:\App\conf\a.xml maps to a.xml under C:\App\backup\prev\conf\. The
        ' input is lowercased before matching, so the match ignores case, and the result keeps
        ' that lowercase except for the inserted prefix. A file outside HomePath comes back
        ' unchanged apart from the lowercasing.
        If fPrev Then
            Return FileName.ToLower.Replace(HomePathYen.ToLower, HomePathYen & "backup\prev\")
        Else
            Return FileName.ToLower.Replace(HomePathYen.ToLower, HomePathYen & "backup\same\")
        End If
    End Function

    'デシリアライズできない場合にバックアップする 事後の為にバックアップする
    Private Function CorruptFileBackup(ByVal FileName As String, ByVal which As Integer) As Boolean
        ' Copies an unreadable file aside under ErrorSettings for later analysis; a missing file
        ' is logged and counted as success.
        If Not IO.File.Exists(FileName) Then
            ClassLog.OutLog("File not found: " & FileName, 900)
            Return True
        End If
        Dim fRtn As Boolean = True
        Try
            Dim BackupName As String = BackupCorruptFileName(FileName, which)
            Directory.CreateDirectory(Path.GetDirectoryName(BackupName))
            System.IO.File.Copy(FileName, BackupName, True)
        Catch ex As Exception
            fRtn = False
        End Try
        Return fRtn
    End Function


    '設定ファイルがおかしかった場合の設定バックアップデータパスを返す
    Private Function BackupCorruptFileName(ByVal FileName As String, Optional ByVal which As Integer = 1) As String

        'ファイル名の取得
        Dim SearchPos As Integer = FileName.LastIndexOf("\")
        ' The base name is the text after the last backslash with .xml removed; for example,
        ' RecordSettings.xml gives RecordSettings.
        Dim BaseName As String = FileName.Substring(SearchPos + 1)
        BaseName = BaseName.Replace(".xml", "")

        'エラー時間の名前付ける
        Dim d As DateTime = DateTime.Now()
        ' Builds a 14-digit local timestamp ordered year, month, day, hour, minute, second, with
        ' every part after the year zero-padded to two digits. Two copies made within the same
        ' second get the same name, and the later one overwrites the earlier.
        Dim TimeString As String = d.Year.ToString() & d.Month.ToString().PadLeft(2, "0"c) & d.Day.ToString().PadLeft(2, "0"c) & d.Hour.ToString().PadLeft(2, "0"c) & d.Minute.ToString().PadLeft(2, "0"c) & d.Second.ToString().PadLeft(2, "0"c)

        Dim BackupBaseName As String = BaseName & "_" & TimeString

        ' The timestamped base name replaces the plain one inside the full path, so the .xml
        ' extension is kept; for example, RecordSettings.xml becomes RecordSettings_ followed by
        ' the 14 digits and .xml.
        Dim BackupName As String = FileName.Replace(BaseName, BackupBaseName)

        ' The folder records which attempt failed: 2 goes to same, 3 to prev, 4 to initial, and 1
        ' or any other value to org. This matches the order in which ObjectDeserialize reads the
        ' main file and its restored copies.
        If which = 4 Then
            Return BackupName.ToLower.Replace(HomePathYen.ToLower, HomePathYen & "ErrorSettings\initial\")
        ElseIf which = 3 Then
            Return BackupName.ToLower.Replace(HomePathYen.ToLower, HomePathYen & "ErrorSettings\prev\")
        ElseIf which = 2 Then
            Return BackupName.ToLower.Replace(HomePathYen.ToLower, HomePathYen & "ErrorSettings\same\")
        End If
        Return BackupName.ToLower.Replace(HomePathYen.ToLower, HomePathYen & "ErrorSettings\org\")


    End Function

    ''' <summary>
    ''' Reads an XML settings file and recovers from backups when parsing fails. It returns Nothing
    ''' without touching BackupIndex when the file does not exist. Otherwise BackupIndex ends as 0
    ''' for a first-time read; 1, 2 or 3 for the last restore copied from backup\same, backup\prev
    ''' or the initial file; and 4 when no read succeeded.
    ''' </summary>
    Public Function ObjectDeserialize(ByVal FileNameOrg As String, ByVal SaveObjType As Type, Optional ByRef BackupIndex As Integer = 3) As Object
        If Not IO.File.Exists(FileNameOrg) Then Return Nothing

        Dim FileName As String = FileNameOrg
        Dim InitialFileName As String
        Dim Err_Info As FormInformation.ClassInfo = Nothing

        Dim DeserObj As Object = Nothing
        Dim Detail As String = ""

        ' The value passed in by the caller is discarded here; each successful restore below
        ' raises it.
        BackupIndex = 0
        ' Every pass re-reads the same path, and a failing pass copies a replacement over it for
        ' the next pass to read. Pass 1 failing sends the file to ErrorSettings\org and copies in
        ' backup\same. Pass 2 failing sends that copy to ErrorSettings\same and copies in
        ' backup\prev. Pass 3 failing sends it to ErrorSettings\prev and copies in the initial
        ' file. Pass 4 failing sends it to ErrorSettings\initial and ends the loop.
        For WhichFile As Integer = 1 To 4
            Dim sr As StreamReader = Nothing

            Try
                sr = New StreamReader(FileName)
                Dim Formatter As New XmlSerializer(SaveObjType)
                ' Deserialize errors are swallowed; DeserObj staying Nothing is the only failure
                ' signal.
                DeserObj = Formatter.Deserialize(sr)
            Catch ex As Exception
            Finally
                If sr IsNot Nothing Then sr.Close() : sr.Dispose()
            End Try
            If DeserObj IsNot Nothing Then
                '正常に取得できた
                Exit For
            Else
                ClassLog.OutLog("xml復元失敗", 900)
                '取得失敗だった場合　事後解析のためにバックアップ
                CorruptFileBackup(FileName, WhichFile)

                '4回ともエラーなら終了
                If WhichFile = 4 Then
                    Detail = "設定読み込み失敗：" & FileName
                    BackupIndex = 4
                    Exit For
                End If

                ' The initial file path is the original path with RecordSettings replaced by
                ' InitialRecSettings. If this copy does not succeed, BackupIndex keeps its earlier
                ' value and pass 4 reads whatever file is already there.
                If WhichFile = 3 Then
                    '何も読み込めない場合 初期設定（インストールディレクトリー InitialRecSettings）を適応する
                    ClassLog.OutLog("初期設定読み込み", 900)
                    InitialFileName = FileNameOrg.Replace("RecordSettings", "InitialRecSettings")

                    If CopySetting(InitialFileName, FileName, True) = True Then
                        Detail = "初期設定から復元：" & InitialFileName
                        BackupIndex = 3
                    End If

                ElseIf WhichFile = 2 Then
                    '１つ戻す
                    ClassLog.OutLog("prev設定読み込み", 900)
                    InitialFileName = BackupFileName(FileNameOrg, True)

                    If CopySetting(InitialFileName, FileName, True) = True Then
                        Detail = "prev設定から復元：" & InitialFileName
                        BackupIndex = 2
                    End If

                Else
                    'エラー処理を行うため
                    Err_Info = New FormInformation.ClassInfo
                    ' Created only on a failed first pass. Its presence after the loop decides
                    ' whether the error form is shown.
                    Err_Info.Outline = "エラー"
                    Err_Info.Detail = FileNameOrg

                    '１つ戻す
                    ClassLog.OutLog("same設定読み込み", 900)
                    InitialFileName = BackupFileName(FileNameOrg, False)

                    If CopySetting(InitialFileName, FileName, False) = True Then
                        Detail = "same設定から復元：" & InitialFileName
                        BackupIndex = 1
                    End If

                End If
            End If
        Next

        ' Runs whenever the first read failed. The outline switches to the restored-backup message
        ' if a later pass succeeded and keeps the error text if all four passes failed. Passing
        ' fSync True makes this method wait until ShowErrorInformation has returned on the UI
        ' thread.
        If Err_Info IsNot Nothing Then
            ClassLog.OutLog(Detail, 900)
            If DeserObj IsNot Nothing Then
                Err_Info.Outline = "バックアップファイルを復元"
            End If
            ExecMainThread(New Delegate_ArgumentsAreObjectArray(AddressOf ShowErrorInformation), {Err_Info, "設定ファイルの読み込みでエラーが発生しました"}, True)
        End If

        Return DeserObj

    End Function

    ''' <summary>
    ''' fPrev only changes the label in the log messages; both paths overwrite CopyTo. Returns False
    ''' when the source is missing or the copy throws.
    ''' </summary>
    Private Function CopySetting(ByVal CopyFrom As String, ByVal CopyTo As String, ByVal fPrev As Boolean) As Boolean

        Dim SpeakigLevel As String = "same"
        If fPrev = True Then SpeakigLevel = "prev"

        If Not IO.File.Exists(CopyFrom) Then
            ClassLog.OutLog("設定が見つかりません:" & SpeakigLevel, 900)
            Return False
        End If

        Try
            System.IO.File.Copy(CopyFrom, CopyTo, True)
        Catch ex As Exception
            ClassLog.OutLog("ファイルコピーに失敗：" & SpeakigLevel, 900)
            Return False
        End Try

        Return True
    End Function

    '任意の数の参照を持つオブジェクトの複製を作成します
    Public Function CloneSerializableObject(ByVal Obj As Object) As Object
        ' Makes a deep copy by serializing the whole object graph to memory and reading it back.
        ' Every object in the graph must be marked serializable, or Serialize throws and the
        ' exception reaches the caller.
        Dim st As New MemoryStream()
        Dim bf As New BinaryFormatter()
        bf.Serialize(st, Obj)
        ' The rewind is required: after Serialize the position is at the end, and Deserialize
        ' would find no data.
        st.Position = 0
        Return bf.Deserialize(st)
    End Function
#End Region

#Region "ファイル削除"
    'ログファイル削除
    Public Class ClassLog
        ''' <summary>
        ''' Lines waiting to be written. They are only touched inside SyncLock SyncObj, because
        ''' OutLog may be called from any thread.
        ''' </summary>
        Private Shared LogList As New List(Of String)
        Public Shared FileHeader As String = "V_"
        Public Shared OutLogEnabled As Boolean = True
        Private Shared SyncObj As Object = New Object
        ''' <summary>
        ''' Starts at DateTime.MinValue, so the first OutLog in the process always flushes at once.
        ''' </summary>
        Private Shared LastFileWriteDate As DateTime
        Private Shared LogDate As DateTime
        ''' <summary>
        ''' MsgID is written into each line, and 0 forces an immediate write. Otherwise the buffer
        ''' is written only when a new line arrives at least RefreshSecond seconds after the last
        ''' write, so the final lines stay in memory until a later call.
        ''' </summary>
        Public Shared Sub OutLog(ByVal Msg As String, Optional ByVal MsgID As Integer = 900)
            If OutLogEnabled = False Then Exit Sub
            SyncLock SyncObj
                ' On a date change the buffer is flushed before the new line is added. Flush names
                ' the file from LogDate, so the earlier lines go to the previous day's file.
                Dim FileWriteDate As DateTime = Now
                'DateAndTimeのNow使用
                If FileWriteDate.Date <> LogDate.Date Then Flush()

                Dim LogString As String = FileWriteDate.ToString("HH:mm:ss") & ", " & MsgID.ToString() & ", " & Msg

                ' Triggered only when more than 10000 lines arrive within one refresh interval;
                ' the buffered lines are then dropped and replaced by a marker line.
                If LogList.Count > 10000 Then
                    LogList.Clear()
                    LogList.Add(FileWriteDate.ToString("HH:mm:ss") & ", 900, Log Buffer Full. Cleared.")
                End If
                LogList.Add(LogString)
                LogDate = FileWriteDate
                If MsgID = 0 Or ((FileWriteDate - LastFileWriteDate).TotalSeconds >= RefreshSecond) Then Flush()
            End SyncLock
        End Sub

        Public Const RefreshSecond As Integer = 10
        Private Shared Sub Flush()
            If LogList.Count = 0 Then Exit Sub
            ' One CSV per LogDate under HomePath\log, prefixed by FileHeader and dated through
            ' getCEDateString; lines are appended in Shift-JIS encoding.
            Dim FileName As String = HomePathYen & "log\" & FileHeader & "Log" & getCEDateString(LogDate, True, True, True, True, "_") & ".csv"
            Try
                Directory.CreateDirectory(Path.GetDirectoryName(FileName))
            Catch ex As Exception

            End Try
            Try
                Using sw As New IO.StreamWriter(FileName, True, System.Text.Encoding.GetEncoding("shift-jis"))
                    Try
                        For i As Integer = 0 To LogList.Count - 1
                            sw.WriteLine(LogList.Item(i))
                        Next
                    Catch ex As Exception

                    End Try
                    sw.Close()
                End Using
            Catch ex As Exception

            End Try
            ' The buffer is cleared and the interval restarted even when creating the folder or
            ' writing failed, so those lines are not retried.
            LogList.Clear()
            LastFileWriteDate = Now
        End Sub

        Public Shared Sub ClearLog()
            ' The limit is today's midnight minus four months, or minus one year when
            ' IsOptionRalviNoEnabled returns True.
            Dim LogLimitDate As DateTime = New Date(Now.Year, Now.Month, Now.Day)
            If Module9768Option.IsOptionRalviNoEnabled() = True Then
                '特定顧客向け機能
                LogLimitDate = LogLimitDate.AddYears(-1)
            Else
                LogLimitDate = LogLimitDate.AddMonths(-4)
            End If
            ' Deletes six calendar months of files, from five months before the limit through the
            ' limit's own month. With the four-month limit, that is the ninth through the fourth
            ' month before the current one; newer months are kept and older ones are not examined.
            For m As Integer = -5 To 0
                RemoveMonthFile(LogLimitDate.AddMonths(m))
            Next
        End Sub

        Private Shared Sub RemoveMonthFile(ByVal d As Date)
            Try
                ' The pattern is FileHeader, any text, the month's string from getCEDateString, an
                ' underscore, two characters and .csv. A missing log folder makes GetFiles throw,
                ' and the Catch absorbs that.
                Dim files() As String = Directory.GetFiles(HomePathYen & "log", FileHeader & "*" & getCEDateString(d, True, True, False, True, "_") & "_??.csv")
                If files Is Nothing Then Exit Sub

                For i As Integer = 0 To files.GetUpperBound(0)
                    File.Delete(files(i))
                Next
            Catch ex As Exception
            End Try
        End Sub
    End Class
#End Region

#Region "INIファイル"
    ''' <summary>
    ''' ANSI entry points of the Win32 profile API, so section, key and value text pass through the
    ''' system code page.
    ''' </summary>
    Declare Function WritePrivateProfileString Lib "Kernel32" Alias "WritePrivateProfileStringA" _
            (ByVal lpSectionName As String, _
             ByVal lpKeyName As String, _
             ByVal lpString As String, _
             ByVal lpFileName As String) As Integer
    Declare Function GetPrivateProfileString Lib "Kernel32" Alias "GetPrivateProfileStringA" _
            (ByVal lpSectionName As String, _
             ByVal lpKeyName As String, _
             ByVal lpDefault As String, _
             ByVal lpReturnedString As StringBuilder, _
             ByVal nSize As Integer, _
             ByVal lpFileName As String) As Integer

    ' <summary>読み込み関数</summary>
    ' <param name="IniFile">INIファイルのフルパス</param>
    ' <param name="SectName">セクション名</param>
    ' <param name="KeyName">キー名</param>
    ' <param name="DefData">既定の文字列</param>
    Public Function ReadIniFile( _
      ByVal IniFile As String, _
      ByVal SectName As String, _
      ByVal KeyName As String, _
      ByVal DefData As String) As String

        ' The buffer holds 1024 characters, so longer values come back truncated. When the section
        ' or key is absent, Windows copies DefData into the buffer, so the default is returned.
        Dim strBuilder As New StringBuilder(1024)
        GetPrivateProfileString(SectName, KeyName, DefData, strBuilder, strBuilder.Capacity, IniFile)
        Return strBuilder.ToString()

    End Function

    ' <summary>書き込み関数</summary>
    ' <param name="IniFile">INIファイルのフルパス</param>
    ' <param name="SectName">セクション名</param>
    ' <param name="KeyName">キー名</param>
    ' <param name="WData">書き込む文字列</param>
    Public Sub WriteIniFile( _
      ByVal IniFile As String, _
      ByVal SectName As String, _
      ByVal KeyName As String, _
      ByVal WData As String)

        ' Windows creates the file, the section and the key when they do not already exist.
        WritePrivateProfileString(SectName, KeyName, WData, IniFile)

    End Sub

#End Region

#Region "シミュレーション"
    ''' <summary>
    ''' Simulation flag; it is False until SetSIMULATION changes it and is read through the
    ''' SIMULATION property.
    ''' </summary>
    Private m_SIMULATION As Boolean
    Public ReadOnly Property SIMULATION() As Boolean
        Get
            Return m_SIMULATION
        End Get
    End Property
    Public Sub SetSIMULATION(ByVal b As Boolean)
        m_SIMULATION = b
    End Sub

#End Region

  End Module
