' Edits the alarm settings held by ClassSystemManager. The constructor reads
' SystemManager.AlarmSetting into the Setting field and fills the checkboxes, numeric boxes, sound
' controls and ten time-span controls from it. OK checks the sound choices, writes every control
' back into Setting and assigns it to SystemManager.AlarmSetting before closing. Cancel closes
' without that assignment. Intervals are stored in seconds but shown in minutes.
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.Lib


Friend Class DialogAlarmSetting


    Private SystemManager As ClassSystemManager
    ''' <summary>
    ''' Edits made in the dialog reach the system manager only through the assignment in the OK
    ''' handler.
    ''' </summary>
    Private Setting As ClassSystemSetting.StructAlarm
    Private TimeSpans() As ControlTimeSpan

    Public Sub New(ByVal a_SystemManager As ClassSystemManager)
        AutoScaleModeSetting(Me)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        DefaultFontSetting(Me)

        ' Array position is the list index: entry 0 of the no-alarm list goes to ControlTimeSpan1,
        ' entry 9 to ControlTimeSpan10.
        TimeSpans = New ControlTimeSpan() {ControlTimeSpan1, ControlTimeSpan2, ControlTimeSpan3, ControlTimeSpan4, ControlTimeSpan5, ControlTimeSpan6, ControlTimeSpan7, ControlTimeSpan8, ControlTimeSpan9, ControlTimeSpan10}

        InitResources()

        Me.SystemManager = a_SystemManager
        Me.Setting = SystemManager.AlarmSetting

        With Me.Setting
            CheckPopupList.Checked = .PopupList
            CheckAutoRecognized.Checked = .AutoRecognized

            CheckReAlarm.Checked = .ReAlarm
            ' Integer division turns seconds into whole minutes, so 150 seconds shows as 2 and is
            ' saved back as 120.
            NumReAlarmInterval.Value = .ReAlarmInterval \ 60

            MeasSound.SoundEnabled = .AlarmSoundEnabled
            MeasSound.SoundFile = .AlarmSoundFile
            ComSound.SoundEnabled = .ComErrorSoundEnabled
            ComSound.SoundFile = .ComErrorSoundFile
            NumComErrorFilterWidth.Value = .ComErrorFilterWidth \ 60
            LoadNoAlarmTimeSpanList(.NoAlarmTimeSpanList)
        End With
        ' The communication tab is hidden, but ComSound and NumComErrorFilterWidth are still
        ' loaded here and saved on OK.
        TabControl1.TabPages.Remove(TabPage2)

    End Sub

    ''' <summary>
    ''' Validation runs before anything is written, so a rejected OK leaves Setting and the system
    ''' manager unchanged.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonOK.Click

        ' An enabled sound with no file shows its tab and a warning, and the dialog stays open.
        If (MeasSound.SoundEnabled = True And MeasSound.SoundFile = "") Then
            TabControl1.SelectedTab = TabPage1
            MsgBox(My.Resources.DialogALSound_Res.Res_SoundEnabled, MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If (ComSound.SoundEnabled = True And ComSound.SoundFile = "") Then
            TabControl1.SelectedTab = TabPage2
            MsgBox(My.Resources.DialogALSound_Res.Res_SoundEnabled, MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        With Me.Setting
            .PopupList = CheckPopupList.Checked
            .AutoRecognized = CheckAutoRecognized.Checked

            .ReAlarm = CheckReAlarm.Checked
            ' Minutes in the numeric box become seconds again, the reverse of the constructor's
            ' division.
            .ReAlarmInterval = Convert.ToInt32(NumReAlarmInterval.Value) * 60

            .AlarmSoundEnabled = MeasSound.SoundEnabled
            .AlarmSoundFile = MeasSound.SoundFile
            .ComErrorSoundEnabled = ComSound.SoundEnabled
            .ComErrorSoundFile = ComSound.SoundFile
            .ComErrorFilterWidth = Convert.ToInt32(NumComErrorFilterWidth.Value) * 60
            .NoAlarmTimeSpanList = SaveNoAlarmTimeSpanList()
        End With
        SystemManager.AlarmSetting = Me.Setting
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub

    Private Sub CheckReAlarm_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckReAlarm.CheckedChanged
        ' The re-alarm interval controls are enabled only while re-alarm is on.
        Panel1.Enabled = CheckReAlarm.Checked
    End Sub

    Private Sub LoadNoAlarmTimeSpanList(ByVal s As List(Of ClassSystemSetting.ClassTimeSpan))

        ' t is declared outside the loop so the clearing loop below can continue from where
        ' filling stopped.
        Dim t As Integer = 0
        If (s IsNot Nothing) Then
            For t = 0 To s.Count - 1
                With s(t)
                    TimeSpans(t).SetTime(.fUse, .TimeFrom, .TimeTo)
                End With
            Next
        End If
        ' After filling, t equals s.Count, so with 3 entries slots 3 to 9 are cleared; with no
        ' list every slot is cleared.
        For t = t To TimeSpans.GetUpperBound(0)
            TimeSpans(t).SetTime(False, Nothing, Nothing)
        Next
    End Sub

    ''' <summary>
    ''' Always returns one entry per control, ten in all, including unused ones, so the saved list
    ''' keeps a fixed length.
    ''' </summary>
    Private Function SaveNoAlarmTimeSpanList() As List(Of ClassSystemSetting.ClassTimeSpan)

        Dim s As New List(Of ClassSystemSetting.ClassTimeSpan)
        For t As Integer = 0 To TimeSpans.GetUpperBound(0)
            Dim ts As New ClassSystemSetting.ClassTimeSpan
            With ts
                TimeSpans(t).GetTime(.fUse, .TimeFrom, .TimeTo)
            End With
            s.Add(ts)
        Next
        Return s
    End Function

    ''' <summary>
    ''' Sets all captions and the window title from the resource tables, before any settings are
    ''' loaded.
    ''' </summary>
    Private Sub InitResources()

        ButtonCancel.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_Cancel

        TabPage1.Text = My.Resources.DialogALSound_Res.Res_MeasData
        Label2.Text = My.Resources.DialogALSound_Res.Res_Minute
        Label1.Text = My.Resources.DialogALSound_Res.Res_ReAlarmTime
        CheckReAlarm.Text = My.Resources.DialogALSound_Res.Res_ReAlarm

        MeasSound.CheckBoxText = My.Resources.DialogALSound_Res.Res_MeasSound

        TabPage2.Text = My.Resources.DialogALSound_Res.Res_Com
        Label3.Text = My.Resources.DialogALSound_Res.Res_Minute2
        Label4.Text = My.Resources.DialogALSound_Res.Res_ComError
        ComSound.CheckBoxText = My.Resources.DialogALSound_Res.Res_ComSoundError

        CheckAutoRecognized.Text = My.Resources.DialogALSound_Res.Res_AutoRecognized
        CheckPopupList.Text = My.Resources.DialogALSound_Res.Res_PopupList

        Text = My.Resources.DialogALSound_Res.Res_Title

        LabelEvenIf.Text = My.Resources.DialogALSound_Res.Res_EvenIf
        TabPage3.Text = My.Resources.DialogALSound_Res.Res_Mask
        LabelTime24.Text = My.Resources.DialogALSound_Res.Res_Time24
        LabelNoAlarm.Text = My.Resources.DialogALSound_Res.Res_NoAlarm

    End Sub


End Class
