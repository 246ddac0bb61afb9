<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMonitorList
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer
    Friend WithEvents DataList As System.Windows.Forms.DataGridView
    Protected WithEvents SetMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents FontSize As System.Windows.Forms.MenuItem
    Friend WithEvents Menu8 As System.Windows.Forms.MenuItem
    Friend WithEvents Menu9 As System.Windows.Forms.MenuItem
    Friend WithEvents Menu10 As System.Windows.Forms.MenuItem
    Friend WithEvents Menu11 As System.Windows.Forms.MenuItem
    Friend WithEvents Menu12 As System.Windows.Forms.MenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents List As System.Windows.Forms.MenuItem
    Friend WithEvents AllModule As System.Windows.Forms.MenuItem
    Friend WithEvents AllMonitor As System.Windows.Forms.MenuItem
    Friend WithEvents AllAlarm As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents ModuleSet As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemCopy As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents All2331 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuOpenDebug As System.Windows.Forms.MenuItem
    Friend WithEvents ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ModuleComment As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CHComment As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Monitor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Unit As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Min As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Max As System.Windows.Forms.DataGridViewTextBoxColumn

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.DataList = New System.Windows.Forms.DataGridView()
        Me.SetMenu = New System.Windows.Forms.ContextMenu()
        Me.FontSize = New System.Windows.Forms.MenuItem()
        Me.Menu8 = New System.Windows.Forms.MenuItem()
        Me.Menu9 = New System.Windows.Forms.MenuItem()
        Me.Menu10 = New System.Windows.Forms.MenuItem()
        Me.Menu11 = New System.Windows.Forms.MenuItem()
        Me.Menu12 = New System.Windows.Forms.MenuItem()
        Me.List = New System.Windows.Forms.MenuItem()
        Me.AllModule = New System.Windows.Forms.MenuItem()
        Me.AllMonitor = New System.Windows.Forms.MenuItem()
        Me.AllAlarm = New System.Windows.Forms.MenuItem()
        Me.All2331 = New System.Windows.Forms.MenuItem()
        Me.MenuOpenDebug = New System.Windows.Forms.MenuItem()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.ModuleSet = New System.Windows.Forms.MenuItem()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItemCopy = New System.Windows.Forms.MenuItem()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ModuleComment = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CHComment = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Monitor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Unit = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Min = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Max = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.DataList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataList
        '
        Me.DataList.AllowUserToAddRows = False
        Me.DataList.AllowUserToDeleteRows = False
        Me.DataList.AllowUserToResizeRows = False
        Me.DataList.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DataList.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ID, Me.ModuleComment, Me.CHComment, Me.Monitor, Me.Unit, Me.Min, Me.Max})
        Me.DataList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataList.Location = New System.Drawing.Point(0, 0)
        Me.DataList.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DataList.MultiSelect = False
        Me.DataList.Name = "DataList"
        Me.DataList.ReadOnly = True
        Me.DataList.RowHeadersVisible = False
        Me.DataList.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToFirstHeader
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        Me.DataList.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.DataList.RowTemplate.Height = 19
        Me.DataList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataList.ShowCellToolTips = False
        Me.DataList.Size = New System.Drawing.Size(689, 177)
        Me.DataList.TabIndex = 0
        '
        'SetMenu
        '
        Me.SetMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.FontSize, Me.List, Me.MenuItem5, Me.ModuleSet, Me.MenuItem1, Me.MenuItemCopy})
        '
        'FontSize
        '
        Me.FontSize.Index = 0
        Me.FontSize.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Menu8, Me.Menu9, Me.Menu10, Me.Menu11, Me.Menu12})
        Me.FontSize.Text = "文字サイズ"
        '
        'Menu8
        '
        Me.Menu8.Index = 0
        Me.Menu8.Text = "8 pt"
        '
        'Menu9
        '
        Me.Menu9.Checked = True
        Me.Menu9.Index = 1
        Me.Menu9.Text = "9 pt"
        '
        'Menu10
        '
        Me.Menu10.Index = 2
        Me.Menu10.Text = "10 pt"
        '
        'Menu11
        '
        Me.Menu11.Index = 3
        Me.Menu11.Text = "11 pt"
        '
        'Menu12
        '
        Me.Menu12.Index = 4
        Me.Menu12.Text = "12 pt"
        '
        'List
        '
        Me.List.Index = 1
        Me.List.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.AllModule, Me.AllMonitor, Me.AllAlarm, Me.All2331, Me.MenuOpenDebug})
        Me.List.Text = "表示選択"
        '
        'AllModule
        '
        Me.AllModule.Index = 0
        Me.AllModule.Text = "すべての測定項目リスト"
        '
        'AllMonitor
        '
        Me.AllMonitor.Checked = True
        Me.AllMonitor.Index = 1
        Me.AllMonitor.Text = "モニターしている測定項目リスト"
        '
        'AllAlarm
        '
        Me.AllAlarm.Index = 2
        Me.AllAlarm.Text = "アラーム設定済み 測定項目リスト"
        '
        'All2331
        '
        Me.All2331.Index = 3
        Me.All2331.Text = "All 2331 Power (Special Option)"
        Me.All2331.Visible = False
        '
        'MenuOpenDebug
        '
        Me.MenuOpenDebug.Index = 4
        Me.MenuOpenDebug.Text = "Open Debug Window... (Special Option)"
        Me.MenuOpenDebug.Visible = False
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 2
        Me.MenuItem5.Text = "-"
        '
        'ModuleSet
        '
        Me.ModuleSet.Index = 3
        Me.ModuleSet.Text = " "
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 4
        Me.MenuItem1.Text = "-"
        '
        'MenuItemCopy
        '
        Me.MenuItemCopy.Index = 5
        Me.MenuItemCopy.Shortcut = System.Windows.Forms.Shortcut.CtrlC
        Me.MenuItemCopy.Text = "クリップボードへコピー"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'ID
        '
        DataGridViewCellStyle3.NullValue = Nothing
        Me.ID.DefaultCellStyle = DataGridViewCellStyle3
        Me.ID.HeaderText = "ID"
        Me.ID.Name = "ID"
        Me.ID.ReadOnly = True
        Me.ID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ID.Width = 26
        '
        'ModuleComment
        '
        Me.ModuleComment.HeaderText = "機種コメント"
        Me.ModuleComment.Name = "ModuleComment"
        Me.ModuleComment.ReadOnly = True
        Me.ModuleComment.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ModuleComment.Width = 91
        '
        'CHComment
        '
        Me.CHComment.HeaderText = "測定項目"
        Me.CHComment.Name = "CHComment"
        Me.CHComment.ReadOnly = True
        Me.CHComment.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.CHComment.Width = 78
        '
        'Monitor
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Monitor.DefaultCellStyle = DataGridViewCellStyle4
        Me.Monitor.HeaderText = "モニター"
        Me.Monitor.Name = "Monitor"
        Me.Monitor.ReadOnly = True
        Me.Monitor.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Monitor.Width = 62
        '
        'Unit
        '
        Me.Unit.HeaderText = "単位"
        Me.Unit.Name = "Unit"
        Me.Unit.ReadOnly = True
        Me.Unit.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Unit.Width = 46
        '
        'Min
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Min.DefaultCellStyle = DataGridViewCellStyle5
        Me.Min.HeaderText = "下限値"
        Me.Min.Name = "Min"
        Me.Min.ReadOnly = True
        Me.Min.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Min.Width = 62
        '
        'Max
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Max.DefaultCellStyle = DataGridViewCellStyle6
        Me.Max.HeaderText = "上限値"
        Me.Max.Name = "Max"
        Me.Max.ReadOnly = True
        Me.Max.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Max.Width = 62
        '
        'FormMonitorList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.ClientSize = New System.Drawing.Size(689, 177)
        Me.Controls.Add(Me.DataList)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormMonitorList"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "モニターリスト"
        CType(Me.DataList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
