' Starts and runs the application. Main first reads launcher arguments and sets the UI language,
' then refuses to run a second instance. It starts logging, applies the /SIM option, loads the SSU
' settings and may start the SSU server. Next it registers this module's factory functions as
' ClassBridge delegates, so library code can create communication modules, measurement modules,
' monitor controls and setting dialogs by module type. A loop then picks the user, builds a new
' FormMDI, runs it and saves the settings, and repeats while ClassLoginUser.ReLogin is set.
' FormMain and ActiveSystemManager are the shared state that the accessor functions hand out.
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.MainObject.SysDefine
Imports Brilavel.SmartSite.LibBridge
Imports Brilavel.SmartSite.LibLayout
Imports Brilavel.SmartSite.LibForm

Module SysMain
	Private FormMain As FormMDI
	Private ActiveSystemManager As ClassSystemManager

	Private SSUServer As ClassSSUServer		'SSUサーバークラス

	'エントリーポイント：メインルーチン
	Friend Sub Main()
		'XmlSerializerのバグフィックスを行う→windows新バージョンが出るまでの暫定処理
		'注：他でやるとSettingsフォームが初期化できない（のでModuleの先頭にある）
		XmlSerializerBugFix()

		''言語設定
		InitializeGennectGlobalVariable()
		' Must follow InitializeGennectGlobalVariable, because the language chosen here prefers
		' the UiLanguage value that call stores.
		InitializeLanguage()

		' The name is the assembly name without its extension, so a name of "App.exe" would be
		' stored as "App".
		ModuleSystem.SetApplicationName(Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName))

		'2重起動のチェック
		If PrevInstance() Then
			' End stops the process right here, before logging starts and before any callback or
			' server is set up.
			MsgBox(String.Format(Global.Brilavel.SmartSite.MainObject.My.Resources.Res_SysMain.Res_PrevInstanceExist1,My.Application.Info.AssemblyName ) & vbCrLf & Global.Brilavel.SmartSite.MainObject.My.Resources.Res_SysMain.Res_PrevInstanceExist2, CType(MsgBoxStyle.Exclamation, MsgBoxStyle))
			End
		End If

		' Logging starts only after the duplicate check, so a refused second instance writes no
		' log and does not clear the first instance's log.
		ClassLogEx.LogStart()

		ClassLog.FileHeader = String.Empty
		ClassLog.ClearLog()
		ClassLog.OutLog("Apprication Start")

		'コマンドラインオプションのチェック
		For Each CommandLine As String In My.Application.CommandLineArgs
			' Options are compared in upper case, so "/sim" also works. Unknown arguments,
			' including the Gennect ones handled earlier, fall through without effect, and
			' "/SSU_SERVER" is accepted but does nothing here.
			Select Case CommandLine.ToUpper()
			Case "/SIM"
				ModuleSystem.SetSIMULATION(True)
			Case "/SSU_SERVER"
			End Select
		Next

		'9768オプションチェック
		Dim fServerEnable As Boolean = Module9768Option.IsServerEnabled()
		'SSUの設定エリアをロード
		ModuleAppSetting.InitSSUSetting()

		'SSUサーバーの起動
		If fServerEnable Then SSUServer = New ClassSSUServer()

		'コールバックを設定する
		ClassBridge.ComModuleCreator = New ClassBridge.DelegateComModuleCreator(AddressOf ComModuleCreator)
		' These delegates route the library's create and show requests to the private functions
		' below. They are assigned before any main form exists.
		ClassBridge.MeasModuleCreator = New ClassBridge.DelegateMeasModuleCreator(AddressOf MeasModuleCreator)
		ClassBridge.MonitorWindowCreator = New ClassBridge.DelegateMonitorWindowCreator(AddressOf MonitorWindowCreator)
		ClassBridge.SettingFormShower = New ClassBridge.DelegateSettingFormShower(AddressOf SettingFormShower)
		ClassBridge.MapEditorSendSettingShower = New ClassBridge.DelegateMapEditorSendSettingShower(AddressOf MapEditorSendSettingShower)
		ClassBridge.AllPcAlarmSettingShower = New ClassBridge.DelegateAllPcAlarmSettingShower(AddressOf AllPcAlarmSettingShower)

		' Each pass rebuilds the main form from scratch. ReLogin is cleared first, so the loop
		' repeats only if something sets it to True while the form is running.
		Do
			ClassLoginUser.ReLogin = False
			'動作モードは起動時に決める
			Dim Setting As ClassSSUSetting.StructManageModeSetting = ModuleAppSetting.ManageModeSetting
			' In login mode, the dialog decides the user. Otherwise the user is Guest only when
			' two-mode is on and manage mode is off; every other combination gets Admin.
			If Setting.fUseLoginMode Then
				'ログインダイアログを表示する
				Dim frmLogin As New FormLogin
				Dim Retu As DialogResult = frmLogin.ShowDialog()
				frmLogin.Dispose()

				' Cancelling the login leaves the loop at once, so that pass saves no settings,
				' but the server is still closed and the log is still ended below.
				If Retu <> DialogResult.OK Then Exit Do
				ClassLoginUser.SetCurrentLoginUser(frmLogin.LoginUser)
			Else
				'ログインダイアログを表示する必要がない場合
				If Setting.fUseTwoMode AndAlso Not Setting.fManageMode Then
					' ２モードで測定モード起動の場合、Guestユーザーをカレント設定にする
					ClassLoginUser.SetCurrentLoginUser(ClassLoginUser.DefaultGuestUser)
				Else
					' それ以外は Adminユーザーをカレント設定にする
					ClassLoginUser.SetCurrentLoginUser(ClassLoginUser.DefaultAdminUser)
				End If
			End If

			'フォームを作成する
			FormMain = New FormMDI()

			'MDIを設定する
			FormMain.IsMdiContainer = True

			'メインフォームとメインスレッドを設定する
			ModuleSystem.SetMainFormAndMainThread(FormMain)

			'アプリケーションループ
			Try
				' Run blocks until FormMain closes. An exception escaping the message loop is
				' logged with level 900 instead of ending Main, so the settings are still saved.
				Application.Run(FormMain)
			Catch ex As Exception
				ClassLog.OutLog("main: " + ex.Message + vbCrLf + ex.StackTrace, 900)
			End Try

			'SSUの設定エリアをセーブ
			ModuleAppSetting.SaveSSUSetting()

		Loop While ClassLoginUser.ReLogin

		'SSUサーバー終了
		If SSUServer IsNot Nothing Then SSUServer.Close()

		' LogEnd is called before the final "ShutDown" line is written through ClassLog.
		ClassLogEx.LogEnd()
		ClassLog.OutLog("Apprication ShutDown")
	End Sub

	'通信ユニットを新規に生成する
	Private Function ComModuleCreator(ByVal ModuleManager As Object, ByVal ModuleType As Integer, ByVal ID As Integer, ByVal fNewCreate As Boolean) As Object
		' The fNewCreate flag is accepted to match the delegate signature, but it plays no part in
		' choosing the class.
		Dim ComModule As ClassComModule = Nothing
		Dim ClassModuleManager As ClassModuleManager = DirectCast(ModuleManager, ClassModuleManager)

		' Type 103 gets a ClassVirtualComModule built with the fixed ID 90 rather than the ID
		' passed in. Any type not listed falls to Class235x, so this function never returns
		' Nothing.
		Select Case ModuleType
			Case enumMODULE.CLASS_2354
				ComModule = New Class2354(ClassModuleManager, ModuleType, ID)
			Case enumMODULE.CLASS_SSU_HUB
				ComModule = New Class_HUB(ClassModuleManager, ModuleType, ID)
			Case 103
				ComModule = New ClassVirtualComModule(ClassModuleManager, ModuleType, 90)
			Case Else
				ComModule = New Class235x(ClassModuleManager, ModuleType, ID)
		End Select

		Return ComModule
	End Function

	'測定ユニットを新規に生成する
	Private Function MeasModuleCreator(ByVal ModuleManager As Object, ByVal ModuleType As Integer, ByVal ID As Integer, ByVal ComModule As Object, ByVal fNewCreate As Boolean) As Object
		' DirectCast throws InvalidCastException if the bridge passes objects of other types.
		' Creation is left entirely to ModuleHelper.CreateMeasModule.
		Dim TargetComModule As ClassComModule = DirectCast(ComModule, ClassComModule)
		Dim ClassModuleManager As ClassModuleManager = DirectCast(ModuleManager, ClassModuleManager)
		Return ModuleHelper.CreateMeasModule(TargetComModule, ClassModuleManager, ModuleType, ID, fNewCreate)
	End Function

	'測定モニタ図を生成する
	Private Function MonitorWindowCreator(ByVal ModObj As Object, ByVal MonitorSet As MonitorSave) As UserControl
		Dim MeasModule As ClassMeasModule = DirectCast(ModObj, ClassMeasModule)
		' FormMain must already exist, since the layout manager is taken from it.
		Dim LayoutManager As ClassLayoutManager = FormMain.GetLayoutManager()

		' The empty Case branches (the listed types and 110 to 124) fall out of the Select to the
		' generic FormMonitor at the end. The 2321, 2332, 2341 and 2342 types get dedicated
		' controls. Type 6, 2351 to 2353 and every other type return Nothing, meaning no monitor.
		' For example, type 115 gets a FormMonitor.
		Select Case MeasModule.ModuleType
			Case enumMODULE.CLASS_2300, enumMODULE.CLASS_2301, enumMODULE.CLASS_2302, enumMODULE.CLASS_2303, enumMODULE.CLASS_2304, enumMODULE.CLASS_2331, enumMODULE.CLASS_2343, enumMODULE.Class_2306, enumMODULE.CLASS_SSU_VIRTUAL_CALC_MODULE
			Case enumMODULE.CLASS_2321
				Return New FormMonitor2321(LayoutManager, DirectCast(ModObj, Class2321), MonitorSet)
			Case enumMODULE.CLASS_2332
				Return New FormMonitor2332_2(LayoutManager, DirectCast(ModObj, Class2332), MonitorSet)
			Case enumMODULE.CLASS_2341
				Return New FormMonitor234x(LayoutManager, MeasModule, MonitorSet)
			Case enumMODULE.CLASS_2342
				Return New FormMonitor234x(LayoutManager, MeasModule, MonitorSet)
			Case 6, enumMODULE.CLASS_2351, enumMODULE.CLASS_2352, enumMODULE.CLASS_2353
				Return Nothing
			Case 110 To 124
			Case Else
				Return Nothing
		End Select

		Return New FormMonitor(LayoutManager, MeasModule, MonitorSet)
	End Function

	'モジュールの設定画面を表示する
	Private Function SettingFormShower(ByVal ModObj As Object, ByVal InMapEditor As Boolean, ByVal TabPageIndex As Integer) As DialogResult
		Dim Form As Form = Nothing
		Dim ModuleSetting As SysDefine.IModule

		' A missing module is reported as Cancel, the same result as a type with no dialog.
		If ModObj Is Nothing Then Return DialogResult.Cancel

		' This is an implicit runtime conversion, so an object that does not implement IModule
		' throws here.
		ModuleSetting = ModObj

		' Type 6 and any type not listed leave Form as Nothing, which the check below turns into
		' Cancel without showing anything.
		Select Case ModuleSetting.ModuleType
			Case enumMODULE.CLASS_2300, enumMODULE.CLASS_2301, enumMODULE.CLASS_2302, enumMODULE.CLASS_2303, enumMODULE.CLASS_2304
				Form = New FormMeas230x(ModuleSetting, InMapEditor)
			Case enumMODULE.Class_2306
				Form = New FormMeas2306(ModuleSetting, InMapEditor)
			Case enumMODULE.CLASS_2321
				Form = New FormMeas2321(ModuleSetting, InMapEditor)
			Case enumMODULE.CLASS_2331
				Form = New FormMeas2331(ModuleSetting, InMapEditor)
			Case enumMODULE.CLASS_2332
				Form = New FormMeas2332(ModuleSetting, InMapEditor)
			Case enumMODULE.CLASS_2341
				Form = New FormMeas2341(ModuleSetting, InMapEditor)
			Case enumMODULE.CLASS_2342
				Form = New FormMeas2342(ModuleSetting, InMapEditor)
			Case enumMODULE.CLASS_2343
				Form = New FormMeas2343(ModuleSetting, InMapEditor)

			Case enumMODULE.CLASS_2351, enumMODULE.CLASS_2352, enumMODULE.CLASS_2353, enumMODULE.CLASS_SSU_GENERIC
				Form = New FormCom2351to2353(ModuleSetting, InMapEditor)
			Case enumMODULE.CLASS_2354
				Form = New FormCom2354(DirectCast(ModuleSetting, Class2354), InMapEditor)
			Case enumMODULE.CLASS_SSU_VIRTUAL_CALC_MODULE
				Form = New FormVirtualCalcModule(DirectCast(ModuleSetting, ClassVirtualCalcModule), InMapEditor)
			Case 6

		End Select

		If Form Is Nothing Then Return DialogResult.Cancel

		' The dialog is modal, and it is disposed before the result is returned, so callers get
		' only the DialogResult.
		Dim RetDialog As DialogResult = Form.ShowDialog()
		Form.Dispose()
		Return RetDialog
	End Function


	'マップエディタの送信用設定画面を表示し、結果を返す
	Private Function MapEditorSendSettingShower(ByVal ComModule As Object) As DialogResult
		Dim frm As FormSendSetting = New FormSendSetting()
		' The communication module reaches the form only through Tag.
		frm.Tag = ComModule
		Dim ResultDialog As DialogResult = frm.ShowDialog()
		frm.Dispose()
		Return ResultDialog
	End Function

	'全PC警報設定
	Private Function AllPcAlarmSettingShower(ByVal SysManager As Object, Optional ByVal Member As Object = Nothing) As DialogResult
		' SysManager is cast strictly and throws on a wrong type. Member is cast with TryCast, so
		' anything that is not a ClassMeasMember silently becomes Nothing.
		Dim SetForm As FormAllAlarmSetting = New FormAllAlarmSetting(DirectCast(SysManager, ClassSystemManager), TryCast(Member, ClassMeasMember))
		Dim DR As DialogResult = SetForm.ShowDialog
		SetForm.Dispose()
		Return DR
	End Function

	'シミュレート/実機モード切り替えメニュー
	Public Sub ToggleSimulationMode()
		' This flips the same flag that the /SIM option sets at startup.
		ModuleSystem.SetSIMULATION(Not ModuleSystem.SIMULATION)
	End Sub

	''ユーザーツールの起動メニュー表示フラグをセットする
	Private m_DispToolMenu As Boolean
	Public Property DispToolMenu() As Boolean
		Set(ByVal Value As Boolean)
			m_DispToolMenu = Value
		End Set
		Get
			Return m_DispToolMenu
		End Get
	End Property

	'バージョン番号文字列を取得する
	Public ReadOnly Property VersionNumberString() As String
		Get
			Dim Version As Version = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version
			Dim Revision As String

			If Version.Revision = 0 Then
				Revision = ""
			Else
				Revision = Version.Revision.ToString()
			End If
			Return Version.Major.ToString() + "." + Version.Minor.ToString("0") + Version.Build.ToString("0") + Revision
		End Get
	End Property

	'システムマネージャを作成する
	Public Function CreateSystemManager(ConfigName As String) As ClassSystemManager
		' Passing Nothing reuses the last saved module list name. The name actually used is then
		' saved as the new last name, and the new manager replaces ActiveSystemManager.
		If (ConfigName Is Nothing) Then ConfigName = ModuleAppSetting.GetLastModuleListName
		ActiveSystemManager = New ClassSystemManager(ConfigName, True, FormMain)
		ModuleAppSetting.SetLastModuleListName(ConfigName)
		Return ActiveSystemManager
	End Function

	'システムマネージャを取得する
	Public Function GetCurrentSystemManager() As ClassSystemManager
		' Returns Nothing until CreateSystemManager has been called.
		Return ActiveSystemManager
	End Function

	'メインフォームを取得する
	Public Function GetMainForm() As FormMDI
		Return FormMain
	End Function

	'2重起動のチェック
	Function PrevInstance() As Boolean

		' Processes are first found by the current process name, then narrowed by IsThisProgram.
		Dim PrevProcessList() As System.Diagnostics.Process = Array.FindAll(System.Diagnostics.Process.GetProcessesByName(System.Diagnostics.Process.GetCurrentProcess().ProcessName), AddressOf IsThisProgram)

		' UBound is the length minus one, and the list includes this process, so a value above 0
		' means at least two running processes share this name. Any executable with the same
		' process name counts as well (under Mono, where that name is "mono", only this exe).
		If UBound(PrevProcessList) > 0 Then
			Return True
		Else
			Return False
		End If

	End Function


	'XmlSerializerのバグフィックスを行う→windows新バージョンが出るまでの暫定処理
	Private Sub XmlSerializerBugFix()
		Dim proc As New Process

		' The command runs conime.exe through a hidden cmd /C and does not wait for it. A failure
		' to start is swallowed so startup continues. Close and Dispose release only the Process
		' object and do not stop the child.
		Try
			With proc.StartInfo
				.FileName = "cmd.exe"
				.CreateNoWindow = True
				.Arguments = " /C conime.exe"
				.WindowStyle = ProcessWindowStyle.Hidden
			End With
			proc.Start()
		Catch ex As Exception

		Finally
			proc.Close()
			proc.Dispose()
		End Try

	End Sub


	''' <summary>
	''' 9688ファイルを読み込み、リストにして返す
	''' </summary>
	''' <param name="Path"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Function Demand9688FileRead(ByVal Path As String) As List(Of String)
		Dim ret As List(Of String)
		Dim arr As String()

		' A null path or a missing file returns Nothing without any message.
		If Path Is Nothing Then
			ret = Nothing
		ElseIf Not System.IO.File.Exists(Path) Then
			ret = Nothing
		Else
			Try
				' The file is read as Shift_JIS text.
				Dim sjis As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift_jis")
				arr = System.IO.File.ReadAllLines(Path, sjis)

				'必要な行だけ取り出す
				Dim cnt As New List(Of String)
				For i As Integer = 0 To arr.GetUpperBound(0)
					Select Case i
						Case 2
							cnt.Add(arr(i))
						Case 48 To 51
							cnt.Add(arr(i))
						Case Else
					End Select
				Next
				Return cnt
			Catch ex As Exception
				' A read failure is shown to the user in a message box, and Nothing is returned.
				MsgBox(ex.Message)
				ret = Nothing
			End Try
		End If

		Return ret
	End Function

	''Gennectから指定された情報を読み込む
	Private Sub InitializeGennectGlobalVariable()
		Dim splitted As String()
		For Each arg In My.Application.CommandLineArgs
			' Prefixes are matched case-sensitively. Each value must split on "::" into exactly
			' two non-empty parts, so "GennectGuid::1234" stores process ID 1234, while a value
			' that itself contains "::" is ignored.
			If arg.StartsWith("GennectGuid::") Then
				'Gennectの場合には"GennectGuid::プロセスID" となる。
				splitted = arg.Split(New String() {"::"}, StringSplitOptions.RemoveEmptyEntries)
				Dim procId As String
				Dim receiverProc As Integer
				If (splitted IsNot Nothing) And (splitted.Length = 2) Then
					procId = splitted(1)
					' A non-numeric ID is skipped, leaving both the receiver ID and the IPC
					' receiver unset.
					If Integer.TryParse(procId, receiverProc) Then

						GennectGlobalVariable.ProcessIdReceiver = receiverProc

						GennectGlobalVariable.IpcGuidReceiver = New BRILAVEL.GENNECT.One.Common.IpcCommunication.Guids.IpcGuidReceiver(
						receiverProc, GennectGlobalVariable.ParentAppFriendlyName)
					End If
				End If

			ElseIf arg.StartsWith("GennectRootDir::") Then
				'Gennectの場合には"GennectRootDir::準備したGennectDataの存在するディレクトリパス" となる。
				splitted = arg.Split(New String() {"::"}, StringSplitOptions.RemoveEmptyEntries)
				If (splitted IsNot Nothing) And (splitted.Length = 2) Then

					GennectGlobalVariable.DataRootDir = splitted(1)

				End If

			ElseIf arg.StartsWith("UiLanguage::") Then
				'「UiLanguage::(JA|IT|EN|ZH-Hans)」
				'対応文字列:
				'日本語（JA）: 日本語 UI
				'英語（EN）: 英語 UI
				'イタリア語（IT）: イタリア語 UI
				'中国語（zh-Hans）: 中国語 UI
				'補足：
				'- 引数が渡されない場合、もしくは読み取り失敗の場合、SmartSite側で設定されている言語のモードで起動します。
				'- GENNECT 本体のUI 言語モードに依存しません。

				splitted = arg.Split(New String() {"::"}, StringSplitOptions.RemoveEmptyEntries)
				If (splitted IsNot Nothing) And (splitted.Length = 2) Then

					GennectGlobalVariable.UiLanguage = splitted(1)

				End If
			End If
		Next


	End Sub

	''言語を指定する
	Private Sub InitializeLanguage()
		' A non-empty UiLanguage from the arguments overrides the saved setting.
		Dim lang As String = Settings.Default.Language
		If Not (String.IsNullOrEmpty(GennectGlobalVariable.UiLanguage)) Then
			lang = GennectGlobalVariable.UiLanguage
		End If

		' Codes are matched in upper case, so "zh-Hans" becomes "ZH-HANS" and maps to "zh-CN".
		' Anything unrecognised maps to "en-US".
		Select Case lang.ToUpper()
			Case "EN"
				lang = "en-US"
			Case "JA"
				lang = "ja-JP"
			Case "IT"
				lang = "it-IT"
			Case "ZH-HANS"
				lang = "zh-CN"
			Case Else
				lang = "en-US"
		End Select

		' Formatting culture follows Japanese only for ja-JP. Every other language formats with
		' Settings.Default.DefaultLanguage, while the UI culture always follows lang.
		If lang = "ja-JP" Then
			System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(lang)
		Else
			System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(Settings.Default.DefaultLanguage)
		End If
		System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(lang)
		' The mapped culture name, such as "en-US", is written back to the setting, not the short
		' code that was read.
		Settings.Default.Language = lang
	End Sub

End Module
