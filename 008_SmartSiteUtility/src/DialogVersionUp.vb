' Runs module updates through ClassVersionUp, one at a time, and shows each result in TextResult.
' Choosing an entry in the communication-module combo fills the module combo and measList.
' Start_Click turns the choice into a queue held in the parallel lists comModuleNames and
' measModuleNames. ExecuteVersionUp starts the entry at index verupQuitNum, and the
' VersionUpCompleted event logs that result, advances the index and starts the next entry, so only
' one update runs at any moment. In auto-start mode one update runs without confirmation, and the
' dialog then closes with OK or Abort.
Imports System.Diagnostics.Debug

Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.Lib

Friend Class DialogVersionUp

    Private sysManager As ClassSystemManager

    ''' <summary>
    ''' Same order as ComboComModule items, but one place lower, because combo index 0 is the
    ''' all-modules entry; combo index i maps to comList(i - 1).
    ''' </summary>
    Private comList As New List(Of Class235x)
    ''' <summary>
    ''' Same order as ComboModule items, but one place lower, because combo index 0 is the
    ''' communication module itself.
    ''' </summary>
    Private measList As New List(Of Class2300MeasModule)

    Private getObj As ClassVersionUp
    Private selectedComModule As Class235x

    Private containsAllCom As Boolean = True
    Private isSelectedAllCom As Boolean = False

    ''' <summary>
    ''' Number of queued entries; verupQuitNum counts finished entries and is also the index of the
    ''' entry now running; verupFailNum counts failed ones.
    ''' </summary>
    Private verupModuleNum As Integer
    Private verupQuitNum As Integer
    Private verupFailNum As Integer
    ''' <summary>
    ''' Set by Start_Click and cleared by Stop_Button; VersionUpCompleted starts the next entry only
    ''' while it is True.
    ''' </summary>
    Private canExecute As Boolean
    ''' <summary>
    ''' Parallel queue: entry k of comModuleNames is the communication module used to update entry k
    ''' of measModuleNames, which may be that same communication module.
    ''' </summary>
    Private comModuleNames As New ArrayList
	Private measModuleNames As New ArrayList

    ''' <summary>
    ''' True only when the constructor got both the flag and a selected module; then Shown starts
    ''' the update at once, and completion closes the dialog.
    ''' </summary>
    Private AutoStart2353 As Boolean

    Public Sub New(ByVal sys As ClassSystemManager, ByVal [selected] As Class235x, Optional ByVal a_AutoStart2353 As Boolean = False)
        Call AutoScaleModeSetting(Me)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Call DefaultFontSetting(Me)

        sysManager = sys
        ' Only modules that SysDefine.Is2300ComModule accepts are listed, and the cast to
        ' Class235x relies on that filter.
        For Each com As ClassComModule In sysManager.GetAllComModule
            If SysDefine.Is2300ComModule(com.ModuleType) Then
                Me.ComboComModule.Items.Add(SysDefine.MakeViewText(com))
                Me.comList.Add(DirectCast(com, Class235x))
            End If
        Next
        ' The all-modules entry is added only when at least one module is listed, so an empty
        ' system shows an empty combo.
        If Me.ComboComModule.Items.Count >= 1 Then
            Me.ComboComModule.Items.Insert(0, My.Resources.DialogVersionUp_Res.Res_AllComModule)
            Me.containsAllCom = True
        End If
        If a_AutoStart2353 AndAlso selected IsNot Nothing Then
            Me.AutoStart2353 = True
        End If
        If [selected] IsNot Nothing Then
            ' Setting SelectedIndex raises ComboComModule_SelectedIndexChanged, which fills
            ' ComboModule. If selected is not in comList, IndexOf gives -1, so the index becomes
            ' 0, the all-modules entry.
            Me.ComboComModule.SelectedIndex = Me.comList.IndexOf([selected]) + 1
        End If

        Call InitResources()
        Call InitControlLocation()
    End Sub

    ' フォームがロードされた後

    Private Sub DialogVersionUp_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If Me.AutoStart2353 Then
            Me.Stop_Button.Visible = False

            ' The Stop button is hidden, and the single-module radio is forced on. The selection
            ' made in the constructor left ComboModule at index 0, so the queue holds just the
            ' communication module itself.
            Me.Radio1Module.Checked = True

            Call Start_Click(sender, e)
        End If
    End Sub

	Private Sub AddDispInfo(ByVal s As String)
		With Me.TextResult
			.Text += s
			' Moving the caret past the text and scrolling to it keeps the newest line in view.
			Me.TextResult.SelectionStart = Me.TextResult.Text.Length + 1
			'テキストボックスにフォーカスがある場合にスクロール
			'ScrollToCaret()メソッドを呼び出す
			Me.TextResult.ScrollToCaret()
		End With
	End Sub

	Private Sub ExecuteVersionUp(ByVal comModule As Class235x, ByVal measModule As SysDefine.IModule)
		' The queue stores a communication module as its own target (see SetArrayList(comM,
		' comM)), so reference equality picks the label. The line ends in a tab, so
		' VersionUpCompleted can append OK or NG on the same row.
		If Object.ReferenceEquals(measModule, comModule) Then
			Me.AddDispInfo(CType(comModule, ClassComModule).ToStringID & ": " & SysDefine.GetModuleModelNumber(measModule.ModuleType) & vbTab)
		Else
			Me.AddDispInfo(CType(measModule, ClassMeasModule).ToStringID & ": " & SysDefine.GetModuleModelNumber(measModule.ModuleType) & vbTab)
		End If

		' A new ClassVersionUp is made for every entry. CheckForce, which can only be made visible
		' by double-clicking Label1, is passed through.
		getObj = New ClassVersionUp(comModule, sysManager, Me.CheckForce.Checked)

		Call getObj.Start(measModule)

		AddHandler getObj.VersionUpCompleted, AddressOf VersionUpCompleted
		AddHandler getObj.Downloading, AddressOf Downloading
	End Sub

	Private Sub SetControlEnabled(ByVal c As Boolean)
		Me.ComboComModule.Enabled = c
		Me.Start_Button.Enabled = c
		Me.Stop_Button.Enabled = Not c
		Me.RadioAllModule.Enabled = c
		' Single-module mode is not offered while every communication module is selected.
		Me.Radio1Module.Enabled = c And Not Me.isSelectedAllCom
		Me.Cancel_Button.Enabled = c
		If c Then
			Me.ComboModule.Enabled = Not Me.RadioAllModule.Checked
		Else
			Me.ComboModule.Enabled = c
		End If
	End Sub

    Private Sub VersionUpCompleted(sender As ClassVersionUp, Msg As String, fSuccess As Boolean)
		' Handlers are removed and getObj is cleared before anything else, so a Stop click after
		' this point finds no running object to cancel.
		RemoveHandler getObj.VersionUpCompleted, AddressOf VersionUpCompleted
		RemoveHandler getObj.Downloading, AddressOf Downloading
		getObj = Nothing

        ' In auto-start mode the result only sets DialogResult (OK or Abort) and closes the
        ' dialog; no counters, log entries or log file are written.
        If Me.AutoStart2353 Then
            If fSuccess Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Else
                Me.DialogResult = Windows.Forms.DialogResult.Abort
                Me.Close()
            End If

            Return
        End If

		Dim s As String
		If fSuccess Then
			Me.AddDispInfo("OK" & vbTab & Msg & vbCrLf)
			s = ModuleLogEx.Res_LogVerUpOK
		Else
			Me.AddDispInfo("NG" & vbTab & Msg & vbCrLf)
			Me.verupFailNum += 1
			s = ModuleLogEx.Res_LogVerUpNG
		End If
		Me.LabelStatus.Text = ""

		' Still uses the index of the entry that just finished, because verupQuitNum is increased
		' only after logging.
		ClassLogEx.OutLog(ClassLogData.Create(10, _
				ModuleLogEx.Res_LogVerUp, Msg, DirectCast(Me.measModuleNames.Item(Me.verupQuitNum), SysDefine.IModule), s, ""))

		Me.verupQuitNum += 1

		' Example: with 4 queued entries, the fourth completion makes verupQuitNum 4, which equals
		' verupModuleNum, so the summary with the failure count is shown.
		If Me.verupModuleNum = Me.verupQuitNum Then
			Me.AddDispInfo(My.Resources.DialogVersionUp_Res.Res_VerUp & vbCrLf & _
					String.Format(My.Resources.DialogVersionUp_Res.Res_VerupFailNum, Me.verupFailNum.ToString))
		ElseIf Not Me.canExecute Then
			Me.AddDispInfo(My.Resources.DialogVersionUp_Res.Res_VerUpStop)
		Else
			' Starts the next entry and returns, so the controls stay disabled until the whole
			' chain ends.
			Call Me.ExecuteVersionUp(DirectCast(Me.comModuleNames.Item(Me.verupQuitNum), Class235x), _
					DirectCast(Me.measModuleNames.Item(Me.verupQuitNum), SysDefine.IModule))
			Return
		End If

		Call Me.SetControlEnabled(True)

		' The whole result text is appended to a date-named file in the log folder under the
		' startup path, in Shift_JIS. Any exception is caught and ignored, so the dialog carries
		' on whether or not the write succeeds.
		Try
			My.Computer.FileSystem.WriteAllText(IO.Path.Combine(Application.StartupPath, "log\verup" & getCEDateString(Now, True, True, True, True, "") & ".log"), _
					vbCrLf & Now.ToString & vbCrLf & Me.TextResult.Text & vbCrLf, _
					True, System.Text.Encoding.GetEncoding("shift_jis"))
		Catch ex As Exception

		End Try
	End Sub

	Private Sub Downloading(ByVal sender As ClassVersionUp, ByVal Status As String)
		Me.LabelStatus.Text = Status
	End Sub

    Private Sub SetArrayList(ByVal comM As Class235x, ByVal iM As SysDefine.IModule)
        Me.comModuleNames.Add(comM)
        Me.measModuleNames.Add(iM)
        Me.verupModuleNum += 1
    End Sub

	Private Sub Start_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Start_Button.Click
		' Nothing happens without a communication-module choice.
		If Me.ComboComModule.SelectedIndex < 0 Then Return

        ' AutoStart2353 skips the confirmation box, thanks to OrElse; otherwise only OK proceeds.
        If (Me.AutoStart2353 OrElse MsgBox(My.Resources.DialogVersionUp_Res.Res_VerUpCaution1 & vbCrLf & _
                My.Resources.DialogVersionUp_Res.Res_VerUpCaution2 & vbCrLf & vbCrLf & _
                My.Resources.DialogVersionUp_Res.Res_VerUpCaution3 & vbCrLf & vbCrLf & _
                My.Resources.DialogVersionUp_Res.Res_VerUpCaution4 & vbCrLf & _
                My.Resources.DialogVersionUp_Res.Res_VerUpCaution5, _
                CType(MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.Question, MsgBoxStyle)) = MsgBoxResult.Ok) Then

            Me.TextResult.Text = ""
            Me.comModuleNames.Clear()
            Me.measModuleNames.Clear()
            Me.verupModuleNum = 0
            Me.verupQuitNum = 0
            Me.verupFailNum = 0
            Me.canExecute = True

            Dim iM As SysDefine.IModule
            Dim comM As Class235x
            Dim measM As ClassMeasModule

            ' For each communication module, its modules from GetAllMeasModule are queued first
            ' and the communication module itself last. Example: two communication modules with 3
            ' and 1 modules queue 4 + 2 = 6 entries.
            If Me.isSelectedAllCom Then
                For i = 1 To Me.ComboComModule.Items.Count - 1
                    comM = Me.comList(i - 1)
                    For Each measM In CType(comM, ClassComModule).GetAllMeasModule
                        Call Me.SetArrayList(comM, measM)
                    Next
                    Call Me.SetArrayList(comM, comM)
                Next

            ElseIf Me.Radio1Module.Checked Then
                ' Index 0 of ComboModule is the communication module; any higher index i maps to
                ' measList(i - 1).
                If Me.ComboModule.SelectedIndex = 0 Then
                    iM = Me.selectedComModule
                Else
                    iM = Me.measList.Item(Me.ComboModule.SelectedIndex - 1)
                End If
                Call Me.SetArrayList(Me.selectedComModule, iM)

            Else
                ' Items.Count - 2 is the last index of measList, because ComboModule has one extra
                ' leading item. The communication module is again queued after its modules.
                For i = 0 To Me.ComboModule.Items.Count - 2
                    iM = Me.measList.Item(i)
                    Call Me.SetArrayList(Me.selectedComModule, iM)
                Next
                Call Me.SetArrayList(Me.selectedComModule, Me.selectedComModule)
            End If

            ' An empty queue, such as a communication module with nothing selected, starts nothing
            ' and leaves the controls enabled.
            If Me.verupModuleNum <> 0 Then
                Me.AddDispInfo(Me.verupModuleNum & My.Resources.DialogVersionUp_Res.Res_VerUpModuleNum & vbCrLf)
                Call Me.ExecuteVersionUp(DirectCast(Me.comModuleNames.Item(Me.verupQuitNum), Class235x), _
                            DirectCast(Me.measModuleNames.Item(Me.verupQuitNum), SysDefine.IModule))
                Call Me.SetControlEnabled(False)
            End If
        End If
    End Sub

    Private Sub Stop_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Stop_Button.Click
        ' Cancel is sent to the running update. Its completion event still arrives, and with
        ' canExecute False the chain ends there with the stop message.
        Me.Stop_Button.Enabled = False

        'キャンセル
        If getObj IsNot Nothing Then getObj.Cancel()

        'キャンセルとして次のモジュール以降は処理しない
        Me.canExecute = False
    End Sub

    Private Sub ComboComModule_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboComModule.SelectedIndexChanged
        Dim idx As Integer = Me.ComboComModule.SelectedIndex
        If idx < 0 Then Return
        If idx = 0 Then
            Me.isSelectedAllCom = True
            Me.SelectAllComModule()
        Else
            Me.isSelectedAllCom = False
            Me.SelectComModule(Me.comList.Item(idx - 1))
        End If
    End Sub

    ''' <summary>
    ''' Handles both radio buttons, so the module combo is usable only in single-module mode.
    ''' </summary>
    Private Sub Radio1Module_CheckedChanged(sender As Object, e As EventArgs) Handles Radio1Module.CheckedChanged, RadioAllModule.CheckedChanged
        Me.ComboModule.Enabled = Me.Radio1Module.Checked
    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.DoubleClick
        Me.CheckForce.Visible = True
    End Sub

    ''' <summary>
    ''' Disables every GroupBox on the form and unchecks its radio buttons. It then selects
    ''' all-modules mode and empties ComboModule and measList. ControlEnabled re-enables
    ''' GroupMeasModule and PanelComModule but keeps Radio1Module off.
    ''' </summary>
    Private Sub SelectAllComModule()
        For Each c As Control In Me.Controls
            If TypeOf c Is GroupBox Then
                c.Enabled = False
                For Each g As Control In c.Controls
                    If TypeOf g Is RadioButton Then
                        DirectCast(g, RadioButton).Checked = False
                    End If
                Next
            End If
        Next

        Me.RadioAllModule.Checked = True
        Me.ComboModule.Items.Clear()
        Me.measList.Clear()
        Me.ControlEnabled(True, False)
    End Sub

    Private Sub SelectComModule(ByVal c As Class235x)
        Me.selectedComModule = c

        For Each o As Control In Me.Controls
            If TypeOf o Is GroupBox Then
                o.Enabled = False
                For Each g As Control In o.Controls
                    If TypeOf g Is RadioButton Then
                        DirectCast(g, RadioButton).Checked = False
                    End If
                Next
            End If
        Next

        Me.Radio1Module.Checked = True

        With Me.ComboModule
            .Items.Clear()
            Me.measList.Clear()
            ' The first item stands for the communication module itself, in line with the offset
            ' of measList.
            .Items.Add(CType(c, ClassComModule).ComID.ToString("00") & My.Resources.DialogVersionUp_Res.Res_ComModule2)
            For Each m As ClassMeasModule In CType(c, ClassComModule).GetAllMeasModule
                .Items.Add(m.ModuleID.ToString("00") & " (" & SysDefine.GetModuleModelNumber(m.ModuleType) & ")")
                Me.measList.Add(DirectCast(m, Class2300MeasModule))
            Next
            ' Index 0 makes the default single target the communication module.
            .SelectedIndex = 0
        End With

        Me.ControlEnabled(True, True)
    End Sub

    Private Sub ControlEnabled(ByVal b As Boolean, Optional ByVal radio1 As Boolean = True)
        Me.GroupMeasModule.Enabled = b
        Me.PanelComModule.Enabled = b
        Me.Cancel_Button.Enabled = b
        Me.Radio1Module.Enabled = radio1
    End Sub


#Region "リソース設定"

    Private Sub InitResources()
        Me.Cancel_Button.Text = My.Resources.DialogVersionUp_Res.Res_Cancel
        Me.Start_Button.Text = My.Resources.DialogVersionUp_Res.Res_Start

        Me.RadioAllModule.Text = My.Resources.DialogVersionUp_Res.Res_AllModule
        Me.Radio1Module.Text = My.Resources.DialogVersionUp_Res.Res_1Module

        Me.Label1.Text = My.Resources.DialogVersionUp_Res.Res_ComModule
        Me.GroupMeasModule.Text = My.Resources.DialogVersionUp_Res.Res_MeasModule

        Me.Stop_Button.Text = My.Resources.DialogVersionUp_Res.Res_Stop

        Me.Text = My.Resources.DialogVersionUp_Res.Res_Title
    End Sub

    'コントロール位置設定
    Private Sub InitControlLocation()
        Me.ComboComModule.Location = BetweenControlWidth(Me.Label1, Me.ComboComModule)
    End Sub
#End Region

End Class
