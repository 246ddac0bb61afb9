<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormCheckMsg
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
        components = New System.ComponentModel.Container()
        TabControl1 = New System.Windows.Forms.TabControl()
        TabPage1 = New System.Windows.Forms.TabPage()
        ListView1 = New System.Windows.Forms.ListView()
        ColumnHeader1 = DirectCast(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        ColumnHeader2 = DirectCast(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        TabPage2 = New System.Windows.Forms.TabPage()
        TextBox1 = New System.Windows.Forms.TextBox()
        ComboBox1 = New System.Windows.Forms.ComboBox()
        Timer1 = New System.Windows.Forms.Timer(Me.components)
        TabControl1.SuspendLayout()
        TabPage1.SuspendLayout()
        TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        TabControl1.Controls.Add(TabPage1)
        TabControl1.Controls.Add(TabPage2)
        TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        TabControl1.Location = New System.Drawing.Point(0, 0)
        TabControl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        TabControl1.Name = "TabControl1"
        TabControl1.SelectedIndex = 0
        TabControl1.Size = New System.Drawing.Size(584, 295)
        TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        TabPage1.Controls.Add(ListView1)
        TabPage1.Location = New System.Drawing.Point(4, 24)
        TabPage1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        TabPage1.Name = "TabPage1"
        TabPage1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        TabPage1.Size = New System.Drawing.Size(576, 267)
        TabPage1.TabIndex = 0
        TabPage1.Text = "一覧"
        TabPage1.UseVisualStyleBackColor = True
        '
        'ListView1
        '
        ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {ColumnHeader1, ColumnHeader2})
        ListView1.Dock = System.Windows.Forms.DockStyle.Fill
        ListView1.FullRowSelect = True
        ListView1.GridLines = True
        ListView1.Location = New System.Drawing.Point(3, 4)
        ListView1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        ListView1.MultiSelect = False
        ListView1.Name = "ListView1"
        ListView1.Size = New System.Drawing.Size(570, 259)
        ListView1.TabIndex = 1
        ListView1.UseCompatibleStateImageBehavior = False
        ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        ColumnHeader1.Text = "通信モジュール"
        '
        'ColumnHeader2
        '
        ColumnHeader2.Text = "ステータス"
        ColumnHeader2.Width = 291
        '
        'TabPage2
        '
        TabPage2.Controls.Add(TextBox1)
        TabPage2.Controls.Add(ComboBox1)
        TabPage2.Location = New System.Drawing.Point(4, 22)
        TabPage2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        TabPage2.Name = "TabPage2"
        TabPage2.Size = New System.Drawing.Size(576, 269)
        TabPage2.TabIndex = 1
        TabPage2.Text = "詳細"
        TabPage2.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        TextBox1.BackColor = System.Drawing.SystemColors.Window
        TextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        TextBox1.Location = New System.Drawing.Point(0, 23)
        TextBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        TextBox1.Multiline = True
        TextBox1.Name = "TextBox1"
        TextBox1.ReadOnly = True
        TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        TextBox1.Size = New System.Drawing.Size(576, 246)
        TextBox1.TabIndex = 1
        '
        'ComboBox1
        '
        ComboBox1.Dock = System.Windows.Forms.DockStyle.Top
        ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ComboBox1.FormattingEnabled = True
        ComboBox1.Location = New System.Drawing.Point(0, 0)
        ComboBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        ComboBox1.Name = "ComboBox1"
        ComboBox1.Size = New System.Drawing.Size(576, 23)
        ComboBox1.TabIndex = 0
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'FormCheckMsg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 295)
        Me.Controls.Add(Me.TabControl1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "FormCheckMsg"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "通信ログ"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
