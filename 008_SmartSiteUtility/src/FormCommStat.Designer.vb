<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormCommStat
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Public WithEvents CmdMaintenance As System.Windows.Forms.Button
	Public WithEvents Cmd_dBm As System.Windows.Forms.Button
	Public WithEvents Lbl_Meas As System.Windows.Forms.Label
	Public WithEvents _Label3_3 As System.Windows.Forms.Label
	Public WithEvents _Lbl_dBm_0 As System.Windows.Forms.Label
	Public WithEvents _Label3_0 As System.Windows.Forms.Label
	Public WithEvents _Lbl_dBm_1 As System.Windows.Forms.Label
	Public WithEvents _Label3_1 As System.Windows.Forms.Label
	Public WithEvents _Lbl_dBm_2 As System.Windows.Forms.Label
	Public WithEvents _Label3_2 As System.Windows.Forms.Label
	Public WithEvents _Lbl_dBm_3 As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents CmdFileOut As System.Windows.Forms.Button
	Public WithEvents Cmd_Reset As System.Windows.Forms.Button
	Public WithEvents _Label1_0 As System.Windows.Forms.Label
	Public WithEvents _Label2_0 As System.Windows.Forms.Label
	Public WithEvents _Label2_1 As System.Windows.Forms.Label
	Public WithEvents _Label1_1 As System.Windows.Forms.Label
	Public WithEvents _Label2_2 As System.Windows.Forms.Label
	Public WithEvents _Label1_2 As System.Windows.Forms.Label
	Public WithEvents _Label2_3 As System.Windows.Forms.Label
	Public WithEvents _Label1_3 As System.Windows.Forms.Label
	Public WithEvents _Label2_4 As System.Windows.Forms.Label
	Public WithEvents _Label1_4 As System.Windows.Forms.Label
	Public WithEvents _Label2_5 As System.Windows.Forms.Label
	Public WithEvents _Label1_5 As System.Windows.Forms.Label
	Public WithEvents _Label2_6 As System.Windows.Forms.Label
	Public WithEvents _Label1_6 As System.Windows.Forms.Label
	Public WithEvents _Label2_7 As System.Windows.Forms.Label
	Public WithEvents _Label1_7 As System.Windows.Forms.Label
	Public WithEvents _Label2_8 As System.Windows.Forms.Label
	Public WithEvents _Label1_8 As System.Windows.Forms.Label
	Public WithEvents _Label1_9 As System.Windows.Forms.Label
	Public WithEvents _Label2_9 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents Timer1 As System.Windows.Forms.Timer
	Public WithEvents Cmd_End As System.Windows.Forms.Button
	Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.CmdMaintenance = New System.Windows.Forms.Button
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me.Cmd_dBm = New System.Windows.Forms.Button
		Me.Lbl_Meas = New System.Windows.Forms.Label
		Me._Label3_3 = New System.Windows.Forms.Label
		Me._Lbl_dBm_0 = New System.Windows.Forms.Label
		Me._Label3_0 = New System.Windows.Forms.Label
		Me._Lbl_dBm_1 = New System.Windows.Forms.Label
		Me._Label3_1 = New System.Windows.Forms.Label
		Me._Lbl_dBm_2 = New System.Windows.Forms.Label
		Me._Label3_2 = New System.Windows.Forms.Label
		Me._Lbl_dBm_3 = New System.Windows.Forms.Label
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.CmdFileOut = New System.Windows.Forms.Button
		Me.Cmd_Reset = New System.Windows.Forms.Button
		Me._Label1_0 = New System.Windows.Forms.Label
		Me._Label2_0 = New System.Windows.Forms.Label
		Me._Label2_1 = New System.Windows.Forms.Label
		Me._Label1_1 = New System.Windows.Forms.Label
		Me._Label2_2 = New System.Windows.Forms.Label
		Me._Label1_2 = New System.Windows.Forms.Label
		Me._Label2_3 = New System.Windows.Forms.Label
		Me._Label1_3 = New System.Windows.Forms.Label
		Me._Label2_4 = New System.Windows.Forms.Label
		Me._Label1_4 = New System.Windows.Forms.Label
		Me._Label2_5 = New System.Windows.Forms.Label
		Me._Label1_5 = New System.Windows.Forms.Label
		Me._Label2_6 = New System.Windows.Forms.Label
		Me._Label1_6 = New System.Windows.Forms.Label
		Me._Label2_7 = New System.Windows.Forms.Label
		Me._Label1_7 = New System.Windows.Forms.Label
		Me._Label2_8 = New System.Windows.Forms.Label
		Me._Label1_8 = New System.Windows.Forms.Label
		Me._Label1_9 = New System.Windows.Forms.Label
		Me._Label2_9 = New System.Windows.Forms.Label
		Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
		Me.Cmd_End = New System.Windows.Forms.Button
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.Frame2.SuspendLayout()
		Me.Frame1.SuspendLayout()
		Me.SuspendLayout()
		'
		'CmdMaintenance
		'
		Me.CmdMaintenance.BackColor = System.Drawing.SystemColors.Control
		Me.CmdMaintenance.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdMaintenance.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdMaintenance.Location = New System.Drawing.Point(345, 250)
		Me.CmdMaintenance.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.CmdMaintenance.Name = "CmdMaintenance"
		Me.CmdMaintenance.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmdMaintenance.Size = New System.Drawing.Size(113, 31)
		Me.CmdMaintenance.TabIndex = 34
		Me.CmdMaintenance.Text = "メンテナンス..."
		Me.CmdMaintenance.UseVisualStyleBackColor = False
		Me.CmdMaintenance.Visible = False
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.SystemColors.Control
		Me.Frame2.Controls.Add(Me.Cmd_dBm)
		Me.Frame2.Controls.Add(Me.Lbl_Meas)
		Me.Frame2.Controls.Add(Me._Label3_3)
		Me.Frame2.Controls.Add(Me._Lbl_dBm_0)
		Me.Frame2.Controls.Add(Me._Label3_0)
		Me.Frame2.Controls.Add(Me._Lbl_dBm_1)
		Me.Frame2.Controls.Add(Me._Label3_1)
		Me.Frame2.Controls.Add(Me._Lbl_dBm_2)
		Me.Frame2.Controls.Add(Me._Label3_2)
		Me.Frame2.Controls.Add(Me._Lbl_dBm_3)
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(289, 10)
		Me.Frame2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(225, 201)
		Me.Frame2.TabIndex = 23
		Me.Frame2.TabStop = False
		Me.Frame2.Text = "電波状況の測定"
		'
		'Cmd_dBm
		'
		Me.Cmd_dBm.BackColor = System.Drawing.SystemColors.Control
		Me.Cmd_dBm.Cursor = System.Windows.Forms.Cursors.Default
		Me.Cmd_dBm.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Cmd_dBm.Location = New System.Drawing.Point(149, 160)
		Me.Cmd_dBm.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.Cmd_dBm.Name = "Cmd_dBm"
		Me.Cmd_dBm.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Cmd_dBm.Size = New System.Drawing.Size(57, 31)
		Me.Cmd_dBm.TabIndex = 31
		Me.Cmd_dBm.Text = "測定"
		Me.Cmd_dBm.UseVisualStyleBackColor = False
		'
		'Lbl_Meas
		'
		Me.Lbl_Meas.BackColor = System.Drawing.SystemColors.Control
		Me.Lbl_Meas.Cursor = System.Windows.Forms.Cursors.Default
		Me.Lbl_Meas.ForeColor = System.Drawing.Color.Blue
		Me.Lbl_Meas.Location = New System.Drawing.Point(16, 154)
		Me.Lbl_Meas.Name = "Lbl_Meas"
		Me.Lbl_Meas.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Lbl_Meas.Size = New System.Drawing.Size(125, 41)
		Me.Lbl_Meas.TabIndex = 33
		Me.Lbl_Meas.Text = "測定中です..."
		Me.Lbl_Meas.Visible = False
		'
		'_Label3_3
		'
		Me._Label3_3.BackColor = System.Drawing.SystemColors.Control
		Me._Label3_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label3_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label3_3.Location = New System.Drawing.Point(19, 121)
		Me._Label3_3.Name = "_Label3_3"
		Me._Label3_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label3_3.Size = New System.Drawing.Size(122, 21)
		Me._Label3_3.TabIndex = 32
		Me._Label3_3.Text = "判定(○ △ ×)"
		Me._Label3_3.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_Lbl_dBm_0
		'
		Me._Lbl_dBm_0.BackColor = System.Drawing.SystemColors.Control
		Me._Lbl_dBm_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Lbl_dBm_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Lbl_dBm_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Lbl_dBm_0.Location = New System.Drawing.Point(149, 30)
		Me._Lbl_dBm_0.Name = "_Lbl_dBm_0"
		Me._Lbl_dBm_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lbl_dBm_0.Size = New System.Drawing.Size(57, 21)
		Me._Lbl_dBm_0.TabIndex = 30
		'
		'_Label3_0
		'
		Me._Label3_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label3_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label3_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label3_0.Location = New System.Drawing.Point(9, 31)
		Me._Label3_0.Name = "_Label3_0"
		Me._Label3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label3_0.Size = New System.Drawing.Size(132, 21)
		Me._Label3_0.TabIndex = 29
		Me._Label3_0.Text = "最大電界強度(dBm)"
		Me._Label3_0.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_Lbl_dBm_1
		'
		Me._Lbl_dBm_1.BackColor = System.Drawing.SystemColors.Control
		Me._Lbl_dBm_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Lbl_dBm_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Lbl_dBm_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Lbl_dBm_1.Location = New System.Drawing.Point(149, 60)
		Me._Lbl_dBm_1.Name = "_Lbl_dBm_1"
		Me._Lbl_dBm_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lbl_dBm_1.Size = New System.Drawing.Size(57, 21)
		Me._Lbl_dBm_1.TabIndex = 28
		'
		'_Label3_1
		'
		Me._Label3_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label3_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label3_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label3_1.Location = New System.Drawing.Point(9, 61)
		Me._Label3_1.Name = "_Label3_1"
		Me._Label3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label3_1.Size = New System.Drawing.Size(132, 21)
		Me._Label3_1.TabIndex = 27
		Me._Label3_1.Text = "最小電界強度(dBm)"
		Me._Label3_1.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_Lbl_dBm_2
		'
		Me._Lbl_dBm_2.BackColor = System.Drawing.SystemColors.Control
		Me._Lbl_dBm_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Lbl_dBm_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Lbl_dBm_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Lbl_dBm_2.Location = New System.Drawing.Point(149, 90)
		Me._Lbl_dBm_2.Name = "_Lbl_dBm_2"
		Me._Lbl_dBm_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lbl_dBm_2.Size = New System.Drawing.Size(57, 21)
		Me._Lbl_dBm_2.TabIndex = 26
		'
		'_Label3_2
		'
		Me._Label3_2.BackColor = System.Drawing.SystemColors.Control
		Me._Label3_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label3_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label3_2.Location = New System.Drawing.Point(9, 91)
		Me._Label3_2.Name = "_Label3_2"
		Me._Label3_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label3_2.Size = New System.Drawing.Size(132, 21)
		Me._Label3_2.TabIndex = 25
		Me._Label3_2.Text = "平均電界強度(dBm)"
		Me._Label3_2.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_Lbl_dBm_3
		'
		Me._Lbl_dBm_3.BackColor = System.Drawing.SystemColors.Control
		Me._Lbl_dBm_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Lbl_dBm_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Lbl_dBm_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Lbl_dBm_3.Location = New System.Drawing.Point(149, 120)
		Me._Lbl_dBm_3.Name = "_Lbl_dBm_3"
		Me._Lbl_dBm_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lbl_dBm_3.Size = New System.Drawing.Size(57, 21)
		Me._Lbl_dBm_3.TabIndex = 24
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me.CmdFileOut)
		Me.Frame1.Controls.Add(Me.Cmd_Reset)
		Me.Frame1.Controls.Add(Me._Label1_0)
		Me.Frame1.Controls.Add(Me._Label2_0)
		Me.Frame1.Controls.Add(Me._Label2_1)
		Me.Frame1.Controls.Add(Me._Label1_1)
		Me.Frame1.Controls.Add(Me._Label2_2)
		Me.Frame1.Controls.Add(Me._Label1_2)
		Me.Frame1.Controls.Add(Me._Label2_3)
		Me.Frame1.Controls.Add(Me._Label1_3)
		Me.Frame1.Controls.Add(Me._Label2_4)
		Me.Frame1.Controls.Add(Me._Label1_4)
		Me.Frame1.Controls.Add(Me._Label2_5)
		Me.Frame1.Controls.Add(Me._Label1_5)
		Me.Frame1.Controls.Add(Me._Label2_6)
		Me.Frame1.Controls.Add(Me._Label1_6)
		Me.Frame1.Controls.Add(Me._Label2_7)
		Me.Frame1.Controls.Add(Me._Label1_7)
		Me.Frame1.Controls.Add(Me._Label2_8)
		Me.Frame1.Controls.Add(Me._Label1_8)
		Me.Frame1.Controls.Add(Me._Label1_9)
		Me.Frame1.Controls.Add(Me._Label2_9)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(9, 10)
		Me.Frame1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(262, 361)
		Me.Frame1.TabIndex = 1
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "通信の統計"
		'
		'CmdFileOut
		'
		Me.CmdFileOut.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.CmdFileOut.BackColor = System.Drawing.SystemColors.Control
		Me.CmdFileOut.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdFileOut.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdFileOut.Location = New System.Drawing.Point(5, 315)
		Me.CmdFileOut.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.CmdFileOut.Name = "CmdFileOut"
		Me.CmdFileOut.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmdFileOut.Size = New System.Drawing.Size(156, 41)
		Me.CmdFileOut.TabIndex = 35
		Me.CmdFileOut.Text = "統計をファイル出力..."
		Me.CmdFileOut.UseVisualStyleBackColor = False
		Me.CmdFileOut.Visible = False
		'
		'Cmd_Reset
		'
		Me.Cmd_Reset.BackColor = System.Drawing.SystemColors.Control
		Me.Cmd_Reset.Cursor = System.Windows.Forms.Cursors.Default
		Me.Cmd_Reset.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Cmd_Reset.Location = New System.Drawing.Point(168, 325)
		Me.Cmd_Reset.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.Cmd_Reset.Name = "Cmd_Reset"
		Me.Cmd_Reset.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Cmd_Reset.Size = New System.Drawing.Size(76, 31)
		Me.Cmd_Reset.TabIndex = 22
		Me.Cmd_Reset.Text = "リセット"
		Me.Cmd_Reset.UseVisualStyleBackColor = False
		'
		'_Label1_0
		'
		Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_0.Location = New System.Drawing.Point(7, 21)
		Me._Label1_0.Name = "_Label1_0"
		Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_0.Size = New System.Drawing.Size(150, 20)
		Me._Label1_0.TabIndex = 21
		Me._Label1_0.Text = "成功回数"
		Me._Label1_0.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_Label2_0
		'
		Me._Label2_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label2_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Label2_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label2_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label2_0.Location = New System.Drawing.Point(168, 20)
		Me._Label2_0.Name = "_Label2_0"
		Me._Label2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label2_0.Size = New System.Drawing.Size(76, 21)
		Me._Label2_0.TabIndex = 20
		'
		'_Label2_1
		'
		Me._Label2_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label2_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Label2_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label2_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label2_1.Location = New System.Drawing.Point(168, 50)
		Me._Label2_1.Name = "_Label2_1"
		Me._Label2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label2_1.Size = New System.Drawing.Size(76, 21)
		Me._Label2_1.TabIndex = 19
		'
		'_Label1_1
		'
		Me._Label1_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_1.Location = New System.Drawing.Point(7, 50)
		Me._Label1_1.Name = "_Label1_1"
		Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_1.Size = New System.Drawing.Size(150, 21)
		Me._Label1_1.TabIndex = 18
		Me._Label1_1.Text = "エラー回数"
		Me._Label1_1.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_Label2_2
		'
		Me._Label2_2.BackColor = System.Drawing.SystemColors.Control
		Me._Label2_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Label2_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label2_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label2_2.Location = New System.Drawing.Point(168, 80)
		Me._Label2_2.Name = "_Label2_2"
		Me._Label2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label2_2.Size = New System.Drawing.Size(76, 21)
		Me._Label2_2.TabIndex = 17
		'
		'_Label1_2
		'
		Me._Label1_2.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_2.Location = New System.Drawing.Point(7, 81)
		Me._Label1_2.Name = "_Label1_2"
		Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_2.Size = New System.Drawing.Size(150, 21)
		Me._Label1_2.TabIndex = 16
		Me._Label1_2.Text = "送信時再送回数"
		Me._Label1_2.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_Label2_3
		'
		Me._Label2_3.BackColor = System.Drawing.SystemColors.Control
		Me._Label2_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Label2_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label2_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label2_3.Location = New System.Drawing.Point(168, 110)
		Me._Label2_3.Name = "_Label2_3"
		Me._Label2_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label2_3.Size = New System.Drawing.Size(76, 21)
		Me._Label2_3.TabIndex = 15
		'
		'_Label1_3
		'
		Me._Label1_3.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_3.Location = New System.Drawing.Point(7, 111)
		Me._Label1_3.Name = "_Label1_3"
		Me._Label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_3.Size = New System.Drawing.Size(150, 21)
		Me._Label1_3.TabIndex = 14
		Me._Label1_3.Text = "受信時再送回数"
		Me._Label1_3.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_Label2_4
		'
		Me._Label2_4.BackColor = System.Drawing.SystemColors.Control
		Me._Label2_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Label2_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label2_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label2_4.Location = New System.Drawing.Point(168, 140)
		Me._Label2_4.Name = "_Label2_4"
		Me._Label2_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label2_4.Size = New System.Drawing.Size(76, 21)
		Me._Label2_4.TabIndex = 13
		'
		'_Label1_4
		'
		Me._Label1_4.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_4.Location = New System.Drawing.Point(7, 140)
		Me._Label1_4.Name = "_Label1_4"
		Me._Label1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_4.Size = New System.Drawing.Size(150, 21)
		Me._Label1_4.TabIndex = 12
		Me._Label1_4.Text = "最大受信完了時間(ms)"
		Me._Label1_4.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_Label2_5
		'
		Me._Label2_5.BackColor = System.Drawing.SystemColors.Control
		Me._Label2_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Label2_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label2_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label2_5.Location = New System.Drawing.Point(168, 170)
		Me._Label2_5.Name = "_Label2_5"
		Me._Label2_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label2_5.Size = New System.Drawing.Size(76, 21)
		Me._Label2_5.TabIndex = 11
		'
		'_Label1_5
		'
		Me._Label1_5.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_5.Location = New System.Drawing.Point(7, 171)
		Me._Label1_5.Name = "_Label1_5"
		Me._Label1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_5.Size = New System.Drawing.Size(150, 21)
		Me._Label1_5.TabIndex = 10
		Me._Label1_5.Text = "最小受信完了時間(ms)"
		Me._Label1_5.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_Label2_6
		'
		Me._Label2_6.BackColor = System.Drawing.SystemColors.Control
		Me._Label2_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Label2_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label2_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label2_6.Location = New System.Drawing.Point(168, 200)
		Me._Label2_6.Name = "_Label2_6"
		Me._Label2_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label2_6.Size = New System.Drawing.Size(76, 21)
		Me._Label2_6.TabIndex = 9
		'
		'_Label1_6
		'
		Me._Label1_6.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_6.Location = New System.Drawing.Point(7, 201)
		Me._Label1_6.Name = "_Label1_6"
		Me._Label1_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_6.Size = New System.Drawing.Size(150, 21)
		Me._Label1_6.TabIndex = 8
		Me._Label1_6.Text = "平均受信完了時間(ms)"
		Me._Label1_6.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_Label2_7
		'
		Me._Label2_7.BackColor = System.Drawing.SystemColors.Control
		Me._Label2_7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Label2_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label2_7.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label2_7.Location = New System.Drawing.Point(168, 230)
		Me._Label2_7.Name = "_Label2_7"
		Me._Label2_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label2_7.Size = New System.Drawing.Size(76, 21)
		Me._Label2_7.TabIndex = 7
		'
		'_Label1_7
		'
		Me._Label1_7.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_7.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_7.Location = New System.Drawing.Point(7, 231)
		Me._Label1_7.Name = "_Label1_7"
		Me._Label1_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_7.Size = New System.Drawing.Size(150, 21)
		Me._Label1_7.TabIndex = 6
		Me._Label1_7.Text = "最大受信到達時間(ms)"
		Me._Label1_7.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_Label2_8
		'
		Me._Label2_8.BackColor = System.Drawing.SystemColors.Control
		Me._Label2_8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Label2_8.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label2_8.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label2_8.Location = New System.Drawing.Point(168, 260)
		Me._Label2_8.Name = "_Label2_8"
		Me._Label2_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label2_8.Size = New System.Drawing.Size(76, 21)
		Me._Label2_8.TabIndex = 5
		'
		'_Label1_8
		'
		Me._Label1_8.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_8.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_8.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_8.Location = New System.Drawing.Point(7, 261)
		Me._Label1_8.Name = "_Label1_8"
		Me._Label1_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_8.Size = New System.Drawing.Size(150, 21)
		Me._Label1_8.TabIndex = 4
		Me._Label1_8.Text = "最小受信到達時間(ms)"
		Me._Label1_8.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_Label1_9
		'
		Me._Label1_9.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_9.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_9.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label1_9.Location = New System.Drawing.Point(7, 291)
		Me._Label1_9.Name = "_Label1_9"
		Me._Label1_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_9.Size = New System.Drawing.Size(150, 21)
		Me._Label1_9.TabIndex = 3
		Me._Label1_9.Text = "平均受信到達時間(ms)"
		Me._Label1_9.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_Label2_9
		'
		Me._Label2_9.BackColor = System.Drawing.SystemColors.Control
		Me._Label2_9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Label2_9.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label2_9.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label2_9.Location = New System.Drawing.Point(168, 290)
		Me._Label2_9.Name = "_Label2_9"
		Me._Label2_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label2_9.Size = New System.Drawing.Size(76, 21)
		Me._Label2_9.TabIndex = 2
		'
		'Timer1
		'
		Me.Timer1.Interval = 500
		'
		'Cmd_End
		'
		Me.Cmd_End.BackColor = System.Drawing.SystemColors.Control
		Me.Cmd_End.Cursor = System.Windows.Forms.Cursors.Default
		Me.Cmd_End.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Cmd_End.Location = New System.Drawing.Point(429, 320)
		Me.Cmd_End.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.Cmd_End.Name = "Cmd_End"
		Me.Cmd_End.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Cmd_End.Size = New System.Drawing.Size(76, 41)
		Me.Cmd_End.TabIndex = 0
		Me.Cmd_End.Text = "閉じる"
		Me.Cmd_End.UseVisualStyleBackColor = False
		'
		'FormCommStat
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(525, 382)
		Me.ControlBox = False
		Me.Controls.Add(Me.CmdMaintenance)
		Me.Controls.Add(Me.Frame2)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.Cmd_End)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
		Me.Location = New System.Drawing.Point(3, 22)
		Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormCommStat"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowIcon = False
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "　"
		Me.Frame2.ResumeLayout(False)
		Me.Frame1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
#End Region
End Class
