<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormWarningList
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
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.WarningView = New System.Windows.Forms.DataGridView()
        Me.Lab_Date = New System.Windows.Forms.Label()
        Me.DPicker_Start = New System.Windows.Forms.DateTimePicker()
        Me.DPicker_End = New System.Windows.Forms.DateTimePicker()
        Me.Lab_Kara = New System.Windows.Forms.Label()
        Me.PanelDate = New System.Windows.Forms.Panel()
        Me.C_Date = New System.Windows.Forms.ComboBox()
        CType(Me.WarningView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDate.SuspendLayout()
        Me.SuspendLayout()
        '
        'WarningView
        '
        Me.WarningView.AllowUserToAddRows = False
        Me.WarningView.AllowUserToDeleteRows = False
        Me.WarningView.AllowUserToResizeRows = False
        Me.WarningView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.WarningView.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.WarningView.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.WarningView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle14.NullValue = Nothing
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.WarningView.DefaultCellStyle = DataGridViewCellStyle14
        Me.WarningView.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.WarningView.Location = New System.Drawing.Point(0, 50)
        Me.WarningView.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.WarningView.MultiSelect = False
        Me.WarningView.Name = "WarningView"
        Me.WarningView.RowHeadersVisible = False
        Me.WarningView.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
        DataGridViewCellStyle15.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle15.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle15.NullValue = Nothing
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.Color.Black
        Me.WarningView.RowsDefaultCellStyle = DataGridViewCellStyle15
        Me.WarningView.RowTemplate.Height = 19
        Me.WarningView.RowTemplate.ReadOnly = True
        Me.WarningView.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.WarningView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.WarningView.ShowCellToolTips = False
        Me.WarningView.ShowEditingIcon = False
        Me.WarningView.Size = New System.Drawing.Size(995, 182)
        Me.WarningView.TabIndex = 5
        '
        'Lab_Date
        '
        Me.Lab_Date.AutoSize = True
        Me.Lab_Date.Location = New System.Drawing.Point(14, 18)
        Me.Lab_Date.Name = "Lab_Date"
        Me.Lab_Date.Size = New System.Drawing.Size(46, 15)
        Me.Lab_Date.TabIndex = 7
        Me.Lab_Date.Text = "日付："
        '
        'DPicker_Start
        '
        Me.DPicker_Start.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DPicker_Start.Location = New System.Drawing.Point(3, 11)
        Me.DPicker_Start.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DPicker_Start.Name = "DPicker_Start"
        Me.DPicker_Start.Size = New System.Drawing.Size(116, 23)
        Me.DPicker_Start.TabIndex = 8
        '
        'DPicker_End
        '
        Me.DPicker_End.CustomFormat = "yyyy/MM/dd"
        Me.DPicker_End.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DPicker_End.Location = New System.Drawing.Point(154, 11)
        Me.DPicker_End.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DPicker_End.Name = "DPicker_End"
        Me.DPicker_End.Size = New System.Drawing.Size(116, 23)
        Me.DPicker_End.TabIndex = 9
        '
        'Lab_Kara
        '
        Me.Lab_Kara.AutoSize = True
        Me.Lab_Kara.Location = New System.Drawing.Point(127, 15)
        Me.Lab_Kara.Name = "Lab_Kara"
        Me.Lab_Kara.Size = New System.Drawing.Size(20, 15)
        Me.Lab_Kara.TabIndex = 10
        Me.Lab_Kara.Text = "～"
        '
        'PanelDate
        '
        Me.PanelDate.Controls.Add(Me.Lab_Kara)
        Me.PanelDate.Controls.Add(Me.DPicker_End)
        Me.PanelDate.Controls.Add(Me.DPicker_Start)
        Me.PanelDate.Location = New System.Drawing.Point(61, 2)
        Me.PanelDate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PanelDate.Name = "PanelDate"
        Me.PanelDate.Size = New System.Drawing.Size(282, 42)
        Me.PanelDate.TabIndex = 12
        '
        'C_Date
        '
        Me.C_Date.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.C_Date.FormattingEnabled = True
        Me.C_Date.Location = New System.Drawing.Point(350, 14)
        Me.C_Date.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.C_Date.Name = "C_Date"
        Me.C_Date.Size = New System.Drawing.Size(167, 23)
        Me.C_Date.TabIndex = 13
        '
        'FormWarningList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(994, 260)
        Me.Controls.Add(Me.C_Date)
        Me.Controls.Add(Me.PanelDate)
        Me.Controls.Add(Me.WarningView)
        Me.Controls.Add(Me.Lab_Date)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormWarningList"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "FormWarningList"
        CType(Me.WarningView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDate.ResumeLayout(False)
        Me.PanelDate.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Lab_Date As System.Windows.Forms.Label
    Friend WithEvents DPicker_Start As System.Windows.Forms.DateTimePicker
    Friend WithEvents DPicker_End As System.Windows.Forms.DateTimePicker
    Friend WithEvents Lab_Kara As System.Windows.Forms.Label
    Protected WithEvents WarningView As System.Windows.Forms.DataGridView
    Friend WithEvents PanelDate As System.Windows.Forms.Panel
    Friend WithEvents C_Date As System.Windows.Forms.ComboBox
End Class
