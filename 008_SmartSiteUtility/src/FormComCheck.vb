' A dialog that lets the user pick communication modules from a copy of the route tree, run a
' module-list check on them, and see one combined result message. The constructor receives the
' system manager, Load builds the ClassFuncCheck object and the tree, and Cmd_Check_Click collects
' the checked nodes, starts the check, disables the inputs and opens a progress form. When the
' check object raises CheckCompleted, the flags of all modules are merged into a message and the
' inputs are enabled again. ModuleListCheckObject lives from Load to FormClosed, while MsgForm is
' replaced on every run.
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject

Friend Class FormComCheck
	Inherits System.Windows.Forms.Form
	Private Const SHORT_HEIGHT As Integer = 248

	Private Const LONG_HEIGHT As Integer = 585

	''' <summary>
	''' Supplied by the constructor; it provides the driver count, the route tree, the module list
	''' and the call that starts the check.
	''' </summary>
	Private SystemManager As ClassSystemManager

	''' <summary>
	''' Created in Load and disposed in FormClosed, so FormClosed depends on Load having run.
	''' </summary>
	Private ModuleListCheckObject As ClassFuncCheck

	''' <summary>
	''' Progress window of the current or last run; set back to Nothing when the user closes it.
	''' </summary>
	Private MsgForm As FormCheckMsg

	Public Sub New(ByVal a_SystemManager As ClassSystemManager)
		MyBase.New()

		'このコールは Windows フォーム デザイナで必要です。
		ModuleFormTool.AutoScaleModeSetting(Me)
		InitializeComponent()
		ModuleFormTool.DefaultFontSetting(Me)

		InitResources()

		SystemManager = a_SystemManager
	End Sub

	Private Sub FormComCheck_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Me.Text = My.Resources.FormComCheck_Res.Res_Confirm
		ModuleListCheckObject = New ClassFuncCheck(SystemManager)

		' With HQ off the PC setting is preselected and both option frames stay usable unless
		' recording; with HQ on the module setting is forced and both frames are locked. In both
		' cases ChkAdd starts unchecked while recording.
		If (Module9768Option.IsOptionHQEnabled() = False) Then
			Me.OpnPcSetting.Checked = True
			Me.ChkDelete.Checked = False
			Me.ChkAdd.Checked = Not SystemManager.IsRecording()

			Me.Frame1.Enabled = Not SystemManager.IsRecording()
			Me.Frame2.Enabled = Not SystemManager.IsRecording()
		Else
			'HQ=ON時は、変更無しから、モジュールの設定を使用する。
			Me.ChkAdd.Checked = Not SystemManager.IsRecording()
			Me.ChkDelete.Checked = False
			Me.OpnPcSetting.Checked = False
			Me.OpnModuleSetting.Checked = True

			Me.Frame1.Enabled = False
			Me.Frame2.Enabled = False
		End If

		Call InitDetailTreeView()
	End Sub

	Private Sub FormComCheck_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		ModuleListCheckObject.Dispose()
		If MsgForm Is Nothing = False Then
			MsgForm.Dispose()
		End If
	End Sub

	Private Sub Cmd_End_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_End.Click
		Me.Close()
	End Sub

	Private Sub Cmd_Check_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Check.Click
		' With no communication driver there is nothing to check, so the form shows a message and
		' starts nothing.
		If SystemManager.GetDriverManager().GetCommDriverCount = 0 Then
			'通信モジュールが設定されていない。
			ModuleSystem.AppMsgBox(My.Resources.FormComCheck_Res.Res_CmdCheckError, MsgBoxStyle.OkOnly)
			Return
		End If
		'実行する通信モジュールリストを作成する
		Dim lExecModule As List(Of ClassComModule) = Me.GetExecComModule()

		If lExecModule.Count = 0 Then
			'ノードにチェックが入っていない
			ModuleSystem.AppMsgBox(My.Resources.FormComCheck_Res.Res_NothingExecModule, MsgBoxStyle.OkOnly)
			Return
		End If

		' Start gets the add, delete and PC-setting choices plus the chosen modules; if it returns
		' False the inputs stay enabled and no progress form opens.
		If ModuleListCheckObject.Start(ChkAdd.Checked, ChkDelete.Checked, OpnPcSetting.Checked, lExecModule) = False Then
			'失敗
			Return
		End If

		' Inputs stay disabled until ModuleListCheckObject_CheckCompleted turns them back on.
		Call Me.InputObjectEnabled(False)

		' The handler is removed before the old form is disposed, so the old form no longer
		' reaches MsgForm_FormClosed.
		If MsgForm Is Nothing = False Then
			RemoveHandler MsgForm.FormClosed, AddressOf MsgForm_FormClosed
			MsgForm.Dispose()
		End If

		MsgForm = New FormCheckMsg(lExecModule.ToArray, Nothing, True)
		AddHandler MsgForm.FormClosed, AddressOf MsgForm_FormClosed		'チェック中にフォーム強制クローズされた場合のため
		MsgForm.Show()

		SystemManager.StartComCheck(ModuleListCheckObject)

		' The handler is removed again on completion, so each run attaches it exactly once.
		AddHandler ModuleListCheckObject.CheckCompleted, AddressOf ModuleListCheckObject_CheckCompleted
	End Sub

	Private Sub MsgForm_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs)
		' Clearing the field keeps FormClosed and the next check from disposing a form the user
		' already closed.
		RemoveHandler MsgForm.FormClosed, AddressOf MsgForm_FormClosed
		MsgForm = Nothing
	End Sub

	Private Sub ModuleListCheckObject_CheckCompleted(ByVal sender As ClassFuncCheck)
		Dim Result As ClassComModule.EnumModuleListCheckResult
		Dim ListCheckTotalResult As ClassComModule.EnumModuleListCheckResult
		Dim Msg As String
		Dim Style As MsgBoxStyle

		RemoveHandler ModuleListCheckObject.CheckCompleted, AddressOf ModuleListCheckObject_CheckCompleted

		' Each module's result is a set of bit flags, and all modules are ORed together, not only
		' the checked ones. For example, if A reports Found and B reports NotFound,
		' the message lists both errors once each.
		ListCheckTotalResult = 0
		For Each ComModule As ClassComModule In Me.SystemManager.GetAllComModule
			Result = ComModule.GetModuleListCheckResult()
			ListCheckTotalResult = ListCheckTotalResult Or Result
		Next

		Msg = My.Resources.FormComCheck_Res.Res_ModuleListCheck1
		Style = MsgBoxStyle.OkOnly

		' Clear means no flag is set. Otherwise each set flag adds one line; e.g. NotFound Or
		' Refresh gives ModuleListCheck1, 2, two blank lines, 3, then the Error1 and Error3 lines,
		' with the Information icon.
		If ListCheckTotalResult <> ClassComModule.EnumModuleListCheckResult.Clear Then
			Style = Style Or _
				MsgBoxStyle.Information

			Msg = Msg & My.Resources.FormComCheck_Res.Res_ModuleListCheck2 & vbCrLf & vbCrLf & My.Resources.FormComCheck_Res.Res_ModuleListCheck3

			If (ListCheckTotalResult And ClassComModule.EnumModuleListCheckResult.NotFound) Then
				Msg = Msg & vbCrLf & My.Resources.FormComCheck_Res.Res_ModuleListCheckError1
			End If
			If (ListCheckTotalResult And ClassComModule.EnumModuleListCheckResult.Found) Then
				Msg = Msg & vbCrLf & My.Resources.FormComCheck_Res.Res_ModuleListCheckError2
			End If
			If (ListCheckTotalResult And ClassComModule.EnumModuleListCheckResult.Refresh) Then
				Msg = Msg & vbCrLf & My.Resources.FormComCheck_Res.Res_ModuleListCheckError3
			End If
			If (ListCheckTotalResult And ClassComModule.EnumModuleListCheckResult.CommError) Then
				Msg = Msg & vbCrLf & My.Resources.FormComCheck_Res.Res_ModuleListCheckError4
			End If
		End If

		'計測モジュールのチェック終了
		ModuleSystem.AppMsgBox(Msg, Style)

		' Re-enables what Cmd_Check_Click disabled, whatever the result.
		Me.InputObjectEnabled(True)
	End Sub

	Private Sub InputObjectEnabled(ByVal f As Boolean)
		Me.FrameNorm.Enabled = f
		Me.PanelDetail.Enabled = f
	End Sub

	Private Sub InitDetailTreeView()
		With TreeView1
			.BeginUpdate()	'再描画の抑止
			'ツリーノードのリセット
			.Nodes.Clear()

			' The route tree is cloned, so checking boxes here leaves the system manager's tree
			' unchanged. Only top-level nodes whose Tag is a ClassVirtualComModule are skipped;
			' their children are not filtered.
			Dim tn As TreeNode = CType(SystemManager.GetRouteTreeNode().Clone(), TreeNode).FirstNode
			While (tn Is Nothing = False)
				' The next sibling is read before Add, because after Add the node belongs to
				' TreeView1 and NextNode would then walk its nodes instead.
				Dim nxt_tn As TreeNode = tn.NextNode
				If (TypeOf (tn.Tag) Is ClassVirtualComModule) = False Then
					.Nodes.Add(tn)
				End If
				tn = nxt_tn
			End While

			.ExpandAll()
			.EndUpdate()	'再描画の再開
		End With

		' The form opens collapsed to FrameNorm's height with every node checked.
		Me.ClientSize = New System.Drawing.Size(Me.ClientSize.Width, Me.FrameNorm.Height)
		Call Me.AllNodeChecked(True)
	End Sub

	Private Sub AllNodeChecked(ByVal OnOff As Boolean)
		For Each tn As TreeNode In TreeView1.Nodes
			tn.Checked = OnOff
			ChildNodeChecked(tn, OnOff)
		Next
	End Sub

	''' <summary>
	''' Walks every descendant depth-first, so checking a root reaches all levels below it.
	''' </summary>
	Private Sub ChildNodeChecked(ByVal t As TreeNode, ByVal OnOff As Boolean)
		t = t.FirstNode
		While (t Is Nothing = False)
			t.Checked = OnOff
			ChildNodeChecked(t, OnOff)
			t = t.NextNode
		End While
	End Sub

	''' <summary>
	''' Returns the Tag of every checked node at any depth, in pre-order. A checked child counts
	''' even under an unchecked parent, and each Tag is cast to ClassComModule.
	''' </summary>
	Private Function GetExecComModule() As List(Of ClassComModule)
		Dim ans As New List(Of ClassComModule)
		For Each tn As TreeNode In TreeView1.Nodes
			If tn.Checked = True Then
				ans.Add(CType(tn.Tag, ClassComModule))
			End If
			ChildNodeExec(tn, ans)
		Next
		Return ans
	End Function

	Private Sub ChildNodeExec(ByVal t As TreeNode, ByVal l As List(Of ClassComModule))
		t = t.FirstNode
		While (t Is Nothing = False)
			If t.Checked = True Then
				l.Add(CType(t.Tag, ClassComModule))
			End If
			ChildNodeExec(t, l)
			t = t.NextNode
		End While
	End Sub

	Private Sub ButtonCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCheck.Click
		Call Me.AllNodeChecked(True)
	End Sub

	Private Sub ButtonClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClear.Click
		Call Me.AllNodeChecked(False)
	End Sub

	Private Sub ButtonDetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDetail.Click
		' Static keeps the value between clicks; it starts False, so the first click shows the
		' tree and grows the form down to the bottom of PanelDetail.
		Static hide As Boolean
		hide = Not hide

		Me.TreeView1.Visible = hide
		If hide Then
			Me.ClientSize = New System.Drawing.Size(Me.ClientSize.Width, Me.PanelDetail.Top + Me.PanelDetail.Height)
			Me.ButtonDetail.Text = My.Resources.FormComCheck_Res.Res_HideDetail
		Else
			Me.ClientSize = New System.Drawing.Size(Me.ClientSize.Width, Me.FrameNorm.Height)
			Me.ButtonDetail.Text = My.Resources.FormComCheck_Res.Res_DispDetail
		End If
	End Sub

	Private Sub InitResources()

		Me.ChkAdd.Text = My.Resources.FormComCheck_Res.Res_AddNote
		Me.ChkDelete.Text = My.Resources.FormComCheck_Res.Res_DeleteNote
		Me.Cmd_Check.Text = My.Resources.FormComCheck_Res.Res_Check
		Me.Frame1.Text = My.Resources.FormComCheck_Res.Res_ModuleCheck
		Me.Frame2.Text = My.Resources.FormComCheck_Res.Res_DefSetting
		Me.OpnPcSetting.Text = My.Resources.FormComCheck_Res.Res_PcSetting
		Me.OpnModuleSetting.Text = My.Resources.FormComCheck_Res.Res_ModuleSetting
		Me.Label1.Text = My.Resources.FormComCheck_Res.Res_ConfirmCheck
		Me.Label2.Text = My.Resources.FormComCheck_Res.Res_ExecModule
		Me.ButtonCheck.Text = My.Resources.FormComCheck_Res.Res_AllCheck
		Me.ButtonClear.Text = My.Resources.FormComCheck_Res.Res_AllClear
		Me.ButtonDetail.Text = My.Resources.FormComCheck_Res.Res_DispDetail
		Me.Cmd_End.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_End

	End Sub

End Class
