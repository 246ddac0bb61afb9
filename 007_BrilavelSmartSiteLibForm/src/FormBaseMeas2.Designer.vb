<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormBaseMeas2
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ButCancel = New System.Windows.Forms.Button()
        Me.ButOK = New System.Windows.Forms.Button()
        Me.GroComment = New System.Windows.Forms.GroupBox()
        Me.TextComment = New System.Windows.Forms.TextBox()
        Me.ComModuleID = New System.Windows.Forms.ComboBox()
        Me.LabModuleID = New System.Windows.Forms.Label()
        Me.LabModule = New System.Windows.Forms.Label()
        Me.TabSet = New System.Windows.Forms.TabControl()
        Me.TabMeasure = New System.Windows.Forms.TabPage()
        Me.TabCH = New System.Windows.Forms.TabPage()
        Me.SetListView = New System.Windows.Forms.ListView()
        Me.TabRecord = New System.Windows.Forms.TabPage()
        Me.GroRecMode = New System.Windows.Forms.GroupBox()
        Me.RadRecIns_Max = New System.Windows.Forms.RadioButton()
        Me.RadRecMax = New System.Windows.Forms.RadioButton()
        Me.RadRecIns = New System.Windows.Forms.RadioButton()
        Me.GroInterval = New System.Windows.Forms.GroupBox()
        Me.ComInterval = New System.Windows.Forms.ComboBox()
        Me.TabIntAlarm = New System.Windows.Forms.TabPage()
        Me.CheckAlarmAtInterval = New System.Windows.Forms.CheckBox()
        Me.LabelAny = New System.Windows.Forms.Label()
        Me.ComboAny = New System.Windows.Forms.ComboBox()
        Me.ComboAlarmOut = New System.Windows.Forms.ComboBox()
        Me.LabelIntAlarm3 = New System.Windows.Forms.Label()
        Me.LabelIntAlarm2 = New System.Windows.Forms.Label()
        Me.LabelIntAlarm1 = New System.Windows.Forms.Label()
        Me.ListViewIntAlarm = New System.Windows.Forms.ListView()
        Me.TabPcAlarm = New System.Windows.Forms.TabPage()
        Me.ComALJudge = New System.Windows.Forms.ComboBox()
        Me.LabelPcAlarm3 = New System.Windows.Forms.Label()
        Me.LabelPcAlarm2 = New System.Windows.Forms.Label()
        Me.LabelPcAlarm1 = New System.Windows.Forms.Label()
        Me.ListViewPcAlarm = New System.Windows.Forms.ListView()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.LabelVersion = New System.Windows.Forms.Label()
        Me.LabelClient = New System.Windows.Forms.Label()
        Me.GroComment.SuspendLayout()
        Me.TabSet.SuspendLayout()
        Me.TabCH.SuspendLayout()
        Me.TabRecord.SuspendLayout()
        Me.GroRecMode.SuspendLayout()
        Me.GroInterval.SuspendLayout()
        Me.TabIntAlarm.SuspendLayout()
        Me.TabPcAlarm.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButCancel
        '
        Me.ButCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButCancel.Location = New System.Drawing.Point(316, 538)
        Me.ButCancel.Name = "ButCancel"
        Me.ButCancel.Size = New System.Drawing.Size(104, 32)
        Me.ButCancel.TabIndex = 0
        Me.ButCancel.Text = "キャンセル"
        '
        'ButOK
        '
        Me.ButOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButOK.Location = New System.Drawing.Point(164, 538)
        Me.ButOK.Name = "ButOK"
        Me.ButOK.Size = New System.Drawing.Size(104, 32)
        Me.ButOK.TabIndex = 5
        Me.ButOK.Text = "OK"
        '
        'GroComment
        '
        Me.GroComment.Controls.Add(Me.TextComment)
        Me.GroComment.Location = New System.Drawing.Point(20, 32)
        Me.GroComment.Name = "GroComment"
        Me.GroComment.Size = New System.Drawing.Size(544, 48)
        Me.GroComment.TabIndex = 2
        Me.GroComment.TabStop = False
        Me.GroComment.Text = "機種コメント"
        '
        'TextComment
        '
        Me.TextComment.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextComment.Location = New System.Drawing.Point(16, 19)
        Me.TextComment.MaxLength = 20
        Me.TextComment.Name = "TextComment"
        Me.TextComment.Size = New System.Drawing.Size(512, 19)
        Me.TextComment.TabIndex = 3
        '
        'ComModuleID
        '
        Me.ComModuleID.Location = New System.Drawing.Point(299, 7)
        Me.ComModuleID.MaxLength = 2
        Me.ComModuleID.Name = "ComModuleID"
        Me.ComModuleID.Size = New System.Drawing.Size(42, 20)
        Me.ComModuleID.TabIndex = 1
        '
        'LabModuleID
        '
        Me.LabModuleID.AutoSize = True
        Me.LabModuleID.Location = New System.Drawing.Point(227, 11)
        Me.LabModuleID.Name = "LabModuleID"
        Me.LabModuleID.Size = New System.Drawing.Size(66, 12)
        Me.LabModuleID.TabIndex = 8
        Me.LabModuleID.Text = "MODULE ID"
        Me.LabModuleID.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabModule
        '
        Me.LabModule.AutoSize = True
        Me.LabModule.Location = New System.Drawing.Point(23, 11)
        Me.LabModule.Name = "LabModule"
        Me.LabModule.Size = New System.Drawing.Size(38, 12)
        Me.LabModule.TabIndex = 7
        Me.LabModule.Text = "Label1"
        '
        'TabSet
        '
        Me.TabSet.Controls.Add(Me.TabMeasure)
        Me.TabSet.Controls.Add(Me.TabCH)
        Me.TabSet.Controls.Add(Me.TabRecord)
        Me.TabSet.Controls.Add(Me.TabIntAlarm)
        Me.TabSet.Controls.Add(Me.TabPcAlarm)
        Me.TabSet.ItemSize = New System.Drawing.Size(60, 17)
        Me.TabSet.Location = New System.Drawing.Point(21, 88)
        Me.TabSet.Name = "TabSet"
        Me.TabSet.SelectedIndex = 0
        Me.TabSet.Size = New System.Drawing.Size(543, 440)
        Me.TabSet.TabIndex = 4
        '
        'TabMeasure
        '
        Me.TabMeasure.Location = New System.Drawing.Point(4, 21)
        Me.TabMeasure.Name = "TabMeasure"
        Me.TabMeasure.Size = New System.Drawing.Size(535, 415)
        Me.TabMeasure.TabIndex = 3
        Me.TabMeasure.Text = "基本設定"
        Me.TabMeasure.UseVisualStyleBackColor = True
        '
        'TabCH
        '
        Me.TabCH.Controls.Add(Me.SetListView)
        Me.TabCH.Location = New System.Drawing.Point(4, 21)
        Me.TabCH.Name = "TabCH"
        Me.TabCH.Size = New System.Drawing.Size(535, 415)
        Me.TabCH.TabIndex = 4
        Me.TabCH.Text = "測定項目設定"
        Me.TabCH.UseVisualStyleBackColor = True
        '
        'SetListView
        '
        Me.SetListView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SetListView.FullRowSelect = True
        Me.SetListView.HideSelection = False
        Me.SetListView.Location = New System.Drawing.Point(7, 5)
        Me.SetListView.MultiSelect = False
        Me.SetListView.Name = "SetListView"
        Me.SetListView.Size = New System.Drawing.Size(520, 170)
        Me.SetListView.TabIndex = 0
        Me.SetListView.UseCompatibleStateImageBehavior = False
        Me.SetListView.View = System.Windows.Forms.View.Details
        '
        'TabRecord
        '
        Me.TabRecord.Controls.Add(Me.GroRecMode)
        Me.TabRecord.Controls.Add(Me.GroInterval)
        Me.TabRecord.Location = New System.Drawing.Point(4, 21)
        Me.TabRecord.Name = "TabRecord"
        Me.TabRecord.Size = New System.Drawing.Size(535, 415)
        Me.TabRecord.TabIndex = 1
        Me.TabRecord.Text = "記録設定"
        Me.TabRecord.UseVisualStyleBackColor = True
        Me.TabRecord.Visible = False
        '
        'GroRecMode
        '
        Me.GroRecMode.Controls.Add(Me.RadRecIns_Max)
        Me.GroRecMode.Controls.Add(Me.RadRecMax)
        Me.GroRecMode.Controls.Add(Me.RadRecIns)
        Me.GroRecMode.Location = New System.Drawing.Point(136, 9)
        Me.GroRecMode.Name = "GroRecMode"
        Me.GroRecMode.Size = New System.Drawing.Size(200, 120)
        Me.GroRecMode.TabIndex = 1
        Me.GroRecMode.TabStop = False
        Me.GroRecMode.Text = "記録モード"
        '
        'RadRecIns_Max
        '
        Me.RadRecIns_Max.Location = New System.Drawing.Point(16, 88)
        Me.RadRecIns_Max.Name = "RadRecIns_Max"
        Me.RadRecIns_Max.Size = New System.Drawing.Size(168, 24)
        Me.RadRecIns_Max.TabIndex = 2
        Me.RadRecIns_Max.Tag = "2"
        Me.RadRecIns_Max.Text = "瞬時値+MAX,MIN,AVE記録"
        '
        'RadRecMax
        '
        Me.RadRecMax.Location = New System.Drawing.Point(16, 56)
        Me.RadRecMax.Name = "RadRecMax"
        Me.RadRecMax.Size = New System.Drawing.Size(128, 24)
        Me.RadRecMax.TabIndex = 1
        Me.RadRecMax.Tag = "1"
        Me.RadRecMax.Text = "MAX,MIN,AVE記録"
        '
        'RadRecIns
        '
        Me.RadRecIns.Location = New System.Drawing.Point(16, 24)
        Me.RadRecIns.Name = "RadRecIns"
        Me.RadRecIns.Size = New System.Drawing.Size(104, 24)
        Me.RadRecIns.TabIndex = 0
        Me.RadRecIns.Tag = "0"
        Me.RadRecIns.Text = "瞬時値記録"
        '
        'GroInterval
        '
        Me.GroInterval.Controls.Add(Me.ComInterval)
        Me.GroInterval.Location = New System.Drawing.Point(8, 9)
        Me.GroInterval.Name = "GroInterval"
        Me.GroInterval.Size = New System.Drawing.Size(120, 64)
        Me.GroInterval.TabIndex = 0
        Me.GroInterval.TabStop = False
        Me.GroInterval.Text = "記録間隔"
        '
        'ComInterval
        '
        Me.ComInterval.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComInterval.ItemHeight = 12
        Me.ComInterval.Location = New System.Drawing.Point(32, 24)
        Me.ComInterval.Name = "ComInterval"
        Me.ComInterval.Size = New System.Drawing.Size(64, 20)
        Me.ComInterval.TabIndex = 0
        '
        'TabIntAlarm
        '
        Me.TabIntAlarm.Controls.Add(Me.CheckAlarmAtInterval)
        Me.TabIntAlarm.Controls.Add(Me.LabelAny)
        Me.TabIntAlarm.Controls.Add(Me.ComboAny)
        Me.TabIntAlarm.Controls.Add(Me.ComboAlarmOut)
        Me.TabIntAlarm.Controls.Add(Me.LabelIntAlarm3)
        Me.TabIntAlarm.Controls.Add(Me.LabelIntAlarm2)
        Me.TabIntAlarm.Controls.Add(Me.LabelIntAlarm1)
        Me.TabIntAlarm.Controls.Add(Me.ListViewIntAlarm)
        Me.TabIntAlarm.Location = New System.Drawing.Point(4, 21)
        Me.TabIntAlarm.Name = "TabIntAlarm"
        Me.TabIntAlarm.Size = New System.Drawing.Size(535, 415)
        Me.TabIntAlarm.TabIndex = 5
        Me.TabIntAlarm.Text = "アラーム設定(モジュール本体)"
        Me.TabIntAlarm.UseVisualStyleBackColor = True
        '
        'CheckAlarmAtInterval
        '
        Me.CheckAlarmAtInterval.AutoSize = True
        Me.CheckAlarmAtInterval.Location = New System.Drawing.Point(50, 345)
        Me.CheckAlarmAtInterval.Name = "CheckAlarmAtInterval"
        Me.CheckAlarmAtInterval.Size = New System.Drawing.Size(198, 16)
        Me.CheckAlarmAtInterval.TabIndex = 0
        Me.CheckAlarmAtInterval.Text = "記録インターバル時のみアラーム判定"
        Me.CheckAlarmAtInterval.UseVisualStyleBackColor = True
        Me.CheckAlarmAtInterval.Visible = False
        '
        'LabelAny
        '
        Me.LabelAny.Location = New System.Drawing.Point(38, 363)
        Me.LabelAny.Name = "LabelAny"
        Me.LabelAny.Size = New System.Drawing.Size(217, 14)
        Me.LabelAny.TabIndex = 30
        Me.LabelAny.Text = "派生で任意に使ってね"
        Me.LabelAny.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelAny.Visible = False
        '
        'ComboAny
        '
        Me.ComboAny.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboAny.FormattingEnabled = True
        Me.ComboAny.Location = New System.Drawing.Point(261, 361)
        Me.ComboAny.Name = "ComboAny"
        Me.ComboAny.Size = New System.Drawing.Size(192, 20)
        Me.ComboAny.TabIndex = 29
        Me.ComboAny.Visible = False
        '
        'ComboAlarmOut
        '
        Me.ComboAlarmOut.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboAlarmOut.FormattingEnabled = True
        Me.ComboAlarmOut.Location = New System.Drawing.Point(261, 387)
        Me.ComboAlarmOut.Name = "ComboAlarmOut"
        Me.ComboAlarmOut.Size = New System.Drawing.Size(192, 20)
        Me.ComboAlarmOut.TabIndex = 28
        '
        'LabelIntAlarm3
        '
        Me.LabelIntAlarm3.Location = New System.Drawing.Point(38, 389)
        Me.LabelIntAlarm3.Name = "LabelIntAlarm3"
        Me.LabelIntAlarm3.Size = New System.Drawing.Size(217, 14)
        Me.LabelIntAlarm3.TabIndex = 27
        Me.LabelIntAlarm3.Text = "アラーム端子出力方法(全項目共通設定)"
        Me.LabelIntAlarm3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelIntAlarm2
        '
        Me.LabelIntAlarm2.AutoSize = True
        Me.LabelIntAlarm2.ForeColor = System.Drawing.Color.Blue
        Me.LabelIntAlarm2.Location = New System.Drawing.Point(9, 30)
        Me.LabelIntAlarm2.Name = "LabelIntAlarm2"
        Me.LabelIntAlarm2.Size = New System.Drawing.Size(246, 12)
        Me.LabelIntAlarm2.TabIndex = 26
        Me.LabelIntAlarm2.Text = "記録動作中は、アラーム履歴をメモリに保存します。"
        '
        'LabelIntAlarm1
        '
        Me.LabelIntAlarm1.AutoSize = True
        Me.LabelIntAlarm1.ForeColor = System.Drawing.Color.Blue
        Me.LabelIntAlarm1.Location = New System.Drawing.Point(9, 9)
        Me.LabelIntAlarm1.Name = "LabelIntAlarm1"
        Me.LabelIntAlarm1.Size = New System.Drawing.Size(372, 12)
        Me.LabelIntAlarm1.TabIndex = 25
        Me.LabelIntAlarm1.Text = "モジュール本体で、アラーム判定したい測定項目にチェックして設定してください。"
        '
        'ListViewIntAlarm
        '
        Me.ListViewIntAlarm.CheckBoxes = True
        Me.ListViewIntAlarm.FullRowSelect = True
        Me.ListViewIntAlarm.HideSelection = False
        Me.ListViewIntAlarm.Location = New System.Drawing.Point(7, 56)
        Me.ListViewIntAlarm.MultiSelect = False
        Me.ListViewIntAlarm.Name = "ListViewIntAlarm"
        Me.ListViewIntAlarm.Size = New System.Drawing.Size(520, 201)
        Me.ListViewIntAlarm.TabIndex = 23
        Me.ListViewIntAlarm.UseCompatibleStateImageBehavior = False
        Me.ListViewIntAlarm.View = System.Windows.Forms.View.Details
        '
        'TabPcAlarm
        '
        Me.TabPcAlarm.Controls.Add(Me.ComALJudge)
        Me.TabPcAlarm.Controls.Add(Me.LabelPcAlarm3)
        Me.TabPcAlarm.Controls.Add(Me.LabelPcAlarm2)
        Me.TabPcAlarm.Controls.Add(Me.LabelPcAlarm1)
        Me.TabPcAlarm.Controls.Add(Me.ListViewPcAlarm)
        Me.TabPcAlarm.Location = New System.Drawing.Point(4, 21)
        Me.TabPcAlarm.Name = "TabPcAlarm"
        Me.TabPcAlarm.Size = New System.Drawing.Size(535, 415)
        Me.TabPcAlarm.TabIndex = 2
        Me.TabPcAlarm.Text = "アラーム設定(パソコン)"
        Me.TabPcAlarm.UseVisualStyleBackColor = True
        Me.TabPcAlarm.Visible = False
        '
        'ComALJudge
        '
        Me.ComALJudge.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComALJudge.FormattingEnabled = True
        Me.ComALJudge.Location = New System.Drawing.Point(265, 369)
        Me.ComALJudge.Name = "ComALJudge"
        Me.ComALJudge.Size = New System.Drawing.Size(192, 20)
        Me.ComALJudge.TabIndex = 22
        Me.ComALJudge.Visible = False
        '
        'LabelPcAlarm3
        '
        Me.LabelPcAlarm3.Location = New System.Drawing.Point(68, 371)
        Me.LabelPcAlarm3.Name = "LabelPcAlarm3"
        Me.LabelPcAlarm3.Size = New System.Drawing.Size(191, 14)
        Me.LabelPcAlarm3.TabIndex = 21
        Me.LabelPcAlarm3.Text = "アラーム判定方法(全項目共通設定)"
        Me.LabelPcAlarm3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelPcAlarm3.Visible = False
        '
        'LabelPcAlarm2
        '
        Me.LabelPcAlarm2.AutoSize = True
        Me.LabelPcAlarm2.ForeColor = System.Drawing.Color.Blue
        Me.LabelPcAlarm2.Location = New System.Drawing.Point(9, 30)
        Me.LabelPcAlarm2.Name = "LabelPcAlarm2"
        Me.LabelPcAlarm2.Size = New System.Drawing.Size(466, 12)
        Me.LabelPcAlarm2.TabIndex = 19
        Me.LabelPcAlarm2.Text = "モニターした測定値に対して、パソコン上でアラーム判定します。モニター停止中はアラーム判定しません。"
        '
        'LabelPcAlarm1
        '
        Me.LabelPcAlarm1.AutoSize = True
        Me.LabelPcAlarm1.ForeColor = System.Drawing.Color.Blue
        Me.LabelPcAlarm1.Location = New System.Drawing.Point(9, 9)
        Me.LabelPcAlarm1.Name = "LabelPcAlarm1"
        Me.LabelPcAlarm1.Size = New System.Drawing.Size(362, 12)
        Me.LabelPcAlarm1.TabIndex = 18
        Me.LabelPcAlarm1.Text = "モニター実行中に、アラーム判定したい測定項目にチェックして設定してください。"
        '
        'ListViewPcAlarm
        '
        Me.ListViewPcAlarm.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListViewPcAlarm.CheckBoxes = True
        Me.ListViewPcAlarm.FullRowSelect = True
        Me.ListViewPcAlarm.HideSelection = False
        Me.ListViewPcAlarm.Location = New System.Drawing.Point(7, 56)
        Me.ListViewPcAlarm.MultiSelect = False
        Me.ListViewPcAlarm.Name = "ListViewPcAlarm"
        Me.ListViewPcAlarm.Size = New System.Drawing.Size(520, 201)
        Me.ListViewPcAlarm.TabIndex = 12
        Me.ListViewPcAlarm.UseCompatibleStateImageBehavior = False
        Me.ListViewPcAlarm.View = System.Windows.Forms.View.Details
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(265, 369)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(192, 20)
        Me.ComboBox1.TabIndex = 22
        '
        'ListView1
        '
        Me.ListView1.CheckBoxes = True
        Me.ListView1.FullRowSelect = True
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(7, 56)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(520, 201)
        Me.ListView1.TabIndex = 12
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'LabelVersion
        '
        Me.LabelVersion.ForeColor = System.Drawing.Color.Blue
        Me.LabelVersion.Location = New System.Drawing.Point(373, 11)
        Me.LabelVersion.Name = "LabelVersion"
        Me.LabelVersion.Size = New System.Drawing.Size(191, 13)
        Me.LabelVersion.TabIndex = 9
        Me.LabelVersion.Text = "ファームウェア  Version 2.25"
        Me.LabelVersion.Visible = False
        '
        'LabelClient
        '
        Me.LabelClient.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelClient.AutoSize = True
        Me.LabelClient.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelClient.ForeColor = System.Drawing.Color.Red
        Me.LabelClient.Location = New System.Drawing.Point(61, 538)
        Me.LabelClient.Name = "LabelClient"
        Me.LabelClient.Size = New System.Drawing.Size(236, 30)
        Me.LabelClient.TabIndex = 10
        Me.LabelClient.Text = "操作はできてしまいますが、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "クライアントでは、設定を変更できません" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.LabelClient.Visible = False
        '
        'FormBaseMeas2
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(584, 582)
        Me.ControlBox = False
        Me.Controls.Add(Me.LabelVersion)
        Me.Controls.Add(Me.TabSet)
        Me.Controls.Add(Me.ButCancel)
        Me.Controls.Add(Me.ButOK)
        Me.Controls.Add(Me.GroComment)
        Me.Controls.Add(Me.ComModuleID)
        Me.Controls.Add(Me.LabModuleID)
        Me.Controls.Add(Me.LabModule)
        Me.Controls.Add(Me.LabelClient)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormBaseMeas2"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form3"
        Me.GroComment.ResumeLayout(False)
        Me.GroComment.PerformLayout()
        Me.TabSet.ResumeLayout(False)
        Me.TabCH.ResumeLayout(False)
        Me.TabRecord.ResumeLayout(False)
        Me.GroRecMode.ResumeLayout(False)
        Me.GroInterval.ResumeLayout(False)
        Me.TabIntAlarm.ResumeLayout(False)
        Me.TabIntAlarm.PerformLayout()
        Me.TabPcAlarm.ResumeLayout(False)
        Me.TabPcAlarm.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Protected WithEvents ButCancel As System.Windows.Forms.Button
    Protected WithEvents ButOK As System.Windows.Forms.Button
    Protected WithEvents GroComment As System.Windows.Forms.GroupBox
    Protected WithEvents TextComment As System.Windows.Forms.TextBox
    Protected WithEvents ComModuleID As System.Windows.Forms.ComboBox
    Protected WithEvents LabModuleID As System.Windows.Forms.Label
    Protected WithEvents LabModule As System.Windows.Forms.Label
    Protected WithEvents TabSet As System.Windows.Forms.TabControl
    Protected WithEvents TabMeasure As System.Windows.Forms.TabPage
    Protected WithEvents TabRecord As System.Windows.Forms.TabPage
    Protected WithEvents GroRecMode As System.Windows.Forms.GroupBox
    Protected WithEvents RadRecIns_Max As System.Windows.Forms.RadioButton
    Protected WithEvents RadRecMax As System.Windows.Forms.RadioButton
    Protected WithEvents RadRecIns As System.Windows.Forms.RadioButton
    Protected WithEvents GroInterval As System.Windows.Forms.GroupBox
    Protected WithEvents ComInterval As System.Windows.Forms.ComboBox
    Protected WithEvents TabPcAlarm As System.Windows.Forms.TabPage
    Protected WithEvents TabCH As System.Windows.Forms.TabPage
    Protected WithEvents ListViewPcAlarm As System.Windows.Forms.ListView
    Protected WithEvents TabIntAlarm As System.Windows.Forms.TabPage
    Protected WithEvents LabelPcAlarm2 As System.Windows.Forms.Label
    Protected WithEvents LabelPcAlarm1 As System.Windows.Forms.Label
    Protected WithEvents ComALJudge As System.Windows.Forms.ComboBox
    Protected WithEvents LabelPcAlarm3 As System.Windows.Forms.Label
    Protected WithEvents ComboAlarmOut As System.Windows.Forms.ComboBox
    Protected WithEvents LabelIntAlarm3 As System.Windows.Forms.Label
    Protected WithEvents LabelIntAlarm2 As System.Windows.Forms.Label
    Protected WithEvents LabelIntAlarm1 As System.Windows.Forms.Label
    Protected WithEvents ListViewIntAlarm As System.Windows.Forms.ListView
    Protected WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Protected WithEvents ListView1 As System.Windows.Forms.ListView
    Protected WithEvents LabelVersion As System.Windows.Forms.Label
    Protected WithEvents LabelAny As System.Windows.Forms.Label
    Protected WithEvents ComboAny As System.Windows.Forms.ComboBox
    Protected WithEvents LabelClient As System.Windows.Forms.Label
    Friend WithEvents CheckAlarmAtInterval As System.Windows.Forms.CheckBox
    Protected WithEvents SetListView As System.Windows.Forms.ListView
End Class
