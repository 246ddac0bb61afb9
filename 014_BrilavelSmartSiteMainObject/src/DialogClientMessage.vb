' Shows a client status message in a dialog whose title carries the current time and whose button
' stops monitoring. The button is hidden in client management mode. The constructor subscribes to
' the system manager's MonitorStopped event so the dialog disposes itself once monitoring stops,
' and the Disposed handler unsubscribes again. Every ShowMessage call reruns the layout so the
' window height fits the label.
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject.My
Imports Brilavel.SmartSite.MainObject.My.Resources

''' <summary>
''' クライアントのメッセージ表示用 Dialog
''' </summary>
Public Class DialogClientMessage
    Private SystemManager As ClassSystemManager

    ''' <summary>
    ''' コンストラクター
    ''' </summary>
    ''' <param name="aSystemManager">System Manager </param>
    Public Sub New(ByVal aSystemManager As ClassSystemManager, ByVal Msg As String)
        MyBase.New()
        ModuleFormTool.AutoScaleModeSetting(Me)
        'この呼び出しはデザイナーで必要です。
        InitializeComponent()
        ModuleFormTool.DefaultFontSetting(Me)

        '初期化を InitializeComponent() 呼び出しの後で追加します。
        InitResources()

        'クライアント管理モードの場合、停止ボタンを非表示とする
        If Module9768Option.IsOptionClientManageModeEnabled = True Then
            Me.Button1.Visible = False
        End If

        Me.Owner = ModuleSystem.GetMainForm
        Me.SystemManager = aSystemManager

        AddHandler SystemManager.MonitorStopped, AddressOf MonitorStopped

        ' Replaces the default label text set by InitResources with the caller's message.
        Me.ShowMessage(Msg)
    End Sub

    Private Sub DialogError_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        ' Unsubscribing keeps the system manager from holding and calling a disposed dialog.
        RemoveHandler SystemManager.MonitorStopped, AddressOf MonitorStopped
    End Sub

    Private Sub MonitorStopped(ByVal sender As ClassSystemManager)
        MyBase.Dispose()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        '通訊を停止する
        SystemManager.StopMonitor()
        ' Only hides the dialog; the MonitorStopped event then disposes it.
        Me.Hide()
    End Sub

    Public Sub ShowMessage(ByVal Msg As String)
        'タイトル
        Me.Text = String.Format(Res_DialogClientMessage.Res_ComStatus, Now.ToString("MM/dd HH:mm:ss"))

        Me.Label1.Text = Msg
        InitPosition()
    End Sub

    ''' <summary>
    ''' 各コントロールの配置を変える。
    ''' </summary>
    Private Sub InitPosition()
        Dim BasePositionX As Integer = 8 '基準位置
        Dim nextTop As Integer = BasePositionX

        nextTop += Label1.Top + Label1.Height
        Button1.Top = nextTop

        nextTop += BasePositionX + Button1.Height
        ' Example: Label1.Top 10 and Height 40 give a button top of 58, then 58+8+23 = 89, so a
        ' 120-high client area shrinks the form by 31.
        Me.Height -= Me.ClientRectangle.Height - nextTop
    End Sub

    Private Sub DialogClientMessage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitPosition()
    End Sub

    Private Sub InitResources()
        Me.Button1.Text = Res_DialogClientMessage.Res_Stop '"停止"
        Me.Label1.Text = Res_DialogClientMessage.Res_Message '"サーバ  %1  と接続できません"
    End Sub
End Class
