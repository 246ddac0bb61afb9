<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Control2300Mail
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナのために必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナのために必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.SplitContainer = New System.Windows.Forms.SplitContainer()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.ComboDispMember = New System.Windows.Forms.ComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LabelModule = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.ColumnMember = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.ColumnOccur = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ColumnRecovery = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ColumnDataMail = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.MailAdr1DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MailAdr2DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MailAdr3DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MailAdr4DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MailTextDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2342 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.LightIpAdr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.OccurCommand = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RecoveryCommand = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MailAdr5DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MailAdr6DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MailAdr7DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MailAdr8DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MailAdr9DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MailAdr10DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MailAdr11DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MailAdr12DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MailAdr13DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MailAdr14DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MailAdr15DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MailAdr16DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MailAdr17DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MailAdr18DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MailAdr19DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MailAdr20DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ClassMailSettingForBindBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.SplitContainer.Panel1.SuspendLayout()
        Me.SplitContainer.Panel2.SuspendLayout()
        Me.SplitContainer.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClassMailSettingForBindBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainer
        '
        Me.SplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer.Name = "SplitContainer"
        '
        'SplitContainer.Panel1
        '
        Me.SplitContainer.Panel1.Controls.Add(Me.TreeView1)
        Me.SplitContainer.Panel1.Controls.Add(Me.ComboDispMember)
        Me.SplitContainer.Panel1.Controls.Add(Me.Panel1)
        '
        'SplitContainer.Panel2
        '
        Me.SplitContainer.Panel2.Controls.Add(Me.DataGridView1)
        Me.SplitContainer.Size = New System.Drawing.Size(822, 538)
        Me.SplitContainer.SplitterDistance = 231
        Me.SplitContainer.TabIndex = 3
        Me.SplitContainer.Text = "SplitContainer1"
        '
        'TreeView1
        '
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.HideSelection = False
        Me.TreeView1.Location = New System.Drawing.Point(0, 51)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(231, 487)
        Me.TreeView1.TabIndex = 2
        '
        'ComboDispMember
        '
        Me.ComboDispMember.Dock = System.Windows.Forms.DockStyle.Top
        Me.ComboDispMember.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboDispMember.FormattingEnabled = True
        Me.ComboDispMember.Location = New System.Drawing.Point(0, 31)
        Me.ComboDispMember.Name = "ComboDispMember"
        Me.ComboDispMember.Size = New System.Drawing.Size(231, 20)
        Me.ComboDispMember.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.LabelModule)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(231, 31)
        Me.Panel1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Location = New System.Drawing.Point(0, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(173, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "右の1列目にDrag && Drop可能です"
        '
        'LabelModule
        '
        Me.LabelModule.BackColor = System.Drawing.Color.Transparent
        Me.LabelModule.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelModule.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelModule.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelModule.Location = New System.Drawing.Point(0, 0)
        Me.LabelModule.Name = "LabelModule"
        Me.LabelModule.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelModule.Size = New System.Drawing.Size(227, 13)
        Me.LabelModule.TabIndex = 0
        Me.LabelModule.Text = "通知項目 選択リスト"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowDrop = True
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.AutoGenerateColumns = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnMember, Me.ColumnOccur, Me.ColumnRecovery, Me.ColumnDataMail, Me.MailAdr1DataGridViewTextBoxColumn, Me.MailAdr2DataGridViewTextBoxColumn, Me.MailAdr3DataGridViewTextBoxColumn, Me.MailAdr4DataGridViewTextBoxColumn, Me.MailTextDataGridViewTextBoxColumn, Me.Column2342, Me.LightIpAdr, Me.OccurCommand, Me.RecoveryCommand, Me.MailAdr5DataGridViewTextBoxColumn, Me.MailAdr6DataGridViewTextBoxColumn, Me.MailAdr7DataGridViewTextBoxColumn, Me.MailAdr8DataGridViewTextBoxColumn, Me.MailAdr9DataGridViewTextBoxColumn, Me.MailAdr10DataGridViewTextBoxColumn, Me.MailAdr11DataGridViewTextBoxColumn, Me.MailAdr12DataGridViewTextBoxColumn, Me.MailAdr13DataGridViewTextBoxColumn, Me.MailAdr14DataGridViewTextBoxColumn, Me.MailAdr15DataGridViewTextBoxColumn, Me.MailAdr16DataGridViewTextBoxColumn, Me.MailAdr17DataGridViewTextBoxColumn, Me.MailAdr18DataGridViewTextBoxColumn, Me.MailAdr19DataGridViewTextBoxColumn, Me.MailAdr20DataGridViewTextBoxColumn})
        Me.DataGridView1.DataSource = Me.ClassMailSettingForBindBindingSource
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowTemplate.Height = 21
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridView1.Size = New System.Drawing.Size(587, 538)
        Me.DataGridView1.TabIndex = 3
        '
        'ColumnMember
        '
        Me.ColumnMember.DataPropertyName = "MemberIndex"
        Me.ColumnMember.DropDownWidth = 300
        Me.ColumnMember.Frozen = True
        Me.ColumnMember.HeaderText = "通知する測定項目"
        Me.ColumnMember.Name = "ColumnMember"
        Me.ColumnMember.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ColumnMember.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.ColumnMember.Width = 200
        '
        'ColumnOccur
        '
        Me.ColumnOccur.DataPropertyName = "MailOccur"
        Me.ColumnOccur.HeaderText = "発生時に通知"
        Me.ColumnOccur.Name = "ColumnOccur"
        Me.ColumnOccur.Width = 64
        '
        'ColumnRecovery
        '
        Me.ColumnRecovery.DataPropertyName = "MailRecovery"
        Me.ColumnRecovery.HeaderText = "復旧時に通知"
        Me.ColumnRecovery.Name = "ColumnRecovery"
        Me.ColumnRecovery.Width = 64
        '
        'ColumnDataMail
        '
        Me.ColumnDataMail.DataPropertyName = "DataMail"
        Me.ColumnDataMail.HeaderText = "定期データメール"
        Me.ColumnDataMail.Name = "ColumnDataMail"
        Me.ColumnDataMail.Width = 64
        '
        'MailAdr1DataGridViewTextBoxColumn
        '
        Me.MailAdr1DataGridViewTextBoxColumn.DataPropertyName = "MailAdr1"
        Me.MailAdr1DataGridViewTextBoxColumn.HeaderText = "送信先メールアドレス1"
        Me.MailAdr1DataGridViewTextBoxColumn.Name = "MailAdr1DataGridViewTextBoxColumn"
        Me.MailAdr1DataGridViewTextBoxColumn.Width = 150
        '
        'MailAdr2DataGridViewTextBoxColumn
        '
        Me.MailAdr2DataGridViewTextBoxColumn.DataPropertyName = "MailAdr2"
        Me.MailAdr2DataGridViewTextBoxColumn.HeaderText = "送信先メールアドレス2"
        Me.MailAdr2DataGridViewTextBoxColumn.Name = "MailAdr2DataGridViewTextBoxColumn"
        Me.MailAdr2DataGridViewTextBoxColumn.Width = 150
        '
        'MailAdr3DataGridViewTextBoxColumn
        '
        Me.MailAdr3DataGridViewTextBoxColumn.DataPropertyName = "MailAdr3"
        Me.MailAdr3DataGridViewTextBoxColumn.HeaderText = "送信先メールアドレス3"
        Me.MailAdr3DataGridViewTextBoxColumn.Name = "MailAdr3DataGridViewTextBoxColumn"
        Me.MailAdr3DataGridViewTextBoxColumn.Width = 150
        '
        'MailAdr4DataGridViewTextBoxColumn
        '
        Me.MailAdr4DataGridViewTextBoxColumn.DataPropertyName = "MailAdr4"
        Me.MailAdr4DataGridViewTextBoxColumn.HeaderText = "送信先メールアドレス4"
        Me.MailAdr4DataGridViewTextBoxColumn.Name = "MailAdr4DataGridViewTextBoxColumn"
        Me.MailAdr4DataGridViewTextBoxColumn.Width = 150
        '
        'MailTextDataGridViewTextBoxColumn
        '
        Me.MailTextDataGridViewTextBoxColumn.DataPropertyName = "MailText"
        Me.MailTextDataGridViewTextBoxColumn.HeaderText = "メールに付加するコメント"
        Me.MailTextDataGridViewTextBoxColumn.Name = "MailTextDataGridViewTextBoxColumn"
        Me.MailTextDataGridViewTextBoxColumn.Width = 150
        '
        'Column2342
        '
        Me.Column2342.DataPropertyName = "Member2342Index"
        Me.Column2342.DropDownWidth = 350
        Me.Column2342.HeaderText = "アラーム出力先2342"
        Me.Column2342.Name = "Column2342"
        Me.Column2342.Width = 300
        '
        'LightIpAdr
        '
        Me.LightIpAdr.DataPropertyName = "LightIpAdr"
        Me.LightIpAdr.HeaderText = "警告灯 IPアドレス"
        Me.LightIpAdr.Name = "LightIpAdr"
        '
        'OccurCommand
        '
        Me.OccurCommand.DataPropertyName = "OccurCommand"
        Me.OccurCommand.HeaderText = "警告灯 発生時コマンド"
        Me.OccurCommand.Name = "OccurCommand"
        '
        'RecoveryCommand
        '
        Me.RecoveryCommand.DataPropertyName = "RecoveryCommand"
        Me.RecoveryCommand.HeaderText = "警告灯 復旧時コマンド"
        Me.RecoveryCommand.Name = "RecoveryCommand"
        '
        'MailAdr5DataGridViewTextBoxColumn
        '
        Me.MailAdr5DataGridViewTextBoxColumn.DataPropertyName = "MailAdr5"
        Me.MailAdr5DataGridViewTextBoxColumn.HeaderText = "送信先メールアドレス5"
        Me.MailAdr5DataGridViewTextBoxColumn.Name = "MailAdr5DataGridViewTextBoxColumn"
        Me.MailAdr5DataGridViewTextBoxColumn.Width = 150
        '
        'MailAdr6DataGridViewTextBoxColumn
        '
        Me.MailAdr6DataGridViewTextBoxColumn.DataPropertyName = "MailAdr6"
        Me.MailAdr6DataGridViewTextBoxColumn.HeaderText = "送信先メールアドレス6"
        Me.MailAdr6DataGridViewTextBoxColumn.Name = "MailAdr6DataGridViewTextBoxColumn"
        Me.MailAdr6DataGridViewTextBoxColumn.Width = 150
        '
        'MailAdr7DataGridViewTextBoxColumn
        '
        Me.MailAdr7DataGridViewTextBoxColumn.DataPropertyName = "MailAdr7"
        Me.MailAdr7DataGridViewTextBoxColumn.HeaderText = "送信先メールアドレス7"
        Me.MailAdr7DataGridViewTextBoxColumn.Name = "MailAdr7DataGridViewTextBoxColumn"
        Me.MailAdr7DataGridViewTextBoxColumn.Width = 150
        '
        'MailAdr8DataGridViewTextBoxColumn
        '
        Me.MailAdr8DataGridViewTextBoxColumn.DataPropertyName = "MailAdr8"
        Me.MailAdr8DataGridViewTextBoxColumn.HeaderText = "送信先メールアドレス8"
        Me.MailAdr8DataGridViewTextBoxColumn.Name = "MailAdr8DataGridViewTextBoxColumn"
        Me.MailAdr8DataGridViewTextBoxColumn.Width = 150
        '
        'MailAdr9DataGridViewTextBoxColumn
        '
        Me.MailAdr9DataGridViewTextBoxColumn.DataPropertyName = "MailAdr9"
        Me.MailAdr9DataGridViewTextBoxColumn.HeaderText = "送信先メールアドレス9"
        Me.MailAdr9DataGridViewTextBoxColumn.Name = "MailAdr9DataGridViewTextBoxColumn"
        Me.MailAdr9DataGridViewTextBoxColumn.Width = 150
        '
        'MailAdr10DataGridViewTextBoxColumn
        '
        Me.MailAdr10DataGridViewTextBoxColumn.DataPropertyName = "MailAdr10"
        Me.MailAdr10DataGridViewTextBoxColumn.HeaderText = "送信先メールアドレス10"
        Me.MailAdr10DataGridViewTextBoxColumn.Name = "MailAdr10DataGridViewTextBoxColumn"
        Me.MailAdr10DataGridViewTextBoxColumn.Width = 150
        '
        'MailAdr11DataGridViewTextBoxColumn
        '
        Me.MailAdr11DataGridViewTextBoxColumn.DataPropertyName = "MailAdr11"
        Me.MailAdr11DataGridViewTextBoxColumn.HeaderText = "送信先メールアドレス11"
        Me.MailAdr11DataGridViewTextBoxColumn.Name = "MailAdr11DataGridViewTextBoxColumn"
        Me.MailAdr11DataGridViewTextBoxColumn.Width = 150
        '
        'MailAdr12DataGridViewTextBoxColumn
        '
        Me.MailAdr12DataGridViewTextBoxColumn.DataPropertyName = "MailAdr12"
        Me.MailAdr12DataGridViewTextBoxColumn.HeaderText = "送信先メールアドレス12"
        Me.MailAdr12DataGridViewTextBoxColumn.Name = "MailAdr12DataGridViewTextBoxColumn"
        Me.MailAdr12DataGridViewTextBoxColumn.Width = 150
        '
        'MailAdr13DataGridViewTextBoxColumn
        '
        Me.MailAdr13DataGridViewTextBoxColumn.DataPropertyName = "MailAdr13"
        Me.MailAdr13DataGridViewTextBoxColumn.HeaderText = "送信先メールアドレス13"
        Me.MailAdr13DataGridViewTextBoxColumn.Name = "MailAdr13DataGridViewTextBoxColumn"
        Me.MailAdr13DataGridViewTextBoxColumn.Width = 150
        '
        'MailAdr14DataGridViewTextBoxColumn
        '
        Me.MailAdr14DataGridViewTextBoxColumn.DataPropertyName = "MailAdr14"
        Me.MailAdr14DataGridViewTextBoxColumn.HeaderText = "送信先メールアドレス14"
        Me.MailAdr14DataGridViewTextBoxColumn.Name = "MailAdr14DataGridViewTextBoxColumn"
        Me.MailAdr14DataGridViewTextBoxColumn.Width = 150
        '
        'MailAdr15DataGridViewTextBoxColumn
        '
        Me.MailAdr15DataGridViewTextBoxColumn.DataPropertyName = "MailAdr15"
        Me.MailAdr15DataGridViewTextBoxColumn.HeaderText = "送信先メールアドレス15"
        Me.MailAdr15DataGridViewTextBoxColumn.Name = "MailAdr15DataGridViewTextBoxColumn"
        Me.MailAdr15DataGridViewTextBoxColumn.Width = 150
        '
        'MailAdr16DataGridViewTextBoxColumn
        '
        Me.MailAdr16DataGridViewTextBoxColumn.DataPropertyName = "MailAdr16"
        Me.MailAdr16DataGridViewTextBoxColumn.HeaderText = "送信先メールアドレス16"
        Me.MailAdr16DataGridViewTextBoxColumn.Name = "MailAdr16DataGridViewTextBoxColumn"
        Me.MailAdr16DataGridViewTextBoxColumn.Width = 150
        '
        'MailAdr17DataGridViewTextBoxColumn
        '
        Me.MailAdr17DataGridViewTextBoxColumn.DataPropertyName = "MailAdr17"
        Me.MailAdr17DataGridViewTextBoxColumn.HeaderText = "送信先メールアドレス17"
        Me.MailAdr17DataGridViewTextBoxColumn.Name = "MailAdr17DataGridViewTextBoxColumn"
        Me.MailAdr17DataGridViewTextBoxColumn.Width = 150
        '
        'MailAdr18DataGridViewTextBoxColumn
        '
        Me.MailAdr18DataGridViewTextBoxColumn.DataPropertyName = "MailAdr18"
        Me.MailAdr18DataGridViewTextBoxColumn.HeaderText = "送信先メールアドレス18"
        Me.MailAdr18DataGridViewTextBoxColumn.Name = "MailAdr18DataGridViewTextBoxColumn"
        Me.MailAdr18DataGridViewTextBoxColumn.Width = 150
        '
        'MailAdr19DataGridViewTextBoxColumn
        '
        Me.MailAdr19DataGridViewTextBoxColumn.DataPropertyName = "MailAdr19"
        Me.MailAdr19DataGridViewTextBoxColumn.HeaderText = "送信先メールアドレス19"
        Me.MailAdr19DataGridViewTextBoxColumn.Name = "MailAdr19DataGridViewTextBoxColumn"
        Me.MailAdr19DataGridViewTextBoxColumn.Width = 150
        '
        'MailAdr20DataGridViewTextBoxColumn
        '
        Me.MailAdr20DataGridViewTextBoxColumn.DataPropertyName = "MailAdr20"
        Me.MailAdr20DataGridViewTextBoxColumn.HeaderText = "送信先メールアドレス20"
        Me.MailAdr20DataGridViewTextBoxColumn.Name = "MailAdr20DataGridViewTextBoxColumn"
        Me.MailAdr20DataGridViewTextBoxColumn.Width = 150
        '
        'ClassMailSettingForBindBindingSource
        '
        Me.ClassMailSettingForBindBindingSource.DataSource = GetType(ClassMailSettingForBind)
        '
        'Control2300Mail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer)
        Me.Name = "Control2300Mail"
        Me.Size = New System.Drawing.Size(822, 538)
        Me.SplitContainer.Panel1.ResumeLayout(False)
        Me.SplitContainer.Panel2.ResumeLayout(False)
        Me.SplitContainer.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClassMailSettingForBindBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents SplitContainer As System.Windows.Forms.SplitContainer
    Private WithEvents ComboDispMember As System.Windows.Forms.ComboBox
    Private WithEvents TreeView1 As System.Windows.Forms.TreeView
    Private WithEvents Panel1 As System.Windows.Forms.Panel
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents LabelModule As System.Windows.Forms.Label
    Private WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents ClassMailSettingForBindBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ColumnMember As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents ColumnOccur As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ColumnRecovery As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ColumnDataMail As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents MailAdr1DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MailAdr2DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MailAdr3DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MailAdr4DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MailTextDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2342 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents LightIpAdr As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OccurCommand As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RecoveryCommand As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MailAdr5DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MailAdr6DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MailAdr7DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MailAdr8DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MailAdr9DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MailAdr10DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MailAdr11DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MailAdr12DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MailAdr13DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MailAdr14DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MailAdr15DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MailAdr16DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MailAdr17DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MailAdr18DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MailAdr19DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MailAdr20DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
