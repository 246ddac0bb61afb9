<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormComCheck
#Region "Windows フォーム デザイナによって生成されたコード "

	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If

		MyBase.Dispose(disposing)
	End Sub

	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer

	Public WithEvents ChkAdd As System.Windows.Forms.CheckBox
	Public WithEvents ChkDelete As System.Windows.Forms.CheckBox
	Public WithEvents Cmd_Check As System.Windows.Forms.Button
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents OpnPcSetting As System.Windows.Forms.RadioButton
	Public WithEvents OpnModuleSetting As System.Windows.Forms.RadioButton
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents FrameNorm As System.Windows.Forms.Panel
	Public WithEvents Cmd_End As System.Windows.Forms.Button
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.ChkAdd = New System.Windows.Forms.CheckBox
		Me.ChkDelete = New System.Windows.Forms.CheckBox
		Me.Cmd_Check = New System.Windows.Forms.Button
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me.OpnPcSetting = New System.Windows.Forms.RadioButton
		Me.OpnModuleSetting = New System.Windows.Forms.RadioButton
		Me.Label1 = New System.Windows.Forms.Label
		Me.FrameNorm = New System.Windows.Forms.Panel
		Me.ButtonDetail = New System.Windows.Forms.Button
		Me.Cmd_End = New System.Windows.Forms.Button
		Me.TreeView1 = New System.Windows.Forms.TreeView
		Me.ButtonCheck = New System.Windows.Forms.Button
		Me.ButtonClear = New System.Windows.Forms.Button
		Me.PanelDetail = New System.Windows.Forms.Panel
		Me.Label2 = New System.Windows.Forms.Label
		Me.Frame1.SuspendLayout()
		Me.Frame2.SuspendLayout()
		Me.FrameNorm.SuspendLayout()
		Me.PanelDetail.SuspendLayout()
		Me.SuspendLayout()
		'
		'ChkAdd
		'
		Me.ChkAdd.BackColor = System.Drawing.SystemColors.Control
		Me.ChkAdd.Checked = True
		Me.ChkAdd.CheckState = System.Windows.Forms.CheckState.Checked
		Me.ChkAdd.Cursor = System.Windows.Forms.Cursors.Default
		Me.ChkAdd.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ChkAdd.Location = New System.Drawing.Point(27, 22)
		Me.ChkAdd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.ChkAdd.Name = "ChkAdd"
		Me.ChkAdd.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ChkAdd.Size = New System.Drawing.Size(443, 31)
		Me.ChkAdd.TabIndex = 0
		Me.ChkAdd.Text = " リストにない計測モジュールが存在していたら、リストに追加する"
		Me.ChkAdd.UseVisualStyleBackColor = False
		'
		'ChkDelete
		'
		Me.ChkDelete.BackColor = System.Drawing.SystemColors.Control
		Me.ChkDelete.Cursor = System.Windows.Forms.Cursors.Default
		Me.ChkDelete.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ChkDelete.Location = New System.Drawing.Point(27, 52)
		Me.ChkDelete.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.ChkDelete.Name = "ChkDelete"
		Me.ChkDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ChkDelete.Size = New System.Drawing.Size(443, 31)
		Me.ChkDelete.TabIndex = 1
		Me.ChkDelete.Text = " リスト中の計測モジュールが存在しなかったら、リストから削除する"
		Me.ChkDelete.UseVisualStyleBackColor = False
		'
		'Cmd_Check
		'
		Me.Cmd_Check.BackColor = System.Drawing.SystemColors.Control
		Me.Cmd_Check.Cursor = System.Windows.Forms.Cursors.Default
		Me.Cmd_Check.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Cmd_Check.Location = New System.Drawing.Point(177, 250)
		Me.Cmd_Check.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.Cmd_Check.Name = "Cmd_Check"
		Me.Cmd_Check.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Cmd_Check.Size = New System.Drawing.Size(132, 41)
		Me.Cmd_Check.TabIndex = 3
		Me.Cmd_Check.Text = "確認を実行"
		Me.Cmd_Check.UseVisualStyleBackColor = False
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me.ChkAdd)
		Me.Frame1.Controls.Add(Me.ChkDelete)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(9, 60)
		Me.Frame1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(477, 91)
		Me.Frame1.TabIndex = 1
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "計測モジュールのチェック"
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.SystemColors.Control
		Me.Frame2.Controls.Add(Me.OpnPcSetting)
		Me.Frame2.Controls.Add(Me.OpnModuleSetting)
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(9, 170)
		Me.Frame2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(477, 61)
		Me.Frame2.TabIndex = 2
		Me.Frame2.TabStop = False
		Me.Frame2.Text = "モジュールの設定がパソコン上の設定と違っていた場合"
		'
		'OpnPcSetting
		'
		Me.OpnPcSetting.BackColor = System.Drawing.SystemColors.Control
		Me.OpnPcSetting.Checked = True
		Me.OpnPcSetting.Cursor = System.Windows.Forms.Cursors.Default
		Me.OpnPcSetting.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OpnPcSetting.Location = New System.Drawing.Point(19, 20)
		Me.OpnPcSetting.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.OpnPcSetting.Name = "OpnPcSetting"
		Me.OpnPcSetting.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OpnPcSetting.Size = New System.Drawing.Size(216, 31)
		Me.OpnPcSetting.TabIndex = 2
		Me.OpnPcSetting.TabStop = True
		Me.OpnPcSetting.Text = "パソコン上の設定にあわせる"
		Me.OpnPcSetting.UseVisualStyleBackColor = False
		'
		'OpnModuleSetting
		'
		Me.OpnModuleSetting.BackColor = System.Drawing.SystemColors.Control
		Me.OpnModuleSetting.Cursor = System.Windows.Forms.Cursors.Default
		Me.OpnModuleSetting.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OpnModuleSetting.Location = New System.Drawing.Point(255, 20)
		Me.OpnModuleSetting.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.OpnModuleSetting.Name = "OpnModuleSetting"
		Me.OpnModuleSetting.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OpnModuleSetting.Size = New System.Drawing.Size(216, 31)
		Me.OpnModuleSetting.TabIndex = 3
		Me.OpnModuleSetting.TabStop = True
		Me.OpnModuleSetting.Text = "モジュールの設定にあわせる"
		Me.OpnModuleSetting.UseVisualStyleBackColor = False
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Label1.ForeColor = System.Drawing.Color.Blue
		Me.Label1.Location = New System.Drawing.Point(24, 22)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(449, 21)
		Me.Label1.TabIndex = 9
		Me.Label1.Text = "通信の確認と、モジュールリストのチェックを行います"
		'
		'FrameNorm
		'
		Me.FrameNorm.BackColor = System.Drawing.SystemColors.Control
		Me.FrameNorm.Controls.Add(Me.ButtonDetail)
		Me.FrameNorm.Controls.Add(Me.Cmd_End)
		Me.FrameNorm.Controls.Add(Me.Cmd_Check)
		Me.FrameNorm.Controls.Add(Me.Frame1)
		Me.FrameNorm.Controls.Add(Me.Frame2)
		Me.FrameNorm.Controls.Add(Me.Label1)
		Me.FrameNorm.Cursor = System.Windows.Forms.Cursors.Default
		Me.FrameNorm.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FrameNorm.Location = New System.Drawing.Point(0, 0)
		Me.FrameNorm.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.FrameNorm.Name = "FrameNorm"
		Me.FrameNorm.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrameNorm.Size = New System.Drawing.Size(492, 302)
		Me.FrameNorm.TabIndex = 11
		Me.FrameNorm.Text = "Frame3"
		'
		'ButtonDetail
		'
		Me.ButtonDetail.Location = New System.Drawing.Point(9, 260)
		Me.ButtonDetail.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.ButtonDetail.Name = "ButtonDetail"
		Me.ButtonDetail.Size = New System.Drawing.Size(119, 31)
		Me.ButtonDetail.TabIndex = 14
		Me.ButtonDetail.Text = "詳細を表示"
		Me.ButtonDetail.UseVisualStyleBackColor = True
		'
		'Cmd_End
		'
		Me.Cmd_End.BackColor = System.Drawing.SystemColors.Control
		Me.Cmd_End.Cursor = System.Windows.Forms.Cursors.Default
		Me.Cmd_End.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Cmd_End.Location = New System.Drawing.Point(401, 250)
		Me.Cmd_End.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.Cmd_End.Name = "Cmd_End"
		Me.Cmd_End.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Cmd_End.Size = New System.Drawing.Size(85, 41)
		Me.Cmd_End.TabIndex = 0
		Me.Cmd_End.Text = "終了"
		Me.Cmd_End.UseVisualStyleBackColor = False
		'
		'TreeView1
		'
		Me.TreeView1.CheckBoxes = True
		Me.TreeView1.ItemHeight = 16
		Me.TreeView1.Location = New System.Drawing.Point(8, 28)
		Me.TreeView1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.TreeView1.Name = "TreeView1"
		Me.TreeView1.Size = New System.Drawing.Size(476, 314)
		Me.TreeView1.TabIndex = 12
		'
		'ButtonCheck
		'
		Me.ButtonCheck.Location = New System.Drawing.Point(281, 350)
		Me.ButtonCheck.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.ButtonCheck.Name = "ButtonCheck"
		Me.ButtonCheck.Size = New System.Drawing.Size(96, 31)
		Me.ButtonCheck.TabIndex = 13
		Me.ButtonCheck.Text = "全てチェック"
		Me.ButtonCheck.UseVisualStyleBackColor = True
		'
		'ButtonClear
		'
		Me.ButtonClear.Location = New System.Drawing.Point(390, 350)
		Me.ButtonClear.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.ButtonClear.Name = "ButtonClear"
		Me.ButtonClear.Size = New System.Drawing.Size(96, 31)
		Me.ButtonClear.TabIndex = 14
		Me.ButtonClear.Text = "全てクリア"
		Me.ButtonClear.UseVisualStyleBackColor = True
		'
		'PanelDetail
		'
		Me.PanelDetail.Controls.Add(Me.Label2)
		Me.PanelDetail.Controls.Add(Me.ButtonClear)
		Me.PanelDetail.Controls.Add(Me.ButtonCheck)
		Me.PanelDetail.Controls.Add(Me.TreeView1)
		Me.PanelDetail.Location = New System.Drawing.Point(1, 310)
		Me.PanelDetail.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.PanelDetail.Name = "PanelDetail"
		Me.PanelDetail.Size = New System.Drawing.Size(491, 385)
		Me.PanelDetail.TabIndex = 15
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Location = New System.Drawing.Point(13, 4)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(381, 15)
		Me.Label2.TabIndex = 15
		Me.Label2.Text = "確認を行う通信モジュール  (チェックのあるモジュールを確認します)"
		'
		'FormComCheck
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(495, 702)
		Me.ControlBox = False
		Me.Controls.Add(Me.PanelDetail)
		Me.Controls.Add(Me.FrameNorm)
		Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormComCheck"
		Me.ShowIcon = False
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "FormComCheck"
		Me.Frame1.ResumeLayout(False)
		Me.Frame2.ResumeLayout(False)
		Me.FrameNorm.ResumeLayout(False)
		Me.PanelDetail.ResumeLayout(False)
		Me.PanelDetail.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
	Friend WithEvents ButtonCheck As System.Windows.Forms.Button
	Friend WithEvents ButtonClear As System.Windows.Forms.Button
	Friend WithEvents PanelDetail As System.Windows.Forms.Panel
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents ButtonDetail As System.Windows.Forms.Button
#End Region
End Class
