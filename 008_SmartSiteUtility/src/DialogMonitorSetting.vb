' A dialog for editing the monitor settings held by a ClassSystemManager: whether monitoring
' starts automatically, and the communication interval. The constructor loads the current values
' into the controls. OK writes them back into the manager's MonitorSetting and passes the new
' interval to each communication module. Cancel closes the dialog without saving anything.
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject

Friend Class DialogMonitorSetting
#Region "コンストラクタ"
    Public Sub New(ByVal a_SystemManager As ClassSystemManager)

        ModuleFormTool.AutoScaleModeSetting(CType(Me, Form))
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ModuleFormTool.DefaultFontSetting(CType(Me, Form))
        ' Runs after InitializeComponent so the resource captions replace the designer text.
        InitResources()

        Me.SystemManager = a_SystemManager

        With SystemManager.MonitorSetting '監視、通信周期の設定
            Me.CheckAutoStart.Checked = .AutoStart 'アプリケーション起動後、自動でモニターを開始する

            ' NumericUpDown throws when Value is set outside Minimum to Maximum, so a stored
            ' interval out of range falls back to the minimum.
            Try
                Me.NumInterval.Value = .MonitorInterval
            Catch ex As Exception
                Me.NumInterval.Value = Me.NumInterval.Minimum
            End Try
        End With

        ' Tooltips appear after 50 ms and stay visible for 6 seconds.
        ToolTip1 = New System.Windows.Forms.ToolTip
        With ToolTip1
            .AutomaticDelay = 50
            .AutoPopDelay = 6000
            .SetToolTip(Me.NumInterval, My.Resources.DialogMonitorSetting_Res.Res_NumIntervalToolTip)
        End With

        ToolTip2 = New System.Windows.Forms.ToolTip
        With ToolTip2
            .AutomaticDelay = 50
            .AutoPopDelay = 6000
            .SetToolTip(Me.CheckAutoStart, My.Resources.DialogMonitorSetting_Res.Res_AutoStartToolTip)
        End With
    End Sub
#End Region

#Region "定義クラス変数"
    Private SystemManager As ClassSystemManager
    Private ToolTip1 As System.Windows.Forms.ToolTip
    Private ToolTip2 As System.Windows.Forms.ToolTip
#End Region

#Region "イベント"
    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        ' The form closes and pending messages are processed before the settings are saved and
        ' propagated.
        Me.Close()
        Application.DoEvents()
        Me.UseWaitCursor = True

        'モニター関係の設定
        Dim m_Monitor As ClassSystemSetting.StructMonitor = SystemManager.MonitorSetting
        Dim m_NewInterval As Integer = CType(NumInterval.Value, Integer)

        m_Monitor.AutoStart = CheckAutoStart.Checked
        m_Monitor.MonitorInterval = m_NewInterval
        SystemManager.MonitorSetting = m_Monitor

        'モニター設定を変更された場合は、全てのMweへ再設定する。
        For Each m_Mwe As Brilavel.SmartSite.MainObject.ClassComModule In SystemManager.GetAllComModule
            m_Mwe.MonitorInterval = m_NewInterval
        Next

        Me.UseWaitCursor = False
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Me.Close()
    End Sub
#End Region

#Region "リソース管理"
    Private Sub InitResources()
        Cancel_Button.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_Cancel

        CheckAutoStart.Text = My.Resources.DialogMonitorSetting_Res.Res_AutoStart
        Label1.Text = My.Resources.DialogMonitorSetting_Res.Res_ComCycle
        Label2.Text = My.Resources.DialogMonitorSetting_Res.Res_msRange
        Me.Text = My.Resources.DialogMonitorSetting_Res.Res_Title
    End Sub
#End Region


End Class
