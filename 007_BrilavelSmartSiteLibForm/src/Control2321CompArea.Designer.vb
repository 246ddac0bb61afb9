<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Control2321CompArea
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.GroupFilter = New System.Windows.Forms.GroupBox()
        Me.NumFilter = New System.Windows.Forms.NumericUpDown()
        Me.LabelFilter = New System.Windows.Forms.Label()
        Me.GroupFile = New System.Windows.Forms.GroupBox()
        Me.ButtonAllFile = New System.Windows.Forms.Button()
        Me.Button1File = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CheckLogic = New System.Windows.Forms.CheckBox()
        Me.ComboFileNo = New System.Windows.Forms.ComboBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.LabelMsg = New System.Windows.Forms.Label()
        Me.CheckUse = New System.Windows.Forms.CheckBox()
        Me.ColumnFileName = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.ColumnNew = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.ColumnDelete = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.GroupFilter.SuspendLayout()
        CType(Me.NumFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupFile.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupFilter
        '
        Me.GroupFilter.Controls.Add(Me.NumFilter)
        Me.GroupFilter.Controls.Add(Me.LabelFilter)
        Me.GroupFilter.Location = New System.Drawing.Point(3, 476)
        Me.GroupFilter.Name = "GroupFilter"
        Me.GroupFilter.Size = New System.Drawing.Size(529, 49)
        Me.GroupFilter.TabIndex = 4
        Me.GroupFilter.TabStop = False
        Me.GroupFilter.Text = "エリアトリガフィルタ"
        '
        'NumFilter
        '
        Me.NumFilter.Location = New System.Drawing.Point(26, 20)
        Me.NumFilter.Maximum = New Decimal(New Integer() {15999, 0, 0, 0})
        Me.NumFilter.Name = "NumFilter"
        Me.NumFilter.Size = New System.Drawing.Size(67, 19)
        Me.NumFilter.TabIndex = 1
        Me.NumFilter.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelFilter
        '
        Me.LabelFilter.ForeColor = System.Drawing.Color.Blue
        Me.LabelFilter.Location = New System.Drawing.Point(119, 13)
        Me.LabelFilter.Name = "LabelFilter"
        Me.LabelFilter.Size = New System.Drawing.Size(346, 31)
        Me.LabelFilter.TabIndex = 0
        Me.LabelFilter.Text = "エリアをはずれたポイント数がこの数値以内のときは、NGと判定しません"
        Me.LabelFilter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupFile
        '
        Me.GroupFile.Controls.Add(Me.ButtonAllFile)
        Me.GroupFile.Controls.Add(Me.Button1File)
        Me.GroupFile.Controls.Add(Me.GroupBox1)
        Me.GroupFile.Controls.Add(Me.DataGridView1)
        Me.GroupFile.Location = New System.Drawing.Point(3, 27)
        Me.GroupFile.Name = "GroupFile"
        Me.GroupFile.Size = New System.Drawing.Size(529, 443)
        Me.GroupFile.TabIndex = 3
        Me.GroupFile.TabStop = False
        Me.GroupFile.Text = "エリアデータ"
        '
        'ButtonAllFile
        '
        Me.ButtonAllFile.Location = New System.Drawing.Point(367, 411)
        Me.ButtonAllFile.Name = "ButtonAllFile"
        Me.ButtonAllFile.Size = New System.Drawing.Size(153, 23)
        Me.ButtonAllFile.TabIndex = 7
        Me.ButtonAllFile.Text = "全ファイルを転送"
        Me.ButtonAllFile.UseVisualStyleBackColor = True
        '
        'Button1File
        '
        Me.Button1File.Location = New System.Drawing.Point(367, 382)
        Me.Button1File.Name = "Button1File"
        Me.Button1File.Size = New System.Drawing.Size(153, 23)
        Me.Button1File.TabIndex = 6
        Me.Button1File.Text = "選択したファイルを転送"
        Me.Button1File.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CheckLogic)
        Me.GroupBox1.Controls.Add(Me.ComboFileNo)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 382)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(352, 51)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "使用データNo."
        '
        'CheckLogic
        '
        Me.CheckLogic.AutoSize = True
        Me.CheckLogic.Location = New System.Drawing.Point(106, 20)
        Me.CheckLogic.Name = "CheckLogic"
        Me.CheckLogic.Size = New System.Drawing.Size(226, 16)
        Me.CheckLogic.TabIndex = 1
        Me.CheckLogic.Text = "使用データNo.はロジックプローブで設定する"
        Me.CheckLogic.UseVisualStyleBackColor = True
        '
        'ComboFileNo
        '
        Me.ComboFileNo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboFileNo.FormattingEnabled = True
        Me.ComboFileNo.Location = New System.Drawing.Point(11, 18)
        Me.ComboFileNo.Name = "ComboFileNo"
        Me.ComboFileNo.Size = New System.Drawing.Size(67, 20)
        Me.ComboFileNo.TabIndex = 0
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView1.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnFileName, Me.ColumnNew, Me.ColumnDelete})
        Me.DataGridView1.Location = New System.Drawing.Point(15, 18)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToFirstHeader
        Me.DataGridView1.RowTemplate.Height = 21
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridView1.Size = New System.Drawing.Size(499, 358)
        Me.DataGridView1.TabIndex = 0
        '
        'LabelMsg
        '
        Me.LabelMsg.ForeColor = System.Drawing.Color.Red
        Me.LabelMsg.Location = New System.Drawing.Point(109, 406)
        Me.LabelMsg.Name = "LabelMsg"
        Me.LabelMsg.Size = New System.Drawing.Size(255, 17)
        Me.LabelMsg.TabIndex = 6
        Me.LabelMsg.Text = "Label1"
        Me.LabelMsg.Visible = False
        '
        'CheckUse
        '
        Me.CheckUse.AutoSize = True
        Me.CheckUse.Checked = True
        Me.CheckUse.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckUse.Location = New System.Drawing.Point(18, 5)
        Me.CheckUse.Name = "CheckUse"
        Me.CheckUse.Size = New System.Drawing.Size(101, 16)
        Me.CheckUse.TabIndex = 5
        Me.CheckUse.Text = "エリア判定を行う"
        Me.CheckUse.UseVisualStyleBackColor = True
        '
        'ColumnFileName
        '
        Me.ColumnFileName.HeaderText = "エリアデータファイル名"
        Me.ColumnFileName.Name = "ColumnFileName"
        Me.ColumnFileName.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'ColumnNew
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.ColumnNew.DefaultCellStyle = DataGridViewCellStyle8
        Me.ColumnNew.HeaderText = ""
        Me.ColumnNew.Name = "ColumnNew"
        Me.ColumnNew.Text = "変更..."
        '
        'ColumnDelete
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.ColumnDelete.DefaultCellStyle = DataGridViewCellStyle9
        Me.ColumnDelete.HeaderText = ""
        Me.ColumnDelete.Name = "ColumnDelete"
        Me.ColumnDelete.Text = "削除..."
        Me.ColumnDelete.Visible = False
        '
        'Control2321CompArea
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.LabelMsg)
        Me.Controls.Add(Me.CheckUse)
        Me.Controls.Add(Me.GroupFilter)
        Me.Controls.Add(Me.GroupFile)
        Me.Name = "Control2321CompArea"
        Me.Size = New System.Drawing.Size(535, 535)
        Me.GroupFilter.ResumeLayout(False)
        CType(Me.NumFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupFile.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents GroupFilter As System.Windows.Forms.GroupBox
    Private WithEvents GroupFile As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents CheckUse As System.Windows.Forms.CheckBox
    Private WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboFileNo As System.Windows.Forms.ComboBox
    Friend WithEvents Button1File As System.Windows.Forms.Button
    Friend WithEvents CheckLogic As System.Windows.Forms.CheckBox
    Friend WithEvents NumFilter As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelFilter As System.Windows.Forms.Label
    Friend WithEvents ButtonAllFile As System.Windows.Forms.Button
    Friend WithEvents LabelMsg As System.Windows.Forms.Label
    Friend WithEvents ColumnFileName As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents ColumnNew As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents ColumnDelete As System.Windows.Forms.DataGridViewButtonColumn
End Class
