' Lets the user choose an output CSV path and one of four modes, then runs a module-list export
' through ClassExport. The constructor builds and localizes the form, defaults the path to
' config.csv under ModuleSystem.DataPath, and keeps the system manager that each export hands to a
' new ClassExport. The browse button derives the save dialog's starting folder and file from the
' text box. The output button maps the checked radio button to a mode number and disables the
' controls while the export runs.
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject

Friend Class FormExport
#Region "変数"
	Private SystemManager As ClassSystemManager
#End Region

#Region "コンストラクタ"
	Public Sub New(ByVal a_SystemManager As ClassSystemManager)
		Call ModuleFormTool.AutoScaleModeSetting(Me)
		Call InitializeComponent()
		Call ModuleFormTool.DefaultFontSetting(Me)
		' Runs after InitializeComponent because it sets text on the controls that call creates.
		Call InitResources()
		Me.txtFileName.Text = IO.Path.Combine(ModuleSystem.DataPath, "config.csv")
		Me.SystemManager = a_SystemManager
	End Sub
#End Region

#Region "コントロールイベント"
	''' <summary>
	''' ファイル参照
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub cmdRef_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRef.Click

		'SaveFileダイアログを変数宣言する
		Dim Dlg As New SaveFileDialog()

		Const DefPath As String = ""
		Const DefFile As String = ""

		Dim strDefPath As String = DefPath
		Dim strDefFile As String = DefFile

		With Dlg
			'CSVファイル形式を選択
			.Filter = My.Resources.FormExport_Res.Res_Filter
			'ヘルプは表示しない
			.ShowHelp = False
			'ダイアログのタイトル
			.Title = My.Resources.FormExport_Res.Res_FilterTitle
			.AddExtension = True
			.CheckFileExists = False
			.CheckPathExists = True

			'.Pathを分割
			strDefPath = ModuleSystem.DataPath
			strDefFile = "config.csv"
			' "\\srv\share\a.csv" splits into "", "", "srv", "share", "a.csv", so the folder
			' becomes "\\srv\share\". "C:\data\a.csv" gives "C:\data\". Any other shape keeps
			' DataPath and config.csv.
			Dim strPath() As String = Split(txtFileName.Text, "\")

			Try
				Dim i As Integer
				' And evaluates every operand, so a value without a backslash has no strPath(1),
				' and the Catch branch handles it.
				If UBound(strPath) > 2 And strPath(0) = "" And strPath(1) = "" Then
					'UNCパス対応
					strDefPath = "\\"
					For i = 2 To UBound(strPath) - 1
						strDefPath = strDefPath & strPath(i) & "\"
					Next i
					' FileName receives the whole text box value, not only its last segment.
					strDefFile = txtFileName.Text
				ElseIf strPath(0) <> "" Then
					'ドライブ指定の場合
					strDefPath = ""
					For i = 0 To UBound(strPath) - 1
						strDefPath = strDefPath & strPath(i) & "\"
					Next i
					strDefFile = txtFileName.Text
				End If
				'ファイル名を直接入れた場合
				.InitialDirectory = strDefPath
				.FileName = strDefFile
				If (.ShowDialog() = DialogResult.OK) Then
					txtFileName.Text = .FileName
				End If
			Catch ex As Exception
				' Any failure above falls back to the default folder and file and still shows the
				' dialog.
				.InitialDirectory = ModuleSystem.DataPath
				.FileName = "config.csv"
				If (.ShowDialog() = DialogResult.OK) Then
					txtFileName.Text = .FileName
				End If
			End Try

		End With
		'ダイアログを解放
		Dlg.Dispose()

	End Sub

	''' <summary>
	''' 画面を閉じる
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click

		'閉じる
		Me.Close()

	End Sub

	''' <summary>
	''' 出力実行
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub cmdOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOut.Click

		Dim exExport As New ClassExport(Me.SystemManager)

		Dim CtrlC As Control
		Dim intRec As Integer = -1

		' RadMode1 to RadMode4 map to 0 to 3. The loop stops at the first checked radio button.
		' With none checked, or a different checked radio button, the mode stays -1.
		For Each CtrlC In Me.GroupBox1.Controls
			'セットされているコントロールを判定
			If TypeOf CtrlC Is RadioButton Then
				If CType(CtrlC, RadioButton).Checked = True Then
					Select Case CtrlC.Name
						Case RadMode1.Name
							intRec = 0
							Exit For
						Case RadMode2.Name
							intRec = 1
							Exit For
						Case RadMode3.Name
							intRec = 2
							Exit For
						Case RadMode4.Name
							intRec = 3
							Exit For
						Case Else
							intRec = -1
					End Select
					Exit For
				End If
			End If
		Next CtrlC

		'画面入力不可
		Call ControlEnabled(False)
		exExport.ExportModuleList(Me.txtFileName.Text, intRec)
		'画面入力可
		Call ControlEnabled(True)
		exExport.Dispose()

	End Sub
#End Region

#Region "private メソッド"
#Region "コントロール有効無効化"
	''' <summary>
	''' Walks only the form's direct children. Controls inside GroupBox1 follow the group box's
	''' state.
	''' </summary>
	Private Sub ControlEnabled(ByVal blnEnable As Boolean)
		Dim C As Control
		' コントロールのEnable設定
		For Each C In Me.Controls
			C.Enabled = blnEnable
		Next C
	End Sub
#End Region

#Region "リソース"
	Private Sub InitResources()
		Me.Label1.Text = My.Resources.FormExport_Res.Res_ModListCsvOut
		Me.Label2.Text = My.Resources.FormExport_Res.Res_IDCommentMemberID
		Me.GroupBox1.Text = My.Resources.FormExport_Res.Res_ModeSet
		Me.RadMode1.Text = My.Resources.FormExport_Res.Res_CurSet
		Me.RadMode2.Text = My.Resources.FormExport_Res.Res_InstOut
		Me.RadMode3.Text = My.Resources.FormExport_Res.Res_AveOut
		Me.RadMode4.Text = My.Resources.FormExport_Res.Res_InstAveOut

		Me.Label3.Text = My.Resources.FormExport_Res.Res_OutFile
		Me.cmdRef.Text = My.Resources.FormExport_Res.Res_Ref
		Me.cmdOut.Text = My.Resources.FormExport_Res.Res_Out
		Me.cmdClose.Text = My.Resources.FormExport_Res.Res_Close
		Me.Text = My.Resources.FormExport_Res.Res_Title
	End Sub
#End Region
#End Region

End Class
