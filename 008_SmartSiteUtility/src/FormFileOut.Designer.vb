<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormFileOut
#Region "Windows フォーム デザイナーで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub

	'Windows フォーム デザイナーで必要です。
	Private components As System.ComponentModel.IContainer

	'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
	'Windows フォーム デザイナーを使用して変更できます。
	'コード エディターを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.ButtonStart = New System.Windows.Forms.Button
        Me.ButtonRef = New System.Windows.Forms.Button
        Me.TextFileName = New System.Windows.Forms.TextBox
        Me.LabelFile = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.DateStop = New System.Windows.Forms.DateTimePicker
        Me.Label2 = New System.Windows.Forms.Label
        Me.DateStart = New System.Windows.Forms.DateTimePicker
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonCancel
        '
        Me.ButtonCancel.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtonCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonCancel.Location = New System.Drawing.Point(419, 192)
        Me.ButtonCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtonCancel.Size = New System.Drawing.Size(80, 28)
        Me.ButtonCancel.TabIndex = 0
        Me.ButtonCancel.Text = "閉じる"
        Me.ButtonCancel.UseVisualStyleBackColor = False
        '
        'ButtonStart
        '
        Me.ButtonStart.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonStart.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtonStart.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonStart.Location = New System.Drawing.Point(330, 192)
        Me.ButtonStart.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonStart.Name = "ButtonStart"
        Me.ButtonStart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtonStart.Size = New System.Drawing.Size(80, 28)
        Me.ButtonStart.TabIndex = 1
        Me.ButtonStart.Text = "開始"
        Me.ButtonStart.UseVisualStyleBackColor = False
        '
        'ButtonRef
        '
        Me.ButtonRef.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonRef.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtonRef.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonRef.Location = New System.Drawing.Point(419, 145)
        Me.ButtonRef.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonRef.Name = "ButtonRef"
        Me.ButtonRef.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtonRef.Size = New System.Drawing.Size(80, 28)
        Me.ButtonRef.TabIndex = 10
        Me.ButtonRef.Text = "参照..."
        Me.ButtonRef.UseVisualStyleBackColor = False
        '
        'TextFileName
        '
        Me.TextFileName.AcceptsReturn = True
        Me.TextFileName.BackColor = System.Drawing.SystemColors.Window
        Me.TextFileName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextFileName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextFileName.Location = New System.Drawing.Point(9, 148)
        Me.TextFileName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TextFileName.MaxLength = 0
        Me.TextFileName.Name = "TextFileName"
        Me.TextFileName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextFileName.Size = New System.Drawing.Size(401, 23)
        Me.TextFileName.TabIndex = 9
        '
        'LabelFile
        '
        Me.LabelFile.AutoSize = True
        Me.LabelFile.BackColor = System.Drawing.SystemColors.Control
        Me.LabelFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelFile.Location = New System.Drawing.Point(7, 129)
        Me.LabelFile.Name = "LabelFile"
        Me.LabelFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelFile.Size = New System.Drawing.Size(57, 15)
        Me.LabelFile.TabIndex = 8
        Me.LabelFile.Text = "ファイル名"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(14, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(466, 51)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "指定された範囲のアラーム履歴をファイルに出力します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "出力する日付範囲とファイル名を設定してください。"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.CheckBox1)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.DateStop)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.DateStart)
        Me.Panel1.Controls.Add(Me.ButtonRef)
        Me.Panel1.Controls.Add(Me.TextFileName)
        Me.Panel1.Controls.Add(Me.LabelFile)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.ButtonStart)
        Me.Panel1.Controls.Add(Me.ButtonCancel)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(514, 234)
        Me.Panel1.TabIndex = 11
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(16, 198)
        Me.CheckBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(141, 19)
        Me.CheckBox1.TabIndex = 15
        Me.CheckBox1.Text = "作成後、ファイルを開く"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(247, 94)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(20, 15)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "～"
        '
        'DateStop
        '
        Me.DateStop.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateStop.Location = New System.Drawing.Point(274, 90)
        Me.DateStop.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DateStop.Name = "DateStop"
        Me.DateStop.Size = New System.Drawing.Size(136, 23)
        Me.DateStop.TabIndex = 13
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(7, 94)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(59, 15)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "日付範囲"
        '
        'DateStart
        '
        Me.DateStart.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateStart.Location = New System.Drawing.Point(94, 90)
        Me.DateStart.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DateStart.Name = "DateStart"
        Me.DateStart.Size = New System.Drawing.Size(145, 23)
        Me.DateStart.TabIndex = 11
        '
        'FormFileOut
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(603, 295)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 29)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormFileOut"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "アラーム履歴をCSVファイルに出力"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
	Public WithEvents ButtonCancel As System.Windows.Forms.Button
	Public WithEvents ButtonStart As System.Windows.Forms.Button
	Public WithEvents ButtonRef As System.Windows.Forms.Button
	Public WithEvents TextFileName As System.Windows.Forms.TextBox
	Public WithEvents LabelFile As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DateStop As System.Windows.Forms.DateTimePicker
    Public WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DateStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
#End Region 
End Class
