<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormModuleListCombine
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Public WithEvents ButtonEnd As System.Windows.Forms.Button
    Public WithEvents ButtonStart As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormModuleListCombine))
        Me.ButtonEnd = New System.Windows.Forms.Button()
        Me.ButtonStart = New System.Windows.Forms.Button()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.LabelCount = New System.Windows.Forms.Label()
        Me.ButtonAllChecked = New System.Windows.Forms.Button()
        Me.ButtonAllClear = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.LabelNewName = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ButtonEnd
        '
        Me.ButtonEnd.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonEnd.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtonEnd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonEnd.Location = New System.Drawing.Point(341, 668)
        Me.ButtonEnd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonEnd.Name = "ButtonEnd"
        Me.ButtonEnd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtonEnd.Size = New System.Drawing.Size(85, 31)
        Me.ButtonEnd.TabIndex = 10
        Me.ButtonEnd.Text = "閉じる"
        Me.ButtonEnd.UseVisualStyleBackColor = False
        '
        'ButtonStart
        '
        Me.ButtonStart.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonStart.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtonStart.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonStart.Location = New System.Drawing.Point(173, 666)
        Me.ButtonStart.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonStart.Name = "ButtonStart"
        Me.ButtonStart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtonStart.Size = New System.Drawing.Size(85, 31)
        Me.ButtonStart.TabIndex = 9
        Me.ButtonStart.Text = "実行"
        Me.ButtonStart.UseVisualStyleBackColor = False
        '
        'ListView1
        '
        Me.ListView1.BackColor = System.Drawing.SystemColors.Window
        Me.ListView1.CheckBoxes = True
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.ListView1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListView1.GridLines = True
        Me.ListView1.Location = New System.Drawing.Point(16, 39)
        Me.ListView1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(411, 556)
        Me.ListView1.TabIndex = 14
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "リストの結合"
        Me.ColumnHeader1.Width = 84
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "モジュールリスト名"
        Me.ColumnHeader2.Width = 207
        '
        'LabelCount
        '
        Me.LabelCount.AutoSize = True
        Me.LabelCount.Location = New System.Drawing.Point(14, 11)
        Me.LabelCount.Name = "LabelCount"
        Me.LabelCount.Size = New System.Drawing.Size(0, 15)
        Me.LabelCount.TabIndex = 15
        '
        'ButtonAllChecked
        '
        Me.ButtonAllChecked.Location = New System.Drawing.Point(259, 6)
        Me.ButtonAllChecked.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonAllChecked.Name = "ButtonAllChecked"
        Me.ButtonAllChecked.Size = New System.Drawing.Size(80, 25)
        Me.ButtonAllChecked.TabIndex = 16
        Me.ButtonAllChecked.Text = "全選択"
        Me.ButtonAllChecked.UseVisualStyleBackColor = True
        '
        'ButtonAllClear
        '
        Me.ButtonAllClear.Location = New System.Drawing.Point(348, 6)
        Me.ButtonAllClear.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonAllClear.Name = "ButtonAllClear"
        Me.ButtonAllClear.Size = New System.Drawing.Size(80, 25)
        Me.ButtonAllClear.TabIndex = 17
        Me.ButtonAllClear.Text = "全非選択"
        Me.ButtonAllClear.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(14, 635)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(411, 23)
        Me.TextBox1.TabIndex = 18
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(14, 668)
        Me.Button1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(112, 28)
        Me.Button1.TabIndex = 19
        Me.Button1.Text = "VB6設定出力"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'LabelNewName
        '
        Me.LabelNewName.Location = New System.Drawing.Point(14, 602)
        Me.LabelNewName.Name = "LabelNewName"
        Me.LabelNewName.Size = New System.Drawing.Size(412, 30)
        Me.LabelNewName.TabIndex = 20
        Me.LabelNewName.Text = "結合したモジュールリスト名"
        Me.LabelNewName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FormModuleListCombine
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(440, 712)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.ButtonAllClear)
        Me.Controls.Add(Me.ButtonAllChecked)
        Me.Controls.Add(Me.LabelCount)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.ButtonEnd)
        Me.Controls.Add(Me.ButtonStart)
        Me.Controls.Add(Me.LabelNewName)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormModuleListCombine"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "モジュールリストの結合"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents ListView1 As System.Windows.Forms.ListView
    Public WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Public WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents LabelCount As System.Windows.Forms.Label
    Friend WithEvents ButtonAllChecked As System.Windows.Forms.Button
    Friend WithEvents ButtonAllClear As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents LabelNewName As System.Windows.Forms.Label

End Class
