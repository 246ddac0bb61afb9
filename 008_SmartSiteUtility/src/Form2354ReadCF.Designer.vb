<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2354ReadCF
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblRead = New System.Windows.Forms.Label()
        Me.lblSave = New System.Windows.Forms.Label()
        Me.txtReadFolder = New System.Windows.Forms.TextBox()
        Me.txtHrpPath = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtHrpFile = New System.Windows.Forms.TextBox()
        Me.lblHrp = New System.Windows.Forms.Label()
        Me.btnRefRead = New System.Windows.Forms.Button()
        Me.btnRefSave = New System.Windows.Forms.Button()
        Me.btnStart = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupOption = New System.Windows.Forms.GroupBox()
        Me.DateTimePickerStop = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePickerStart = New System.Windows.Forms.DateTimePicker()
        Me.btnReadDataRange = New System.Windows.Forms.Button()
        Me.lblRange2 = New System.Windows.Forms.Label()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.lblRange = New System.Windows.Forms.Label()
        Me.chkOption = New System.Windows.Forms.CheckBox()
        Me.GroupRead = New System.Windows.Forms.GroupBox()
        Me.lblReadFolderNotice = New System.Windows.Forms.Label()
        Me.GroupSave = New System.Windows.Forms.GroupBox()
        Me.btnViewer = New System.Windows.Forms.Button()
        Me.chkAutoView = New System.Windows.Forms.CheckBox()
        Me.GroupOption.SuspendLayout()
        Me.GroupRead.SuspendLayout()
        Me.GroupSave.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(326, 30)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "2354がCFに保存した記録ファイルを読み込み、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Smart Site Viewerで閲覧可能な記録ファイルに変換します。"
        '
        'lblRead
        '
        Me.lblRead.AutoSize = True
        Me.lblRead.Location = New System.Drawing.Point(10, 19)
        Me.lblRead.Name = "lblRead"
        Me.lblRead.Size = New System.Drawing.Size(262, 15)
        Me.lblRead.TabIndex = 1
        Me.lblRead.Text = "2354の記録ファイルが保存されているフォルダ "
        '
        'lblSave
        '
        Me.lblSave.AutoSize = True
        Me.lblSave.Location = New System.Drawing.Point(10, 19)
        Me.lblSave.Name = "lblSave"
        Me.lblSave.Size = New System.Drawing.Size(139, 15)
        Me.lblSave.TabIndex = 2
        Me.lblSave.Text = "作成する記録ファイル名"
        '
        'txtReadFolder
        '
        Me.txtReadFolder.Location = New System.Drawing.Point(19, 41)
        Me.txtReadFolder.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtReadFolder.Name = "txtReadFolder"
        Me.txtReadFolder.Size = New System.Drawing.Size(398, 23)
        Me.txtReadFolder.TabIndex = 1
        '
        'txtHrpPath
        '
        Me.txtHrpPath.Enabled = False
        Me.txtHrpPath.Location = New System.Drawing.Point(77, 68)
        Me.txtHrpPath.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtHrpPath.Name = "txtHrpPath"
        Me.txtHrpPath.Size = New System.Drawing.Size(363, 23)
        Me.txtHrpPath.TabIndex = 4
        Me.txtHrpPath.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 71)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 15)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "（フォルダ"
        '
        'txtHrpFile
        '
        Me.txtHrpFile.Location = New System.Drawing.Point(19, 41)
        Me.txtHrpFile.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtHrpFile.Name = "txtHrpFile"
        Me.txtHrpFile.Size = New System.Drawing.Size(238, 23)
        Me.txtHrpFile.TabIndex = 7
        '
        'lblHrp
        '
        Me.lblHrp.AutoSize = True
        Me.lblHrp.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHrp.Location = New System.Drawing.Point(265, 41)
        Me.lblHrp.Name = "lblHrp"
        Me.lblHrp.Size = New System.Drawing.Size(30, 15)
        Me.lblHrp.TabIndex = 7
        Me.lblHrp.Text = ".hrp"
        '
        'btnRefRead
        '
        Me.btnRefRead.Location = New System.Drawing.Point(439, 39)
        Me.btnRefRead.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnRefRead.Name = "btnRefRead"
        Me.btnRefRead.Size = New System.Drawing.Size(68, 28)
        Me.btnRefRead.TabIndex = 2
        Me.btnRefRead.Text = "参照"
        Me.btnRefRead.UseVisualStyleBackColor = True
        '
        'btnRefSave
        '
        Me.btnRefSave.Location = New System.Drawing.Point(439, 39)
        Me.btnRefSave.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnRefSave.Name = "btnRefSave"
        Me.btnRefSave.Size = New System.Drawing.Size(68, 28)
        Me.btnRefSave.TabIndex = 8
        Me.btnRefSave.Text = "参照"
        Me.btnRefSave.UseVisualStyleBackColor = True
        '
        'btnStart
        '
        Me.btnStart.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStart.Location = New System.Drawing.Point(339, 475)
        Me.btnStart.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(78, 31)
        Me.btnStart.TabIndex = 9
        Me.btnStart.Text = "実行"
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'btnEnd
        '
        Me.btnEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnd.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnEnd.Location = New System.Drawing.Point(442, 475)
        Me.btnEnd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(78, 31)
        Me.btnEnd.TabIndex = 10
        Me.btnEnd.Text = "終了"
        Me.btnEnd.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(446, 71)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(19, 15)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "）"
        '
        'GroupOption
        '
        Me.GroupOption.Controls.Add(Me.DateTimePickerStop)
        Me.GroupOption.Controls.Add(Me.DateTimePickerStart)
        Me.GroupOption.Controls.Add(Me.btnReadDataRange)
        Me.GroupOption.Controls.Add(Me.lblRange2)
        Me.GroupOption.Controls.Add(Me.lblInfo)
        Me.GroupOption.Controls.Add(Me.lblRange)
        Me.GroupOption.Controls.Add(Me.chkOption)
        Me.GroupOption.Location = New System.Drawing.Point(13, 102)
        Me.GroupOption.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupOption.Name = "GroupOption"
        Me.GroupOption.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupOption.Size = New System.Drawing.Size(498, 132)
        Me.GroupOption.TabIndex = 13
        Me.GroupOption.TabStop = False
        Me.GroupOption.Text = "読み込み範囲指定"
        '
        'DateTimePickerStop
        '
        Me.DateTimePickerStop.CustomFormat = "yyyy年 MM月dd日"
        Me.DateTimePickerStop.Enabled = False
        Me.DateTimePickerStop.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePickerStop.Location = New System.Drawing.Point(289, 54)
        Me.DateTimePickerStop.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DateTimePickerStop.Name = "DateTimePickerStop"
        Me.DateTimePickerStop.Size = New System.Drawing.Size(138, 23)
        Me.DateTimePickerStop.TabIndex = 5
        '
        'DateTimePickerStart
        '
        Me.DateTimePickerStart.CustomFormat = "yyyy年 MM月dd日"
        Me.DateTimePickerStart.Enabled = False
        Me.DateTimePickerStart.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePickerStart.Location = New System.Drawing.Point(122, 54)
        Me.DateTimePickerStart.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DateTimePickerStart.Name = "DateTimePickerStart"
        Me.DateTimePickerStart.Size = New System.Drawing.Size(138, 23)
        Me.DateTimePickerStart.TabIndex = 4
        '
        'btnReadDataRange
        '
        Me.btnReadDataRange.Enabled = False
        Me.btnReadDataRange.Location = New System.Drawing.Point(269, 92)
        Me.btnReadDataRange.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnReadDataRange.Name = "btnReadDataRange"
        Me.btnReadDataRange.Size = New System.Drawing.Size(222, 30)
        Me.btnReadDataRange.TabIndex = 6
        Me.btnReadDataRange.Text = "記録ファイルから範囲を取得"
        Me.btnReadDataRange.UseVisualStyleBackColor = True
        '
        'lblRange2
        '
        Me.lblRange2.AutoSize = True
        Me.lblRange2.Enabled = False
        Me.lblRange2.Location = New System.Drawing.Point(268, 58)
        Me.lblRange2.Name = "lblRange2"
        Me.lblRange2.Size = New System.Drawing.Size(19, 15)
        Me.lblRange2.TabIndex = 4
        Me.lblRange2.Text = "～"
        '
        'lblInfo
        '
        Me.lblInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInfo.AutoSize = True
        Me.lblInfo.Enabled = False
        Me.lblInfo.Location = New System.Drawing.Point(52, 92)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(214, 30)
        Me.lblInfo.TabIndex = 2
        Me.lblInfo.Text = "※右のボタンで、記録ファイルから" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　 実際のデータ範囲を取得できます。"
        '
        'lblRange
        '
        Me.lblRange.Enabled = False
        Me.lblRange.Location = New System.Drawing.Point(7, 50)
        Me.lblRange.Name = "lblRange"
        Me.lblRange.Size = New System.Drawing.Size(113, 30)
        Me.lblRange.TabIndex = 1
        Me.lblRange.Text = "読み込む範囲"
        Me.lblRange.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkOption
        '
        Me.chkOption.AutoSize = True
        Me.chkOption.Location = New System.Drawing.Point(17, 22)
        Me.chkOption.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkOption.Name = "chkOption"
        Me.chkOption.Size = New System.Drawing.Size(206, 19)
        Me.chkOption.TabIndex = 3
        Me.chkOption.Text = "読み込むデータの範囲を指定する"
        Me.chkOption.UseVisualStyleBackColor = True
        '
        'GroupRead
        '
        Me.GroupRead.Controls.Add(Me.lblReadFolderNotice)
        Me.GroupRead.Controls.Add(Me.lblRead)
        Me.GroupRead.Controls.Add(Me.txtReadFolder)
        Me.GroupRead.Controls.Add(Me.GroupOption)
        Me.GroupRead.Controls.Add(Me.btnRefRead)
        Me.GroupRead.Location = New System.Drawing.Point(14, 58)
        Me.GroupRead.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupRead.Name = "GroupRead"
        Me.GroupRead.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupRead.Size = New System.Drawing.Size(518, 246)
        Me.GroupRead.TabIndex = 15
        Me.GroupRead.TabStop = False
        Me.GroupRead.Text = "読み込み元の設定"
        '
        'lblReadFolderNotice
        '
        Me.lblReadFolderNotice.AutoSize = True
        Me.lblReadFolderNotice.ForeColor = System.Drawing.Color.Blue
        Me.lblReadFolderNotice.Location = New System.Drawing.Point(169, 69)
        Me.lblReadFolderNotice.Name = "lblReadFolderNotice"
        Me.lblReadFolderNotice.Size = New System.Drawing.Size(259, 30)
        Me.lblReadFolderNotice.TabIndex = 14
        Me.lblReadFolderNotice.Text = "※記録ファイルが保存されているフォルダ名は" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　 REC070824090100 などです。 "
        '
        'GroupSave
        '
        Me.GroupSave.Controls.Add(Me.btnViewer)
        Me.GroupSave.Controls.Add(Me.Label3)
        Me.GroupSave.Controls.Add(Me.txtHrpFile)
        Me.GroupSave.Controls.Add(Me.txtHrpPath)
        Me.GroupSave.Controls.Add(Me.Label2)
        Me.GroupSave.Controls.Add(Me.btnRefSave)
        Me.GroupSave.Controls.Add(Me.lblHrp)
        Me.GroupSave.Controls.Add(Me.lblSave)
        Me.GroupSave.Location = New System.Drawing.Point(14, 318)
        Me.GroupSave.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupSave.Name = "GroupSave"
        Me.GroupSave.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupSave.Size = New System.Drawing.Size(518, 141)
        Me.GroupSave.TabIndex = 16
        Me.GroupSave.TabStop = False
        Me.GroupSave.Text = "保存先の設定"
        '
        'btnViewer
        '
        Me.btnViewer.Location = New System.Drawing.Point(282, 99)
        Me.btnViewer.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnViewer.Name = "btnViewer"
        Me.btnViewer.Size = New System.Drawing.Size(222, 31)
        Me.btnViewer.TabIndex = 17
        Me.btnViewer.Text = "記録ファイルをViewerで確認"
        Me.btnViewer.UseVisualStyleBackColor = True
        '
        'chkAutoView
        '
        Me.chkAutoView.AutoSize = True
        Me.chkAutoView.Location = New System.Drawing.Point(33, 481)
        Me.chkAutoView.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkAutoView.Name = "chkAutoView"
        Me.chkAutoView.Size = New System.Drawing.Size(277, 19)
        Me.chkAutoView.TabIndex = 17
        Me.chkAutoView.Text = "変換後、作成した記録ファイルをViewerで開く"
        Me.chkAutoView.UseVisualStyleBackColor = True
        '
        'Form2354ReadCF
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnEnd
        Me.ClientSize = New System.Drawing.Size(548, 521)
        Me.ControlBox = False
        Me.Controls.Add(Me.chkAutoView)
        Me.Controls.Add(Me.GroupSave)
        Me.Controls.Add(Me.GroupRead)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form2354ReadCF"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "2354の記録ファイルを変換"
        Me.GroupOption.ResumeLayout(False)
        Me.GroupOption.PerformLayout()
        Me.GroupRead.ResumeLayout(False)
        Me.GroupRead.PerformLayout()
        Me.GroupSave.ResumeLayout(False)
        Me.GroupSave.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblRead As System.Windows.Forms.Label
    Friend WithEvents lblSave As System.Windows.Forms.Label
    Friend WithEvents txtReadFolder As System.Windows.Forms.TextBox
    Friend WithEvents txtHrpPath As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtHrpFile As System.Windows.Forms.TextBox
    Friend WithEvents lblHrp As System.Windows.Forms.Label
    Friend WithEvents btnRefRead As System.Windows.Forms.Button
    Friend WithEvents btnRefSave As System.Windows.Forms.Button
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents btnEnd As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupOption As System.Windows.Forms.GroupBox
    Friend WithEvents chkOption As System.Windows.Forms.CheckBox
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents lblRange As System.Windows.Forms.Label
    Friend WithEvents lblRange2 As System.Windows.Forms.Label
    Friend WithEvents btnReadDataRange As System.Windows.Forms.Button
    Friend WithEvents GroupRead As System.Windows.Forms.GroupBox
    Friend WithEvents GroupSave As System.Windows.Forms.GroupBox
    Friend WithEvents lblReadFolderNotice As System.Windows.Forms.Label
    Friend WithEvents DateTimePickerStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePickerStop As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnViewer As System.Windows.Forms.Button
    Friend WithEvents chkAutoView As System.Windows.Forms.CheckBox
End Class
