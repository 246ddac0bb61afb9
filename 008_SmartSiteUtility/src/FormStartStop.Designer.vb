<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormStartStop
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
        Me.GroupRec = New System.Windows.Forms.GroupBox()
        Me.lblRecordNotice = New System.Windows.Forms.Label()
        Me.CheckCommon = New System.Windows.Forms.CheckBox()
        Me.GroupRecMode = New System.Windows.Forms.GroupBox()
        Me.RadioInstAve = New System.Windows.Forms.RadioButton()
        Me.RadioAve = New System.Windows.Forms.RadioButton()
        Me.RadioInst = New System.Windows.Forms.RadioButton()
        Me.GroupInterval = New System.Windows.Forms.GroupBox()
        Me.ComboInterval = New System.Windows.Forms.ComboBox()
        Me.GroupMemory = New System.Windows.Forms.GroupBox()
        Me.RadioStop = New System.Windows.Forms.RadioButton()
        Me.RadioOverWrite = New System.Windows.Forms.RadioButton()
        Me.GroupStart = New System.Windows.Forms.GroupBox()
        Me.LabelStart = New System.Windows.Forms.Label()
        Me.RadioTime = New System.Windows.Forms.RadioButton()
        Me.RadioSoon = New System.Windows.Forms.RadioButton()
        Me.ControlStart = New SmartSiteUtility.ControlDateTime()
        Me.GroupStop = New System.Windows.Forms.GroupBox()
        Me.PanelStopTimer = New System.Windows.Forms.Panel()
        Me.PanelStopSec = New System.Windows.Forms.Panel()
        Me.LabelStopSec = New System.Windows.Forms.Label()
        Me.NumStopTimerSec = New System.Windows.Forms.NumericUpDown()
        Me.CheckStopTimer = New System.Windows.Forms.CheckBox()
        Me.CheckStop = New System.Windows.Forms.CheckBox()
        Me.LabelStop = New System.Windows.Forms.Label()
        Me.ControlStop = New SmartSiteUtility.ControlDateTime()
        Me.ButtonClose = New System.Windows.Forms.Button()
        Me.ButtonStartStop = New System.Windows.Forms.Button()
        Me.TextFolder = New System.Windows.Forms.TextBox()
        Me.TextFile = New System.Windows.Forms.TextBox()
        Me.ButtonFolder = New System.Windows.Forms.Button()
        Me.LabelHrp = New System.Windows.Forms.Label()
        Me.LabelFile = New System.Windows.Forms.Label()
        Me.LabelFolder = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupAlarm = New System.Windows.Forms.GroupBox()
        Me.lblAlarmNotice = New System.Windows.Forms.Label()
        Me.CheckSaveAlarm = New System.Windows.Forms.CheckBox()
        Me.CheckOutWaveCSV = New System.Windows.Forms.CheckBox()
        Me.LabelNotStop = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabBasic = New System.Windows.Forms.TabPage()
        Me.TabApp = New System.Windows.Forms.TabPage()
        Me.Group2321 = New System.Windows.Forms.GroupBox()
        Me.lbl2321Notice = New System.Windows.Forms.Label()
        Me.Tab2354 = New System.Windows.Forms.TabPage()
        Me.lbl2354Status = New System.Windows.Forms.Label()
        Me.List2354Status = New System.Windows.Forms.ListView()
        Me.ColumnID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnOneDay = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnAvailable = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnCount = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnRec = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Button2354Status = New System.Windows.Forms.Button()
        Me.Check2354Record = New System.Windows.Forms.CheckBox()
        Me.Control2354Record1 = New Brilavel.SmartSite.LibForm.Control2354Record()
        Me.GroupRec.SuspendLayout()
        Me.GroupRecMode.SuspendLayout()
        Me.GroupInterval.SuspendLayout()
        Me.GroupMemory.SuspendLayout()
        Me.GroupStart.SuspendLayout()
        Me.GroupStop.SuspendLayout()
        Me.PanelStopTimer.SuspendLayout()
        Me.PanelStopSec.SuspendLayout()
        CType(Me.NumStopTimerSec, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.GroupAlarm.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabBasic.SuspendLayout()
        Me.TabApp.SuspendLayout()
        Me.Group2321.SuspendLayout()
        Me.Tab2354.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupRec
        '
        Me.GroupRec.Controls.Add(Me.lblRecordNotice)
        Me.GroupRec.Controls.Add(Me.CheckCommon)
        Me.GroupRec.Controls.Add(Me.GroupRecMode)
        Me.GroupRec.Controls.Add(Me.GroupInterval)
        Me.GroupRec.Location = New System.Drawing.Point(19, 11)
        Me.GroupRec.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupRec.Name = "GroupRec"
        Me.GroupRec.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupRec.Size = New System.Drawing.Size(514, 199)
        Me.GroupRec.TabIndex = 2
        Me.GroupRec.TabStop = False
        Me.GroupRec.Text = "記録方法"
        '
        'lblRecordNotice
        '
        Me.lblRecordNotice.AutoSize = True
        Me.lblRecordNotice.Enabled = False
        Me.lblRecordNotice.ForeColor = System.Drawing.Color.Blue
        Me.lblRecordNotice.Location = New System.Drawing.Point(183, 136)
        Me.lblRecordNotice.Name = "lblRecordNotice"
        Me.lblRecordNotice.Size = New System.Drawing.Size(313, 45)
        Me.lblRecordNotice.TabIndex = 3
        Me.lblRecordNotice.Text = "※記録モードは上記設定に関わらず" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　・2321, 2332は各モジュールごとの設定を使用します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　・2343は常に瞬時値記録になります。"
        '
        'CheckCommon
        '
        Me.CheckCommon.AutoSize = True
        Me.CheckCommon.Location = New System.Drawing.Point(19, 22)
        Me.CheckCommon.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CheckCommon.Name = "CheckCommon"
        Me.CheckCommon.Size = New System.Drawing.Size(146, 19)
        Me.CheckCommon.TabIndex = 0
        Me.CheckCommon.Text = "共通の設定を使用する"
        Me.CheckCommon.UseVisualStyleBackColor = True
        '
        'GroupRecMode
        '
        Me.GroupRecMode.Controls.Add(Me.RadioInstAve)
        Me.GroupRecMode.Controls.Add(Me.RadioAve)
        Me.GroupRecMode.Controls.Add(Me.RadioInst)
        Me.GroupRecMode.Enabled = False
        Me.GroupRecMode.Location = New System.Drawing.Point(178, 50)
        Me.GroupRecMode.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupRecMode.Name = "GroupRecMode"
        Me.GroupRecMode.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupRecMode.Size = New System.Drawing.Size(310, 82)
        Me.GroupRecMode.TabIndex = 2
        Me.GroupRecMode.TabStop = False
        Me.GroupRecMode.Text = "記録モード"
        '
        'RadioInstAve
        '
        Me.RadioInstAve.AutoSize = True
        Me.RadioInstAve.Location = New System.Drawing.Point(23, 50)
        Me.RadioInstAve.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RadioInstAve.Name = "RadioInstAve"
        Me.RadioInstAve.Size = New System.Drawing.Size(169, 19)
        Me.RadioInstAve.TabIndex = 2
        Me.RadioInstAve.Tag = "2"
        Me.RadioInstAve.Text = "瞬時値+MAX,MIN,AVE記録"
        '
        'RadioAve
        '
        Me.RadioAve.AutoSize = True
        Me.RadioAve.Location = New System.Drawing.Point(150, 22)
        Me.RadioAve.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RadioAve.Name = "RadioAve"
        Me.RadioAve.Size = New System.Drawing.Size(125, 19)
        Me.RadioAve.TabIndex = 1
        Me.RadioAve.Tag = "1"
        Me.RadioAve.Text = "MAX,MIN,AVE記録"
        '
        'RadioInst
        '
        Me.RadioInst.AutoSize = True
        Me.RadioInst.Location = New System.Drawing.Point(23, 22)
        Me.RadioInst.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RadioInst.Name = "RadioInst"
        Me.RadioInst.Size = New System.Drawing.Size(85, 19)
        Me.RadioInst.TabIndex = 0
        Me.RadioInst.Tag = "0"
        Me.RadioInst.Text = "瞬時値記録"
        '
        'GroupInterval
        '
        Me.GroupInterval.Controls.Add(Me.ComboInterval)
        Me.GroupInterval.Enabled = False
        Me.GroupInterval.Location = New System.Drawing.Point(19, 50)
        Me.GroupInterval.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupInterval.Name = "GroupInterval"
        Me.GroupInterval.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupInterval.Size = New System.Drawing.Size(140, 80)
        Me.GroupInterval.TabIndex = 1
        Me.GroupInterval.TabStop = False
        Me.GroupInterval.Text = "記録間隔"
        '
        'ComboInterval
        '
        Me.ComboInterval.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboInterval.ItemHeight = 15
        Me.ComboInterval.Location = New System.Drawing.Point(33, 34)
        Me.ComboInterval.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ComboInterval.Name = "ComboInterval"
        Me.ComboInterval.Size = New System.Drawing.Size(74, 23)
        Me.ComboInterval.TabIndex = 0
        '
        'GroupMemory
        '
        Me.GroupMemory.Controls.Add(Me.RadioStop)
        Me.GroupMemory.Controls.Add(Me.RadioOverWrite)
        Me.GroupMemory.Location = New System.Drawing.Point(19, 461)
        Me.GroupMemory.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupMemory.Name = "GroupMemory"
        Me.GroupMemory.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupMemory.Size = New System.Drawing.Size(514, 58)
        Me.GroupMemory.TabIndex = 3
        Me.GroupMemory.TabStop = False
        Me.GroupMemory.Text = "メモリフル時の動作"
        '
        'RadioStop
        '
        Me.RadioStop.AutoSize = True
        Me.RadioStop.Location = New System.Drawing.Point(280, 22)
        Me.RadioStop.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RadioStop.Name = "RadioStop"
        Me.RadioStop.Size = New System.Drawing.Size(85, 19)
        Me.RadioStop.TabIndex = 1
        Me.RadioStop.TabStop = True
        Me.RadioStop.Text = "記録を停止"
        Me.RadioStop.UseVisualStyleBackColor = True
        '
        'RadioOverWrite
        '
        Me.RadioOverWrite.AutoSize = True
        Me.RadioOverWrite.Location = New System.Drawing.Point(19, 22)
        Me.RadioOverWrite.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RadioOverWrite.Name = "RadioOverWrite"
        Me.RadioOverWrite.Size = New System.Drawing.Size(201, 19)
        Me.RadioOverWrite.TabIndex = 0
        Me.RadioOverWrite.TabStop = True
        Me.RadioOverWrite.Text = "記録を継続(古いデータを上書き)"
        Me.RadioOverWrite.UseVisualStyleBackColor = True
        '
        'GroupStart
        '
        Me.GroupStart.Controls.Add(Me.LabelStart)
        Me.GroupStart.Controls.Add(Me.RadioTime)
        Me.GroupStart.Controls.Add(Me.RadioSoon)
        Me.GroupStart.Controls.Add(Me.ControlStart)
        Me.GroupStart.Location = New System.Drawing.Point(19, 224)
        Me.GroupStart.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupStart.Name = "GroupStart"
        Me.GroupStart.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupStart.Size = New System.Drawing.Size(514, 111)
        Me.GroupStart.TabIndex = 4
        Me.GroupStart.TabStop = False
        Me.GroupStart.Text = "記録開始方法"
        '
        'LabelStart
        '
        Me.LabelStart.AutoSize = True
        Me.LabelStart.BackColor = System.Drawing.SystemColors.Control
        Me.LabelStart.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelStart.Enabled = False
        Me.LabelStart.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelStart.Location = New System.Drawing.Point(16, 51)
        Me.LabelStart.Name = "LabelStart"
        Me.LabelStart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelStart.Size = New System.Drawing.Size(79, 15)
        Me.LabelStart.TabIndex = 51
        Me.LabelStart.Text = "記録開始時刻"
        '
        'RadioTime
        '
        Me.RadioTime.AutoSize = True
        Me.RadioTime.Location = New System.Drawing.Point(280, 22)
        Me.RadioTime.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RadioTime.Name = "RadioTime"
        Me.RadioTime.Size = New System.Drawing.Size(169, 19)
        Me.RadioTime.TabIndex = 1
        Me.RadioTime.TabStop = True
        Me.RadioTime.Text = "指定時刻に記録を開始する"
        Me.RadioTime.UseVisualStyleBackColor = True
        '
        'RadioSoon
        '
        Me.RadioSoon.AutoSize = True
        Me.RadioSoon.Location = New System.Drawing.Point(19, 22)
        Me.RadioSoon.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RadioSoon.Name = "RadioSoon"
        Me.RadioSoon.Size = New System.Drawing.Size(145, 19)
        Me.RadioSoon.TabIndex = 0
        Me.RadioSoon.TabStop = True
        Me.RadioSoon.Text = "すぐに記録を開始する"
        Me.RadioSoon.UseVisualStyleBackColor = True
        '
        'ControlStart
        '
        Me.ControlStart.AutoSize = True
        Me.ControlStart.DateTime = New Date(CType(0, Long))
        Me.ControlStart.Enabled = False
        Me.ControlStart.Location = New System.Drawing.Point(19, 74)
        Me.ControlStart.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ControlStart.Name = "ControlStart"
        Me.ControlStart.Size = New System.Drawing.Size(489, 29)
        Me.ControlStart.TabIndex = 2
        '
        'GroupStop
        '
        Me.GroupStop.Controls.Add(Me.PanelStopTimer)
        Me.GroupStop.Controls.Add(Me.CheckStop)
        Me.GroupStop.Controls.Add(Me.LabelStop)
        Me.GroupStop.Controls.Add(Me.ControlStop)
        Me.GroupStop.Location = New System.Drawing.Point(19, 342)
        Me.GroupStop.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupStop.Name = "GroupStop"
        Me.GroupStop.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupStop.Size = New System.Drawing.Size(514, 111)
        Me.GroupStop.TabIndex = 5
        Me.GroupStop.TabStop = False
        Me.GroupStop.Text = "記録停止方法"
        '
        'PanelStopTimer
        '
        Me.PanelStopTimer.Controls.Add(Me.PanelStopSec)
        Me.PanelStopTimer.Controls.Add(Me.CheckStopTimer)
        Me.PanelStopTimer.Location = New System.Drawing.Point(215, 10)
        Me.PanelStopTimer.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PanelStopTimer.Name = "PanelStopTimer"
        Me.PanelStopTimer.Size = New System.Drawing.Size(294, 56)
        Me.PanelStopTimer.TabIndex = 56
        Me.PanelStopTimer.Visible = False
        '
        'PanelStopSec
        '
        Me.PanelStopSec.Controls.Add(Me.LabelStopSec)
        Me.PanelStopSec.Controls.Add(Me.NumStopTimerSec)
        Me.PanelStopSec.Enabled = False
        Me.PanelStopSec.Location = New System.Drawing.Point(173, 6)
        Me.PanelStopSec.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PanelStopSec.Name = "PanelStopSec"
        Me.PanelStopSec.Size = New System.Drawing.Size(119, 38)
        Me.PanelStopSec.TabIndex = 56
        '
        'LabelStopSec
        '
        Me.LabelStopSec.AutoSize = True
        Me.LabelStopSec.Location = New System.Drawing.Point(91, 8)
        Me.LabelStopSec.Name = "LabelStopSec"
        Me.LabelStopSec.Size = New System.Drawing.Size(19, 15)
        Me.LabelStopSec.TabIndex = 55
        Me.LabelStopSec.Text = "秒"
        '
        'NumStopTimerSec
        '
        Me.NumStopTimerSec.Location = New System.Drawing.Point(5, 5)
        Me.NumStopTimerSec.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.NumStopTimerSec.Maximum = New Decimal(New Integer() {86400000, 0, 0, 0})
        Me.NumStopTimerSec.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumStopTimerSec.Name = "NumStopTimerSec"
        Me.NumStopTimerSec.Size = New System.Drawing.Size(82, 23)
        Me.NumStopTimerSec.TabIndex = 54
        Me.NumStopTimerSec.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumStopTimerSec.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'CheckStopTimer
        '
        Me.CheckStopTimer.AutoSize = True
        Me.CheckStopTimer.Location = New System.Drawing.Point(13, 12)
        Me.CheckStopTimer.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CheckStopTimer.Name = "CheckStopTimer"
        Me.CheckStopTimer.Size = New System.Drawing.Size(134, 19)
        Me.CheckStopTimer.TabIndex = 53
        Me.CheckStopTimer.Text = "指定時間で終了する"
        Me.CheckStopTimer.UseVisualStyleBackColor = True
        '
        'CheckStop
        '
        Me.CheckStop.AutoSize = True
        Me.CheckStop.Location = New System.Drawing.Point(19, 22)
        Me.CheckStop.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CheckStop.Name = "CheckStop"
        Me.CheckStop.Size = New System.Drawing.Size(158, 19)
        Me.CheckStop.TabIndex = 0
        Me.CheckStop.Text = "記録停止時刻を指定する"
        Me.CheckStop.UseVisualStyleBackColor = True
        '
        'LabelStop
        '
        Me.LabelStop.AutoSize = True
        Me.LabelStop.BackColor = System.Drawing.SystemColors.Control
        Me.LabelStop.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelStop.Enabled = False
        Me.LabelStop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelStop.Location = New System.Drawing.Point(16, 51)
        Me.LabelStop.Name = "LabelStop"
        Me.LabelStop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelStop.Size = New System.Drawing.Size(79, 15)
        Me.LabelStop.TabIndex = 52
        Me.LabelStop.Text = "記録停止時刻"
        '
        'ControlStop
        '
        Me.ControlStop.AutoSize = True
        Me.ControlStop.DateTime = New Date(CType(0, Long))
        Me.ControlStop.Enabled = False
        Me.ControlStop.Location = New System.Drawing.Point(19, 74)
        Me.ControlStop.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ControlStop.Name = "ControlStop"
        Me.ControlStop.Size = New System.Drawing.Size(489, 29)
        Me.ControlStop.TabIndex = 1
        '
        'ButtonClose
        '
        Me.ButtonClose.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtonClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonClose.Location = New System.Drawing.Point(406, 686)
        Me.ButtonClose.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtonClose.Size = New System.Drawing.Size(141, 31)
        Me.ButtonClose.TabIndex = 0
        Me.ButtonClose.Text = "閉じる"
        Me.ButtonClose.UseVisualStyleBackColor = True
        '
        'ButtonStartStop
        '
        Me.ButtonStartStop.Location = New System.Drawing.Point(213, 686)
        Me.ButtonStartStop.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonStartStop.Name = "ButtonStartStop"
        Me.ButtonStartStop.Size = New System.Drawing.Size(141, 31)
        Me.ButtonStartStop.TabIndex = 6
        Me.ButtonStartStop.Text = "Button1"
        Me.ButtonStartStop.UseVisualStyleBackColor = True
        '
        'TextFolder
        '
        Me.TextFolder.AcceptsReturn = True
        Me.TextFolder.BackColor = System.Drawing.SystemColors.Window
        Me.TextFolder.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextFolder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextFolder.Location = New System.Drawing.Point(23, 65)
        Me.TextFolder.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TextFolder.MaxLength = 0
        Me.TextFolder.Name = "TextFolder"
        Me.TextFolder.ReadOnly = True
        Me.TextFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextFolder.Size = New System.Drawing.Size(440, 23)
        Me.TextFolder.TabIndex = 1
        Me.TextFolder.Text = "Text1"
        '
        'TextFile
        '
        Me.TextFile.AcceptsReturn = True
        Me.TextFile.BackColor = System.Drawing.SystemColors.Window
        Me.TextFile.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextFile.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextFile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextFile.Location = New System.Drawing.Point(153, 5)
        Me.TextFile.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TextFile.MaxLength = 20
        Me.TextFile.Name = "TextFile"
        Me.TextFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextFile.Size = New System.Drawing.Size(234, 23)
        Me.TextFile.TabIndex = 0
        Me.TextFile.Text = "Text1"
        Me.TextFile.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ButtonFolder
        '
        Me.ButtonFolder.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonFolder.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtonFolder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonFolder.Location = New System.Drawing.Point(471, 64)
        Me.ButtonFolder.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonFolder.Name = "ButtonFolder"
        Me.ButtonFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtonFolder.Size = New System.Drawing.Size(66, 25)
        Me.ButtonFolder.TabIndex = 2
        Me.ButtonFolder.Text = "参照"
        Me.ButtonFolder.UseVisualStyleBackColor = True
        '
        'LabelHrp
        '
        Me.LabelHrp.AutoSize = True
        Me.LabelHrp.BackColor = System.Drawing.SystemColors.Control
        Me.LabelHrp.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelHrp.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelHrp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelHrp.Location = New System.Drawing.Point(394, 9)
        Me.LabelHrp.Name = "LabelHrp"
        Me.LabelHrp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelHrp.Size = New System.Drawing.Size(37, 16)
        Me.LabelHrp.TabIndex = 64
        Me.LabelHrp.Text = ".hrp"
        '
        'LabelFile
        '
        Me.LabelFile.AutoSize = True
        Me.LabelFile.BackColor = System.Drawing.SystemColors.Control
        Me.LabelFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelFile.Location = New System.Drawing.Point(21, 14)
        Me.LabelFile.Name = "LabelFile"
        Me.LabelFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelFile.Size = New System.Drawing.Size(91, 15)
        Me.LabelFile.TabIndex = 63
        Me.LabelFile.Text = "記録ファイル名"
        '
        'LabelFolder
        '
        Me.LabelFolder.AutoSize = True
        Me.LabelFolder.BackColor = System.Drawing.SystemColors.Control
        Me.LabelFolder.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelFolder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelFolder.Location = New System.Drawing.Point(21, 46)
        Me.LabelFolder.Name = "LabelFolder"
        Me.LabelFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelFolder.Size = New System.Drawing.Size(91, 15)
        Me.LabelFolder.TabIndex = 62
        Me.LabelFolder.Text = "保存先フォルダ"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TextFolder)
        Me.Panel1.Controls.Add(Me.TextFile)
        Me.Panel1.Controls.Add(Me.ButtonFolder)
        Me.Panel1.Controls.Add(Me.LabelHrp)
        Me.Panel1.Controls.Add(Me.LabelFile)
        Me.Panel1.Controls.Add(Me.LabelFolder)
        Me.Panel1.Location = New System.Drawing.Point(9, 10)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(553, 102)
        Me.Panel1.TabIndex = 1
        '
        'GroupAlarm
        '
        Me.GroupAlarm.Controls.Add(Me.lblAlarmNotice)
        Me.GroupAlarm.Controls.Add(Me.CheckSaveAlarm)
        Me.GroupAlarm.Location = New System.Drawing.Point(19, 15)
        Me.GroupAlarm.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupAlarm.Name = "GroupAlarm"
        Me.GroupAlarm.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupAlarm.Size = New System.Drawing.Size(514, 141)
        Me.GroupAlarm.TabIndex = 7
        Me.GroupAlarm.TabStop = False
        Me.GroupAlarm.Text = "アラーム履歴"
        '
        'lblAlarmNotice
        '
        Me.lblAlarmNotice.AutoSize = True
        Me.lblAlarmNotice.ForeColor = System.Drawing.Color.Blue
        Me.lblAlarmNotice.Location = New System.Drawing.Point(37, 46)
        Me.lblAlarmNotice.Name = "lblAlarmNotice"
        Me.lblAlarmNotice.Size = New System.Drawing.Size(427, 75)
        Me.lblAlarmNotice.TabIndex = 1
        Me.lblAlarmNotice.Text = "※この機能は、計測モジュールのバージョンが 2.30 以上で使用可能です。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　ONにすると、モジュール本体でのアラーム判定結果・停電履歴も" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　ファイルに保存されます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　ただし、アラーム履歴収集の通信が増えますので、通信時間がかかります。"
        '
        'CheckSaveAlarm
        '
        Me.CheckSaveAlarm.AutoSize = True
        Me.CheckSaveAlarm.Location = New System.Drawing.Point(16, 22)
        Me.CheckSaveAlarm.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CheckSaveAlarm.Name = "CheckSaveAlarm"
        Me.CheckSaveAlarm.Size = New System.Drawing.Size(254, 19)
        Me.CheckSaveAlarm.TabIndex = 0
        Me.CheckSaveAlarm.Text = "モジュール本体のアラーム履歴も保存する"
        Me.CheckSaveAlarm.UseVisualStyleBackColor = True
        '
        'CheckOutWaveCSV
        '
        Me.CheckOutWaveCSV.AutoSize = True
        Me.CheckOutWaveCSV.Location = New System.Drawing.Point(16, 22)
        Me.CheckOutWaveCSV.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CheckOutWaveCSV.Name = "CheckOutWaveCSV"
        Me.CheckOutWaveCSV.Size = New System.Drawing.Size(230, 19)
        Me.CheckOutWaveCSV.TabIndex = 1
        Me.CheckOutWaveCSV.Text = "波形データはCSVファイルも作成する "
        Me.CheckOutWaveCSV.UseVisualStyleBackColor = True
        '
        'LabelNotStop
        '
        Me.LabelNotStop.AutoSize = True
        Me.LabelNotStop.ForeColor = System.Drawing.Color.Red
        Me.LabelNotStop.Location = New System.Drawing.Point(7, 688)
        Me.LabelNotStop.Name = "LabelNotStop"
        Me.LabelNotStop.Size = New System.Drawing.Size(171, 30)
        Me.LabelNotStop.TabIndex = 8
        Me.LabelNotStop.Text = "システム拡張モード" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(モジュールは記録停止しない)"
        Me.LabelNotStop.Visible = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabBasic)
        Me.TabControl1.Controls.Add(Me.TabApp)
        Me.TabControl1.Controls.Add(Me.Tab2354)
        Me.TabControl1.Location = New System.Drawing.Point(9, 115)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(558, 564)
        Me.TabControl1.TabIndex = 9
        '
        'TabBasic
        '
        Me.TabBasic.Controls.Add(Me.GroupRec)
        Me.TabBasic.Controls.Add(Me.GroupStart)
        Me.TabBasic.Controls.Add(Me.GroupStop)
        Me.TabBasic.Controls.Add(Me.GroupMemory)
        Me.TabBasic.Location = New System.Drawing.Point(4, 24)
        Me.TabBasic.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabBasic.Name = "TabBasic"
        Me.TabBasic.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabBasic.Size = New System.Drawing.Size(550, 536)
        Me.TabBasic.TabIndex = 0
        Me.TabBasic.Text = "基本設定"
        Me.TabBasic.UseVisualStyleBackColor = True
        '
        'TabApp
        '
        Me.TabApp.Controls.Add(Me.Group2321)
        Me.TabApp.Controls.Add(Me.GroupAlarm)
        Me.TabApp.Location = New System.Drawing.Point(4, 22)
        Me.TabApp.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabApp.Name = "TabApp"
        Me.TabApp.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabApp.Size = New System.Drawing.Size(550, 538)
        Me.TabApp.TabIndex = 1
        Me.TabApp.Text = "応用設定"
        Me.TabApp.UseVisualStyleBackColor = True
        '
        'Group2321
        '
        Me.Group2321.Controls.Add(Me.lbl2321Notice)
        Me.Group2321.Controls.Add(Me.CheckOutWaveCSV)
        Me.Group2321.Location = New System.Drawing.Point(19, 164)
        Me.Group2321.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Group2321.Name = "Group2321"
        Me.Group2321.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Group2321.Size = New System.Drawing.Size(514, 85)
        Me.Group2321.TabIndex = 8
        Me.Group2321.TabStop = False
        Me.Group2321.Text = "2321波形データ"
        '
        'lbl2321Notice
        '
        Me.lbl2321Notice.AutoSize = True
        Me.lbl2321Notice.ForeColor = System.Drawing.Color.Blue
        Me.lbl2321Notice.Location = New System.Drawing.Point(37, 46)
        Me.lbl2321Notice.Name = "lbl2321Notice"
        Me.lbl2321Notice.Size = New System.Drawing.Size(320, 15)
        Me.lbl2321Notice.TabIndex = 2
        Me.lbl2321Notice.Text = "※ファイルは 保存先フォルダ\WaveCSV に保存されます。"
        '
        'Tab2354
        '
        Me.Tab2354.Controls.Add(Me.lbl2354Status)
        Me.Tab2354.Controls.Add(Me.List2354Status)
        Me.Tab2354.Controls.Add(Me.Button2354Status)
        Me.Tab2354.Controls.Add(Me.Check2354Record)
        Me.Tab2354.Controls.Add(Me.Control2354Record1)
        Me.Tab2354.Location = New System.Drawing.Point(4, 22)
        Me.Tab2354.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Tab2354.Name = "Tab2354"
        Me.Tab2354.Size = New System.Drawing.Size(550, 538)
        Me.Tab2354.TabIndex = 2
        Me.Tab2354.Text = "2354固有設定"
        Me.Tab2354.UseVisualStyleBackColor = True
        '
        'lbl2354Status
        '
        Me.lbl2354Status.AutoSize = True
        Me.lbl2354Status.ForeColor = System.Drawing.Color.Blue
        Me.lbl2354Status.Location = New System.Drawing.Point(222, 251)
        Me.lbl2354Status.Name = "lbl2354Status"
        Me.lbl2354Status.Size = New System.Drawing.Size(0, 15)
        Me.lbl2354Status.TabIndex = 13
        '
        'List2354Status
        '
        Me.List2354Status.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnID, Me.ColumnOneDay, Me.ColumnAvailable, Me.ColumnCount, Me.ColumnRec})
        Me.List2354Status.FullRowSelect = True
        Me.List2354Status.GridLines = True
        Me.List2354Status.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.List2354Status.Location = New System.Drawing.Point(19, 282)
        Me.List2354Status.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.List2354Status.MultiSelect = False
        Me.List2354Status.Name = "List2354Status"
        Me.List2354Status.Size = New System.Drawing.Size(514, 109)
        Me.List2354Status.TabIndex = 12
        Me.List2354Status.TabStop = False
        Me.List2354Status.UseCompatibleStateImageBehavior = False
        Me.List2354Status.View = System.Windows.Forms.View.Details
        '
        'ColumnID
        '
        Me.ColumnID.Text = "2354メモリモジュール"
        Me.ColumnID.Width = 100
        '
        'ColumnOneDay
        '
        Me.ColumnOneDay.Text = "1日の容量"
        Me.ColumnOneDay.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnOneDay.Width = 70
        '
        'ColumnAvailable
        '
        Me.ColumnAvailable.Text = "空き容量"
        Me.ColumnAvailable.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnAvailable.Width = 70
        '
        'ColumnCount
        '
        Me.ColumnCount.Text = "記録日数"
        Me.ColumnCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnCount.Width = 70
        '
        'ColumnRec
        '
        Me.ColumnRec.Text = "記録状態"
        Me.ColumnRec.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnRec.Width = 70
        '
        'Button2354Status
        '
        Me.Button2354Status.Location = New System.Drawing.Point(19, 244)
        Me.Button2354Status.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Button2354Status.Name = "Button2354Status"
        Me.Button2354Status.Size = New System.Drawing.Size(140, 31)
        Me.Button2354Status.TabIndex = 11
        Me.Button2354Status.Tag = "0"
        Me.Button2354Status.Text = "2354の状態を取得"
        Me.Button2354Status.UseVisualStyleBackColor = True
        '
        'Check2354Record
        '
        Me.Check2354Record.AutoSize = True
        Me.Check2354Record.Location = New System.Drawing.Point(19, 15)
        Me.Check2354Record.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Check2354Record.Name = "Check2354Record"
        Me.Check2354Record.Size = New System.Drawing.Size(218, 19)
        Me.Check2354Record.TabIndex = 0
        Me.Check2354Record.Text = "全ての2354で共通の設定を使用する"
        Me.Check2354Record.UseVisualStyleBackColor = True
        '
        'Control2354Record1
        '
        Me.Control2354Record1.AlarmAreaRate = 0
        Me.Control2354Record1.CSVSave = False
        Me.Control2354Record1.Enabled = False
        Me.Control2354Record1.FrameWidth = 514
        Me.Control2354Record1.Location = New System.Drawing.Point(19, 42)
        Me.Control2354Record1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Control2354Record1.MemoryFullStop = True
        Me.Control2354Record1.Name = "Control2354Record1"
        Me.Control2354Record1.Size = New System.Drawing.Size(524, 198)
        Me.Control2354Record1.TabIndex = 10
        '
        'FormStartStop
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(575, 731)
        Me.ControlBox = False
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.LabelNotStop)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ButtonStartStop)
        Me.Controls.Add(Me.ButtonClose)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormStartStop"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "記録の開始と停止"
        Me.GroupRec.ResumeLayout(False)
        Me.GroupRec.PerformLayout()
        Me.GroupRecMode.ResumeLayout(False)
        Me.GroupRecMode.PerformLayout()
        Me.GroupInterval.ResumeLayout(False)
        Me.GroupMemory.ResumeLayout(False)
        Me.GroupMemory.PerformLayout()
        Me.GroupStart.ResumeLayout(False)
        Me.GroupStart.PerformLayout()
        Me.GroupStop.ResumeLayout(False)
        Me.GroupStop.PerformLayout()
        Me.PanelStopTimer.ResumeLayout(False)
        Me.PanelStopTimer.PerformLayout()
        Me.PanelStopSec.ResumeLayout(False)
        Me.PanelStopSec.PerformLayout()
        CType(Me.NumStopTimerSec, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupAlarm.ResumeLayout(False)
        Me.GroupAlarm.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabBasic.ResumeLayout(False)
        Me.TabApp.ResumeLayout(False)
        Me.Group2321.ResumeLayout(False)
        Me.Group2321.PerformLayout()
        Me.Tab2354.ResumeLayout(False)
        Me.Tab2354.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupRec As System.Windows.Forms.GroupBox
    Friend WithEvents GroupMemory As System.Windows.Forms.GroupBox
    Friend WithEvents RadioStop As System.Windows.Forms.RadioButton
    Friend WithEvents RadioOverWrite As System.Windows.Forms.RadioButton
    Friend WithEvents GroupStart As System.Windows.Forms.GroupBox
    Friend WithEvents GroupStop As System.Windows.Forms.GroupBox
    Public WithEvents ButtonClose As System.Windows.Forms.Button
    Friend WithEvents ControlStart As SmartSiteUtility.ControlDateTime
    Friend WithEvents ControlStop As SmartSiteUtility.ControlDateTime
    Friend WithEvents RadioTime As System.Windows.Forms.RadioButton
    Friend WithEvents RadioSoon As System.Windows.Forms.RadioButton
    Public WithEvents LabelStart As System.Windows.Forms.Label
    Public WithEvents LabelStop As System.Windows.Forms.Label
    Friend WithEvents CheckStop As System.Windows.Forms.CheckBox
    Friend WithEvents GroupInterval As System.Windows.Forms.GroupBox
    Friend WithEvents ComboInterval As System.Windows.Forms.ComboBox
    Friend WithEvents GroupRecMode As System.Windows.Forms.GroupBox
    Friend WithEvents RadioInstAve As System.Windows.Forms.RadioButton
    Friend WithEvents RadioAve As System.Windows.Forms.RadioButton
    Friend WithEvents RadioInst As System.Windows.Forms.RadioButton
    Friend WithEvents CheckCommon As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonStartStop As System.Windows.Forms.Button
    Public WithEvents TextFolder As System.Windows.Forms.TextBox
    Public WithEvents TextFile As System.Windows.Forms.TextBox
    Public WithEvents ButtonFolder As System.Windows.Forms.Button
    Public WithEvents LabelHrp As System.Windows.Forms.Label
    Public WithEvents LabelFile As System.Windows.Forms.Label
    Public WithEvents LabelFolder As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GroupAlarm As System.Windows.Forms.GroupBox
    Friend WithEvents CheckSaveAlarm As System.Windows.Forms.CheckBox
    Friend WithEvents LabelNotStop As System.Windows.Forms.Label
    Friend WithEvents CheckOutWaveCSV As System.Windows.Forms.CheckBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabBasic As System.Windows.Forms.TabPage
    Friend WithEvents TabApp As System.Windows.Forms.TabPage
    Friend WithEvents Tab2354 As System.Windows.Forms.TabPage
    Friend WithEvents Control2354Record1 As Brilavel.SmartSite.LibForm.Control2354Record
    Friend WithEvents Check2354Record As System.Windows.Forms.CheckBox
    Friend WithEvents Group2321 As System.Windows.Forms.GroupBox
    Friend WithEvents lblRecordNotice As System.Windows.Forms.Label
    Friend WithEvents lblAlarmNotice As System.Windows.Forms.Label
    Friend WithEvents lbl2321Notice As System.Windows.Forms.Label
    Friend WithEvents Button2354Status As System.Windows.Forms.Button
    Friend WithEvents List2354Status As System.Windows.Forms.ListView
    Friend WithEvents ColumnID As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnOneDay As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnAvailable As System.Windows.Forms.ColumnHeader
    Friend WithEvents lbl2354Status As System.Windows.Forms.Label
    Friend WithEvents ColumnCount As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnRec As System.Windows.Forms.ColumnHeader
    Friend WithEvents CheckStopTimer As System.Windows.Forms.CheckBox
    Friend WithEvents LabelStopSec As System.Windows.Forms.Label
    Friend WithEvents NumStopTimerSec As System.Windows.Forms.NumericUpDown
    Friend WithEvents PanelStopTimer As System.Windows.Forms.Panel
    Friend WithEvents PanelStopSec As System.Windows.Forms.Panel
End Class
