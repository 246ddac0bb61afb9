<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Control2321Level2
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
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.LabelUnit = New System.Windows.Forms.Label()
        Me.LabelTo = New System.Windows.Forms.Label()
        Me.TextLo = New System.Windows.Forms.TextBox()
        Me.TextHi = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(225, 0)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(168, 20)
        Me.ComboBox1.TabIndex = 1
        '
        'LabelUnit
        '
        Me.LabelUnit.AutoSize = True
        Me.LabelUnit.Location = New System.Drawing.Point(189, 3)
        Me.LabelUnit.Name = "LabelUnit"
        Me.LabelUnit.Size = New System.Drawing.Size(35, 12)
        Me.LabelUnit.TabIndex = 5
        Me.LabelUnit.Text = "12345"
        Me.LabelUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelTo
        '
        Me.LabelTo.Location = New System.Drawing.Point(73, 3)
        Me.LabelTo.Name = "LabelTo"
        Me.LabelTo.Size = New System.Drawing.Size(37, 14)
        Me.LabelTo.TabIndex = 4
        Me.LabelTo.Text = "～"
        Me.LabelTo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextLo
        '
        Me.TextLo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextLo.Location = New System.Drawing.Point(0, 0)
        Me.TextLo.MaxLength = 15
        Me.TextLo.Name = "TextLo"
        Me.TextLo.Size = New System.Drawing.Size(67, 19)
        Me.TextLo.TabIndex = 7
        Me.TextLo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextHi
        '
        Me.TextHi.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextHi.Location = New System.Drawing.Point(116, 0)
        Me.TextHi.MaxLength = 15
        Me.TextHi.Name = "TextHi"
        Me.TextHi.Size = New System.Drawing.Size(67, 19)
        Me.TextHi.TabIndex = 8
        Me.TextHi.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Control2321Level2
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.TextHi)
        Me.Controls.Add(Me.TextLo)
        Me.Controls.Add(Me.LabelTo)
        Me.Controls.Add(Me.LabelUnit)
        Me.Name = "Control2321Level2"
        Me.Size = New System.Drawing.Size(425, 20)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents LabelUnit As System.Windows.Forms.Label
    Friend WithEvents LabelTo As System.Windows.Forms.Label
    Private WithEvents TextLo As System.Windows.Forms.TextBox
    Private WithEvents TextHi As System.Windows.Forms.TextBox

End Class
