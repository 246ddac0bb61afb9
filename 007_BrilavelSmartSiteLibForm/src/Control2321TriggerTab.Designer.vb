<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Control2321TriggerTab
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupStart = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CheckStartAnalogEx = New System.Windows.Forms.CheckBox()
        Me.PanelHour = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.NumHour = New System.Windows.Forms.NumericUpDown()
        Me.ComboStartCalc = New System.Windows.Forms.ComboBox()
        Me.ComboStartTimerInterval = New System.Windows.Forms.ComboBox()
        Me.ComboStartExt = New System.Windows.Forms.ComboBox()
        Me.CheckStartSync = New System.Windows.Forms.CheckBox()
        Me.CheckStartTimer = New System.Windows.Forms.CheckBox()
        Me.CheckStartExt = New System.Windows.Forms.CheckBox()
        Me.CheckStartLogic = New System.Windows.Forms.CheckBox()
        Me.CheckStartCalc = New System.Windows.Forms.CheckBox()
        Me.CheckStartAnalog = New System.Windows.Forms.CheckBox()
        Me.GroupAndOr = New System.Windows.Forms.GroupBox()
        Me.RadioOR = New System.Windows.Forms.RadioButton()
        Me.RadioAND = New System.Windows.Forms.RadioButton()
        Me.GroupStop = New System.Windows.Forms.GroupBox()
        Me.ComboStopExt = New System.Windows.Forms.ComboBox()
        Me.CheckStopExt = New System.Windows.Forms.CheckBox()
        Me.CheckStopLogic = New System.Windows.Forms.CheckBox()
        Me.CheckStopAnalog = New System.Windows.Forms.CheckBox()
        Me.GroupOther = New System.Windows.Forms.GroupBox()
        Me.GroupSave = New System.Windows.Forms.GroupBox()
        Me.RadioNotSave = New System.Windows.Forms.RadioButton()
        Me.RadioSaveNg = New System.Windows.Forms.RadioButton()
        Me.RadioSaveOk = New System.Windows.Forms.RadioButton()
        Me.RadioSaveAll = New System.Windows.Forms.RadioButton()
        Me.LabelSave = New System.Windows.Forms.Label()
        Me.GroupOut = New System.Windows.Forms.GroupBox()
        Me.RadioNotOut = New System.Windows.Forms.RadioButton()
        Me.RadioOutNg = New System.Windows.Forms.RadioButton()
        Me.RadioOutOk = New System.Windows.Forms.RadioButton()
        Me.RadioOutAll = New System.Windows.Forms.RadioButton()
        Me.LabelOut = New System.Windows.Forms.Label()
        Me.GroupTriggerOut = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.LabelTriggerOut = New System.Windows.Forms.Label()
        Me.NumTriggerOut = New System.Windows.Forms.NumericUpDown()
        Me.ComboTriggerOut = New System.Windows.Forms.ComboBox()
        Me.GroupReduceWave = New System.Windows.Forms.GroupBox()
        Me.PanelReduceWave = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.NumReduceWaveCount = New System.Windows.Forms.NumericUpDown()
        Me.CheckReduceWave = New System.Windows.Forms.CheckBox()
        Me.GroupFilter = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.UcFilterLogic = New Brilavel.SmartSite.LibForm.Control2321Point()
        Me.UcFilterAnalog = New Brilavel.SmartSite.LibForm.Control2321Point()
        Me.UcStopAnalog = New Brilavel.SmartSite.LibForm.Control2321Level()
        Me.UcStopLogic = New Brilavel.SmartSite.LibForm.Control2321Logic()
        Me.UcStartAnalogEx = New Brilavel.SmartSite.LibForm.Control2321Level()
        Me.UcStartCalc = New Brilavel.SmartSite.LibForm.Control2321Level()
        Me.UcStartAnalog = New Brilavel.SmartSite.LibForm.Control2321Level()
        Me.UcStartLogic = New Brilavel.SmartSite.LibForm.Control2321Logic()
        Me.GroupStart.SuspendLayout()
        Me.PanelHour.SuspendLayout()
        CType(Me.NumHour, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupAndOr.SuspendLayout()
        Me.GroupStop.SuspendLayout()
        Me.GroupOther.SuspendLayout()
        Me.GroupSave.SuspendLayout()
        Me.GroupOut.SuspendLayout()
        Me.GroupTriggerOut.SuspendLayout()
        CType(Me.NumTriggerOut, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupReduceWave.SuspendLayout()
        Me.PanelReduceWave.SuspendLayout()
        CType(Me.NumReduceWaveCount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupFilter.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupStart
        '
        Me.GroupStart.Controls.Add(Me.Label3)
        Me.GroupStart.Controls.Add(Me.Label1)
        Me.GroupStart.Controls.Add(Me.CheckStartAnalogEx)
        Me.GroupStart.Controls.Add(Me.UcStartAnalogEx)
        Me.GroupStart.Controls.Add(Me.PanelHour)
        Me.GroupStart.Controls.Add(Me.UcStartCalc)
        Me.GroupStart.Controls.Add(Me.ComboStartCalc)
        Me.GroupStart.Controls.Add(Me.ComboStartTimerInterval)
        Me.GroupStart.Controls.Add(Me.ComboStartExt)
        Me.GroupStart.Controls.Add(Me.CheckStartSync)
        Me.GroupStart.Controls.Add(Me.CheckStartTimer)
        Me.GroupStart.Controls.Add(Me.CheckStartExt)
        Me.GroupStart.Controls.Add(Me.CheckStartLogic)
        Me.GroupStart.Controls.Add(Me.CheckStartCalc)
        Me.GroupStart.Controls.Add(Me.CheckStartAnalog)
        Me.GroupStart.Controls.Add(Me.UcStartAnalog)
        Me.GroupStart.Controls.Add(Me.UcStartLogic)
        Me.GroupStart.Controls.Add(Me.GroupAndOr)
        Me.GroupStart.Location = New System.Drawing.Point(3, 3)
        Me.GroupStart.Name = "GroupStart"
        Me.GroupStart.Size = New System.Drawing.Size(529, 280)
        Me.GroupStart.TabIndex = 2
        Me.GroupStart.TabStop = False
        Me.GroupStart.Text = "スタートトリガ"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(171, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(44, 12)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "でかける"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 12)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "トリガを"
        '
        'CheckStartAnalogEx
        '
        Me.CheckStartAnalogEx.AutoSize = True
        Me.CheckStartAnalogEx.Location = New System.Drawing.Point(99, 208)
        Me.CheckStartAnalogEx.Name = "CheckStartAnalogEx"
        Me.CheckStartAnalogEx.Size = New System.Drawing.Size(317, 16)
        Me.CheckStartAnalogEx.TabIndex = 22
        Me.CheckStartAnalogEx.Text = "アナログオプション (外部入力またはタイマとのANDでかかります)"
        Me.CheckStartAnalogEx.UseVisualStyleBackColor = True
        '
        'PanelHour
        '
        Me.PanelHour.Controls.Add(Me.Label2)
        Me.PanelHour.Controls.Add(Me.NumHour)
        Me.PanelHour.Location = New System.Drawing.Point(209, 177)
        Me.PanelHour.Name = "PanelHour"
        Me.PanelHour.Size = New System.Drawing.Size(78, 25)
        Me.PanelHour.TabIndex = 18
        Me.PanelHour.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(52, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(17, 12)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "時"
        '
        'NumHour
        '
        Me.NumHour.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.NumHour.Location = New System.Drawing.Point(6, 3)
        Me.NumHour.Maximum = New Decimal(New Integer() {23, 0, 0, 0})
        Me.NumHour.Name = "NumHour"
        Me.NumHour.Size = New System.Drawing.Size(40, 19)
        Me.NumHour.TabIndex = 16
        Me.NumHour.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumHour.Value = New Decimal(New Integer() {23, 0, 0, 0})
        '
        'ComboStartCalc
        '
        Me.ComboStartCalc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboStartCalc.FormattingEnabled = True
        Me.ComboStartCalc.Location = New System.Drawing.Point(99, 75)
        Me.ComboStartCalc.Name = "ComboStartCalc"
        Me.ComboStartCalc.Size = New System.Drawing.Size(104, 20)
        Me.ComboStartCalc.TabIndex = 14
        Me.ComboStartCalc.Visible = False
        '
        'ComboStartTimerInterval
        '
        Me.ComboStartTimerInterval.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboStartTimerInterval.FormattingEnabled = True
        Me.ComboStartTimerInterval.Location = New System.Drawing.Point(99, 179)
        Me.ComboStartTimerInterval.Name = "ComboStartTimerInterval"
        Me.ComboStartTimerInterval.Size = New System.Drawing.Size(104, 20)
        Me.ComboStartTimerInterval.TabIndex = 13
        Me.ComboStartTimerInterval.Visible = False
        '
        'ComboStartExt
        '
        Me.ComboStartExt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboStartExt.FormattingEnabled = True
        Me.ComboStartExt.Location = New System.Drawing.Point(99, 153)
        Me.ComboStartExt.Name = "ComboStartExt"
        Me.ComboStartExt.Size = New System.Drawing.Size(104, 20)
        Me.ComboStartExt.TabIndex = 12
        Me.ComboStartExt.Visible = False
        '
        'CheckStartSync
        '
        Me.CheckStartSync.AutoSize = True
        Me.CheckStartSync.Location = New System.Drawing.Point(17, 254)
        Me.CheckStartSync.Name = "CheckStartSync"
        Me.CheckStartSync.Size = New System.Drawing.Size(85, 16)
        Me.CheckStartSync.TabIndex = 9
        Me.CheckStartSync.Text = "チャネル同期"
        Me.CheckStartSync.UseVisualStyleBackColor = True
        '
        'CheckStartTimer
        '
        Me.CheckStartTimer.AutoSize = True
        Me.CheckStartTimer.Location = New System.Drawing.Point(17, 181)
        Me.CheckStartTimer.Name = "CheckStartTimer"
        Me.CheckStartTimer.Size = New System.Drawing.Size(50, 16)
        Me.CheckStartTimer.TabIndex = 8
        Me.CheckStartTimer.Text = "タイマ"
        Me.CheckStartTimer.UseVisualStyleBackColor = True
        '
        'CheckStartExt
        '
        Me.CheckStartExt.Location = New System.Drawing.Point(17, 149)
        Me.CheckStartExt.Name = "CheckStartExt"
        Me.CheckStartExt.Size = New System.Drawing.Size(79, 29)
        Me.CheckStartExt.TabIndex = 7
        Me.CheckStartExt.Text = "外部入力"
        Me.CheckStartExt.UseVisualStyleBackColor = True
        '
        'CheckStartLogic
        '
        Me.CheckStartLogic.AutoSize = True
        Me.CheckStartLogic.Location = New System.Drawing.Point(17, 129)
        Me.CheckStartLogic.Name = "CheckStartLogic"
        Me.CheckStartLogic.Size = New System.Drawing.Size(58, 16)
        Me.CheckStartLogic.TabIndex = 6
        Me.CheckStartLogic.Text = "ロジック"
        Me.CheckStartLogic.UseVisualStyleBackColor = True
        '
        'CheckStartCalc
        '
        Me.CheckStartCalc.AutoSize = True
        Me.CheckStartCalc.Location = New System.Drawing.Point(17, 77)
        Me.CheckStartCalc.Name = "CheckStartCalc"
        Me.CheckStartCalc.Size = New System.Drawing.Size(60, 16)
        Me.CheckStartCalc.TabIndex = 5
        Me.CheckStartCalc.Text = "演算値"
        Me.CheckStartCalc.UseVisualStyleBackColor = True
        '
        'CheckStartAnalog
        '
        Me.CheckStartAnalog.AutoSize = True
        Me.CheckStartAnalog.Location = New System.Drawing.Point(17, 51)
        Me.CheckStartAnalog.Name = "CheckStartAnalog"
        Me.CheckStartAnalog.Size = New System.Drawing.Size(61, 16)
        Me.CheckStartAnalog.TabIndex = 4
        Me.CheckStartAnalog.Text = "アナログ"
        Me.CheckStartAnalog.UseVisualStyleBackColor = True
        '
        'GroupAndOr
        '
        Me.GroupAndOr.Controls.Add(Me.RadioOR)
        Me.GroupAndOr.Controls.Add(Me.RadioAND)
        Me.GroupAndOr.Location = New System.Drawing.Point(60, 13)
        Me.GroupAndOr.Name = "GroupAndOr"
        Me.GroupAndOr.Size = New System.Drawing.Size(105, 28)
        Me.GroupAndOr.TabIndex = 23
        Me.GroupAndOr.TabStop = False
        '
        'RadioOR
        '
        Me.RadioOR.AutoSize = True
        Me.RadioOR.Checked = True
        Me.RadioOR.Location = New System.Drawing.Point(6, 8)
        Me.RadioOR.Name = "RadioOR"
        Me.RadioOR.Size = New System.Drawing.Size(39, 16)
        Me.RadioOR.TabIndex = 0
        Me.RadioOR.TabStop = True
        Me.RadioOR.Text = "OR"
        Me.RadioOR.UseVisualStyleBackColor = True
        '
        'RadioAND
        '
        Me.RadioAND.AutoSize = True
        Me.RadioAND.Location = New System.Drawing.Point(52, 8)
        Me.RadioAND.Name = "RadioAND"
        Me.RadioAND.Size = New System.Drawing.Size(47, 16)
        Me.RadioAND.TabIndex = 1
        Me.RadioAND.Text = "AND"
        Me.RadioAND.UseVisualStyleBackColor = True
        '
        'GroupStop
        '
        Me.GroupStop.Controls.Add(Me.ComboStopExt)
        Me.GroupStop.Controls.Add(Me.CheckStopExt)
        Me.GroupStop.Controls.Add(Me.CheckStopLogic)
        Me.GroupStop.Controls.Add(Me.CheckStopAnalog)
        Me.GroupStop.Controls.Add(Me.UcStopAnalog)
        Me.GroupStop.Controls.Add(Me.UcStopLogic)
        Me.GroupStop.Location = New System.Drawing.Point(3, 289)
        Me.GroupStop.Name = "GroupStop"
        Me.GroupStop.Size = New System.Drawing.Size(529, 98)
        Me.GroupStop.TabIndex = 3
        Me.GroupStop.TabStop = False
        Me.GroupStop.Text = "ストップトリガ"
        Me.GroupStop.Visible = False
        '
        'ComboStopExt
        '
        Me.ComboStopExt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboStopExt.FormattingEnabled = True
        Me.ComboStopExt.Location = New System.Drawing.Point(99, 68)
        Me.ComboStopExt.Name = "ComboStopExt"
        Me.ComboStopExt.Size = New System.Drawing.Size(104, 20)
        Me.ComboStopExt.TabIndex = 12
        Me.ComboStopExt.Visible = False
        '
        'CheckStopExt
        '
        Me.CheckStopExt.Location = New System.Drawing.Point(17, 64)
        Me.CheckStopExt.Name = "CheckStopExt"
        Me.CheckStopExt.Size = New System.Drawing.Size(79, 29)
        Me.CheckStopExt.TabIndex = 7
        Me.CheckStopExt.Text = "外部入力"
        Me.CheckStopExt.UseVisualStyleBackColor = True
        '
        'CheckStopLogic
        '
        Me.CheckStopLogic.AutoSize = True
        Me.CheckStopLogic.Location = New System.Drawing.Point(17, 44)
        Me.CheckStopLogic.Name = "CheckStopLogic"
        Me.CheckStopLogic.Size = New System.Drawing.Size(58, 16)
        Me.CheckStopLogic.TabIndex = 6
        Me.CheckStopLogic.Text = "ロジック"
        Me.CheckStopLogic.UseVisualStyleBackColor = True
        '
        'CheckStopAnalog
        '
        Me.CheckStopAnalog.AutoSize = True
        Me.CheckStopAnalog.Location = New System.Drawing.Point(17, 18)
        Me.CheckStopAnalog.Name = "CheckStopAnalog"
        Me.CheckStopAnalog.Size = New System.Drawing.Size(61, 16)
        Me.CheckStopAnalog.TabIndex = 4
        Me.CheckStopAnalog.Text = "アナログ"
        Me.CheckStopAnalog.UseVisualStyleBackColor = True
        '
        'GroupOther
        '
        Me.GroupOther.Controls.Add(Me.GroupSave)
        Me.GroupOther.Controls.Add(Me.GroupOut)
        Me.GroupOther.Controls.Add(Me.GroupTriggerOut)
        Me.GroupOther.Controls.Add(Me.GroupReduceWave)
        Me.GroupOther.Controls.Add(Me.GroupFilter)
        Me.GroupOther.Location = New System.Drawing.Point(3, 393)
        Me.GroupOther.Name = "GroupOther"
        Me.GroupOther.Size = New System.Drawing.Size(529, 142)
        Me.GroupOther.TabIndex = 4
        Me.GroupOther.TabStop = False
        Me.GroupOther.Text = "その他の設定"
        Me.GroupOther.Visible = False
        '
        'GroupSave
        '
        Me.GroupSave.Controls.Add(Me.RadioNotSave)
        Me.GroupSave.Controls.Add(Me.RadioSaveNg)
        Me.GroupSave.Controls.Add(Me.RadioSaveOk)
        Me.GroupSave.Controls.Add(Me.RadioSaveAll)
        Me.GroupSave.Controls.Add(Me.LabelSave)
        Me.GroupSave.Location = New System.Drawing.Point(6, 34)
        Me.GroupSave.Name = "GroupSave"
        Me.GroupSave.Size = New System.Drawing.Size(517, 39)
        Me.GroupSave.TabIndex = 4
        Me.GroupSave.TabStop = False
        Me.GroupSave.Visible = False
        '
        'RadioNotSave
        '
        Me.RadioNotSave.AutoSize = True
        Me.RadioNotSave.Location = New System.Drawing.Point(437, 14)
        Me.RadioNotSave.Name = "RadioNotSave"
        Me.RadioNotSave.Size = New System.Drawing.Size(76, 16)
        Me.RadioNotSave.TabIndex = 7
        Me.RadioNotSave.TabStop = True
        Me.RadioNotSave.Text = "保存しない"
        Me.RadioNotSave.UseVisualStyleBackColor = True
        '
        'RadioSaveNg
        '
        Me.RadioSaveNg.AutoSize = True
        Me.RadioSaveNg.Location = New System.Drawing.Point(323, 14)
        Me.RadioSaveNg.Name = "RadioSaveNg"
        Me.RadioSaveNg.Size = New System.Drawing.Size(84, 16)
        Me.RadioSaveNg.TabIndex = 6
        Me.RadioSaveNg.TabStop = True
        Me.RadioSaveNg.Text = "NGのみ保存"
        Me.RadioSaveNg.UseVisualStyleBackColor = True
        '
        'RadioSaveOk
        '
        Me.RadioSaveOk.AutoSize = True
        Me.RadioSaveOk.Location = New System.Drawing.Point(213, 13)
        Me.RadioSaveOk.Name = "RadioSaveOk"
        Me.RadioSaveOk.Size = New System.Drawing.Size(83, 16)
        Me.RadioSaveOk.TabIndex = 5
        Me.RadioSaveOk.TabStop = True
        Me.RadioSaveOk.Text = "OKのみ保存"
        Me.RadioSaveOk.UseVisualStyleBackColor = True
        '
        'RadioSaveAll
        '
        Me.RadioSaveAll.AutoSize = True
        Me.RadioSaveAll.Location = New System.Drawing.Point(126, 14)
        Me.RadioSaveAll.Name = "RadioSaveAll"
        Me.RadioSaveAll.Size = New System.Drawing.Size(76, 16)
        Me.RadioSaveAll.TabIndex = 4
        Me.RadioSaveAll.TabStop = True
        Me.RadioSaveAll.Text = "すべて保存"
        Me.RadioSaveAll.UseVisualStyleBackColor = True
        '
        'LabelSave
        '
        Me.LabelSave.AutoSize = True
        Me.LabelSave.Location = New System.Drawing.Point(9, 15)
        Me.LabelSave.Name = "LabelSave"
        Me.LabelSave.Size = New System.Drawing.Size(53, 12)
        Me.LabelSave.TabIndex = 3
        Me.LabelSave.Text = "波形保存"
        '
        'GroupOut
        '
        Me.GroupOut.Controls.Add(Me.RadioNotOut)
        Me.GroupOut.Controls.Add(Me.RadioOutNg)
        Me.GroupOut.Controls.Add(Me.RadioOutOk)
        Me.GroupOut.Controls.Add(Me.RadioOutAll)
        Me.GroupOut.Controls.Add(Me.LabelOut)
        Me.GroupOut.Location = New System.Drawing.Point(6, 79)
        Me.GroupOut.Name = "GroupOut"
        Me.GroupOut.Size = New System.Drawing.Size(517, 39)
        Me.GroupOut.TabIndex = 6
        Me.GroupOut.TabStop = False
        Me.GroupOut.Visible = False
        '
        'RadioNotOut
        '
        Me.RadioNotOut.AutoSize = True
        Me.RadioNotOut.Location = New System.Drawing.Point(435, 13)
        Me.RadioNotOut.Name = "RadioNotOut"
        Me.RadioNotOut.Size = New System.Drawing.Size(76, 16)
        Me.RadioNotOut.TabIndex = 7
        Me.RadioNotOut.TabStop = True
        Me.RadioNotOut.Text = "出力しない"
        Me.RadioNotOut.UseVisualStyleBackColor = True
        '
        'RadioOutNg
        '
        Me.RadioOutNg.AutoSize = True
        Me.RadioOutNg.Location = New System.Drawing.Point(323, 13)
        Me.RadioOutNg.Name = "RadioOutNg"
        Me.RadioOutNg.Size = New System.Drawing.Size(84, 16)
        Me.RadioOutNg.TabIndex = 6
        Me.RadioOutNg.TabStop = True
        Me.RadioOutNg.Text = "NGのみ出力"
        Me.RadioOutNg.UseVisualStyleBackColor = True
        '
        'RadioOutOk
        '
        Me.RadioOutOk.AutoSize = True
        Me.RadioOutOk.Location = New System.Drawing.Point(213, 14)
        Me.RadioOutOk.Name = "RadioOutOk"
        Me.RadioOutOk.Size = New System.Drawing.Size(83, 16)
        Me.RadioOutOk.TabIndex = 5
        Me.RadioOutOk.TabStop = True
        Me.RadioOutOk.Text = "OKのみ出力"
        Me.RadioOutOk.UseVisualStyleBackColor = True
        '
        'RadioOutAll
        '
        Me.RadioOutAll.AutoSize = True
        Me.RadioOutAll.Location = New System.Drawing.Point(125, 14)
        Me.RadioOutAll.Name = "RadioOutAll"
        Me.RadioOutAll.Size = New System.Drawing.Size(76, 16)
        Me.RadioOutAll.TabIndex = 4
        Me.RadioOutAll.TabStop = True
        Me.RadioOutAll.Text = "すべて出力"
        Me.RadioOutAll.UseVisualStyleBackColor = True
        '
        'LabelOut
        '
        Me.LabelOut.AutoSize = True
        Me.LabelOut.Location = New System.Drawing.Point(9, 15)
        Me.LabelOut.Name = "LabelOut"
        Me.LabelOut.Size = New System.Drawing.Size(77, 12)
        Me.LabelOut.TabIndex = 3
        Me.LabelOut.Text = "外部出力設定"
        '
        'GroupTriggerOut
        '
        Me.GroupTriggerOut.Controls.Add(Me.Label7)
        Me.GroupTriggerOut.Controls.Add(Me.LabelTriggerOut)
        Me.GroupTriggerOut.Controls.Add(Me.NumTriggerOut)
        Me.GroupTriggerOut.Controls.Add(Me.ComboTriggerOut)
        Me.GroupTriggerOut.Location = New System.Drawing.Point(6, 52)
        Me.GroupTriggerOut.Name = "GroupTriggerOut"
        Me.GroupTriggerOut.Size = New System.Drawing.Size(517, 39)
        Me.GroupTriggerOut.TabIndex = 2
        Me.GroupTriggerOut.TabStop = False
        Me.GroupTriggerOut.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(9, 15)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(54, 12)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "トリガ出力"
        '
        'LabelTriggerOut
        '
        Me.LabelTriggerOut.AutoSize = True
        Me.LabelTriggerOut.Location = New System.Drawing.Point(371, 16)
        Me.LabelTriggerOut.Name = "LabelTriggerOut"
        Me.LabelTriggerOut.Size = New System.Drawing.Size(17, 12)
        Me.LabelTriggerOut.TabIndex = 2
        Me.LabelTriggerOut.Text = "秒"
        Me.LabelTriggerOut.Visible = False
        '
        'NumTriggerOut
        '
        Me.NumTriggerOut.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.NumTriggerOut.Location = New System.Drawing.Point(318, 13)
        Me.NumTriggerOut.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.NumTriggerOut.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumTriggerOut.Name = "NumTriggerOut"
        Me.NumTriggerOut.Size = New System.Drawing.Size(47, 19)
        Me.NumTriggerOut.TabIndex = 1
        Me.NumTriggerOut.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumTriggerOut.Value = New Decimal(New Integer() {255, 0, 0, 0})
        Me.NumTriggerOut.Visible = False
        '
        'ComboTriggerOut
        '
        Me.ComboTriggerOut.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboTriggerOut.FormattingEnabled = True
        Me.ComboTriggerOut.Location = New System.Drawing.Point(192, 12)
        Me.ComboTriggerOut.Name = "ComboTriggerOut"
        Me.ComboTriggerOut.Size = New System.Drawing.Size(120, 20)
        Me.ComboTriggerOut.TabIndex = 0
        '
        'GroupReduceWave
        '
        Me.GroupReduceWave.Controls.Add(Me.PanelReduceWave)
        Me.GroupReduceWave.Controls.Add(Me.CheckReduceWave)
        Me.GroupReduceWave.Location = New System.Drawing.Point(6, 91)
        Me.GroupReduceWave.Name = "GroupReduceWave"
        Me.GroupReduceWave.Size = New System.Drawing.Size(517, 45)
        Me.GroupReduceWave.TabIndex = 3
        Me.GroupReduceWave.TabStop = False
        Me.GroupReduceWave.Visible = False
        '
        'PanelReduceWave
        '
        Me.PanelReduceWave.Controls.Add(Me.Label8)
        Me.PanelReduceWave.Controls.Add(Me.Label9)
        Me.PanelReduceWave.Controls.Add(Me.NumReduceWaveCount)
        Me.PanelReduceWave.Enabled = False
        Me.PanelReduceWave.Location = New System.Drawing.Point(176, 12)
        Me.PanelReduceWave.Name = "PanelReduceWave"
        Me.PanelReduceWave.Size = New System.Drawing.Size(333, 23)
        Me.PanelReduceWave.TabIndex = 5
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(3, 7)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(41, 12)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "トリガ"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(122, 7)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(156, 12)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "回に1回、波形データを保存する"
        '
        'NumReduceWaveCount
        '
        Me.NumReduceWaveCount.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.NumReduceWaveCount.Location = New System.Drawing.Point(50, 3)
        Me.NumReduceWaveCount.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.NumReduceWaveCount.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumReduceWaveCount.Name = "NumReduceWaveCount"
        Me.NumReduceWaveCount.Size = New System.Drawing.Size(66, 19)
        Me.NumReduceWaveCount.TabIndex = 1
        Me.NumReduceWaveCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumReduceWaveCount.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'CheckReduceWave
        '
        Me.CheckReduceWave.Location = New System.Drawing.Point(11, 9)
        Me.CheckReduceWave.Name = "CheckReduceWave"
        Me.CheckReduceWave.Size = New System.Drawing.Size(161, 33)
        Me.CheckReduceWave.TabIndex = 3
        Me.CheckReduceWave.Text = "波形データ間引き"
        Me.CheckReduceWave.UseVisualStyleBackColor = True
        '
        'GroupFilter
        '
        Me.GroupFilter.Controls.Add(Me.Label5)
        Me.GroupFilter.Controls.Add(Me.UcFilterLogic)
        Me.GroupFilter.Controls.Add(Me.UcFilterAnalog)
        Me.GroupFilter.Location = New System.Drawing.Point(6, 13)
        Me.GroupFilter.Name = "GroupFilter"
        Me.GroupFilter.Size = New System.Drawing.Size(517, 39)
        Me.GroupFilter.TabIndex = 1
        Me.GroupFilter.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 15)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(107, 12)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "トリガフィルタ データ数"
        '
        'UcFilterLogic
        '
        Me.UcFilterLogic.Location = New System.Drawing.Point(324, 13)
        Me.UcFilterLogic.Name = "UcFilterLogic"
        Me.UcFilterLogic.Size = New System.Drawing.Size(185, 20)
        Me.UcFilterLogic.TabIndex = 2
        '
        'UcFilterAnalog
        '
        Me.UcFilterAnalog.Location = New System.Drawing.Point(133, 13)
        Me.UcFilterAnalog.Name = "UcFilterAnalog"
        Me.UcFilterAnalog.Size = New System.Drawing.Size(185, 20)
        Me.UcFilterAnalog.TabIndex = 1
        '
        'UcStopAnalog
        '
        Me.UcStopAnalog.Location = New System.Drawing.Point(99, 16)
        Me.UcStopAnalog.Name = "UcStopAnalog"
        Me.UcStopAnalog.Size = New System.Drawing.Size(426, 20)
        Me.UcStopAnalog.TabIndex = 3
        Me.UcStopAnalog.Visible = False
        '
        'UcStopLogic
        '
        Me.UcStopLogic.Location = New System.Drawing.Point(99, 42)
        Me.UcStopLogic.Name = "UcStopLogic"
        Me.UcStopLogic.Size = New System.Drawing.Size(384, 20)
        Me.UcStopLogic.TabIndex = 2
        Me.UcStopLogic.Visible = False
        '
        'UcStartAnalogEx
        '
        Me.UcStartAnalogEx.Location = New System.Drawing.Point(99, 228)
        Me.UcStartAnalogEx.Name = "UcStartAnalogEx"
        Me.UcStartAnalogEx.Size = New System.Drawing.Size(426, 20)
        Me.UcStartAnalogEx.TabIndex = 21
        Me.UcStartAnalogEx.Visible = False
        '
        'UcStartCalc
        '
        Me.UcStartCalc.Location = New System.Drawing.Point(99, 101)
        Me.UcStartCalc.Name = "UcStartCalc"
        Me.UcStartCalc.Size = New System.Drawing.Size(426, 20)
        Me.UcStartCalc.TabIndex = 15
        Me.UcStartCalc.Visible = False
        '
        'UcStartAnalog
        '
        Me.UcStartAnalog.Location = New System.Drawing.Point(99, 49)
        Me.UcStartAnalog.Name = "UcStartAnalog"
        Me.UcStartAnalog.Size = New System.Drawing.Size(426, 20)
        Me.UcStartAnalog.TabIndex = 3
        Me.UcStartAnalog.Visible = False
        '
        'UcStartLogic
        '
        Me.UcStartLogic.Location = New System.Drawing.Point(99, 127)
        Me.UcStartLogic.Name = "UcStartLogic"
        Me.UcStartLogic.Size = New System.Drawing.Size(384, 20)
        Me.UcStartLogic.TabIndex = 2
        Me.UcStartLogic.Visible = False
        '
        'Control2321TriggerTab
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.GroupOther)
        Me.Controls.Add(Me.GroupStop)
        Me.Controls.Add(Me.GroupStart)
        Me.Name = "Control2321TriggerTab"
        Me.Size = New System.Drawing.Size(535, 535)
        Me.GroupStart.ResumeLayout(False)
        Me.GroupStart.PerformLayout()
        Me.PanelHour.ResumeLayout(False)
        Me.PanelHour.PerformLayout()
        CType(Me.NumHour, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupAndOr.ResumeLayout(False)
        Me.GroupAndOr.PerformLayout()
        Me.GroupStop.ResumeLayout(False)
        Me.GroupStop.PerformLayout()
        Me.GroupOther.ResumeLayout(False)
        Me.GroupSave.ResumeLayout(False)
        Me.GroupSave.PerformLayout()
        Me.GroupOut.ResumeLayout(False)
        Me.GroupOut.PerformLayout()
        Me.GroupTriggerOut.ResumeLayout(False)
        Me.GroupTriggerOut.PerformLayout()
        CType(Me.NumTriggerOut, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupReduceWave.ResumeLayout(False)
        Me.PanelReduceWave.ResumeLayout(False)
        Me.PanelReduceWave.PerformLayout()
        CType(Me.NumReduceWaveCount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupFilter.ResumeLayout(False)
        Me.GroupFilter.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupStart As System.Windows.Forms.GroupBox
    Friend WithEvents CheckStartSync As System.Windows.Forms.CheckBox
    Friend WithEvents CheckStartTimer As System.Windows.Forms.CheckBox
    Friend WithEvents CheckStartExt As System.Windows.Forms.CheckBox
    Friend WithEvents CheckStartLogic As System.Windows.Forms.CheckBox
    Friend WithEvents CheckStartCalc As System.Windows.Forms.CheckBox
    Friend WithEvents CheckStartAnalog As System.Windows.Forms.CheckBox
    Friend WithEvents UcStartAnalog As Control2321Level
    Friend WithEvents UcStartLogic As Control2321Logic
    Friend WithEvents ComboStartTimerInterval As System.Windows.Forms.ComboBox
    Friend WithEvents ComboStartExt As System.Windows.Forms.ComboBox
    Friend WithEvents UcStartCalc As Control2321Level
    Friend WithEvents ComboStartCalc As System.Windows.Forms.ComboBox
    Friend WithEvents GroupStop As System.Windows.Forms.GroupBox
    Friend WithEvents ComboStopExt As System.Windows.Forms.ComboBox
    Friend WithEvents CheckStopExt As System.Windows.Forms.CheckBox
    Friend WithEvents CheckStopLogic As System.Windows.Forms.CheckBox
    Friend WithEvents CheckStopAnalog As System.Windows.Forms.CheckBox
    Friend WithEvents UcStopAnalog As Control2321Level
    Friend WithEvents UcStopLogic As Control2321Logic
    Friend WithEvents GroupOther As System.Windows.Forms.GroupBox
    Friend WithEvents GroupTriggerOut As System.Windows.Forms.GroupBox
    Friend WithEvents GroupFilter As System.Windows.Forms.GroupBox
    Friend WithEvents UcFilterLogic As Control2321Point
    Friend WithEvents UcFilterAnalog As Control2321Point
    Friend WithEvents LabelTriggerOut As System.Windows.Forms.Label
    Friend WithEvents NumTriggerOut As System.Windows.Forms.NumericUpDown
    Friend WithEvents ComboTriggerOut As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents NumHour As System.Windows.Forms.NumericUpDown
    Friend WithEvents PanelHour As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents UcStartAnalogEx As Control2321Level
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents RadioAND As System.Windows.Forms.RadioButton
    Friend WithEvents RadioOR As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupReduceWave As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents CheckReduceWave As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents NumReduceWaveCount As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CheckStartAnalogEx As System.Windows.Forms.CheckBox
    Friend WithEvents PanelReduceWave As System.Windows.Forms.Panel
    Friend WithEvents GroupAndOr As System.Windows.Forms.GroupBox
    Friend WithEvents GroupSave As System.Windows.Forms.GroupBox
    Friend WithEvents LabelSave As System.Windows.Forms.Label
    Private WithEvents RadioSaveOk As System.Windows.Forms.RadioButton
    Private WithEvents RadioSaveAll As System.Windows.Forms.RadioButton
    Private WithEvents RadioNotSave As System.Windows.Forms.RadioButton
    Private WithEvents RadioSaveNg As System.Windows.Forms.RadioButton
    Friend WithEvents GroupOut As System.Windows.Forms.GroupBox
    Private WithEvents RadioNotOut As System.Windows.Forms.RadioButton
    Private WithEvents RadioOutNg As System.Windows.Forms.RadioButton
    Private WithEvents RadioOutOk As System.Windows.Forms.RadioButton
    Private WithEvents RadioOutAll As System.Windows.Forms.RadioButton
    Friend WithEvents LabelOut As System.Windows.Forms.Label

End Class
