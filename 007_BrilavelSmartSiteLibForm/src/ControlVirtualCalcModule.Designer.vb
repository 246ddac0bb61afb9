<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlVirtualCalcModule
    Inherits System.Windows.Forms.UserControl

    'ユーザー コントロールがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.UseAdvancedCalc = New System.Windows.Forms.CheckBox()
        Me.PanelCalc = New System.Windows.Forms.Panel()
        Me.ComboStrUnit = New System.Windows.Forms.ComboBox()
        Me.LabelStr = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.ItemSimpleName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnMeasMember = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.ComboMode = New System.Windows.Forms.ComboBox()
        Me.CheckUse = New System.Windows.Forms.CheckBox()
        Me.PanelDewPoint = New System.Windows.Forms.Panel()
        Me.LabelHum = New System.Windows.Forms.Label()
        Me.ComboHum = New System.Windows.Forms.ComboBox()
        Me.LabelTemp = New System.Windows.Forms.Label()
        Me.ComboTemp = New System.Windows.Forms.ComboBox()
        Me.LabelDewPoint = New System.Windows.Forms.Label()
        Me.GroupBox2.SuspendLayout()
        Me.PanelCalc.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelDewPoint.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.UseAdvancedCalc)
        Me.GroupBox2.Controls.Add(Me.PanelCalc)
        Me.GroupBox2.Controls.Add(Me.ComboMode)
        Me.GroupBox2.Location = New System.Drawing.Point(0, 34)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(533, 381)
        Me.GroupBox2.TabIndex = 62
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "演算設定"
        Me.GroupBox2.Visible = False
        '
        'UseAdvancedCalc
        '
        Me.UseAdvancedCalc.AutoSize = True
        Me.UseAdvancedCalc.Location = New System.Drawing.Point(288, 24)
        Me.UseAdvancedCalc.Name = "UseAdvancedCalc"
        Me.UseAdvancedCalc.Size = New System.Drawing.Size(125, 16)
        Me.UseAdvancedCalc.TabIndex = 120
        Me.UseAdvancedCalc.Text = "Math関数を使用する"
        Me.UseAdvancedCalc.UseVisualStyleBackColor = True
        '
        'PanelCalc
        '
        Me.PanelCalc.Controls.Add(Me.ComboStrUnit)
        Me.PanelCalc.Controls.Add(Me.LabelStr)
        Me.PanelCalc.Controls.Add(Me.DataGridView1)
        Me.PanelCalc.Controls.Add(Me.Label18)
        Me.PanelCalc.Controls.Add(Me.Label17)
        Me.PanelCalc.Controls.Add(Me.TextBox1)
        Me.PanelCalc.Location = New System.Drawing.Point(8, 47)
        Me.PanelCalc.Name = "PanelCalc"
        Me.PanelCalc.Size = New System.Drawing.Size(516, 327)
        Me.PanelCalc.TabIndex = 119
        Me.PanelCalc.Visible = False
        '
        'ComboStrUnit
        '
        Me.ComboStrUnit.FormattingEnabled = True
        Me.ComboStrUnit.Location = New System.Drawing.Point(448, 298)
        Me.ComboStrUnit.Name = "ComboStrUnit"
        Me.ComboStrUnit.Size = New System.Drawing.Size(60, 20)
        Me.ComboStrUnit.TabIndex = 116
        '
        'LabelStr
        '
        Me.LabelStr.AutoSize = True
        Me.LabelStr.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelStr.Location = New System.Drawing.Point(446, 280)
        Me.LabelStr.Name = "LabelStr"
        Me.LabelStr.Size = New System.Drawing.Size(29, 12)
        Me.LabelStr.TabIndex = 117
        Me.LabelStr.Text = "単位"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ItemSimpleName, Me.ColumnMeasMember})
        Me.DataGridView1.Location = New System.Drawing.Point(9, 24)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridView1.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.RowTemplate.Height = 21
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(499, 234)
        Me.DataGridView1.TabIndex = 115
        '
        'ItemSimpleName
        '
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.ItemSimpleName.DefaultCellStyle = DataGridViewCellStyle2
        Me.ItemSimpleName.Frozen = True
        Me.ItemSimpleName.HeaderText = "識別子"
        Me.ItemSimpleName.Name = "ItemSimpleName"
        Me.ItemSimpleName.ReadOnly = True
        Me.ItemSimpleName.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ItemSimpleName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ItemSimpleName.Width = 60
        '
        'ColumnMeasMember
        '
        Me.ColumnMeasMember.Frozen = True
        Me.ColumnMeasMember.HeaderText = "対応する測定項目"
        Me.ColumnMeasMember.Name = "ColumnMeasMember"
        Me.ColumnMeasMember.Width = 374
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(7, 266)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(430, 26)
        Me.Label18.TabIndex = 113
        Me.Label18.Text = "演算式 [ 識別子 + - * / ( ) を使用した四則演算式]           例: (M1+M2)*M3/2.5"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(7, 9)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(200, 12)
        Me.Label17.TabIndex = 88
        Me.Label17.Text = "演算式で測定項目を表す識別子の設定"
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextBox1.Location = New System.Drawing.Point(9, 298)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(428, 19)
        Me.TextBox1.TabIndex = 114
        '
        'ComboMode
        '
        Me.ComboMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboMode.FormattingEnabled = True
        Me.ComboMode.Location = New System.Drawing.Point(8, 22)
        Me.ComboMode.Name = "ComboMode"
        Me.ComboMode.Size = New System.Drawing.Size(198, 20)
        Me.ComboMode.TabIndex = 118
        '
        'CheckUse
        '
        Me.CheckUse.AutoSize = True
        Me.CheckUse.Location = New System.Drawing.Point(6, 8)
        Me.CheckUse.Name = "CheckUse"
        Me.CheckUse.Size = New System.Drawing.Size(67, 16)
        Me.CheckUse.TabIndex = 89
        Me.CheckUse.Text = "使用する"
        Me.CheckUse.UseVisualStyleBackColor = True
        '
        'PanelDewPoint
        '
        Me.PanelDewPoint.Controls.Add(Me.LabelHum)
        Me.PanelDewPoint.Controls.Add(Me.ComboHum)
        Me.PanelDewPoint.Controls.Add(Me.LabelTemp)
        Me.PanelDewPoint.Controls.Add(Me.ComboTemp)
        Me.PanelDewPoint.Controls.Add(Me.LabelDewPoint)
        Me.PanelDewPoint.Location = New System.Drawing.Point(539, 81)
        Me.PanelDewPoint.Name = "PanelDewPoint"
        Me.PanelDewPoint.Size = New System.Drawing.Size(516, 327)
        Me.PanelDewPoint.TabIndex = 120
        Me.PanelDewPoint.Visible = False
        '
        'LabelHum
        '
        Me.LabelHum.Location = New System.Drawing.Point(13, 66)
        Me.LabelHum.Name = "LabelHum"
        Me.LabelHum.Size = New System.Drawing.Size(81, 12)
        Me.LabelHum.TabIndex = 122
        Me.LabelHum.Text = "湿度"
        Me.LabelHum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboHum
        '
        Me.ComboHum.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboHum.FormattingEnabled = True
        Me.ComboHum.Location = New System.Drawing.Point(100, 63)
        Me.ComboHum.Name = "ComboHum"
        Me.ComboHum.Size = New System.Drawing.Size(344, 20)
        Me.ComboHum.TabIndex = 121
        '
        'LabelTemp
        '
        Me.LabelTemp.Location = New System.Drawing.Point(11, 37)
        Me.LabelTemp.Name = "LabelTemp"
        Me.LabelTemp.Size = New System.Drawing.Size(83, 12)
        Me.LabelTemp.TabIndex = 120
        Me.LabelTemp.Text = "温度"
        Me.LabelTemp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboTemp
        '
        Me.ComboTemp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboTemp.FormattingEnabled = True
        Me.ComboTemp.Location = New System.Drawing.Point(100, 34)
        Me.ComboTemp.Name = "ComboTemp"
        Me.ComboTemp.Size = New System.Drawing.Size(344, 20)
        Me.ComboTemp.TabIndex = 119
        '
        'LabelDewPoint
        '
        Me.LabelDewPoint.AutoSize = True
        Me.LabelDewPoint.Location = New System.Drawing.Point(7, 9)
        Me.LabelDewPoint.Name = "LabelDewPoint"
        Me.LabelDewPoint.Size = New System.Drawing.Size(154, 12)
        Me.LabelDewPoint.TabIndex = 88
        Me.LabelDewPoint.Text = "露点演算する測定項目の設定"
        '
        'ControlVirtualCalcModule
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.PanelDewPoint)
        Me.Controls.Add(Me.CheckUse)
        Me.Controls.Add(Me.GroupBox2)
        Me.Name = "ControlVirtualCalcModule"
        Me.Size = New System.Drawing.Size(1067, 603)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.PanelCalc.ResumeLayout(False)
        Me.PanelCalc.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelDewPoint.ResumeLayout(False)
        Me.PanelDewPoint.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Private WithEvents CheckUse As System.Windows.Forms.CheckBox
    Private WithEvents ComboStrUnit As System.Windows.Forms.ComboBox
    Private WithEvents LabelStr As System.Windows.Forms.Label
    Friend WithEvents ComboMode As System.Windows.Forms.ComboBox
    Friend WithEvents PanelCalc As System.Windows.Forms.Panel
    Friend WithEvents PanelDewPoint As System.Windows.Forms.Panel
    Friend WithEvents LabelTemp As System.Windows.Forms.Label
    Friend WithEvents ComboTemp As System.Windows.Forms.ComboBox
    Friend WithEvents LabelDewPoint As System.Windows.Forms.Label
    Friend WithEvents LabelHum As System.Windows.Forms.Label
    Friend WithEvents ComboHum As System.Windows.Forms.ComboBox
    Friend WithEvents ItemSimpleName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnMeasMember As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents UseAdvancedCalc As System.Windows.Forms.CheckBox

End Class
