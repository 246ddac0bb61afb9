Imports Brilavel.SmartSite.Lib

''' <summary>
''' 外部アプリケーション制御クラス
''' </summary>
''' <remarks>外部アプリケーションを起動し、プロセスの生存を管理、終了時に通知をする。</remarks>
Public Class ClassExternalApp
    ''' <summary>
    ''' Raised through RaiseEventAppExited once the launched process has ended. The sender argument
    ''' lets one handler serve several instances.
    ''' </summary>
    Public Event ApplicationExited(ByVal sender As ClassExternalApp)

    ''' <summary>
    ''' Used as the working directory of the started process. The constructor leaves it as "" when
    ''' Nothing is passed.
    ''' </summary>
    Private AppPath As String = ""
    ''' <summary>
    ''' The file name given to StartInfo.FileName. It also stays "" when the constructor receives
    ''' Nothing.
    ''' </summary>
    Private AppName As String = ""

    ''' <summary>
    ''' Declared WithEvents so hProcess_Exited is attached to whatever Process is assigned here.
    ''' Nothing means no application is tracked, which is the state GetAppExist reports.
    ''' </summary>
    Private WithEvents hProcess As Process

    ''' <summary>
    ''' Nothing arguments are ignored, so the fields keep their empty-string defaults.
    ''' </summary>
    Public Sub New(ByVal app_path As String, ByVal app_name As String)
        If app_path IsNot Nothing Then AppPath = app_path
        If app_name IsNot Nothing Then AppName = app_name
    End Sub

    ''' <summary>
    ''' Kills and releases the tracked process, if there is one. It is overridable so derived
    ''' classes can add their own cleanup and call this.
    ''' </summary>
    Public Overridable Sub Dispose()
        If hProcess IsNot Nothing Then CloseProcess()

    End Sub

    ''' <summary>
    ''' アプリケーションオープン
    ''' </summary>
    ''' <param name="strCommanLine">起動コマンドライン</param>
    ''' <param name="fWait">アプリケーションの処理レディ待機フラグ（True:待機する、False:非同期実行）</param>
    ''' <returns>実行結果(True:正常実行,False:エラー納得）</returns>
    ''' <remarks></remarks>
    Public Overridable Function OpenApp(ByVal strCommanLine As String, ByVal fWait As Boolean) As Boolean
        ' While a process is tracked, a second call starts nothing and still reports success, so
        ' each instance tracks at most one process.
        If hProcess IsNot Nothing Then Return True
        hProcess = New Process

        With hProcess.StartInfo
            .FileName = AppName
            .CreateNoWindow = True
            .Arguments = strCommanLine
            ' No error dialog is shown when the start fails; the failure arrives as an exception,
            ' which the Catch below handles.
            .ErrorDialog = False
            .WorkingDirectory = AppPath
            .WindowStyle = ProcessWindowStyle.Normal
        End With

        'ProcessのExitedイベントを発生させる
        'しないとExitedイベントが発生しない
        hProcess.EnableRaisingEvents = True

        ' Any failure from Start or WaitForInputIdle goes to the Catch. It releases the Process
        ' object, so GetAppExist returns False and a later OpenApp can try again.
        Try
            hProcess.Start()

            ' Blocks until the new process's message loop is idle, so the caller can work with its
            ' window right after this returns.
            If fWait Then hProcess.WaitForInputIdle()

        Catch
            If hProcess IsNot Nothing Then
                CloseProcess()
            End If

            Return False
        End Try

        ' True means the process was started, not that it is still running.
        Return True
    End Function
    ''' <summary>
    ''' オープンされている全アプリケーションクローズ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CloseApp()
        ' With no tracked process there is nothing to close.
        If hProcess Is Nothing Then Return

        ' First asks the main window to close. When that request cannot be delivered, the process
        ' is killed instead; otherwise the code waits for it to exit.
        If hProcess.CloseMainWindow = False Then
            '失敗の場合は、プロセスを強制終了させる必要がある
            hProcess.Kill()
        Else
            '成功の場合は、アプリケーションの終了を待つ
            hProcess.WaitForExit()
        End If

        ' Both branches end here, so the handle is released and hProcess cleared, which makes
        ' GetAppExist return False.
        CloseProcess()
    End Sub
    ''' <summary>
    ''' Common cleanup used by Dispose, CloseApp, a failed OpenApp and the exit notification.
    ''' Calling it with no tracked process does nothing.
    ''' </summary>
    Private Sub CloseProcess()
        If hProcess Is Nothing Then Exit Sub
        Try
            ' Kill throws when the process has already exited. The empty Catch swallows that, so
            ' the Finally block still releases the object.
            hProcess.Kill()

        Catch ex As Exception

        Finally
            Try
                hProcess.Close()
                hProcess.Dispose()
            Catch ex As Exception
            End Try

            ' Clearing the field is the state change that every other member checks.
            hProcess = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' 起動中のアプリケーションが存在するかどうか
    ''' </summary>
    ''' <returns>存在のときTrue</returns>
    ''' <remarks></remarks>
    Public Function GetAppExist() As Boolean
        ' True exactly while a Process object is held. A process that has ended but whose exit has
        ' not yet been handled still counts as existing.
        Return CBool(IIf(hProcess Is Nothing, False, True))
    End Function

    'アプリケーションが終了したときに呼び出される
    Private Sub hProcess_Exited(ByVal sender As Object, ByVal e As System.EventArgs) Handles hProcess.Exited
        'メインスレッドが動いているなら同期化
        ModuleSystem.ExecMainThread(AddressOf RaiseEventAppExited, False)
    End Sub
    ''' <summary>
    ''' Reached from the Exited handler through ModuleSystem.ExecMainThread. It releases the Process
    ''' only if it has really exited, then notifies subscribers even when CloseApp already cleared
    ''' hProcess.
    ''' </summary>
    Private Sub RaiseEventAppExited()
        If hProcess IsNot Nothing AndAlso hProcess.HasExited Then CloseProcess()
        RaiseEvent ApplicationExited(Me)
    End Sub

    ''' <summary>
    ''' クラスに登録されているアプリケーションのパスを返す
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ApplicationPath() As String
        Get
            Return AppPath
        End Get
    End Property
    ''' <summary>
    ''' アプリケーションのウィンドウハンドルを返す
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ApplicationWindowHandle() As IntPtr
        Get
            ' Reads the tracked process directly, so the callers in this document check
            ' GetAppExist before using it. The value is zero when the process has no main window.
            Return hProcess.MainWindowHandle
        End Get
    End Property

End Class

''' <summary>
''' 外部アプリケーション制御クラス(SSWv)
''' </summary>
''' <remarks>MainObjectに属した</remarks>
Public Class ClassControlSSSWv
    Inherits ClassExternalApp

    ''' <summary>
    ''' True only after the overload that passes IDs and a memory-map file name; the other two
    ''' overloads set it False. Update uses it to choose which message to post.
    ''' </summary>
    Private fUseFileMap As Boolean

    ''' <summary>
    ''' Base for application-defined messages. Update posts WM_USER + 512 or WM_USER + 536.
    ''' </summary>
    Private Const WM_USER As Int32 = 1024
    Private Const WM_SYSCOMMAND As Int32 = &H112
    Private Const SC_MINIMIZE As Int32 = &HF020
    Private Const SC_MAXIMIZE As Int32 = &HF030
    ''' <summary>
    ''' Used with WM_SYSCOMMAND in Update to bring a minimized window back.
    ''' </summary>
    Private Const SC_RESTORE As Int32 = &HF120

    ''' <summary>
    ''' Z-order and flag values for SetWindowPos. Within this class only HWND_TOPMOST,
    ''' HWND_NOTOPMOST, SWP_NOMOVE and SWP_NOSIZE are passed.
    ''' </summary>
    Public Const HWND_TOP As Int32 = &H0
    Public Const HWND_BOTTOM As Int32 = &H1
    Public Const HWND_TOPMOST As Int32 = &HFFFFFFFF
    Public Const HWND_NOTOPMOST As Int32 = &HFFFFFFFE
    Public Const SWP_NOSIZE As Int32 = &H1
    Public Const SWP_NOMOVE As Int32 = &H2
    Public Const SWP_NOZORDER As Int32 = &H4
    Public Const SWP_NOREDRAW As Int32 = &H8
    Public Const SWP_NOACTIVATE As Int32 = &H10
    Public Const SWP_FRAMECHANGED As Int32 = &H20 '  The frame changed: send WM_NCCALCSIZE
    Public Const SWP_SHOWWINDOW As Int32 = &H40
    Public Const SWP_HIDEWINDOW As Int32 = &H80
    Public Const SWP_NOCOPYBITS As Int32 = &H100
    Public Const SWP_NOOWNERZORDER As Int32 = &H200  '// Don't do owner Z ordering

    ''' <summary>
    ''' Queues a message to the window and returns without waiting for it to be processed.
    ''' </summary>
    Private Declare Function PostMessage Lib "User32" Alias "PostMessageA" (ByVal hWnd As IntPtr, _
        ByVal wMsg As Integer, _
        ByVal wParam As Integer, _
        ByVal lParam As Integer) As Integer

    ''' <summary>
    ''' Returns non-zero when the window is minimized; Update compares the result with 1.
    ''' </summary>
    Private Declare Function IsIconic Lib "User32" (ByVal hWnd As IntPtr) As Integer

    ''' <summary>
    ''' hWndInsertAfter is declared as Integer, so the HWND_* constants can be passed directly.
    ''' </summary>
    Private Declare Function SetWindowPos Lib "User32" (ByVal hWnd As IntPtr, _
                                                                                          ByVal hWndInsertAfter As Integer, _
                                                                                          ByVal X As Integer, _
                                                                                          ByVal Y As Integer, _
                                                                                          ByVal cX As Integer, _
                                                                                          ByVal cY As Integer, _
                                                                                          ByVal wFlags As Integer) As Integer

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="app_path">SSWvファイルフォルダ場所（フェイルネームは含まない）</param>
    ''' <remarks>アプリケーション名は"SSWv.exe"で固定</remarks>
    Sub New(ByVal app_path As String)
        ' The executable name is fixed; only its folder varies between instances.
        MyBase.New(app_path, "SSWv.exe")
    End Sub

    Public Overrides Sub Dispose()
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' SSWv実行
    ''' </summary>
    ''' <param name="c_id">通信ID</param>
    ''' <param name="m_id">モジュールID</param>
    ''' <param name="file_name">ファイル名(メモリマップファイル用）</param>
    ''' <param name="fWait">処理レディ待機フラグ</param>
    ''' <returns>実行結果（True：実行正常,False:実行失敗）</returns>
    ''' <remarks>各モジュールIDならびにファイル名を指定して、実行する</remarks>
    Public Function ExecSSWv(ByVal c_id As Integer, ByVal m_id As Integer, ByVal file_name As String, ByVal fWait As Boolean) As Boolean

        ' Unlike OpenApp, which returns True when a process is already tracked, this overload
        ' reports False.
        If GetAppExist() = True Then
            '既にオープン済み
            Return False
        End If

        fUseFileMap = True

        ' For file_name "map1", c_id 3 and m_id 7, the line becomes "/MEM map1 /ID 0307". IDs of
        ' 100 or more produce more than two digits.
        Dim str As String = "/MEM " & file_name
        str &= " " & "/ID " & c_id.ToString("00") & m_id.ToString("00")
        Return MyBase.OpenApp(str, fWait)

    End Function
    ''' <summary>
    ''' SSWv実行
    ''' </summary>
    ''' <param name="file_name">ファイル名</param>
    ''' <param name="fWait">処理レディ待機フラグ</param>
    ''' <returns>実行結果（True：実行正常,False:実行失敗）</returns>
    ''' <remarks>ワークファイルをコピーし、新規作成専用で開く</remarks>
    Public Function ExecSSWv(ByVal file_name As String, ByVal fWait As Boolean) As Boolean

        If GetAppExist() = True Then
            '既にオープン済み
            Return False
        End If

        fUseFileMap = False
        ' The quotes keep a name containing spaces together as one command-line argument.
        Dim str As String = """" & file_name & """"

        Return MyBase.OpenApp(str, fWait)
    End Function
    ''' <summary>
    ''' 複数ファイル同時起動
    ''' </summary>
    ''' <param name="FileName">ファイル名配列</param>
    ''' <param name="fWait">処理レディ待機フラグ</param>
    ''' <returns>実行結果（True：実行正常,False:実行失敗）</returns>
    ''' <remarks></remarks>
    Public Function ExecSSWv(ByVal FileName() As String, ByVal fWait As Boolean) As Boolean
        ' Unlike the other overloads, this one closes any running instance first instead of
        ' refusing to start.
        CloseApp()

        Dim str As String = Nothing
        For i As Integer = 0 To FileName.GetUpperBound(0)
            ' Nothing and empty entries are skipped; the remaining names are joined with single
            ' spaces.
            If FileName(i) Is Nothing OrElse FileName(i) = "" Then Continue For
            If str Is Nothing Then
                str = FileName(i)
            Else
                str &= " " & FileName(i)
            End If
        Next i

        ' When every entry was empty, it returns False without launching, although any previous
        ' instance has already been closed.
        If str Is Nothing Then Return False

        ' For {"a.dat", "", "b.dat"} the arguments become /MERGE "a.dat b.dat", with the whole
        ' joined list inside one pair of quotes.
        Dim str2 As String = "/MERGE" & " """ & str & """"
        fUseFileMap = False
        Return MyBase.OpenApp(str2, fWait)

    End Function

    ''' <summary>
    ''' メモリーマップファイルの再読込を通知
    ''' </summary>
    ''' <remarks>WM_USERを送信し現在読込中のメモリーマップファイルを更新する</remarks>
    Public Sub Update()
        If GetAppExist() = False Then Exit Sub

        Dim i As Integer
        ' The offset is 536 after the memory-map launch and 512 otherwise, so the posted message
        ' is 1560 or 1536.
        i = CInt(IIf(fUseFileMap, 536, 512))
        PostMessage(ApplicationWindowHandle, WM_USER + i, 0, 0)
        ' A minimized window is also restored, so it shows again after the reload request.
        If IsIconic(ApplicationWindowHandle) = 1 Then PostMessage(ApplicationWindowHandle, WM_SYSCOMMAND, SC_RESTORE, 0)
    End Sub

    Public Sub SetWindowTop()
        If GetAppExist() = False Then Exit Sub

        Try
            ' SWP_NOMOVE and SWP_NOSIZE keep the window's position and size; only its z-order
            ' changes.
            SetWindowPos(ApplicationWindowHandle, HWND_TOPMOST, 0, 0, 0, 0, SWP_NOMOVE Or SWP_NOSIZE)
        Catch ex As Exception
            AppMsgBox(My.Resources.Res_Common.Res_Error & ex.Message, MsgBoxStyle.OkOnly)
        End Try
    End Sub
    Public Sub SetWindowNormal()
        If GetAppExist() = False Then Exit Sub

        Try
            ' HWND_NOTOPMOST undoes SetWindowTop and leaves position and size unchanged.
            SetWindowPos(ApplicationWindowHandle, HWND_NOTOPMOST, 0, 0, 0, 0, SWP_NOMOVE Or SWP_NOSIZE)
        Catch ex As Exception
            AppMsgBox(My.Resources.Res_Common.Res_Error & ex.Message, MsgBoxStyle.OkOnly)
        End Try
    End Sub

End Class
