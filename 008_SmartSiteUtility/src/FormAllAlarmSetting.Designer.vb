<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormAllAlarmSetting
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.AlarmLoValueDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AlarmHiValueDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AlarmLoUnitDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ClassAlarmSettingForBindBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClassAlarmSettingForBindBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.AutoGenerateColumns = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewCheckBoxColumn1, Me.AlarmLoValueDataGridViewTextBoxColumn, Me.AlarmHiValueDataGridViewTextBoxColumn, Me.AlarmLoUnitDataGridViewTextBoxColumn})
        Me.DataGridView1.DataSource = Me.ClassAlarmSettingForBindBindingSource
        Me.DataGridView1.Location = New System.Drawing.Point(10, 12)
        Me.DataGridView1.Margin = New System.Windows.Forms.Padding(2)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowTemplate.Height = 24
        Me.DataGridView1.Size = New System.Drawing.Size(406, 374)
        Me.DataGridView1.TabIndex = 0
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.DataPropertyName = "AlarmEnabled"
        Me.DataGridViewCheckBoxColumn1.HeaderText = "アラームON/OFF"
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        '
        'AlarmLoValueDataGridViewTextBoxColumn
        '
        Me.AlarmLoValueDataGridViewTextBoxColumn.DataPropertyName = "AlarmLoValue"
        Me.AlarmLoValueDataGridViewTextBoxColumn.HeaderText = "下限値"
        Me.AlarmLoValueDataGridViewTextBoxColumn.Name = "AlarmLoValueDataGridViewTextBoxColumn"
        '
        'AlarmHiValueDataGridViewTextBoxColumn
        '
        Me.AlarmHiValueDataGridViewTextBoxColumn.DataPropertyName = "AlarmHiValue"
        Me.AlarmHiValueDataGridViewTextBoxColumn.HeaderText = "上限値"
        Me.AlarmHiValueDataGridViewTextBoxColumn.Name = "AlarmHiValueDataGridViewTextBoxColumn"
        '
        'AlarmLoUnitDataGridViewTextBoxColumn
        '
        Me.AlarmLoUnitDataGridViewTextBoxColumn.DataPropertyName = "AlarmLoUnit"
        Me.AlarmLoUnitDataGridViewTextBoxColumn.HeaderText = "単位"
        Me.AlarmLoUnitDataGridViewTextBoxColumn.Name = "AlarmLoUnitDataGridViewTextBoxColumn"
        Me.AlarmLoUnitDataGridViewTextBoxColumn.ReadOnly = True
        '
        'ClassAlarmSettingForBindBindingSource
        '
        Me.ClassAlarmSettingForBindBindingSource.DataSource = GetType(ClassAlarmSettingForBind)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(47, 92)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(298, 30)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "ClassAlarmSettingForBindBindingSourceは、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Formの時点でGridView" &
    "の列をデザインするために必要"
        Me.Label1.Visible = False
        '
        'ButtonOK
        '
        Me.ButtonOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonOK.Location = New System.Drawing.Point(233, 402)
        Me.ButtonOK.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(71, 31)
        Me.ButtonOK.TabIndex = 2
        Me.ButtonOK.Text = "設定"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.Location = New System.Drawing.Point(345, 402)
        Me.ButtonCancel.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(71, 31)
        Me.ButtonCancel.TabIndex = 3
        Me.ButtonCancel.Text = "キャンセル"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'FormAllAlarmSetting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(432, 446)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DataGridView1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "FormAllAlarmSetting"
        Me.Text = "PCアラーム一括表示"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClassAlarmSettingForBindBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents ClassAlarmSettingForBindBindingSource As BindingSource
    Friend WithEvents Label1 As Label
    Friend WithEvents AlarmEnabledDataGridViewCheckBoxColumn As DataGridViewCheckBoxColumn
    Friend WithEvents ErrorDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn1 As DataGridViewCheckBoxColumn
    Friend WithEvents AlarmLoValueDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents AlarmHiValueDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents AlarmLoUnitDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents ButtonOK As Button
    Friend WithEvents ButtonCancel As Button
End Class
