' Runs the lifecycle of the main MDI window. On load it restores the saved window placement and
' builds the module list with its child windows while a splash is shown. On first show it runs the
' demand option setup and may start monitoring. Closing asks for confirmation, stops monitoring,
' saves the window and full-screen state, hides the forms and reserves a shutdown on the system
' manager. ShutDownFunc is the shared callback for closing, switching and restoring lists: it
' tears down the child windows and the system manager, then either disposes the form or reloads
' the list held in NewListName.
Imports Brilavel.SmartSite.Lib.ModuleSystem
Imports Brilavel.SmartSite.LibLayout
Imports MonitoringLibrary.XController
Imports MonitoringLibrary.XAccess
Imports Brilavel.SmartSite.MainObject

Imports GENNECTXHelper
Imports BRILAVEL.GENNECT.One.Common.Service
Imports BRILAVEL.GENNECT.One.Common.IPC
Imports BRILAVEL.GENNECT.One.Common.Model
Imports BRILAVEL.GENNECT.One.Network
Imports BRILAVEL.GENNECT.CommunicationLib


Partial Public Class FormMDI
	Inherits Form
	Implements IView

	''' <summary>
	''' メインメニューをロードします
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	Private Sub FormMDI_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		' Records whether the saved placement was applied. If it stays False, the window falls
		' back to the full working area of its screen.
		Dim wndSet As Boolean = False
		Dim protectSetting = ModuleAppSetting.FormMDISetting

		If Brilavel.SmartSite.Lib.Module9768Option.IsOptionMaruhan() Then
			ClassLog.OutLog("サンプル社様向けオプション開始", 900)
			' The form is also hidden again in the Shown handler.
			Me.WindowState = FormWindowState.Minimized
			Me.Visible = False
		End If

		If protectSetting.fDataEnabled Then
			Try
				' For a saved maximized or minimized state, the default bounds are set first, so
				' that restoring to Normal later has working-area bounds to return to.
				If protectSetting.WindowState <> FormWindowState.Normal Then
					SetDefaultWindow()
					Me.WindowState = protectSetting.WindowState
					wndSet = True
				Else
					' 通常状態の場合のフォーム設定
					If Screen.GetWorkingArea(Me).Contains(New Rectangle(protectSetting.Location, protectSetting.FormSize)) Then
						' Saved bounds are used only when the whole rectangle lies inside the
						' current working area. For example, a window saved on a monitor that is
						' no longer connected falls back to the default placement.
						Me.Size = protectSetting.FormSize
						Me.Location = protectSetting.Location
						wndSet = True
					End If
					Me.BringToFront()
				End If
			Catch ex As Exception
				' Any exception while reading the saved placement falls back to the default
				' placement below.
				wndSet = False
			End Try
		End If

		If Not wndSet Then
			SetDefaultWindow()
		End If
		MenuFileExit.Text = String.Format(My.Resources.FormMDI_Res.Res_End, My.Resources.FormMDI_Res.Res_Dashboard)

		If Brilavel.SmartSite.Lib.Module9768Option.IsOptionSoltetiaCityEnabled() Then
			CreateMenuForSoltetiaCity()
		End If

		' Puts the record and monitor labels inside the toolbar itself.
		ToolBar1.Controls.Add(LabelRecord)
		ToolBar1.Controls.Add(LabelMonitor)

		' GetMdiClient searches only the direct child controls of the form.
		GetMdiClient(Me).BackColor = SystemColors.Window

		Dim splash As New ClassSplash      ' スプラッシュ表示

		Try
			LoadModuleList(Nothing)

			' フルスクリーン起動機能対応
			' （初期立ち上がり(モジュールリスト作成処理以降)時点で掌握している
			' 画面状態を判断して、フルスクリーンモードを起動する）
			SetBootFullScreen()

		Finally
			' Being in Finally, the splash closes even when loading the module list throws.
			splash.Dispose(Me)
		End Try

	End Sub

	''' <summary>
	''' デフォルトウィンドウ設定
	''' </summary>
	Private Sub SetDefaultWindow()
		Me.Height = Screen.GetWorkingArea(Me).Height
		Me.Width = Screen.GetWorkingArea(Me).Width
		Me.Location = New Point(0, 0)
	End Sub

	Private Sub FormMDI_Shown(sender As Object, e As EventArgs) Handles Me.Shown
		If Brilavel.SmartSite.Lib.Module9768Option.IsOptionMaruhan() Then
			Me.Visible = False
		End If
		Dim NeedMonitor As Integer
		NeedMonitor = 1
		' Runs before the monitor auto-start and may block on modal message boxes and the demand
		' setup dialog.
		StartDemandOption()

		'シミュレーションモードの場合はモニタ開始状態とならないので
		'仕切り直し
		BUTTON_MAP.Visible = False
		BUTTON_MAP.Visible = True

		' Monitoring starts automatically only when the monitor setting has AutoStart on.
		If NeedMonitor AndAlso SystemManager.MonitorSetting.AutoStart Then 'モニタスタート
			ActionMonitor()
		End If
		' Brings the record buttons in line with the system manager's recording state after
		' monitoring may have started.
		SetToolBar(SystemManager.IsRecording)
		Activate()

	End Sub

	''' <summary>
	''' デマンドオプション開始処理
	''' </summary>
	Private Sub StartDemandOption()
		' Folder under Program Files whose config.txt is read below and which is stored as
		' Path9688 once setup is confirmed.
		Dim path9688 As String = System.IO.Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles), "BRILAVEL\Demand Checker3")
		Dim demand2354 As Class2354
		Dim setting_968830 As ClassSSUSetting.StructCheck968830

		If Brilavel.SmartSite.Lib.Module9768Option.IsDemandFuncEnabled Then
			Dim demand9688List As New List(Of ClassComModule)
			' With no communication modules, or none of this module type, nothing is done and the
			' stored setting is kept.
			If SystemManager.GetAllComModule Is Nothing OrElse SystemManager.GetAllComModule.Length = 0 Then


			Else
				'まずDemandOptionの登録後かつ2354が複数あれば選択
				'単なるリストアップ作業
				For i = 0 To SystemManager.GetAllComModule.Length - 1
					' Every module of this type is later converted with CType to Class2354, so
					' they are expected to be of that class.
					If SystemManager.GetAllComModule(i).ModuleType = SysDefine.E_ModuleType.Type_968830_autoNumber Then
						demand9688List.Add(SystemManager.GetAllComModule(i))
					End If
				Next

				If demand9688List.Count = 0 Then
				Else
					setting_968830 = ModuleAppSetting.Setting968830
					' The prompt appears only while Path9688 is unset. Once it is saved below,
					' later starts skip the prompt, even if the dialog was cancelled.
					If setting_968830.Path9688 Is Nothing Then
						If MsgBox("デマンドオプションを使用すると、" & vbNewLine &
								  "9688-30と2354メモリモジュールで2重のデマンド監視が可能になります。" & vbNewLine &
								  "デマンド監視設定を開始しますか？",
								  MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
						Else
							'デマンド監視する2354を読み取る
							'DemandChecker読み込み関数呼び出し
							Dim comID As String = ""
							Dim isAvailableID As Boolean = False
							Dim sContents As New List(Of String)
							' The second line of the file, at index 1, is taken as the COM ID
							' chosen earlier.
							sContents = SysMain.Demand9688FileRead(System.IO.Path.Combine(path9688, "config.txt"))
							If sContents IsNot Nothing Then
								comID = sContents(1)
							End If
							' A single candidate is used directly, without reading or asking for a
							' COM ID.
							If demand9688List.Count = 1 Then
								demand2354 = CType(demand9688List(0), Class2354)

							Else
								' When the file gave an ID, the input prompt is skipped. If that
								' ID then matches no module, the user is sent to the prompt.
								If comID <> "" Then GoTo searchComID
inputComID:
								'comIDの入力など
								comID = InputBox("使用する2354のCOMIDを入力してください", "COMIDの入力")
								' Only digit strings with a value of 89 or less pass. For example,
								' "12" passes, while "90" and "1a" lead to the retry question.
								If Not System.Text.RegularExpressions.Regex.IsMatch(comID, "^[0-9]+$") OrElse
								   CInt(comID) > 89 Then
									'入力が数値かつ89以下でなければ再入力を促す
									If MsgBox("入力内容が正しくありません。" & vbNewLine &
											  "もう一度入力しますか？",
											  MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
										GoTo inputComID
									End If
									MsgBox("デマンド監視設定を中止します")
									Exit Sub
								End If
searchComID:
								' The first module whose ComID equals the entered number is
								' chosen.
								For Each s As Class2354 In demand9688List
									If s.ComID = CInt(comID) Then
										demand2354 = s
										isAvailableID = True
										Exit For
									End If
								Next
								If Not isAvailableID Then
									If MsgBox("該当する2354メモリモジュールはありませんでした" & vbNewLine &
											  "COMIDを入力しますか？",
											  MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
										'一致する2354がなければ再入力を促す
										GoTo inputComID
									End If
									MsgBox("デマンド監視設定を中止します")
									Exit Sub
								End If

							End If
							' The path is saved before the dialog opens, so the setup question
							' does not come back on the next start.
							setting_968830.Path9688 = path9688
							ModuleAppSetting.Setting968830 = setting_968830
							Dim form9688 As New FormDemandOption(demand2354, setting_968830.Path9688)
							' Modal dialog, disposed as soon as it closes.
							form9688.ShowDialog()
							form9688.Dispose()
						End If
					End If
				End If

			End If
		Else
			'デマンドオプション記録無効時、初期設定にリセット
			ModuleAppSetting.Setting968830 = New ClassSSUSetting.StructCheck968830

		End If
	End Sub


	''' <summary>
	''' FormClosingイベント
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	Private Sub FormMDI_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
		' The logout flag is copied and cleared at once, so a later ordinary close is not treated
		' as a logout.
		Dim z_FormClosing_By_Logout As Boolean = fFormClosingByLogout
		fFormClosingByLogout = False

		If InMapEditor() AndAlso e.Cancel Then Exit Sub

		If e.CloseReason = CloseReason.UserClosing Then
			Dim msg As String = Nothing
			If z_FormClosing_By_Logout Then
				msg = My.Resources.FormMDI_Res.Res_QLogout
			Else
				msg = String.Format(My.Resources.FormMDI_Res.Res_EndConfirm, My.Resources.FormMDI_Res.Res_Dashboard)
				' While a function is running, a warning is put in front of the end confirmation.
				If SystemManager.IsExecFunction() Then
					msg = My.Resources.FormMDI_Res.Res_ExecFunction1 & vbNewLine & vbNewLine & String.Format(My.Resources.FormMDI_Res.Res_EndConfirm1, msg)
				End If
			End If
			' No is the default button. Any answer other than Yes cancels the close and leaves
			' everything running.
			If MsgBox(msg, MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2) <> MsgBoxResult.Yes Then e.Cancel = True : Exit Sub
		End If

		' Monitoring is stopped before the window state is saved and the list is closed.
		mMainController.Execute(mMainController.CommandStopMonitor, New Dictionary(Of String, Object), Nothing)
		ExitByWindowsShutDown = (e.CloseReason = CloseReason.WindowsShutDown)

		Dim protectSetting = ModuleAppSetting.FormMDISetting
		protectSetting.fDataEnabled = True
		' Size and location are saved only in Normal state, so a maximized window keeps its last
		' normal bounds in the settings.
		protectSetting.WindowState = Me.WindowState

		' 通常状態の場合はサイズと位置を保存する
		If protectSetting.WindowState = FormWindowState.Normal Then
			protectSetting.FormSize = Me.Size
			protectSetting.Location = Me.Location
		End If

		' リストが存在する場合、フルスクリーン情報を更新する
		If FormMainView IsNot Nothing Then
			' フルスクリーン情報(現在の状態)
			protectSetting.FullScreenState = IsFullScreen
			' フルスクリーン中の場合は、
			' フルスクリーン前の状態を保存する
			If protectSetting.FullScreenState Then
				' In full screen, the state from before full screen is stored instead, so the next
				' start opens as a normal window.
				protectSetting.WindowState = prevFormState
				protectSetting.FormSize = prevFormSize
				protectSetting.Location = prevFormLocation
				If isListVisible Then
					FormMainView.ModuleListVisible = isListVisible
				End If
			End If
		End If

		ModuleAppSetting.FormMDISetting = protectSetting

		If e.CloseReason = CloseReason.UserClosing Then
			' A user close is cancelled here and the form is only hidden. The real teardown
			' happens later in ShutDownFunc, which disposes the form. For other reasons, such as a
			' Windows shutdown, the close goes ahead.
			e.Cancel = True
		End If

		If NotifySSUIcon.Visible Then
			NotifySSUIcon.Visible = False
		End If

		For Each fOwned In Me.OwnedForms
			fOwned.Hide()
		Next

		Me.Hide()

		' True for every reason except a user close, which makes CloseModuleList wait for the
		' shutdown to finish.
		CloseModuleList(e.CloseReason <> CloseReason.UserClosing)


	End Sub

#Region "モジュールリストの作成（消去）"
	''' <summary>
	''' モジュールリストとチャンネルの更新
	''' </summary>
	''' <param name="ListName"></param>
	''' <remarks></remarks>
	Private Sub LoadModuleList(ListName As String, Optional isSwitchModule As Boolean = False)
		' MVCコントローラーの初期化
		mMainController = New MainViewController()
		' Order matters: the main controller comes first, then the logging controller that wraps
		' it. That controller is assigned to RTMainController before its event is hooked and its
		' channels are loaded.
		InitializeMVC()

		' SSUのオリジナルコントローラーの作成
		mController = New RealTimeLoggingMainController(mMainController)

		'MVCコントローラーにSSUコントローラーを設定
		InitializeRTLoggingController(mMainController)
		mMainController.RTMainController = mController

		' SmartSiteオリジナルモジュールリストの作成
		Dim channelSystemManager As New ClassSystemManager(ListName)
		AddHandler mMainController.RTMainController.RemakeModuleSettingNotify, AddressOf UpdateModuleSetting
		' ２回目以降の起動で(起動時処理が呼ばれないケースで)
		' 機器を表すチャンネルを登録、読み込み
		' 起動時処理や「リスト切り替え」で上書きロードされる
		mMainController.RTMainController.LoadInstrumentsChannels(channelSystemManager, mMainController)


		' GENNECT ONEの初期化(LoadConfigureAsync呼び出し)
		'ここでモジュールリスト上にすでに存在する機器が検出されて
		'DeviceAddedイベントが発生
		InitializeGennectIpcService()


		' Created after device initialization. Its measurement modules receive the model and
		' serial names below.
		SystemManager = SysMain.CreateSystemManager(ListName)

		' 各モジュールにモデル型式、製造番号名を併記するためGennectOneからモデル/製造番号を取得し保存
		' 登録順がバラバラだったらマズイので（何故か順序が整形されて返ってくる）一度ソートしておく。
		Dim unsort As ClassMeasModule() = (SystemManager.GetAllMeasModule())
		' Sorting by ComID makes index i of the LAN repository match the i-th module. For example,
		' modules with ComIDs 3, 1, 2 become 1, 2, 3, so repository entry 0 names ComID 1.
		Dim measModules As ClassMeasModule() = If(unsort Is Nothing, Nothing, unsort.OrderBy(Function(mo) mo.ComID).ToArray())

		' Names are set only when both the module list and the LAN repository exist.
		Dim isComplete As Boolean = True
		If measModules Is Nothing Then
			isComplete = False
		End If
		If mMainController.Model.RepositoryInterface.LanRepository Is Nothing Then
			isComplete = False
		End If

		If isComplete Then
			For i = 0 To mMainController.Model.RepositoryInterface.LanRepository.Count - 1
				' Empty repository entries are skipped, and entries past the last module are
				' ignored.
				If Not mMainController.Model.RepositoryInterface.LanRepository(i).IsEmpty AndAlso
					i < measModules.Length Then
					ModuleHelper.SetModelName(
						measModules(i),
						mMainController.Model.RepositoryInterface.LanRepository(i).Instrument)
					ModuleHelper.SetSerialName(
						measModules(i),
						mMainController.Model.RepositoryInterface.LanRepository(i).Serial)
				End If
			Next
		End If

		' 読み込んだアラームリストからモニタパラメータの更新
		InitMonitor()

		' On a list switch, the child windows open on the top layout view.
		OpenChildWindow(isSwitchModule)


		CreateModuleListMenu()
		SetVisibleDependentUponManageMode()

		' Re-enables the controls and status timer that ShutDownFunc turns off during a list
		' switch.
		AllControlDisable = False
		StatusTimerEnabled = True

		' The UI starts in the monitoring-stopped state.
		MonitorStopped(Nothing)

		' システム管理者モード時に、
		' 「前回ログイン時に、管理画面でアラーム一覧、アラーム集約一覧を切り替えた」
		' 状態を引き継いでログインする。
		If SystemManager.IsIntAlarmWatchMode Then
			' The setting is copied, changed and assigned back as a whole.
			Dim z_HighLevel As ClassSSUSetting.StructHighLevelSetting = ModuleAppSetting.HighLevelSetting
			z_HighLevel.fDispIntAlarmWatch = True
			ModuleAppSetting.HighLevelSetting = z_HighLevel
		End If

		' After the combine table is built, a deep copy is kept in BeforeCombineTable, so later
		' edits to the live table do not change that snapshot.
		MakeCombineTable()
		'SSUの上位・下位・結合グローバルテーブル
		BeforeCombineTable = ModuleHelper.DeepClone(Of SSUCombine)(mController.GENNECTXSSU_Combine)

	End Sub
	''' <summary>
	''' モジュールリストの削除
	''' </summary>
	''' <param name="ListName"></param>
	''' <remarks></remarks>
	Public Sub DeleteModuleList(ListName As String)

		SystemManager.RemoveConfiguration(ListName, True)
		' The menu is rebuilt so the deleted list no longer appears.
		CreateModuleListMenu()

	End Sub
	''' <summary>
	''' モジュールリストを閉じる
	''' </summary>
	''' <param name="fShutDownByExtApp"></param>
	''' <remarks></remarks>
	Private Sub CloseModuleList(fShutDownByExtApp As Boolean)
		' With no new list name, ShutDownFunc disposes the form instead of loading another list.
		NewListName = Nothing
		SystemManager.ReserveShutDown(AddressOf ShutDownFunc)

		If fShutDownByExtApp Then
			'外部APPからのシャットダウン対応時
			'クローズが完全に終了するまでループ
			Do
				' Pumps messages until ShutDownFunc has run and cleared SystemManager.
				System.Windows.Forms.Application.DoEvents()
			Loop Until SystemManager Is Nothing
		End If
	End Sub

	''' <summary>
	''' アラーム集約結果を登録した時のイベントハンドラを追加
	''' </summary>
	''' <remarks></remarks>
	Private Sub AddMonitorEventHandler()
		' Removing the handlers before adding them keeps each one attached once, even after
		' repeated calls. Removing a handler that is not attached has no effect.
		RemoveHandler mController.MeasurementNotify, AddressOf Monitor_QmeasCompleted
		RemoveHandler SystemManager.GetAlarmManager.AlarmOccur, AddressOf AlarmOccured

		AddHandler mController.MeasurementNotify, AddressOf Monitor_QmeasCompleted
		AddHandler SystemManager.GetAlarmManager.AlarmOccur, AddressOf AlarmOccured
	End Sub

	''' <summary>
	''' アラーム集約結果を登録した時のイベントハンドラを削除
	''' </summary>
	''' <remarks></remarks>
	Private Sub RemoveMonitorEventHandler()
		RemoveHandler mController.MeasurementNotify, AddressOf Monitor_QmeasCompleted
		RemoveHandler SystemManager.GetAlarmManager.AlarmOccur, AddressOf AlarmOccured
	End Sub

	''' <summary>
	''' リストスワップ対応の復元処理
	''' </summary>
	''' <remarks></remarks>
	Private Sub RestoreFunc()
		' Shows a success or failure message depending on whether the copy from Source to Target
		' succeeded.
		If ClassSystemManager.CopyList(Source, Target, True) Then
			MsgBox(My.Resources.FormMDI_Res.Res_RestoreOK)
		Else
			MsgBox(My.Resources.FormMDI_Res.Res_RestoreNG, MsgBoxStyle.Exclamation)
		End If
	End Sub

	''' <summary>
	''' リストスワップ後の処理
	''' </summary>
	''' <param name="NewList">これから起動するリスト</param>
	''' <remarks></remarks>
	Friend Sub RestoreModuleList(NewList As String, aFunc As Delegate_ArgumentIsNothing)
		' The callback runs inside ShutDownFunc after the old list is shut down and before the new
		' list is loaded.
		Func = aFunc
		NewListName = NewList
		SystemManager.ReserveShutDown(AddressOf ShutDownFunc)
	End Sub

	Public Sub ChangeModuleList(NewList As String)
		NewListName = NewList
		' Same shutdown-and-reload path as RestoreModuleList, but with no callback.
		SystemManager.ReserveShutDown(AddressOf ShutDownFunc)
	End Sub


	''' <summary>
	''' シャットダウン
	''' </summary>
	''' <remarks></remarks>
	Private Sub ShutDownFunc()

		' The wait cursor stays on through teardown and reload, and is cleared in both branches
		' below.
		Application.UseWaitCursor = True

		' While the map editor is open, the child windows are not closed or saved here.
		If Not InMapEditor() Then
			StatusTimerEnabled = False

			AllControlDisable = True
			CloseChildWindow()

		End If
		SystemManager.ShutDown()
		' Clearing SystemManager ends the wait loop in CloseModuleList.
		SystemManager = Nothing

		If Func IsNot Nothing Then
			' The callback runs once and is then cleared, so a later shutdown does not repeat it.
			Func()
			Func = Nothing
		End If

		If NewListName Is Nothing Then
			' Without a new list name the form is disposed. Otherwise the list is reloaded as a
			' switch and ModuleListChanged is raised.
			MyBase.Dispose()
			Application.UseWaitCursor = False
		Else
			LoadModuleList(NewListName, True)
			Application.UseWaitCursor = False
			RaiseEvent ModuleListChanged(Me)
		End If

	End Sub

	''' <summary>
	''' 子ウィンドウを開く
	''' </summary>
	''' <remarks></remarks>
	Private Sub OpenChildWindow(Optional isSwitchModule As Boolean = False)

		'Paramユーティリティの時から由来の部分
		'各オプションの時の挙動と整合性を取るため
		'最初はManagerをつくったあと、LoadLayoutで開く、なのでManager生成後すぐにLoadが走る。 
		LayoutManager = New ClassLayoutManager(SystemManager)


		If isSwitchModule Then
			' On a switch, the stored current layout is reset to the top view and saved. The Load
			' further down then reads that name, so the top layout opens.
			LayoutManager.CurrentLayout = ClassCurrentLayout.Load()
			LayoutManager.CurrentLayout.CurrentLayoutName = ClassLayoutManager.TOP_LAYOUT_VIEW
			LayoutManager.CurrentLayout.Save()
		End If

		' Hooked before LoadLayout at the end of this method, so that first load raises the event
		' to this form.
		AddHandler LayoutManager.LoadLayoutEvent, AddressOf LayoutManager_LoadLayoutEvent

		FormMainView = New FormModuleList(SystemManager, LayoutManager)

		' The system manager draws into controls owned by the module list form. CloseChildWindow
		' clears these references.
		SystemManager.LayoutOwnerControl = FormMainView.GetLayoutOwnerControl
		SystemManager.LayoutPictureBox = FormMainView.GetLayoutPictureBox

		SystemManager.EntryRefresher(AddressOf RefreshDisplay)

		FormMainView.Show()

		fMonitorList = New FormMonitorList(SystemManager)
		' Owned forms are covered by the OwnedForms loops on closing and teardown.
		fMonitorList.Owner = Me ' Me.Show から移動
		AddHandler fMonitorList.VisibleChanged, AddressOf MonitorList_VisibleChanged

		frmAlarmList = New FormAlarmList(SystemManager.GetAlarmManager, SystemManager, 0)
		'Paramでは Me.Show が無い
		frmAlarmList.Owner = Me ' Me.Show から移動

		frmWaveList = New FormWaveList(SystemManager.GetAlarmManager, SystemManager)  '波形一覧の設定
		'Paramでは Me.Show が無い
		frmWaveList.Owner = Me ' Me.Show から移動


		LayoutManager.CurrentLayout = ClassCurrentLayout.Load()


		' 初回起動時のデフォルトレイアウトファイルの自動作成処理
		If Not System.IO.File.Exists(SystemManager.GetLayoutSettingPath(True) & "DEFAULT_LAYOUT_TEMPLATE.xml") Then
			' On first use, missing layout files are written from the current layout: the default
			' template here, then the top view and the current layout name. This way the
			' LoadLayout call below finds a file for the current name.
			Dim layoutSave As ClassLayoutSave = New ClassLayoutSave
			LayoutManager.ToClassLayoutSave(layoutSave, False)
			ObjectSerialize(SystemManager.GetLayoutSettingPath(True) & "DEFAULT_LAYOUT_TEMPLATE.xml", layoutSave, True)
		End If

		If Not System.IO.File.Exists(SystemManager.GetLayoutSettingPath(True) & ClassLayoutManager.TOP_LAYOUT_VIEW & ".xml") Then
			Dim layoutSave As ClassLayoutSave = New ClassLayoutSave
			LayoutManager.ToClassLayoutSave(layoutSave, False)
			ObjectSerialize(SystemManager.GetLayoutSettingPath(True) & ClassLayoutManager.TOP_LAYOUT_VIEW & ".xml", layoutSave, True)
		End If

		If Not System.IO.File.Exists(SystemManager.GetLayoutSettingPath(True) & LayoutManager.CurrentLayout.CurrentLayoutName & ".xml") Then
			Dim layoutSave As ClassLayoutSave = New ClassLayoutSave
			LayoutManager.ToClassLayoutSave(layoutSave, False)
			ObjectSerialize(SystemManager.GetLayoutSettingPath(True) & LayoutManager.CurrentLayout.CurrentLayoutName & ".xml", layoutSave, True)
		End If

		LayoutManager.LoadLayout(LayoutManager.CurrentLayout.CurrentLayoutName, False)

	End Sub
	''' <summary>
	''' 子ウィンドウを閉じる
	''' </summary>
	''' <remarks></remarks>
	Private Sub CloseChildWindow()

		' The layout is saved before the manager is closed and released.
		LayoutManager.CurrentLayout.Save()
		LayoutManager.SaveLayout(LayoutManager.CurrentLayout.CurrentLayoutName, True, False, False)
		LayoutManager.Close()
		LayoutManager = Nothing

		' Each list form is disposed only if it exists, and is then cleared so a later teardown
		' skips it.
		If fMonitorList IsNot Nothing Then
			fMonitorList.Dispose()
			fMonitorList = Nothing
		End If

		If frmAlarmList IsNot Nothing Then
			frmAlarmList.Dispose()
			frmAlarmList = Nothing
		End If

		If frmWaveList IsNot Nothing Then
			frmWaveList.Dispose()
			frmWaveList = Nothing
		End If

		DisposeDebugWindow()

		For Each fOwned In Me.OwnedForms
			' Closes any owned forms still open, such as ones opened later by the user.
			fOwned.Close()
		Next

		FormMainView.Dispose()
		FormMainView = Nothing

		SystemManager.LayoutOwnerControl = Nothing
		SystemManager.LayoutPictureBox = Nothing

	End Sub

#End Region

	''' <summary>
	''' タブ等のMdiClientを取得します
	''' </summary>
	''' <remarks></remarks>
	Private Function GetMdiClient(f As Form) As System.Windows.Forms.MdiClient
		' Returns the first MdiClient among the direct child controls, or Nothing if the form has
		' none.
		For Each ctl As Control In f.Controls
			If TypeOf ctl Is MdiClient Then
				Return DirectCast(ctl, MdiClient)
			End If
		Next
		Return Nothing
	End Function
	Public Function GetMdiClient() As System.Windows.Forms.MdiClient
		Return GetMdiClient(Me)
	End Function

	Private Sub FormMDI_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
		If InMapEditor() Then Exit Sub
		If AllControlDisable Then Exit Sub


		' Keys F1 to F8 go to the layout manager by key name, for example "F3".
		If Not (LayoutManager Is Nothing) AndAlso (e.KeyCode >= Keys.F1 And e.KeyCode <= Keys.F8) Then LayoutManager.ShortKeyPress(e.KeyCode.ToString)

		If Not Brilavel.SmartSite.Lib.Module9768Option.IsOptionMatsushitaMultiTestEnabled Then
			' Escape leaves full screen unless the option disables it.
			If e.KeyCode = Keys.Escape AndAlso IsFullScreen Then
				DisplayFullScreen(False)
			End If
		End If

	End Sub

	Public Function GetLayoutManager() As ClassLayoutManager
		Return LayoutManager
	End Function

	Private Function InMapEditor() As Boolean
		Return SystemManager.InMapEditor
	End Function

	Public Function GetLayoutForm() As FormModuleList
		Return FormMainView
	End Function

	Public Function GetLayoutOwnerControl() As ScrollableControl
		Return FormMainView.GetLayoutOwnerControl
	End Function

	Public Function GetLayoutPictureBox() As PictureBox
		Return FormMainView.GetLayoutPictureBox
	End Function

	''' <summary>
	''' ウィンドウのタイトル表示を更新するメソッド
	''' </summary>
	''' <remarks></remarks>
	Public Sub RefreshDisplay()
		SetAllControlProperty()
	End Sub

	''' <summary>
	''' データコレクトを実行します（実行できるとき、実行したときTrue）
	''' </summary>
	''' <remarks></remarks>
	Public Function RoundCollection(a_CompletedCallBack As DelegateCompletedCallBack, fBlockCollect As Boolean) As Boolean
		Dim mRmanager As ClassRecordManager = SystemManager.GetRecordManager()
		' The callback is stored and the handler is attached before collecting, so the completion
		' is not missed. If DataCollect refuses, the handler is detached and False is returned.
		CompletedCallBack = a_CompletedCallBack
		AddHandler mRmanager.CollectCompleted, AddressOf DataCollectCompleted
		If mRmanager.DataCollect(fBlockCollect) Then
			Return True
		Else
			RemoveHandler mRmanager.CollectCompleted, AddressOf DataCollectCompleted
			Return False
		End If
	End Function

	Private Sub DataCollectCompleted(sender As ClassRecordManager)
		' The handler detaches itself, so each collection calls the callback once.
		RemoveHandler sender.CollectCompleted, AddressOf DataCollectCompleted
		CompletedCallBack(sender.IsRecording)
	End Sub

	Private Sub SetAllControlProperty()
		' Every menu and toolbar button follows m_AllControlDisable. Some buttons have extra
		' conditions below.
		Dim fEnabled As Boolean = Not m_AllControlDisable

		For Each ms As MenuItem In MainMenu1.MenuItems
			ms.Enabled = fEnabled
		Next

		Me.SuspendLayout()
		ToolBar1.SuspendLayout()

		' ウィンドウタイトルの設定
		Me.Text = My.Resources.FormMDI_Res.Res_Dashboard & " - [" & SystemManager.GetConfigurationName & "]"

		' LAN/WANの表示
		If Not InMapEditor() AndAlso
				SystemManager.UseLanWan Then
			Dim aModeName() As String = {My.Resources.FormMDI_Res.Res_WAN, My.Resources.FormMDI_Res.Res_LAN}
			' The index is CInt(WanMode) + 1, so a value that converts to -1 shows WAN and one
			' that converts to 0 shows LAN. A Boolean True converts to -1.
			Me.Text &= " - [" & aModeName(CInt(SystemManager.WanMode) + 1) & "]"
		End If

		' Simulation の表示
		If SIMULATION Then
			Me.Text &= My.Resources.FormMDI_Res.Res_Simulation
		End If

		For Each bt As ToolBarButton In ToolBar1.Buttons
			If bt Is BUTTON_MAP OrElse bt Is BUTTON_CHECK Then
				' The map and check buttons are also disabled while monitoring.
				bt.Enabled = fEnabled AndAlso Not SystemManager.IsMonitoring
			Else
				bt.Enabled = fEnabled
			End If
		Next

		' 記録ボタンの設定
		Dim mRmanager As ClassRecordManager = SystemManager.GetRecordManager
		Dim fRecording As Boolean = mRmanager.IsRecording

		SetToolBar(fRecording)
		' The collect and auto-collect buttons are enabled only while recording.
		ToolBar1.Buttons("BUTTON_COLLECT").Enabled = fRecording And fEnabled

		' 自動コレクトボタンの設定
		Dim bt1 As ToolBarButton = ToolBar1.Buttons("BUTTON_AUTO")
		bt1.Pushed = mRmanager.AutoCollect
		bt1.Enabled = fRecording And fEnabled
		' 次回コレクト時刻の設定
		DispNextAutoCollect(mRmanager)

		'記録一覧ボタンの設定
		Me.WaveButtonVisibleControl()

		' Toggle buttons mirror the visibility of the module list and the monitor list.
		ToolBar1.Buttons("BUTTON_LIST").Pushed = FormMainView.ModuleListVisible
		BUTTON_MONLIST.Pushed = fMonitorList.Visible

		ToolBar1.ResumeLayout()
		Me.ResumeLayout()

	End Sub

End Class
