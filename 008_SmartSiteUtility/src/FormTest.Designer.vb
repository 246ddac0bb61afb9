<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormTest
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.CheckLanEveryDisconnect = New System.Windows.Forms.CheckBox()
        Me.GroupRec = New System.Windows.Forms.GroupBox()
        Me.CheckDispExtApp = New System.Windows.Forms.CheckBox()
        Me.CheckRecordNotStop = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CheckLanRetryOnConnectError = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Check2341OperatingTime = New System.Windows.Forms.CheckBox()
        Me.Check2305PreHeat = New System.Windows.Forms.CheckBox()
        Me.Check2304EdgeSelect = New System.Windows.Forms.CheckBox()
        Me.CheckAlarmAtRecInterval = New System.Windows.Forms.CheckBox()
        Me.CheckZeroSuppress = New System.Windows.Forms.CheckBox()
        Me.CheckInteg = New System.Windows.Forms.CheckBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.NumIntervalMinute = New System.Windows.Forms.NumericUpDown()
        Me.CheckRadioLog = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.ButtonAlarmInt2Pc = New System.Windows.Forms.Button()
        Me.CheckIntAlarm = New System.Windows.Forms.CheckBox()
        Me.GroupMemoryFullStop = New System.Windows.Forms.GroupBox()
        Me.chkDispMemoryFullStop = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CheckDispVirtualModule = New System.Windows.Forms.CheckBox()
        Me.ButtonModuleVerup = New System.Windows.Forms.Button()
        Me.ButtonMaintenance = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ButtonWriteVersion = New System.Windows.Forms.Button()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Check2354MsgDisable = New System.Windows.Forms.CheckBox()
        Me.CheckDivideRecFolder = New System.Windows.Forms.CheckBox()
        Me.CheckNoSuperscriptionRecord = New System.Windows.Forms.CheckBox()
        Me.CheckToolBar = New System.Windows.Forms.CheckBox()
        Me.CheckWaveCollect = New System.Windows.Forms.CheckBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.DateTimeRecStop = New System.Windows.Forms.DateTimePicker()
        Me.DateTimeRecStart = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.LabelDoDummy = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.GroupServer = New System.Windows.Forms.GroupBox()
        Me.GroupServerMonitor = New System.Windows.Forms.GroupBox()
        Me.LabelServerMonitor = New System.Windows.Forms.Label()
        Me.RadioServerHold = New System.Windows.Forms.RadioButton()
        Me.RadioServerNormal = New System.Windows.Forms.RadioButton()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.CheckNewMailForm = New System.Windows.Forms.CheckBox()
        Me.GroupManageMode = New System.Windows.Forms.GroupBox()
        Me.CheckLoginMode = New System.Windows.Forms.CheckBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.LabelSec = New System.Windows.Forms.Label()
        Me.ButtonFilter = New System.Windows.Forms.Button()
        Me.NumFilter = New System.Windows.Forms.NumericUpDown()
        Me.LabelFilter1 = New System.Windows.Forms.Label()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.GroupRec.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.NumIntervalMinute, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.GroupMemoryFullStop.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupServer.SuspendLayout()
        Me.GroupServerMonitor.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupManageMode.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        CType(Me.NumFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(98, 96)
        Me.Button1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(547, 30)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "アラーム設定のコピー　　パソコンアラーム　→　本体アラーム (※要注意 2331/2332は制限あり)"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.UseVisualStyleBackColor = True
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker1.Location = New System.Drawing.Point(7, 20)
        Me.DateTimePicker1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(156, 23)
        Me.DateTimePicker1.TabIndex = 2
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(164, 18)
        Me.Button3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(280, 31)
        Me.Button3.TabIndex = 3
        Me.Button3.Text = "←の時刻まで、記録データ収集済にする"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(164, 56)
        Me.Button4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(280, 31)
        Me.Button4.TabIndex = 4
        Me.Button4.Text = "現時刻まで、アラームデータ収集済にする"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'CheckLanEveryDisconnect
        '
        Me.CheckLanEveryDisconnect.Location = New System.Drawing.Point(13, 18)
        Me.CheckLanEveryDisconnect.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CheckLanEveryDisconnect.Name = "CheckLanEveryDisconnect"
        Me.CheckLanEveryDisconnect.Size = New System.Drawing.Size(646, 48)
        Me.CheckLanEveryDisconnect.TabIndex = 5
        Me.CheckLanEveryDisconnect.Text = "LAN通信で、毎回コネクションを切断する           [※次回起動時から有効]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(複数のPCから、モジュールと通信できるようになりますが、1通信ごと" & _
            "に1秒の待ちが入るので遅くなります)"
        Me.CheckLanEveryDisconnect.UseVisualStyleBackColor = True
        '
        'GroupRec
        '
        Me.GroupRec.Controls.Add(Me.CheckDispExtApp)
        Me.GroupRec.Controls.Add(Me.CheckRecordNotStop)
        Me.GroupRec.Controls.Add(Me.Label1)
        Me.GroupRec.Controls.Add(Me.Button4)
        Me.GroupRec.Controls.Add(Me.Button3)
        Me.GroupRec.Controls.Add(Me.DateTimePicker1)
        Me.GroupRec.Location = New System.Drawing.Point(1, 12)
        Me.GroupRec.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupRec.Name = "GroupRec"
        Me.GroupRec.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupRec.Size = New System.Drawing.Size(673, 224)
        Me.GroupRec.TabIndex = 6
        Me.GroupRec.TabStop = False
        Me.GroupRec.Text = "記録データ収集関係の操作"
        '
        'CheckDispExtApp
        '
        Me.CheckDispExtApp.Location = New System.Drawing.Point(14, 90)
        Me.CheckDispExtApp.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CheckDispExtApp.Name = "CheckDispExtApp"
        Me.CheckDispExtApp.Size = New System.Drawing.Size(652, 41)
        Me.CheckDispExtApp.TabIndex = 8
        Me.CheckDispExtApp.Text = "定期収集後、外部プログラムを実行できるようにする (定期収集設定画面の""拡張機能.." & _
            ".""で設定します)"
        Me.CheckDispExtApp.UseVisualStyleBackColor = True
        '
        'CheckRecordNotStop
        '
        Me.CheckRecordNotStop.AutoSize = True
        Me.CheckRecordNotStop.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckRecordNotStop.Location = New System.Drawing.Point(14, 139)
        Me.CheckRecordNotStop.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CheckRecordNotStop.Name = "CheckRecordNotStop"
        Me.CheckRecordNotStop.Size = New System.Drawing.Size(398, 49)
        Me.CheckRecordNotStop.TabIndex = 7
        Me.CheckRecordNotStop.Text = "記録を止めずにシステムを拡張できるようにする" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    1. 記録停止時、モジュール本体は記録停止" & _
            "させません。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    2. 記録開始時、既存モジュールは前回収集済時刻から収集します。"
        Me.CheckRecordNotStop.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(444, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(224, 61)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "これらは、データ収集で不要なデータを集めているために、時間がかかってしまうときな" & _
            "どに使用します"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CheckLanRetryOnConnectError)
        Me.GroupBox2.Controls.Add(Me.CheckLanEveryDisconnect)
        Me.GroupBox2.Location = New System.Drawing.Point(7, 12)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox2.Size = New System.Drawing.Size(666, 109)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "通信関係の隠し設定"
        '
        'CheckLanRetryOnConnectError
        '
        Me.CheckLanRetryOnConnectError.Location = New System.Drawing.Point(13, 69)
        Me.CheckLanRetryOnConnectError.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CheckLanRetryOnConnectError.Name = "CheckLanRetryOnConnectError"
        Me.CheckLanRetryOnConnectError.Size = New System.Drawing.Size(646, 35)
        Me.CheckLanRetryOnConnectError.TabIndex = 6
        Me.CheckLanRetryOnConnectError.Text = "LAN通信で、接続エラー時もリトライする            [※次回起動時から有効]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(通常は、""接続""は特殊" & _
            "扱いで、リトライをしていません)"
        Me.CheckLanRetryOnConnectError.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Check2341OperatingTime)
        Me.GroupBox3.Controls.Add(Me.Check2305PreHeat)
        Me.GroupBox3.Controls.Add(Me.Check2304EdgeSelect)
        Me.GroupBox3.Controls.Add(Me.CheckAlarmAtRecInterval)
        Me.GroupBox3.Controls.Add(Me.CheckZeroSuppress)
        Me.GroupBox3.Controls.Add(Me.CheckInteg)
        Me.GroupBox3.Location = New System.Drawing.Point(7, 12)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox3.Size = New System.Drawing.Size(666, 189)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "計測モジュール設定画面での隠し設定"
        '
        'Check2341OperatingTime
        '
        Me.Check2341OperatingTime.AutoSize = True
        Me.Check2341OperatingTime.Location = New System.Drawing.Point(13, 160)
        Me.Check2341OperatingTime.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Check2341OperatingTime.Name = "Check2341OperatingTime"
        Me.Check2341OperatingTime.Size = New System.Drawing.Size(282, 19)
        Me.Check2341OperatingTime.TabIndex = 5
        Me.Check2341OperatingTime.Text = "2341の稼働時間計測の設定を表示 (Ver 2.45以降)"
        Me.Check2341OperatingTime.UseVisualStyleBackColor = True
        '
        'Check2305PreHeat
        '
        Me.Check2305PreHeat.AutoSize = True
        Me.Check2305PreHeat.Location = New System.Drawing.Point(13, 132)
        Me.Check2305PreHeat.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Check2305PreHeat.Name = "Check2305PreHeat"
        Me.Check2305PreHeat.Size = New System.Drawing.Size(258, 19)
        Me.Check2305PreHeat.TabIndex = 4
        Me.Check2305PreHeat.Text = "2305のプレヒート設定を表示 (Ver 2.37以降)"
        Me.Check2305PreHeat.UseVisualStyleBackColor = True
        '
        'Check2304EdgeSelect
        '
        Me.Check2304EdgeSelect.AutoSize = True
        Me.Check2304EdgeSelect.Location = New System.Drawing.Point(13, 105)
        Me.Check2304EdgeSelect.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Check2304EdgeSelect.Name = "Check2304EdgeSelect"
        Me.Check2304EdgeSelect.Size = New System.Drawing.Size(362, 19)
        Me.Check2304EdgeSelect.TabIndex = 3
        Me.Check2304EdgeSelect.Text = "2304のパルスのカウント方法(エッジ選択)を表示 (Ver 2.45以降)"
        Me.Check2304EdgeSelect.UseVisualStyleBackColor = True
        '
        'CheckAlarmAtRecInterval
        '
        Me.CheckAlarmAtRecInterval.AutoSize = True
        Me.CheckAlarmAtRecInterval.Location = New System.Drawing.Point(13, 78)
        Me.CheckAlarmAtRecInterval.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CheckAlarmAtRecInterval.Name = "CheckAlarmAtRecInterval"
        Me.CheckAlarmAtRecInterval.Size = New System.Drawing.Size(498, 19)
        Me.CheckAlarmAtRecInterval.TabIndex = 2
        Me.CheckAlarmAtRecInterval.Text = "本体アラーム設定に「記録インターバル時のみアラーム判定」を表示する (Ver 2.44以降)"
        Me.CheckAlarmAtRecInterval.UseVisualStyleBackColor = True
        '
        'CheckZeroSuppress
        '
        Me.CheckZeroSuppress.AutoSize = True
        Me.CheckZeroSuppress.Location = New System.Drawing.Point(13, 50)
        Me.CheckZeroSuppress.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CheckZeroSuppress.Name = "CheckZeroSuppress"
        Me.CheckZeroSuppress.Size = New System.Drawing.Size(223, 19)
        Me.CheckZeroSuppress.TabIndex = 1
        Me.CheckZeroSuppress.Text = "2331/2332のゼロサプレス設定を表示"
        Me.CheckZeroSuppress.UseVisualStyleBackColor = True
        '
        'CheckInteg
        '
        Me.CheckInteg.AutoSize = True
        Me.CheckInteg.Location = New System.Drawing.Point(13, 22)
        Me.CheckInteg.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CheckInteg.Name = "CheckInteg"
        Me.CheckInteg.Size = New System.Drawing.Size(489, 19)
        Me.CheckInteg.TabIndex = 0
        Me.CheckInteg.Text = "[モニタ値の設定]ボタンを表示 (積算系モニタ値の、積算値クリア方法を設定できます)"
        Me.CheckInteg.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.NumIntervalMinute)
        Me.GroupBox5.Controls.Add(Me.CheckRadioLog)
        Me.GroupBox5.Controls.Add(Me.Label2)
        Me.GroupBox5.Location = New System.Drawing.Point(7, 129)
        Me.GroupBox5.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox5.Size = New System.Drawing.Size(666, 50)
        Me.GroupBox5.TabIndex = 15
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "2351無線モジュールの電波状態のログ"
        '
        'NumIntervalMinute
        '
        Me.NumIntervalMinute.Enabled = False
        Me.NumIntervalMinute.Location = New System.Drawing.Point(402, 19)
        Me.NumIntervalMinute.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.NumIntervalMinute.Maximum = New Decimal(New Integer() {1440, 0, 0, 0})
        Me.NumIntervalMinute.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumIntervalMinute.Name = "NumIntervalMinute"
        Me.NumIntervalMinute.Size = New System.Drawing.Size(65, 23)
        Me.NumIntervalMinute.TabIndex = 2
        Me.NumIntervalMinute.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumIntervalMinute.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'CheckRadioLog
        '
        Me.CheckRadioLog.AutoSize = True
        Me.CheckRadioLog.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckRadioLog.Location = New System.Drawing.Point(13, 22)
        Me.CheckRadioLog.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CheckRadioLog.Name = "CheckRadioLog"
        Me.CheckRadioLog.Size = New System.Drawing.Size(376, 19)
        Me.CheckRadioLog.TabIndex = 1
        Me.CheckRadioLog.Text = "電波状態のログを取る (※ 結果CSVを""log""フォルダに作成します)"
        Me.CheckRadioLog.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(471, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(188, 31)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "分おきに通信して計測"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.ButtonAlarmInt2Pc)
        Me.GroupBox4.Controls.Add(Me.CheckIntAlarm)
        Me.GroupBox4.Controls.Add(Me.Button1)
        Me.GroupBox4.Location = New System.Drawing.Point(7, 208)
        Me.GroupBox4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox4.Size = New System.Drawing.Size(666, 141)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "アラーム機能の隠し設定"
        '
        'ButtonAlarmInt2Pc
        '
        Me.ButtonAlarmInt2Pc.Location = New System.Drawing.Point(98, 59)
        Me.ButtonAlarmInt2Pc.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonAlarmInt2Pc.Name = "ButtonAlarmInt2Pc"
        Me.ButtonAlarmInt2Pc.Size = New System.Drawing.Size(547, 30)
        Me.ButtonAlarmInt2Pc.TabIndex = 1
        Me.ButtonAlarmInt2Pc.Text = "アラーム設定のコピー　　本体アラーム　→　パソコンアラーム"
        Me.ButtonAlarmInt2Pc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ButtonAlarmInt2Pc.UseVisualStyleBackColor = True
        '
        'CheckIntAlarm
        '
        Me.CheckIntAlarm.Location = New System.Drawing.Point(13, 18)
        Me.CheckIntAlarm.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CheckIntAlarm.Name = "CheckIntAlarm"
        Me.CheckIntAlarm.Size = New System.Drawing.Size(646, 39)
        Me.CheckIntAlarm.TabIndex = 0
        Me.CheckIntAlarm.Text = "[アラーム]-[応用機能]メニューに、[モジュール本体のアラーム機能を使用したアラーム監" & _
            "視の設定]を表示"
        Me.CheckIntAlarm.UseVisualStyleBackColor = True
        '
        'GroupMemoryFullStop
        '
        Me.GroupMemoryFullStop.Controls.Add(Me.chkDispMemoryFullStop)
        Me.GroupMemoryFullStop.Location = New System.Drawing.Point(1, 244)
        Me.GroupMemoryFullStop.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupMemoryFullStop.Name = "GroupMemoryFullStop"
        Me.GroupMemoryFullStop.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupMemoryFullStop.Size = New System.Drawing.Size(287, 90)
        Me.GroupMemoryFullStop.TabIndex = 13
        Me.GroupMemoryFullStop.TabStop = False
        Me.GroupMemoryFullStop.Text = "記録の開始と停止画面での隠し設定"
        '
        'chkDispMemoryFullStop
        '
        Me.chkDispMemoryFullStop.Location = New System.Drawing.Point(14, 19)
        Me.chkDispMemoryFullStop.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkDispMemoryFullStop.Name = "chkDispMemoryFullStop"
        Me.chkDispMemoryFullStop.Size = New System.Drawing.Size(254, 42)
        Me.chkDispMemoryFullStop.TabIndex = 0
        Me.chkDispMemoryFullStop.Text = "[メモリフル時の動作]設定を表示する"
        Me.chkDispMemoryFullStop.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.CheckDispVirtualModule)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 357)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(275, 50)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "MAPエディターでの隠し設定"
        '
        'CheckDispVirtualModule
        '
        Me.CheckDispVirtualModule.AutoSize = True
        Me.CheckDispVirtualModule.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CheckDispVirtualModule.Location = New System.Drawing.Point(13, 22)
        Me.CheckDispVirtualModule.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CheckDispVirtualModule.Name = "CheckDispVirtualModule"
        Me.CheckDispVirtualModule.Size = New System.Drawing.Size(194, 19)
        Me.CheckDispVirtualModule.TabIndex = 0
        Me.CheckDispVirtualModule.Text = "仮想演算モジュールを表示する"
        Me.CheckDispVirtualModule.UseVisualStyleBackColor = True
        '
        'ButtonModuleVerup
        '
        Me.ButtonModuleVerup.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonModuleVerup.AutoSize = True
        Me.ButtonModuleVerup.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonModuleVerup.Location = New System.Drawing.Point(14, 624)
        Me.ButtonModuleVerup.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonModuleVerup.Name = "ButtonModuleVerup"
        Me.ButtonModuleVerup.Size = New System.Drawing.Size(218, 25)
        Me.ButtonModuleVerup.TabIndex = 2
        Me.ButtonModuleVerup.Text = "モジュールのバージョンアップ画面..."
        Me.ButtonModuleVerup.UseVisualStyleBackColor = True
        '
        'ButtonMaintenance
        '
        Me.ButtonMaintenance.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonMaintenance.AutoSize = True
        Me.ButtonMaintenance.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ButtonMaintenance.Location = New System.Drawing.Point(7, 544)
        Me.ButtonMaintenance.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonMaintenance.Name = "ButtonMaintenance"
        Me.ButtonMaintenance.Size = New System.Drawing.Size(341, 25)
        Me.ButtonMaintenance.TabIndex = 11
        Me.ButtonMaintenance.Text = "通信モジュールのメンテナンス画面 (CAN通信速度の変更) ..."
        Me.ButtonMaintenance.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.Location = New System.Drawing.Point(615, 621)
        Me.ButtonCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(84, 32)
        Me.ButtonCancel.TabIndex = 3
        Me.ButtonCancel.Text = "キャンセル"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Location = New System.Drawing.Point(14, 11)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(689, 602)
        Me.TabControl1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox6)
        Me.TabPage1.Controls.Add(Me.GroupBox4)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.TabPage1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabPage1.Size = New System.Drawing.Size(681, 574)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "モジュール設定"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox6.Controls.Add(Me.Label8)
        Me.GroupBox6.Controls.Add(Me.Label7)
        Me.GroupBox6.Controls.Add(Me.Label3)
        Me.GroupBox6.Controls.Add(Me.ButtonWriteVersion)
        Me.GroupBox6.Location = New System.Drawing.Point(7, 414)
        Me.GroupBox6.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox6.Size = New System.Drawing.Size(666, 144)
        Me.GroupBox6.TabIndex = 3
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "設定ファイル内のモジュールのバージョン情報"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(152, 91)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(493, 49)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "ただし、「通信確認」および「設定を送信」のいずれかでモジュールと通信できたときは" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "モジュール本体の正しいバージョンに書き直されます。"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(152, 64)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(493, 31)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "←を押すと、強制的にバージョン情報を最新にするので、設定ができるようになります。"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(152, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(493, 28)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "モジュールのバージョン情報が古いと、設定画面で設定できない機能があります。"
        '
        'ButtonWriteVersion
        '
        Me.ButtonWriteVersion.Location = New System.Drawing.Point(13, 52)
        Me.ButtonWriteVersion.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonWriteVersion.Name = "ButtonWriteVersion"
        Me.ButtonWriteVersion.Size = New System.Drawing.Size(115, 39)
        Me.ButtonWriteVersion.TabIndex = 0
        Me.ButtonWriteVersion.Text = "最新に書き換え"
        Me.ButtonWriteVersion.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Check2354MsgDisable)
        Me.TabPage2.Controls.Add(Me.CheckDivideRecFolder)
        Me.TabPage2.Controls.Add(Me.CheckNoSuperscriptionRecord)
        Me.TabPage2.Controls.Add(Me.CheckToolBar)
        Me.TabPage2.Controls.Add(Me.CheckWaveCollect)
        Me.TabPage2.Controls.Add(Me.GroupBox7)
        Me.TabPage2.Controls.Add(Me.LabelDoDummy)
        Me.TabPage2.Controls.Add(Me.GroupMemoryFullStop)
        Me.TabPage2.Controls.Add(Me.GroupRec)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabPage2.Size = New System.Drawing.Size(681, 576)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "記録"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Check2354MsgDisable
        '
        Me.Check2354MsgDisable.AutoSize = True
        Me.Check2354MsgDisable.Location = New System.Drawing.Point(15, 452)
        Me.Check2354MsgDisable.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Check2354MsgDisable.Name = "Check2354MsgDisable"
        Me.Check2354MsgDisable.Size = New System.Drawing.Size(586, 34)
        Me.Check2354MsgDisable.TabIndex = 20
        Me.Check2354MsgDisable.Text = "2354のCFアクセスエラー時の「データ収集警告」ウインドウを表示しな" & _
            "い " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(2354停電復帰直後にちょうどデータ収集されると警告が出てしまう" & _
            "ので、これを避ける場合に使います)"
        Me.Check2354MsgDisable.UseVisualStyleBackColor = True
        '
        'CheckDivideRecFolder
        '
        Me.CheckDivideRecFolder.AutoSize = True
        Me.CheckDivideRecFolder.Location = New System.Drawing.Point(15, 425)
        Me.CheckDivideRecFolder.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CheckDivideRecFolder.Name = "CheckDivideRecFolder"
        Me.CheckDivideRecFolder.Size = New System.Drawing.Size(596, 19)
        Me.CheckDivideRecFolder.TabIndex = 19
        Me.CheckDivideRecFolder.Text = "記録データを通信モジュールごとのフォルダに分ける (SSUから直接Viewerでデータを" & _
            "見られなくなります)"
        Me.CheckDivideRecFolder.UseVisualStyleBackColor = True
        '
        'CheckNoSuperscriptionRecord
        '
        Me.CheckNoSuperscriptionRecord.AutoSize = True
        Me.CheckNoSuperscriptionRecord.Location = New System.Drawing.Point(15, 398)
        Me.CheckNoSuperscriptionRecord.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CheckNoSuperscriptionRecord.Name = "CheckNoSuperscriptionRecord"
        Me.CheckNoSuperscriptionRecord.Size = New System.Drawing.Size(338, 19)
        Me.CheckNoSuperscriptionRecord.TabIndex = 18
        Me.CheckNoSuperscriptionRecord.Text = "項目数変更後の記録ファイル上書きをできないようにする"
        Me.CheckNoSuperscriptionRecord.UseVisualStyleBackColor = True
        '
        'CheckToolBar
        '
        Me.CheckToolBar.AutoSize = True
        Me.CheckToolBar.Location = New System.Drawing.Point(15, 370)
        Me.CheckToolBar.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CheckToolBar.Name = "CheckToolBar"
        Me.CheckToolBar.Size = New System.Drawing.Size(242, 19)
        Me.CheckToolBar.TabIndex = 17
        Me.CheckToolBar.Text = "記録停止中はツールバーを赤で強調する"
        Me.CheckToolBar.UseVisualStyleBackColor = True
        '
        'CheckWaveCollect
        '
        Me.CheckWaveCollect.AutoSize = True
        Me.CheckWaveCollect.Location = New System.Drawing.Point(15, 342)
        Me.CheckWaveCollect.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CheckWaveCollect.Name = "CheckWaveCollect"
        Me.CheckWaveCollect.Size = New System.Drawing.Size(254, 19)
        Me.CheckWaveCollect.TabIndex = 16
        Me.CheckWaveCollect.Text = "記録ファイルには波形データを保存しない"
        Me.CheckWaveCollect.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Label6)
        Me.GroupBox7.Controls.Add(Me.Label5)
        Me.GroupBox7.Controls.Add(Me.DateTimeRecStop)
        Me.GroupBox7.Controls.Add(Me.DateTimeRecStart)
        Me.GroupBox7.Controls.Add(Me.Label4)
        Me.GroupBox7.Controls.Add(Me.Button2)
        Me.GroupBox7.Location = New System.Drawing.Point(295, 244)
        Me.GroupBox7.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox7.Size = New System.Drawing.Size(379, 90)
        Me.GroupBox7.TabIndex = 14
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "ダミー記録ファイル作成"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(274, 26)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(31, 15)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "まで"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(126, 26)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(31, 15)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "から"
        '
        'DateTimeRecStop
        '
        Me.DateTimeRecStop.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimeRecStop.Location = New System.Drawing.Point(156, 22)
        Me.DateTimeRecStop.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DateTimeRecStop.Name = "DateTimeRecStop"
        Me.DateTimeRecStop.Size = New System.Drawing.Size(112, 23)
        Me.DateTimeRecStop.TabIndex = 17
        '
        'DateTimeRecStart
        '
        Me.DateTimeRecStart.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimeRecStart.Location = New System.Drawing.Point(8, 22)
        Me.DateTimeRecStart.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DateTimeRecStart.Name = "DateTimeRecStart"
        Me.DateTimeRecStart.Size = New System.Drawing.Size(112, 23)
        Me.DateTimeRecStart.TabIndex = 16
        '
        'Label4
        '
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(6, 51)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(366, 28)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "※ シミュレーションモード かつ 記録中のときだけ実行可能"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(304, 19)
        Me.Button2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(68, 30)
        Me.Button2.TabIndex = 14
        Me.Button2.Text = "作成"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'LabelDoDummy
        '
        Me.LabelDoDummy.Location = New System.Drawing.Point(288, 342)
        Me.LabelDoDummy.Name = "LabelDoDummy"
        Me.LabelDoDummy.Size = New System.Drawing.Size(385, 39)
        Me.LabelDoDummy.TabIndex = 15
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GroupServer)
        Me.TabPage3.Controls.Add(Me.GroupBox5)
        Me.TabPage3.Controls.Add(Me.GroupBox2)
        Me.TabPage3.Controls.Add(Me.ButtonMaintenance)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(681, 576)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "通信"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'GroupServer
        '
        Me.GroupServer.Controls.Add(Me.GroupServerMonitor)
        Me.GroupServer.Location = New System.Drawing.Point(7, 200)
        Me.GroupServer.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupServer.Name = "GroupServer"
        Me.GroupServer.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupServer.Size = New System.Drawing.Size(666, 154)
        Me.GroupServer.TabIndex = 16
        Me.GroupServer.TabStop = False
        Me.GroupServer.Text = "9768-01 サーバオプションの隠し設定"
        '
        'GroupServerMonitor
        '
        Me.GroupServerMonitor.Controls.Add(Me.LabelServerMonitor)
        Me.GroupServerMonitor.Controls.Add(Me.RadioServerHold)
        Me.GroupServerMonitor.Controls.Add(Me.RadioServerNormal)
        Me.GroupServerMonitor.Location = New System.Drawing.Point(13, 22)
        Me.GroupServerMonitor.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupServerMonitor.Name = "GroupServerMonitor"
        Me.GroupServerMonitor.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupServerMonitor.Size = New System.Drawing.Size(638, 119)
        Me.GroupServerMonitor.TabIndex = 17
        Me.GroupServerMonitor.TabStop = False
        Me.GroupServerMonitor.Text = "クライアントへ送信する測定値"
        '
        'LabelServerMonitor
        '
        Me.LabelServerMonitor.AutoSize = True
        Me.LabelServerMonitor.ForeColor = System.Drawing.Color.Blue
        Me.LabelServerMonitor.Location = New System.Drawing.Point(42, 78)
        Me.LabelServerMonitor.Name = "LabelServerMonitor"
        Me.LabelServerMonitor.Size = New System.Drawing.Size(511, 30)
        Me.LabelServerMonitor.TabIndex = 2
        Me.LabelServerMonitor.Text = "突発的なアラームを、クライアント側で取りこぼさないようにする場合はこちらを選択" & _
            "します" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ただし、サーバ側での「確認」操作に依存し" & _
            "てしまいますので、注意が必要です" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'RadioServerHold
        '
        Me.RadioServerHold.AutoSize = True
        Me.RadioServerHold.Location = New System.Drawing.Point(21, 54)
        Me.RadioServerHold.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RadioServerHold.Name = "RadioServerHold"
        Me.RadioServerHold.Size = New System.Drawing.Size(465, 19)
        Me.RadioServerHold.TabIndex = 1
        Me.RadioServerHold.TabStop = True
        Me.RadioServerHold.Text = "アラームが発生したときは、「確認」されるまで発生時の値をHOLDして送信する"
        Me.RadioServerHold.UseVisualStyleBackColor = True
        '
        'RadioServerNormal
        '
        Me.RadioServerNormal.AutoSize = True
        Me.RadioServerNormal.Location = New System.Drawing.Point(21, 26)
        Me.RadioServerNormal.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RadioServerNormal.Name = "RadioServerNormal"
        Me.RadioServerNormal.Size = New System.Drawing.Size(228, 19)
        Me.RadioServerNormal.TabIndex = 0
        Me.RadioServerNormal.TabStop = True
        Me.RadioServerNormal.Text = "最新の測定値を送信する (デフォルト)"
        Me.RadioServerNormal.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.GroupBox9)
        Me.TabPage4.Controls.Add(Me.GroupManageMode)
        Me.TabPage4.Controls.Add(Me.GroupBox8)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(681, 576)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "その他"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.CheckNewMailForm)
        Me.GroupBox9.Location = New System.Drawing.Point(7, 156)
        Me.GroupBox9.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox9.Size = New System.Drawing.Size(666, 56)
        Me.GroupBox9.TabIndex = 11
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "メール設定画面 (9768-02メールオプション)"
        '
        'CheckNewMailForm
        '
        Me.CheckNewMailForm.AutoSize = True
        Me.CheckNewMailForm.Location = New System.Drawing.Point(13, 22)
        Me.CheckNewMailForm.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CheckNewMailForm.Name = "CheckNewMailForm"
        Me.CheckNewMailForm.Size = New System.Drawing.Size(469, 19)
        Me.CheckNewMailForm.TabIndex = 0
        Me.CheckNewMailForm.Text = "表形式の新しい設定画面を表示する (ネットワーク上2342への出力設定ができます)"
        Me.CheckNewMailForm.UseVisualStyleBackColor = True
        '
        'GroupManageMode
        '
        Me.GroupManageMode.Controls.Add(Me.CheckLoginMode)
        Me.GroupManageMode.Location = New System.Drawing.Point(7, 92)
        Me.GroupManageMode.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupManageMode.Name = "GroupManageMode"
        Me.GroupManageMode.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupManageMode.Size = New System.Drawing.Size(666, 56)
        Me.GroupManageMode.TabIndex = 10
        Me.GroupManageMode.TabStop = False
        Me.GroupManageMode.Text = "運用/管理モード設定"
        '
        'CheckLoginMode
        '
        Me.CheckLoginMode.AutoSize = True
        Me.CheckLoginMode.Location = New System.Drawing.Point(13, 22)
        Me.CheckLoginMode.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CheckLoginMode.Name = "CheckLoginMode"
        Me.CheckLoginMode.Size = New System.Drawing.Size(385, 19)
        Me.CheckLoginMode.TabIndex = 0
        Me.CheckLoginMode.Text = "ログイン機能の設定を表示する (ユーザごとにモードの設定が可能)"
        Me.CheckLoginMode.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.LabelSec)
        Me.GroupBox8.Controls.Add(Me.ButtonFilter)
        Me.GroupBox8.Controls.Add(Me.NumFilter)
        Me.GroupBox8.Controls.Add(Me.LabelFilter1)
        Me.GroupBox8.Location = New System.Drawing.Point(7, 12)
        Me.GroupBox8.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox8.Size = New System.Drawing.Size(666, 72)
        Me.GroupBox8.TabIndex = 9
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "パソコンアラームのフィルタ時間 一括設定"
        '
        'LabelSec
        '
        Me.LabelSec.AutoSize = True
        Me.LabelSec.Location = New System.Drawing.Point(190, 31)
        Me.LabelSec.Name = "LabelSec"
        Me.LabelSec.Size = New System.Drawing.Size(77, 15)
        Me.LabelSec.TabIndex = 10
        Me.LabelSec.Text = "秒   (1-36000)"
        Me.LabelSec.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonFilter
        '
        Me.ButtonFilter.Location = New System.Drawing.Point(309, 22)
        Me.ButtonFilter.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonFilter.Name = "ButtonFilter"
        Me.ButtonFilter.Size = New System.Drawing.Size(110, 30)
        Me.ButtonFilter.TabIndex = 4
        Me.ButtonFilter.Text = "すべてに設定"
        Me.ButtonFilter.UseVisualStyleBackColor = True
        '
        'NumFilter
        '
        Me.NumFilter.Location = New System.Drawing.Point(112, 29)
        Me.NumFilter.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.NumFilter.Maximum = New Decimal(New Integer() {36000, 0, 0, 0})
        Me.NumFilter.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumFilter.Name = "NumFilter"
        Me.NumFilter.Size = New System.Drawing.Size(71, 23)
        Me.NumFilter.TabIndex = 9
        Me.NumFilter.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumFilter.Value = New Decimal(New Integer() {30, 0, 0, 0})
        '
        'LabelFilter1
        '
        Me.LabelFilter1.Location = New System.Drawing.Point(7, 31)
        Me.LabelFilter1.Name = "LabelFilter1"
        Me.LabelFilter1.Size = New System.Drawing.Size(98, 15)
        Me.LabelFilter1.TabIndex = 8
        Me.LabelFilter1.Text = "フィルタ時間幅"
        Me.LabelFilter1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ButtonOK
        '
        Me.ButtonOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonOK.Location = New System.Drawing.Point(517, 621)
        Me.ButtonOK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(84, 32)
        Me.ButtonOK.TabIndex = 0
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'FormTest
        '
        Me.AcceptButton = Me.ButtonOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(713, 669)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonModuleVerup)
        Me.Controls.Add(Me.TabControl1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormTest"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "保守ツール"
        Me.GroupRec.ResumeLayout(False)
        Me.GroupRec.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.NumIntervalMinute, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupMemoryFullStop.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.GroupServer.ResumeLayout(False)
        Me.GroupServerMonitor.ResumeLayout(False)
        Me.GroupServerMonitor.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupManageMode.ResumeLayout(False)
        Me.GroupManageMode.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        CType(Me.NumFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Public WithEvents Button3 As System.Windows.Forms.Button
    Public WithEvents Button4 As System.Windows.Forms.Button
    Public WithEvents CheckLanEveryDisconnect As System.Windows.Forms.CheckBox
    Public WithEvents GroupRec As System.Windows.Forms.GroupBox
    Public WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Public WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Public WithEvents CheckZeroSuppress As System.Windows.Forms.CheckBox
    Public WithEvents CheckInteg As System.Windows.Forms.CheckBox
    Public WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Public WithEvents CheckIntAlarm As System.Windows.Forms.CheckBox
    Public WithEvents ButtonCancel As System.Windows.Forms.Button
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents ButtonMaintenance As System.Windows.Forms.Button
    Public WithEvents ButtonModuleVerup As System.Windows.Forms.Button
    Public WithEvents CheckRecordNotStop As System.Windows.Forms.CheckBox
    Public WithEvents GroupMemoryFullStop As System.Windows.Forms.GroupBox
    Public WithEvents chkDispMemoryFullStop As System.Windows.Forms.CheckBox
    Public WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents CheckDispVirtualModule As System.Windows.Forms.CheckBox
    Public WithEvents CheckDispExtApp As System.Windows.Forms.CheckBox
    Public WithEvents CheckRadioLog As System.Windows.Forms.CheckBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents NumIntervalMinute As System.Windows.Forms.NumericUpDown
    Public WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Public WithEvents CheckLanRetryOnConnectError As System.Windows.Forms.CheckBox
    Public WithEvents TabControl1 As System.Windows.Forms.TabControl
    Public WithEvents TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents TabPage3 As System.Windows.Forms.TabPage
    Public WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents ButtonWriteVersion As System.Windows.Forms.Button
    Public WithEvents Button2 As System.Windows.Forms.Button
    Public WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents DateTimeRecStop As System.Windows.Forms.DateTimePicker
    Public WithEvents DateTimeRecStart As System.Windows.Forms.DateTimePicker
    Public WithEvents LabelDoDummy As System.Windows.Forms.Label
    Public WithEvents ButtonAlarmInt2Pc As System.Windows.Forms.Button
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents TabPage4 As System.Windows.Forms.TabPage
    Public WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Private WithEvents LabelSec As System.Windows.Forms.Label
    Public WithEvents ButtonFilter As System.Windows.Forms.Button
    Private WithEvents NumFilter As System.Windows.Forms.NumericUpDown
    Private WithEvents LabelFilter1 As System.Windows.Forms.Label
    Public WithEvents GroupServer As System.Windows.Forms.GroupBox
    Public WithEvents GroupServerMonitor As System.Windows.Forms.GroupBox
    Public WithEvents RadioServerNormal As System.Windows.Forms.RadioButton
    Public WithEvents RadioServerHold As System.Windows.Forms.RadioButton
    Public WithEvents LabelServerMonitor As System.Windows.Forms.Label
    Public WithEvents CheckWaveCollect As System.Windows.Forms.CheckBox
    Public WithEvents CheckToolBar As System.Windows.Forms.CheckBox
    Public WithEvents CheckNoSuperscriptionRecord As System.Windows.Forms.CheckBox
    Public WithEvents CheckAlarmAtRecInterval As System.Windows.Forms.CheckBox
    Public WithEvents Check2304EdgeSelect As System.Windows.Forms.CheckBox
    Public WithEvents Check2305PreHeat As System.Windows.Forms.CheckBox
    Public WithEvents Check2341OperatingTime As System.Windows.Forms.CheckBox
    Public WithEvents GroupManageMode As System.Windows.Forms.GroupBox
    Public WithEvents CheckLoginMode As System.Windows.Forms.CheckBox
    Public WithEvents ButtonOK As System.Windows.Forms.Button
    Public WithEvents CheckDivideRecFolder As System.Windows.Forms.CheckBox
    Public WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Public WithEvents CheckNewMailForm As System.Windows.Forms.CheckBox
    Public WithEvents Check2354MsgDisable As System.Windows.Forms.CheckBox
End Class
