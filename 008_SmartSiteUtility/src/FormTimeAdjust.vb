' Lets the user edit a scheduled time-adjustment setting (an on/off flag plus a list of times) and
' start an immediate adjustment through the system manager passed to the constructor. Load copies
' the stored setting into the check box and the Time control, and Save writes a new setting back
' only after Check passes. Starting an adjustment disables every control, shows the wait cursor
' and blocks closing. The manager's TimeAdjustCompleted event, subscribed in the constructor and
' removed on dispose, restores the form.
Imports Brilavel.SmartSite
Imports Brilavel.SmartSite.Lib

Friend Class FormTimeAdjust
    Private TimeData As New List(Of DateTime)
    Private SystemManager As MainObject.ClassSystemManager
    ''' <summary>
    ''' True from a successful TimeAdjust start until TimeAdjustCompleted fires; FormClosing refuses
    ''' to close the form meanwhile.
    ''' </summary>
    Private DoTimeAdjust As Boolean

    Public Sub New(ByVal SysManager As MainObject.ClassSystemManager)
        ModuleFormTool.AutoScaleModeSetting(Me)
        Call Me.InitializeComponent()
        ModuleFormTool.DefaultFontSetting(Me)
        InitResources()
        SystemManager = SysManager

        ' Removed again in the Disposed handler, so the manager does not keep calling into a
        ' disposed form.
        AddHandler SystemManager.TimeAdjustCompleted, AddressOf TimeAdjust_Completed
        ' The immediate adjustment button is usable only when GetAllComModule returns at least one
        ' element.
        Timeajust.Enabled = SystemManager.GetAllComModule.GetLength(0) > 0
    End Sub

    Private Sub FormTimeAdjust_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        RemoveHandler SystemManager.TimeAdjustCompleted, AddressOf TimeAdjust_Completed
    End Sub

    Private Sub FormTimeAdjust_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If DoTimeAdjust Then
            MsgBox(My.Resources.FormTimeAdjust_Res.Res_TimeAdjustNotEnd, MsgBoxStyle.Information)
            e.Cancel = True
        End If
    End Sub

    Private Sub FormTimeAdjust_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim TimeSetting As MainObject.ClassSystemSetting.StructTimeAdjust = SystemManager.TimeAdjustSetting
        InitTimeList(TimeSetting)
        C_Time.Checked = TimeSetting.Enabled
        SetTimeEnabled()
        ' Attached only after the stored state is applied, so setting Checked during load neither
        ' runs the handler nor shows the info message.
        AddHandler C_Time.CheckedChanged, AddressOf C_Time_CheckedChanged

    End Sub

    Private Sub InitTimeList(ByVal Item As MainObject.ClassSystemSetting.StructTimeAdjust)
        TimeData = Item.ConstTime
        Time.SetTimes(TimeData)
    End Sub

    ''' <summary>
    ''' 画面の項目状態を反映する
    ''' </summary>
    Private Sub SetTimeEnabled()
        Time.Enabled = C_Time.Checked
    End Sub

    Private Function GetInfoMsg() As String
        Return My.Resources.FormTimeAdjust_Res.Res_InfoMsg1 _
             & vbCrLf & vbCrLf & My.Resources.FormTimeAdjust_Res.Res_InfoMsg2 _
             & vbCrLf & My.Resources.FormTimeAdjust_Res.Res_InfoMsg3 _
             & vbCrLf & My.Resources.FormTimeAdjust_Res.Res_InfoMsg4 _
             & vbCrLf & My.Resources.FormTimeAdjust_Res.Res_InfoMsg5 _
             & vbCrLf & vbCrLf & My.Resources.FormTimeAdjust_Res.Res_InfoMsg6 _
             & vbCrLf & My.Resources.FormTimeAdjust_Res.Res_InfoMsg7
    End Function

    Private Sub C_Time_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' A Static local keeps its value across calls on this form instance. The info message
        ' therefore appears only the first time the box is checked while the form is open, and
        ' unchecking only updates Time's enabled state.
        Static bC_Time_CheckedChanged As Boolean
        SetTimeEnabled()
        If C_Time.Checked AndAlso Not bC_Time_CheckedChanged Then
            bC_Time_CheckedChanged = True
            MsgBox(GetInfoMsg(), MsgBoxStyle.Information)
        End If

    End Sub

    Private Sub TimeAjust_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timeajust.Click

        Dim InfoMsg As String
        InfoMsg = My.Resources.FormTimeAdjust_Res.Res_TimeAdjustConfirm
        If SystemManager.IsRecording() Then
            InfoMsg = InfoMsg & vbCrLf & GetInfoMsg()
        End If

        If MsgBox(InfoMsg, MsgBoxStyle.Information Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' If the manager refuses to start, the form stays enabled and DoTimeAdjust stays
            ' False, so no completion event is awaited.
            If Not SystemManager.TimeAdjust Then
                MsgBox(My.Resources.FormTimeAdjust_Res.Res_TimeAdjustError, MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            ' Set before the controls are disabled, so the form cannot be closed until
            ' TimeAdjust_Completed clears it.
            DoTimeAdjust = True

            For Each o As Control In Me.Controls
                o.Enabled = False
            Next
            Application.UseWaitCursor = True

        End If
    End Sub

    Private Sub TimeAdjust_Completed(ByVal sender As MainObject.ClassSystemManager)

        For Each o As Control In Me.Controls
            o.Enabled = True
        Next
        ' The loop above re-enables Time unconditionally, so this restores its link to the check
        ' box.
        SetTimeEnabled()
        Application.UseWaitCursor = False
        DoTimeAdjust = False
    End Sub

    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()

    End Sub

    Private Sub Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Save.Click
        If Check() Then
            Dim Data As New MainObject.ClassSystemSetting.StructTimeAdjust
            Data.Enabled = C_Time.Checked
            ' The structure is built from the controls rather than from TimeData, so edits made in
            ' the Time control are what get saved.
            Data.ConstTime = Time.GetTimes
            SystemManager.TimeAdjustSetting = Data
            Me.Close()
        End If

    End Sub

    ''' <summary>データチェック</summary>
    Private Function Check() As Boolean
        Dim OK As Boolean = True

        ' Rejects only the case where adjustment is enabled with no times; an empty list is
        ' accepted when the box is unchecked. And evaluates both sides, so GetTimes runs either
        ' way.
        If C_Time.Checked And Time.GetTimes.Count = 0 Then
            MsgBox(My.Resources.FormTimeAdjust_Res.Res_CheckError)
            OK = False
        End If

        Return OK
    End Function

    Private Sub Label1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.DoubleClick
        Button1.Visible = True
    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' DefaultButton2 makes Cancel the default, so pressing Enter does not run DebugSet.
        If MsgBox(My.Resources.FormTimeAdjust_Res.Res_Add1Minute, MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
            Time.DebugSet()
        End If
    End Sub

    Private Sub InitResources()
        Me.C_Time.Text = My.Resources.FormTimeAdjust_Res.Res_Time
        Me.Label1.Text = My.Resources.FormTimeAdjust_Res.Res_ModuleTimeAjust
        Me.Label2.Text = My.Resources.FormTimeAdjust_Res.Res_TimeAjustNow
        Me.Timeajust.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_Timeajust
        Me.Cancel.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_Cancel
        Me.Save.Text = My.Resources.FormTimeAdjust_Res.Res_Save
        Me.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_Timeajust
    End Sub
End Class
