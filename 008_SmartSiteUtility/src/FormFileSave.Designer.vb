<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormFileSave
#Region "Windows フォーム デザイナで生成されたコード"

	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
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
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.ButtonCancel = New System.Windows.Forms.Button()
		Me.ButtonStart = New System.Windows.Forms.Button()
		Me.ButtonRef = New System.Windows.Forms.Button()
		Me.TextFileName = New System.Windows.Forms.TextBox()
		Me.LabelFile = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Panel1 = New System.Windows.Forms.Panel()
		Me.Panel2 = New System.Windows.Forms.Panel()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.TextHeader = New System.Windows.Forms.TextBox()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.ButtonRef2 = New System.Windows.Forms.Button()
		Me.TextFolderName = New System.Windows.Forms.TextBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.ButtonStart2 = New System.Windows.Forms.Button()
		Me.ButtonCancel2 = New System.Windows.Forms.Button()
		Me.Panel3 = New System.Windows.Forms.Panel()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.lblProgress = New System.Windows.Forms.Label()
		Me.pBar1 = New System.Windows.Forms.ProgressBar()
		Me.ButtonCancel3 = New System.Windows.Forms.Button()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Panel1.SuspendLayout()
		Me.Panel2.SuspendLayout()
		Me.Panel3.SuspendLayout()
		Me.SuspendLayout()
		'
		'ButtonCancel
		'
		Me.ButtonCancel.BackColor = System.Drawing.SystemColors.Control
		Me.ButtonCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.ButtonCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ButtonCancel.Location = New System.Drawing.Point(407, 189)
		Me.ButtonCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.ButtonCancel.Name = "ButtonCancel"
		Me.ButtonCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ButtonCancel.Size = New System.Drawing.Size(94, 31)
		Me.ButtonCancel.TabIndex = 0
		Me.ButtonCancel.Text = "キャンセル"
		Me.ButtonCancel.UseVisualStyleBackColor = False
		'
		'ButtonStart
		'
		Me.ButtonStart.BackColor = System.Drawing.SystemColors.Control
		Me.ButtonStart.Cursor = System.Windows.Forms.Cursors.Default
		Me.ButtonStart.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ButtonStart.Location = New System.Drawing.Point(283, 189)
		Me.ButtonStart.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.ButtonStart.Name = "ButtonStart"
		Me.ButtonStart.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ButtonStart.Size = New System.Drawing.Size(94, 31)
		Me.ButtonStart.TabIndex = 1
		Me.ButtonStart.Text = "開始"
		Me.ButtonStart.UseVisualStyleBackColor = False
		'
		'ButtonRef
		'
		Me.ButtonRef.BackColor = System.Drawing.SystemColors.Control
		Me.ButtonRef.Cursor = System.Windows.Forms.Cursors.Default
		Me.ButtonRef.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ButtonRef.Location = New System.Drawing.Point(407, 144)
		Me.ButtonRef.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.ButtonRef.Name = "ButtonRef"
		Me.ButtonRef.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ButtonRef.Size = New System.Drawing.Size(94, 31)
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
		Me.TextFileName.Size = New System.Drawing.Size(368, 23)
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
		Me.LabelFile.Size = New System.Drawing.Size(67, 15)
		Me.LabelFile.TabIndex = 8
		Me.LabelFile.Text = "ファイル名"
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(7, 30)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(516, 60)
		Me.Label1.TabIndex = 7
		Me.Label1.Text = "計測モジュールからメモリの記録データを取得し、テキストファイル(CSV形式)に保存します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "" & _
	"保存するファイル名を指定してください。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "※注意 このテキストファイルは、Smart Site Viewerでは読み込めませ" & _
	"ん。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
		'
		'Panel1
		'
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
		'Panel2
		'
		Me.Panel2.Controls.Add(Me.Label8)
		Me.Panel2.Controls.Add(Me.Label7)
		Me.Panel2.Controls.Add(Me.TextHeader)
		Me.Panel2.Controls.Add(Me.Label4)
		Me.Panel2.Controls.Add(Me.ButtonRef2)
		Me.Panel2.Controls.Add(Me.TextFolderName)
		Me.Panel2.Controls.Add(Me.Label2)
		Me.Panel2.Controls.Add(Me.Label3)
		Me.Panel2.Controls.Add(Me.ButtonStart2)
		Me.Panel2.Controls.Add(Me.ButtonCancel2)
		Me.Panel2.Location = New System.Drawing.Point(6, 240)
		Me.Panel2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.Panel2.Name = "Panel2"
		Me.Panel2.Size = New System.Drawing.Size(514, 234)
		Me.Panel2.TabIndex = 12
		'
		'Label8
		'
		Me.Label8.Location = New System.Drawing.Point(7, 96)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(495, 36)
		Me.Label8.TabIndex = 14
		Me.Label8.Text = "保存先フォルダとファイルヘッダ名を指定してください。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "※注意 このテキストファイルは、Smart Site Viewerでは読み込めませ" & _
	"ん。"
		'
		'Label7
		'
		Me.Label7.Location = New System.Drawing.Point(7, 62)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(495, 29)
		Me.Label7.TabIndex = 13
		Me.Label7.Text = "(例 COM ID:12、MODULE ID:34のファイル名は「ヘッダ名1234.csv」になります" & _
	")"
		'
		'TextHeader
		'
		Me.TextHeader.AcceptsReturn = True
		Me.TextHeader.BackColor = System.Drawing.SystemColors.Window
		Me.TextHeader.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextHeader.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TextHeader.Location = New System.Drawing.Point(106, 192)
		Me.TextHeader.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.TextHeader.MaxLength = 0
		Me.TextHeader.Name = "TextHeader"
		Me.TextHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TextHeader.Size = New System.Drawing.Size(87, 23)
		Me.TextHeader.TabIndex = 12
		'
		'Label4
		'
		Me.Label4.AutoSize = True
		Me.Label4.BackColor = System.Drawing.SystemColors.Control
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(10, 196)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(103, 15)
		Me.Label4.TabIndex = 11
		Me.Label4.Text = "ファイル名ヘッダ"
		'
		'ButtonRef2
		'
		Me.ButtonRef2.BackColor = System.Drawing.SystemColors.Control
		Me.ButtonRef2.Cursor = System.Windows.Forms.Cursors.Default
		Me.ButtonRef2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ButtonRef2.Location = New System.Drawing.Point(407, 148)
		Me.ButtonRef2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.ButtonRef2.Name = "ButtonRef2"
		Me.ButtonRef2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ButtonRef2.Size = New System.Drawing.Size(94, 31)
		Me.ButtonRef2.TabIndex = 10
		Me.ButtonRef2.Text = "参照..."
		Me.ButtonRef2.UseVisualStyleBackColor = False
		'
		'TextFolderName
		'
		Me.TextFolderName.AcceptsReturn = True
		Me.TextFolderName.BackColor = System.Drawing.SystemColors.Window
		Me.TextFolderName.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextFolderName.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TextFolderName.Location = New System.Drawing.Point(9, 151)
		Me.TextFolderName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.TextFolderName.MaxLength = 0
		Me.TextFolderName.Name = "TextFolderName"
		Me.TextFolderName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TextFolderName.Size = New System.Drawing.Size(368, 23)
		Me.TextFolderName.TabIndex = 9
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(9, 132)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(91, 15)
		Me.Label2.TabIndex = 8
		Me.Label2.Text = "保存先フォルダ"
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(7, 16)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(495, 46)
		Me.Label3.TabIndex = 7
		Me.Label3.Text = "選択した通信モジュールの下の全計測モジュールからメモリの記録データを取得し、モジュールごとにテキストファイル(CSV形式)に保存します。"
		'
		'ButtonStart2
		'
		Me.ButtonStart2.BackColor = System.Drawing.SystemColors.Control
		Me.ButtonStart2.Cursor = System.Windows.Forms.Cursors.Default
		Me.ButtonStart2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ButtonStart2.Location = New System.Drawing.Point(283, 189)
		Me.ButtonStart2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.ButtonStart2.Name = "ButtonStart2"
		Me.ButtonStart2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ButtonStart2.Size = New System.Drawing.Size(94, 31)
		Me.ButtonStart2.TabIndex = 1
		Me.ButtonStart2.Text = "開始"
		Me.ButtonStart2.UseVisualStyleBackColor = False
		'
		'ButtonCancel2
		'
		Me.ButtonCancel2.BackColor = System.Drawing.SystemColors.Control
		Me.ButtonCancel2.Cursor = System.Windows.Forms.Cursors.Default
		Me.ButtonCancel2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ButtonCancel2.Location = New System.Drawing.Point(407, 189)
		Me.ButtonCancel2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.ButtonCancel2.Name = "ButtonCancel2"
		Me.ButtonCancel2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ButtonCancel2.Size = New System.Drawing.Size(94, 31)
		Me.ButtonCancel2.TabIndex = 0
		Me.ButtonCancel2.Text = "キャンセル"
		Me.ButtonCancel2.UseVisualStyleBackColor = False
		'
		'Panel3
		'
		Me.Panel3.Controls.Add(Me.Label6)
		Me.Panel3.Controls.Add(Me.lblProgress)
		Me.Panel3.Controls.Add(Me.pBar1)
		Me.Panel3.Controls.Add(Me.ButtonCancel3)
		Me.Panel3.Controls.Add(Me.Label5)
		Me.Panel3.Location = New System.Drawing.Point(521, 69)
		Me.Panel3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.Panel3.Name = "Panel3"
		Me.Panel3.Size = New System.Drawing.Size(514, 234)
		Me.Panel3.TabIndex = 13
		'
		'Label6
		'
		Me.Label6.AutoSize = True
		Me.Label6.Location = New System.Drawing.Point(64, 60)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(139, 15)
		Me.Label6.TabIndex = 4
		Me.Label6.Text = "通信中モジュールの表示"
		'
		'lblProgress
		'
		Me.lblProgress.AutoSize = True
		Me.lblProgress.Location = New System.Drawing.Point(100, 88)
		Me.lblProgress.Name = "lblProgress"
		Me.lblProgress.Size = New System.Drawing.Size(55, 15)
		Me.lblProgress.TabIndex = 3
		Me.lblProgress.Text = "経過時間"
		'
		'pBar1
		'
		Me.pBar1.Location = New System.Drawing.Point(103, 119)
		Me.pBar1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.pBar1.Name = "pBar1"
		Me.pBar1.Size = New System.Drawing.Size(302, 24)
		Me.pBar1.TabIndex = 2
		'
		'ButtonCancel3
		'
		Me.ButtonCancel3.Location = New System.Drawing.Point(407, 180)
		Me.ButtonCancel3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.ButtonCancel3.Name = "ButtonCancel3"
		Me.ButtonCancel3.Size = New System.Drawing.Size(94, 31)
		Me.ButtonCancel3.TabIndex = 1
		Me.ButtonCancel3.Text = "キャンセル"
		Me.ButtonCancel3.UseVisualStyleBackColor = True
		'
		'Label5
		'
		Me.Label5.AutoSize = True
		Me.Label5.Location = New System.Drawing.Point(19, 30)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(67, 15)
		Me.Label5.TabIndex = 0
		Me.Label5.Text = "通信中です"
		'
		'FormFileSave
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(1049, 486)
		Me.ControlBox = False
		Me.Controls.Add(Me.Panel3)
		Me.Controls.Add(Me.Panel2)
		Me.Controls.Add(Me.Panel1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(3, 29)
		Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormFileSave"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowIcon = False
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "メモリ中の全データを取得"
		Me.Panel1.ResumeLayout(False)
		Me.Panel1.PerformLayout()
		Me.Panel2.ResumeLayout(False)
		Me.Panel2.PerformLayout()
		Me.Panel3.ResumeLayout(False)
		Me.Panel3.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
	Public WithEvents ButtonCancel As System.Windows.Forms.Button
	Public WithEvents ButtonStart As System.Windows.Forms.Button
	Public WithEvents ButtonRef As System.Windows.Forms.Button
	Public WithEvents TextFileName As System.Windows.Forms.TextBox
	Public WithEvents LabelFile As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents Panel2 As System.Windows.Forms.Panel
	Public WithEvents ButtonRef2 As System.Windows.Forms.Button
	Public WithEvents TextFolderName As System.Windows.Forms.TextBox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents ButtonStart2 As System.Windows.Forms.Button
	Public WithEvents ButtonCancel2 As System.Windows.Forms.Button
	Public WithEvents TextHeader As System.Windows.Forms.TextBox
	Public WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Panel3 As System.Windows.Forms.Panel
	Friend WithEvents ButtonCancel3 As System.Windows.Forms.Button
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents lblProgress As System.Windows.Forms.Label
	Friend WithEvents pBar1 As System.Windows.Forms.ProgressBar
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents Label8 As System.Windows.Forms.Label
#End Region
End Class
