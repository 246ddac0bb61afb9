Option Strict On
Option Explicit On

Public Class ControlSound
    Private ToolTipHint As ToolTip

    ''' <summary>
    ''' AutoScaleModeSetting runs before InitializeComponent and DefaultFontSetting runs after it.
    ''' The scaling mode is therefore in place before the designer code builds the controls, and the
    ''' font is applied to the controls once they exist.
    ''' </summary>
    Sub New()
        Call Brilavel.SmartSite.Lib.ModuleFormTool.AutoScaleModeSetting(Me)   '自動フォントサイズ補正を無効化する
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Call Brilavel.SmartSite.Lib.ModuleFormTool.DefaultFontSetting(Me) 'フォント設定を行う

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Call InitResources()

        ' Adds a tooltip on the checkbox made of two resource lines joined by a newline.
        ToolTipHint = New System.Windows.Forms.ToolTip

        Dim str As String
        str = My.Resources.ControlSound_Res.Res_ToolTip1 & ControlChars.NewLine & My.Resources.ControlSound_Res.Res_ToolTip2

        With ToolTipHint
            .AutomaticDelay = 50    ' 表示までの待機時間（ミリ秒）
            .AutoPopDelay = 6000    ' 表示時間（ミリ秒）
            .SetToolTip(CheckAlarmSound, str)
        End With
    End Sub

    ''' <summary>
    ''' Reads and writes CheckAlarmSound directly; the control keeps no separate copy of the value.
    ''' </summary>
    Public Property SoundEnabled As Boolean
        Get
            SoundEnabled = CheckAlarmSound.Checked
        End Get
        Set(ByVal value As Boolean)
            CheckAlarmSound.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the path typed or chosen in TextAlarmSound. It is not checked for existence.
    ''' </summary>
    Public Property SoundFile As String
        Get
            SoundFile = TextAlarmSound.Text
        End Get
        Set(ByVal value As String)
            TextAlarmSound.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Lets the host replace the checkbox label that InitResources sets.
    ''' </summary>
    Public Property CheckBoxText As String
        Get
            CheckBoxText = CheckAlarmSound.Text
        End Get
        Set(ByVal value As String)
            CheckAlarmSound.Text = value
        End Set
    End Property

#Region " 参照ボタンクリック "
    ''' <summary>
    ''' 参照ボタンクリック
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim dialog As New OpenFileDialog
        With dialog
            .Filter = My.Resources.ControlSound_Res.Res_FileDialog1
            .Title = My.Resources.ControlSound_Res.Res_FileDialog2
            .ShowHelp = False
            ' Points at the folder above the system directory, plus "media". For example,
            ' C:\Windows\System32 gives C:\Windows\media.
            .InitialDirectory = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Environment.SystemDirectory), "media")
            .Multiselect = False
            If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ' OK選択時処理
                TextAlarmSound.Text = .FileName
            End If
            .Dispose()
        End With
    End Sub
#End Region

#Region " テストボタンクリック "
    ''' <summary>
    ''' テストボタンクリック
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Nothing happens when no file is set.
        If SoundFile <> "" Then
            Button2.Enabled = False
            Try
                ' WaitToComplete blocks the UI thread until playback ends, and the button stays
                ' disabled meanwhile. The button is re-enabled even if playback fails, and the
                ' error is only logged.
                My.Computer.Audio.Play(SoundFile, AudioPlayMode.WaitToComplete)
            Catch ex As Exception
                Brilavel.SmartSite.Lib.ModuleSystem.ClassLog.OutLog("main: " + ex.Message + ControlChars.NewLine + ex.StackTrace, 900)
            End Try
            Button2.Enabled = True
        End If
    End Sub
#End Region

    Private Sub CheckAlarmSound_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckAlarmSound.CheckedChanged
        ' The sound-file group can be used only while the alarm sound is enabled.
        GroupBox1.Enabled = CheckAlarmSound.Checked
    End Sub

    ''' <summary>
    ''' Replaces the designer texts with localised resource strings.
    ''' </summary>
    Private Sub InitResources()
        GroupBox1.Text = My.Resources.ControlSound_Res.Res_SoundFile
        Button2.Text = My.Resources.ControlSound_Res.Res_Test
        Button1.Text = My.Resources.ControlSound_Res.Res_Ref
        CheckAlarmSound.Text = My.Resources.ControlSound_Res.Res_AlarmSound
    End Sub

End Class
