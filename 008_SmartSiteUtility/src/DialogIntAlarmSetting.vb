Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject

''' <summary>
''' アラームウォッチ設定(ClassSystemManager.IntAlarWatchSetting の編集)
''' 周期は秒で入力し、ミリ秒で保存する
''' </summary>
Public Class DialogIntAlarmSetting
    Inherits System.Windows.Forms.Form

    Private SystemManager As ClassSystemManager

    Private CheckAlarmWatch As New CheckBox
    Private NumInterval As New NumericUpDown
    Private NumWatchTimes As New NumericUpDown
    Private CheckAutoStart As New CheckBox
    Private WithEvents OK_Button As New Button
    Private WithEvents Cancel_Button As New Button

    Public Sub New(ByVal SysManager As ClassSystemManager)
        SystemManager = SysManager
        ModuleFormTool.AutoScaleModeSetting(Me)
        Me.Text = My.Resources.DialogIntAlarmSetting_Res.Res_Title
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(380, 170)
        CheckAlarmWatch.Text = My.Resources.DialogIntAlarmSetting_Res.Res_AlarmWatch
        CheckAlarmWatch.SetBounds(12, 12, 350, 22)
        ' Labels are added without fields because nothing reads them later.
        Me.Controls.Add(New Label With {.Text = My.Resources.DialogIntAlarmSetting_Res.Res_AlarmWatchCycle, .Location = New Point(12, 45), .AutoSize = True})
        NumInterval.SetBounds(220, 42, 80, 20)
        NumInterval.Minimum = 1
        ' The period is entered in whole seconds from 1 to 3600.
        NumInterval.Maximum = 3600
        Me.Controls.Add(New Label With {.Text = My.Resources.DialogIntAlarmSetting_Res.Res_Sec, .Location = New Point(305, 45), .AutoSize = True})
        Me.Controls.Add(New Label With {.Text = My.Resources.DialogIntAlarmSetting_Res.Res_NotGetMonitorVal1, .Location = New Point(12, 75), .AutoSize = True})
        NumWatchTimes.SetBounds(220, 72, 80, 20)
        ' Minimum stays at the NumericUpDown default of 0, so the count ranges from 0 to 1000.
        NumWatchTimes.Maximum = 1000
        CheckAutoStart.Text = My.Resources.DialogIntAlarmSetting_Res.Res_AutoStart
        CheckAutoStart.SetBounds(12, 102, 350, 22)
        OK_Button.Text = "OK"
        OK_Button.SetBounds(196, 135, 80, 25)
        Cancel_Button.Text = My.Resources.DialogIntAlarmSetting_Res.Res_Cancel
        Cancel_Button.SetBounds(286, 135, 80, 25)
        Cancel_Button.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Controls.AddRange(New Control() {CheckAlarmWatch, NumInterval, NumWatchTimes, CheckAutoStart, OK_Button, Cancel_Button})
        Me.CancelButton = Cancel_Button
        ModuleFormTool.DefaultFontSetting(Me)

        With SystemManager.IntAlarWatchSetting
            CheckAlarmWatch.Checked = .AlarmWatch
            ' The stored interval is in milliseconds and integer division drops the remainder. It
            ' is clamped because setting Value outside Minimum–Maximum throws. For example 2500 ms
            ' shows 2, 0 shows 1, and 5,000,000 shows 3600.
            NumInterval.Value = Math.Max(NumInterval.Minimum, Math.Min(NumInterval.Maximum, .Interval \ 1000))
            ' Clamped for the same reason, so a stored value of 2000 shows as 1000.
            NumWatchTimes.Value = Math.Max(0, Math.Min(NumWatchTimes.Maximum, .WatchTimesUntilMonitor))
            CheckAutoStart.Checked = .AutoStart
        End With
    End Sub

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click
        ' The current setting is read whole, changed field by field and assigned back on 296, so
        ' any field not edited here keeps its value.
        Dim s As ClassSystemSetting.StructIntAlarmWatch = SystemManager.IntAlarWatchSetting
        s.AlarmWatch = CheckAlarmWatch.Checked
        ' Converts seconds back to milliseconds, so 5 becomes 5000 and the maximum of 3600 becomes
        ' 3,600,000.
        s.Interval = CInt(NumInterval.Value) * 1000
        s.WatchTimesUntilMonitor = CInt(NumWatchTimes.Value)
        s.AutoStart = CheckAutoStart.Checked
        SystemManager.IntAlarWatchSetting = s
        ' Cancel goes through CancelButton and never reaches this assignment, so the stored
        ' setting is left as it was.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
