<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormRoundCollect
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> _
	Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Public WithEvents ButtonEnd As System.Windows.Forms.Button
	Public WithEvents ButtonStart As System.Windows.Forms.Button
	Public WithEvents ComboMinute As System.Windows.Forms.ComboBox
	Public WithEvents ComboHour As System.Windows.Forms.ComboBox
	Public WithEvents RadioAutoInterval As System.Windows.Forms.RadioButton
	Public WithEvents RadioManual As System.Windows.Forms.RadioButton
	Public WithEvents LabelTime As System.Windows.Forms.Label
	Public WithEvents LabelMinute As System.Windows.Forms.Label
	Public WithEvents LabelHour As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents ButtonStop As System.Windows.Forms.Button
	'メモ: 以下のプロシージャは、Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormRoundCollect))
		Me.ButtonEnd = New System.Windows.Forms.Button()
		Me.ButtonStart = New System.Windows.Forms.Button()
		Me.Frame1 = New System.Windows.Forms.GroupBox()
		Me.CheckBlock = New System.Windows.Forms.CheckBox()
		Me.Panel1 = New System.Windows.Forms.Panel()
		Me.ComboMinute = New System.Windows.Forms.ComboBox()
		Me.ComboHour = New System.Windows.Forms.ComboBox()
		Me.LabelMinute = New System.Windows.Forms.Label()
		Me.LabelHour = New System.Windows.Forms.Label()
		Me.ControlSetTime1 = New SmartSiteUtility.ControlSetTime()
		Me.RadioAutoTime = New System.Windows.Forms.RadioButton()
		Me.RadioAutoInterval = New System.Windows.Forms.RadioButton()
		Me.RadioManual = New System.Windows.Forms.RadioButton()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.LabelTime = New System.Windows.Forms.Label()
		Me.ButtonStop = New System.Windows.Forms.Button()
		Me.ListView1 = New System.Windows.Forms.ListView()
		Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
		Me.PanelAll = New System.Windows.Forms.Panel()
		Me.Frame1.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.PanelAll.SuspendLayout()
		Me.SuspendLayout()
		'
		'ButtonEnd
		'
		Me.ButtonEnd.BackColor = System.Drawing.SystemColors.Control
		Me.ButtonEnd.Cursor = System.Windows.Forms.Cursors.Default
		Me.ButtonEnd.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ButtonEnd.Location = New System.Drawing.Point(336, 440)
		Me.ButtonEnd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.ButtonEnd.Name = "ButtonEnd"
		Me.ButtonEnd.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ButtonEnd.Size = New System.Drawing.Size(85, 31)
		Me.ButtonEnd.TabIndex = 10
		Me.ButtonEnd.Text = "閉じる"
		Me.ButtonEnd.UseVisualStyleBackColor = False
		'
		'ButtonStart
		'
		Me.ButtonStart.BackColor = System.Drawing.SystemColors.Control
		Me.ButtonStart.Cursor = System.Windows.Forms.Cursors.Default
		Me.ButtonStart.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ButtonStart.Location = New System.Drawing.Point(171, 440)
		Me.ButtonStart.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.ButtonStart.Name = "ButtonStart"
		Me.ButtonStart.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ButtonStart.Size = New System.Drawing.Size(85, 31)
		Me.ButtonStart.TabIndex = 9
		Me.ButtonStart.Text = "実行"
		Me.ButtonStart.UseVisualStyleBackColor = False
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me.CheckBlock)
		Me.Frame1.Controls.Add(Me.Panel1)
		Me.Frame1.Controls.Add(Me.ControlSetTime1)
		Me.Frame1.Controls.Add(Me.RadioAutoTime)
		Me.Frame1.Controls.Add(Me.RadioAutoInterval)
		Me.Frame1.Controls.Add(Me.RadioManual)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(10, 176)
		Me.Frame1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(402, 252)
		Me.Frame1.TabIndex = 0
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "収集方法"
		'
		'CheckBlock
		'
		Me.CheckBlock.Location = New System.Drawing.Point(273, 11)
		Me.CheckBlock.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.CheckBlock.Name = "CheckBlock"
		Me.CheckBlock.Size = New System.Drawing.Size(125, 40)
		Me.CheckBlock.TabIndex = 18
		Me.CheckBlock.Text = "メモリブロック収集"
		Me.CheckBlock.UseVisualStyleBackColor = True
		'
		'Panel1
		'
		Me.Panel1.Controls.Add(Me.ComboMinute)
		Me.Panel1.Controls.Add(Me.ComboHour)
		Me.Panel1.Controls.Add(Me.LabelMinute)
		Me.Panel1.Controls.Add(Me.LabelHour)
		Me.Panel1.Location = New System.Drawing.Point(19, 69)
		Me.Panel1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(266, 42)
		Me.Panel1.TabIndex = 17
		'
		'ComboMinute
		'
		Me.ComboMinute.BackColor = System.Drawing.SystemColors.Window
		Me.ComboMinute.Cursor = System.Windows.Forms.Cursors.Default
		Me.ComboMinute.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.ComboMinute.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ComboMinute.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.ComboMinute.Location = New System.Drawing.Point(135, 9)
		Me.ComboMinute.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.ComboMinute.Name = "ComboMinute"
		Me.ComboMinute.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ComboMinute.Size = New System.Drawing.Size(56, 23)
		Me.ComboMinute.TabIndex = 5
		'
		'ComboHour
		'
		Me.ComboHour.BackColor = System.Drawing.SystemColors.Window
		Me.ComboHour.Cursor = System.Windows.Forms.Cursors.Default
		Me.ComboHour.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.ComboHour.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ComboHour.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.ComboHour.Location = New System.Drawing.Point(19, 9)
		Me.ComboHour.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.ComboHour.Name = "ComboHour"
		Me.ComboHour.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ComboHour.Size = New System.Drawing.Size(56, 23)
		Me.ComboHour.TabIndex = 4
		'
		'LabelMinute
		'
		Me.LabelMinute.BackColor = System.Drawing.SystemColors.Control
		Me.LabelMinute.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabelMinute.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LabelMinute.Location = New System.Drawing.Point(199, 5)
		Me.LabelMinute.Name = "LabelMinute"
		Me.LabelMinute.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabelMinute.Size = New System.Drawing.Size(63, 30)
		Me.LabelMinute.TabIndex = 8
		Me.LabelMinute.Text = "分ごと"
		Me.LabelMinute.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'LabelHour
		'
		Me.LabelHour.AutoSize = True
		Me.LabelHour.BackColor = System.Drawing.SystemColors.Control
		Me.LabelHour.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabelHour.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LabelHour.Location = New System.Drawing.Point(83, 12)
		Me.LabelHour.Name = "LabelHour"
		Me.LabelHour.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabelHour.Size = New System.Drawing.Size(31, 15)
		Me.LabelHour.TabIndex = 7
		Me.LabelHour.Text = "時間"
		'
		'ControlSetTime1
		'
		Me.ControlSetTime1.Location = New System.Drawing.Point(37, 149)
		Me.ControlSetTime1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.ControlSetTime1.Name = "ControlSetTime1"
		Me.ControlSetTime1.Size = New System.Drawing.Size(338, 92)
		Me.ControlSetTime1.TabIndex = 16
		'
		'RadioAutoTime
		'
		Me.RadioAutoTime.AutoSize = True
		Me.RadioAutoTime.BackColor = System.Drawing.SystemColors.Control
		Me.RadioAutoTime.Cursor = System.Windows.Forms.Cursors.Default
		Me.RadioAutoTime.ForeColor = System.Drawing.SystemColors.ControlText
		Me.RadioAutoTime.Location = New System.Drawing.Point(19, 121)
		Me.RadioAutoTime.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.RadioAutoTime.Name = "RadioAutoTime"
		Me.RadioAutoTime.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.RadioAutoTime.Size = New System.Drawing.Size(145, 19)
		Me.RadioAutoTime.TabIndex = 15
		Me.RadioAutoTime.TabStop = True
		Me.RadioAutoTime.Text = "自動で指定時刻に収集"
		Me.RadioAutoTime.UseVisualStyleBackColor = False
		'
		'RadioAutoInterval
		'
		Me.RadioAutoInterval.AutoSize = True
		Me.RadioAutoInterval.BackColor = System.Drawing.SystemColors.Control
		Me.RadioAutoInterval.Cursor = System.Windows.Forms.Cursors.Default
		Me.RadioAutoInterval.ForeColor = System.Drawing.SystemColors.ControlText
		Me.RadioAutoInterval.Location = New System.Drawing.Point(19, 50)
		Me.RadioAutoInterval.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.RadioAutoInterval.Name = "RadioAutoInterval"
		Me.RadioAutoInterval.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.RadioAutoInterval.Size = New System.Drawing.Size(133, 19)
		Me.RadioAutoInterval.TabIndex = 2
		Me.RadioAutoInterval.TabStop = True
		Me.RadioAutoInterval.Text = "自動で定期的に収集"
		Me.RadioAutoInterval.UseVisualStyleBackColor = False
		'
		'RadioManual
		'
		Me.RadioManual.AutoSize = True
		Me.RadioManual.BackColor = System.Drawing.SystemColors.Control
		Me.RadioManual.Cursor = System.Windows.Forms.Cursors.Default
		Me.RadioManual.ForeColor = System.Drawing.SystemColors.ControlText
		Me.RadioManual.Location = New System.Drawing.Point(19, 20)
		Me.RadioManual.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.RadioManual.Name = "RadioManual"
		Me.RadioManual.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.RadioManual.Size = New System.Drawing.Size(127, 19)
		Me.RadioManual.TabIndex = 1
		Me.RadioManual.TabStop = True
		Me.RadioManual.Text = "手動で1度だけ収集"
		Me.RadioManual.UseVisualStyleBackColor = False
		'
		'Label1
		'
		Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Label1.Location = New System.Drawing.Point(0, 469)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(55, 10)
		Me.Label1.TabIndex = 19
		Me.Label1.Text = "      "
		'
		'LabelTime
		'
		Me.LabelTime.AutoSize = True
		Me.LabelTime.BackColor = System.Drawing.SystemColors.Control
		Me.LabelTime.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabelTime.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LabelTime.Location = New System.Drawing.Point(16, 448)
		Me.LabelTime.Name = "LabelTime"
		Me.LabelTime.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabelTime.Size = New System.Drawing.Size(121, 15)
		Me.LabelTime.TabIndex = 14
		Me.LabelTime.Text = "次回収集時刻 hh:mm"
		'
		'ButtonStop
		'
		Me.ButtonStop.BackColor = System.Drawing.SystemColors.Control
		Me.ButtonStop.Cursor = System.Windows.Forms.Cursors.Default
		Me.ButtonStop.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ButtonStop.Location = New System.Drawing.Point(173, 440)
		Me.ButtonStop.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.ButtonStop.Name = "ButtonStop"
		Me.ButtonStop.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ButtonStop.Size = New System.Drawing.Size(85, 31)
		Me.ButtonStop.TabIndex = 11
		Me.ButtonStop.Text = "中止"
		Me.ButtonStop.UseVisualStyleBackColor = False
		Me.ButtonStop.Visible = False
		'
		'ListView1
		'
		Me.ListView1.BackColor = System.Drawing.SystemColors.Window
		Me.ListView1.CheckBoxes = True
		Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
		Me.ListView1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ListView1.GridLines = True
		Me.ListView1.Location = New System.Drawing.Point(10, 11)
		Me.ListView1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.ListView1.MultiSelect = False
		Me.ListView1.Name = "ListView1"
		Me.ListView1.Size = New System.Drawing.Size(402, 154)
		Me.ListView1.TabIndex = 14
		Me.ListView1.UseCompatibleStateImageBehavior = False
		Me.ListView1.View = System.Windows.Forms.View.Details
		'
		'ColumnHeader1
		'
		Me.ColumnHeader1.Text = "データ収集"
		Me.ColumnHeader1.Width = 84
		'
		'ColumnHeader2
		'
		Me.ColumnHeader2.Text = "記録動作中のモジュールリスト"
		Me.ColumnHeader2.Width = 170
		'
		'PanelAll
		'
		Me.PanelAll.Controls.Add(Me.ListView1)
		Me.PanelAll.Controls.Add(Me.Frame1)
		Me.PanelAll.Location = New System.Drawing.Point(8, 4)
		Me.PanelAll.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.PanelAll.Name = "PanelAll"
		Me.PanelAll.Size = New System.Drawing.Size(423, 431)
		Me.PanelAll.TabIndex = 15
		'
		'FormRoundCollect
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(440, 480)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.PanelAll)
		Me.Controls.Add(Me.ButtonEnd)
		Me.Controls.Add(Me.LabelTime)
		Me.Controls.Add(Me.ButtonStart)
		Me.Controls.Add(Me.ButtonStop)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(3, 22)
		Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.MaximizeBox = False
		Me.Name = "FormRoundCollect"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "モジュールリストを巡回して記録データを収集"
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		Me.Panel1.ResumeLayout(False)
		Me.Panel1.PerformLayout()
		Me.PanelAll.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Public WithEvents ListView1 As System.Windows.Forms.ListView
	Public WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
	Public WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
	Friend WithEvents ControlSetTime1 As ControlSetTime
	Public WithEvents RadioAutoTime As System.Windows.Forms.RadioButton
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents CheckBlock As System.Windows.Forms.CheckBox
	Friend WithEvents PanelAll As System.Windows.Forms.Panel
	Friend WithEvents Label1 As System.Windows.Forms.Label
#End Region
End Class
