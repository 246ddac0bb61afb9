' A dialog that walks the application through recording configurations: it switches the main
' window to each checked one in turn, asks it to collect once, then restores the configuration and
' monitoring state that were active when the dialog opened. Rounds run once by hand, or repeatedly
' from a ClassConstTimer at an hour/minute interval or at listed times. A round is a chain of
' asynchronous steps: NextModuleList switches configuration, ModuleListChanged and
' CollectCompleted each queue the next step with BeginInvoke, and AllCompleted and EndRound
' restore the saved state. fDoing and the visible Stop button block overlapping rounds and closing
' mid-run.
Option Explicit On

Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.Lib
Imports System.Windows.Forms

Friend Class FormRoundCollect
	Inherits System.Windows.Forms.Form

	'記録開始前のモジュールリスト
	Private BackupConfig As String
	'記録開始前の監視状態
	Private BackupIsMonitoring As Boolean

	''' <summary>
	''' The main window whose ModuleListChanged event, ChangeModuleList and RoundCollection drive
	''' every step of a round.
	''' </summary>
	Private MainForm As FormMDI

	'定間隔・指定時刻タイマー
	Private ConstTimer As ClassConstTimer

	'ToolTip
	Private Tool As New ToolTip

	'収集するモジュールリスト
	Private CollectList As New List(Of String)
	'現在収集中のモジュールリストの位置
	Private CollectIndex As Integer
	'２重起動防止
	Private fDoing As Boolean

	Public Sub New(ByVal SystemManager As ClassSystemManager)
		MyBase.New()
		'This call is required by the Win Form Designer.
		ModuleFormTool.AutoScaleModeSetting(Me)
		InitializeComponent()
		ModuleFormTool.DefaultFontSetting(Me)

		'Add any initialization after the InitializeComponent() call

		InitResources()

		'記録開始前の状態を保存
		With SystemManager
			' Saved before anything changes, so AllCompleted can switch back and EndRound can
			' restart monitoring.
			BackupConfig = .GetConfigurationName
			BackupIsMonitoring = .IsMonitoring
			MainForm = DirectCast(.GetMainForm, FormMDI)

			'リストビューに表示
			Dim ListAll As String() = .GetConfigurationList
			ListView1.Items.Clear()
			' Other recording configurations are listed first and the current one last, so when it
			' is checked it is visited last and AllCompleted may find it already active.
			For ii As Integer = 0 To ListAll.GetUpperBound(0)
				If ListAll(ii) <> BackupConfig AndAlso .IsRecordingConfiguration(ListAll(ii)) Then
					' The first column holds a do/don't marker, and the second holds the
					' configuration name that StartRound reads through SubItems(1).
					ListView1.Items.Add(My.Resources.FormRoundCollect_Res.Res_Nothing).SubItems.Add(ListAll(ii))
				End If
			Next ii
			If .IsRecordingConfiguration(BackupConfig) Then
				ListView1.Items.Add(My.Resources.FormRoundCollect_Res.Res_Nothing).SubItems.Add(BackupConfig)
			End If
			ListView1.Columns(1).Width = -2
		End With

		With Tool
			.AutomaticDelay = 50
			.AutoPopDelay = 6000
			.SetToolTip(CheckBlock, My.Resources.FormRoundCollect_Res.Res_CheckBlock1 & ControlChars.NewLine _
			 & My.Resources.FormRoundCollect_Res.Res_CheckBlock2)
		End With


		LabelTime.Visible = False
		ButtonStop.Visible = False
		' Start stays disabled until ListView1_ItemChecked finds at least one checked item.
		ButtonStart.Enabled = False
		InitFrame()

		' ButtonStop_Click passes the same arguments to halt automatic rounds, so the timer starts
		' in the state Stop returns it to.
		ConstTimer = New ClassConstTimer(0, 1, Nothing)
		AddHandler ConstTimer.TimeArrived, AddressOf CollectTimeArrived


	End Sub
	Private Sub FormRoundCollect_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
		RemoveHandler ConstTimer.TimeArrived, AddressOf CollectTimeArrived
		ConstTimer.Dispose()
		Tool.Dispose()
	End Sub

	Private Sub FormRoundCollect_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
		Dim Setting As ClassSSUSetting.StructFormRoundCollectSetting
		Setting.fBlockCollect = CheckBlock.Checked
		Setting.Hour = ComboHour.SelectedIndex
		Setting.Minute = ComboMinute.SelectedIndex
		' These values are saved on close, and InitFrame restores them the next time the form
		' opens.
		Setting.ConstDate = ControlSetTime1.GetTimes
		ModuleAppSetting.FormRoundCollectSetting = Setting
	End Sub
	Private Sub FormRoundCollect_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
		' The form cannot close while a round runs or an automatic timer is armed; the user must
		' press Stop and wait for the round to end.
		If fDoing OrElse ButtonStop.Visible Then
			e.Cancel = True
		End If
	End Sub

	Private Sub InitFrame()
		For ii As Integer = 0 To 23
			ComboHour.Items.Add(ii.ToString)
		Next ii
		For ii As Integer = 0 To 59
			ComboMinute.Items.Add(ii.ToString)
		Next ii

		With ModuleAppSetting.FormRoundCollectSetting
			' A stored index outside 0-23 or 0-59 throws, and both combos then fall back to 1 hour
			' 0 minutes, a 3600-second interval.
			Try
				ComboHour.SelectedIndex = .Hour
				ComboMinute.SelectedIndex = .Minute
			Catch ex As Exception
				ComboHour.SelectedIndex = 1
				ComboMinute.SelectedIndex = 0
			End Try
			CheckBlock.Checked = .fBlockCollect
			ControlSetTime1.SetTimes(.ConstDate)
		End With

		RadioManual.Checked = True
	End Sub

	Private Sub ListView1_ItemChecked(ByVal sender As Object, ByVal e As ItemCheckedEventArgs) Handles ListView1.ItemChecked
		' The marker text follows the check, and Start is enabled only while any item is checked.
		e.Item.Text = CStr(IIf(e.Item.Checked, My.Resources.FormRoundCollect_Res.Res_Do, My.Resources.FormRoundCollect_Res.Res_DoNot))
		With ListView1
			For ii As Integer = 0 To .Items.Count - 1
				If .Items(ii).Checked Then
					ButtonStart.Enabled = True
					Exit Sub
				End If
			Next ii
		End With
		ButtonStart.Enabled = False
	End Sub
	Private Sub Radio_CheckedChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles RadioAutoInterval.CheckedChanged, RadioAutoTime.CheckedChanged, RadioManual.CheckedChanged
		' The time list is editable only in listed-time mode and the hour/minute panel only in
		' interval mode; manual mode disables both.
		ControlSetTime1.Enabled = RadioAutoTime.Checked
		Panel1.Enabled = RadioAutoInterval.Checked
	End Sub


	Private Sub ButtonEnd_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ButtonEnd.Click
		Close()
	End Sub

	Private Sub cmdStart_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ButtonStart.Click

		' Manual mode collects immediately; the automatic modes only arm the timer, and the first
		' round runs when it fires.
		If RadioManual.Checked Then
			'手動で1度だけ収集
			StartRound()
		Else
			'自動
			If StartConstTimer() Then
				DispNextDate()
				PanelAll.Enabled = False
				ButtonStart.Visible = False
				ButtonEnd.Visible = False
				ButtonStop.Visible = True
				LabelTime.Visible = True
			End If
		End If
	End Sub

	Private Sub ButtonStop_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ButtonStop.Click
		ConstTimer.Change(0, 1, Nothing)
		PanelAll.Enabled = True
		ButtonStart.Visible = True
		ButtonEnd.Visible = True
		ButtonStop.Visible = False
		LabelTime.Visible = False
	End Sub
	Private Sub DispNextDate()
		LabelTime.Text = My.Resources.FormRoundCollect_Res.Res_NextDate & ConstTimer.NextDate.ToString("HH:mm:ss")
	End Sub
	Private Function StartConstTimer() As Boolean
		If RadioAutoInterval.Checked Then
			' The interval is in seconds, e.g. hour index 1 and minute index 30 give 3600 + 1800 =
			' 5400; zero is rejected.
			Dim Inter As Integer = ComboHour.SelectedIndex * 3600 + ComboMinute.SelectedIndex * 60
			If Inter = 0 Then
				MsgBox(My.Resources.FormRoundCollect_Res.Res_Interval0, MsgBoxStyle.Exclamation)
				Return False
			Else
				ConstTimer.Change(1, Inter, Nothing)
			End If
		Else
			Dim Dates As List(Of Date) = ControlSetTime1.GetTimes
			If Dates.Count = 0 Then
				MsgBox(My.Resources.FormRoundCollect_Res.Res_Dates0, MsgBoxStyle.Exclamation)
				Return False
			Else
				ConstTimer.Change(2, 1, Dates)
			End If
		End If
		Return True
	End Function
	''' <summary>
	''' If the previous round is still running, StartRound returns False and this arrival collects
	''' nothing, but the next time is still shown.
	''' </summary>
	Private Sub CollectTimeArrived(ByVal sender As ClassConstTimer)
		StartRound()
		DispNextDate()
	End Sub

	Private Function StartRound() As Boolean
		If fDoing Then
			Return False
		End If
		' The checked list is read once at the start, so a round covers the items checked at that
		' moment.
		CollectList.Clear()
		For Each ii As ListViewItem In ListView1.Items
			If ii.Checked Then
				CollectList.Add(ii.SubItems(1).Text)
			End If
		Next
		If CollectList.Count = 0 Then
			Return False
		End If

		PanelAll.Enabled = False
		' All three buttons stay disabled until EndRound, so nothing can interrupt the chain.
		ButtonEnabled = False
		fDoing = True

		' Starts at -1 so the first increment selects index 0; with two items the indexes run 0,
		' 1, then 2 equals Count and AllCompleted runs.
		CollectIndex = -1
		NextModuleList()

		Return True
	End Function

	Private Sub NextModuleList()
		CollectIndex += 1
		If CollectIndex = CollectList.Count Then
			AllCompleted()
		Else
			' The handler is attached before the switch so the event is caught, and it detaches
			' itself so it fires once per switch.
			AddHandler MainForm.ModuleListChanged, AddressOf ModuleListChanged
			MainForm.ChangeModuleList(CollectList(CollectIndex))
		End If
	End Sub

	Private Sub ModuleListChanged(ByVal sender As FormMDI)
		RemoveHandler MainForm.ModuleListChanged, AddressOf ModuleListChanged

		Dim DefaultShow As New ModuleSystem.Delegate_ArgumentIsNothing(AddressOf DataCollect)
		' BeginInvoke runs DataCollect after MainForm's event handler has returned, not inside it.
		BeginInvoke(DefaultShow)

	End Sub
	Private Sub DataCollect()
		' A False result means no completion callback will come, so the next configuration is
		' taken at once; otherwise CollectCompleted continues the chain.
		If Not MainForm.RoundCollection(AddressOf CollectCompleted, CheckBlock.Checked) Then
			NextModuleList()
		End If
	End Sub

	''' <summary>
	''' IsRecording is not used; the next step is posted back through BeginInvoke.
	''' </summary>
	Private Sub CollectCompleted(ByVal IsRecording As Boolean)
		Dim DefaultShow As New ModuleSystem.Delegate_ArgumentIsNothing(AddressOf NextModuleList)
		BeginInvoke(DefaultShow)
	End Sub

	Private Sub AllCompleted()
		' No switch back is needed when the saved configuration is already active.
		If SysMain.GetCurrentSystemManager.GetConfigurationName = BackupConfig Then
			EndRound()
		Else
			AddHandler MainForm.ModuleListChanged, AddressOf BackupModuleListChanged
			MainForm.ChangeModuleList(BackupConfig)
		End If
	End Sub
	Private Sub BackupModuleListChanged(ByVal sender As FormMDI)
		RemoveHandler MainForm.ModuleListChanged, AddressOf BackupModuleListChanged

		Dim DefaultShow As New ModuleSystem.Delegate_ArgumentIsNothing(AddressOf EndRound)
		BeginInvoke(DefaultShow)

	End Sub

	Private Sub EndRound()
		If BackupIsMonitoring Then
			MainForm.ActionMonitor()
		End If
		' In automatic modes the panel stays disabled because the timer is still armed, and
		' ButtonStop_Click re-enables it.
		If RadioManual.Checked Then
			PanelAll.Enabled = True
		End If

		ButtonEnabled = True
		fDoing = False
	End Sub

	Private WriteOnly Property ButtonEnabled() As Boolean
		Set(ByVal Value As Boolean)
			ButtonStart.Enabled = Value
			ButtonEnd.Enabled = Value
			ButtonStop.Enabled = Value
		End Set
	End Property



	''' <summary>
	''' Diagnostic output: managed memory in kB (integer division by 1024) and the SystemManager
	''' counters, both logged and shown.
	''' </summary>
	Private Sub Label1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.DoubleClick
		Dim View As String = "GC.GetTotalMemory = " & (GC.GetTotalMemory(False) \ 1024).ToString & "kB" _
		 & "  SystemManager:  New = " & ModuleAppSetting.SysManNewCount.ToString _
		 & "  Finalize = " & ModuleAppSetting.SysManFinalizeCount.ToString
		ModuleSystem.ClassLog.OutLog(View, 0)
		MsgBox(View)
	End Sub

	Private Sub InitResources()
		' CType(Nothing, ...) only gives the With block a typed expression for reaching the
		' resource members.
		With CType(Nothing, My.Resources.FormRoundCollect_Res)
			ButtonEnd.Text = .Res_End
			ButtonStart.Text = .Res_Start
			Frame1.Text = .Res_Collect
			CheckBlock.Text = .Res_Block
			LabelMinute.Text = .Res_Minute
			LabelHour.Text = .Res_Hour
			RadioAutoTime.Text = .Res_AutoTime
			RadioAutoInterval.Text = .Res_AutoInterval
			RadioManual.Text = .Res_Manual
			LabelTime.Text = .Res_Time
			ButtonStop.Text = .Res_Stop

			ColumnHeader1.Text = .Res_Header1
			ColumnHeader2.Text = .Res_Header2

			Me.Text = .Res_Title
		End With
	End Sub

End Class
