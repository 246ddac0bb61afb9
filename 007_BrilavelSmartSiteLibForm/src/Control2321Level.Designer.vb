<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Control2321Level
    Inherits System.Windows.Forms.UserControl

    'UserControl は、コンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
        Me.LabelLo = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.LabelUnitLo = New System.Windows.Forms.Label()
        Me.NumLo = New System.Windows.Forms.NumericUpDown()
        Me.NumHi = New System.Windows.Forms.NumericUpDown()
        Me.LabelUnitHi = New System.Windows.Forms.Label()
        Me.LabelHi = New System.Windows.Forms.Label()
        CType(Me.NumLo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumHi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelLo
        '
        Me.LabelLo.Location = New System.Drawing.Point(110, 4)
        Me.LabelLo.Name = "LabelLo"
        Me.LabelLo.Size = New System.Drawing.Size(55, 14)
        Me.LabelLo.TabIndex = 0
        Me.LabelLo.Text = "しきい値"
        Me.LabelLo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(0, 0)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(104, 20)
        Me.ComboBox1.TabIndex = 1
        '
        'LabelUnitLo
        '
        Me.LabelUnitLo.Location = New System.Drawing.Point(234, 4)
        Me.LabelUnitLo.Name = "LabelUnitLo"
        Me.LabelUnitLo.Size = New System.Drawing.Size(35, 14)
        Me.LabelUnitLo.TabIndex = 2
        Me.LabelUnitLo.Text = "12345"
        Me.LabelUnitLo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NumLo
        '
        Me.NumLo.DecimalPlaces = 3
        Me.NumLo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.NumLo.Location = New System.Drawing.Point(168, 1)
        Me.NumLo.Name = "NumLo"
        Me.NumLo.Size = New System.Drawing.Size(64, 19)
        Me.NumLo.TabIndex = 3
        Me.NumLo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NumHi
        '
        Me.NumHi.DecimalPlaces = 3
        Me.NumHi.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.NumHi.Location = New System.Drawing.Point(326, 1)
        Me.NumHi.Name = "NumHi"
        Me.NumHi.Size = New System.Drawing.Size(64, 19)
        Me.NumHi.TabIndex = 6
        Me.NumHi.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelUnitHi
        '
        Me.LabelUnitHi.Location = New System.Drawing.Point(392, 4)
        Me.LabelUnitHi.Name = "LabelUnitHi"
        Me.LabelUnitHi.Size = New System.Drawing.Size(35, 14)
        Me.LabelUnitHi.TabIndex = 5
        Me.LabelUnitHi.Text = "12345"
        Me.LabelUnitHi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelHi
        '
        Me.LabelHi.Location = New System.Drawing.Point(270, 4)
        Me.LabelHi.Name = "LabelHi"
        Me.LabelHi.Size = New System.Drawing.Size(55, 14)
        Me.LabelHi.TabIndex = 4
        Me.LabelHi.Text = "上限値"
        Me.LabelHi.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Control2321Level
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.LabelHi)
        Me.Controls.Add(Me.NumHi)
        Me.Controls.Add(Me.LabelUnitHi)
        Me.Controls.Add(Me.NumLo)
        Me.Controls.Add(Me.LabelUnitLo)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.LabelLo)
        Me.Name = "Control2321Level"
        Me.Size = New System.Drawing.Size(465, 20)
        CType(Me.NumLo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumHi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelLo As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents LabelUnitLo As System.Windows.Forms.Label
    Friend WithEvents NumLo As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumHi As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelUnitHi As System.Windows.Forms.Label
    Friend WithEvents LabelHi As System.Windows.Forms.Label

End Class
