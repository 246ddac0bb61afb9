<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Control2321CompValueLevel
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CheckUse = New System.Windows.Forms.CheckBox()
        Me.ComboCalc = New System.Windows.Forms.ComboBox()
        Me.ControlLevel2 = New Brilavel.SmartSite.LibForm.Control2321Level2()
        Me.LabelCalc = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'CheckUse
        '
        Me.CheckUse.AutoSize = True
        Me.CheckUse.Checked = True
        Me.CheckUse.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckUse.Location = New System.Drawing.Point(3, 2)
        Me.CheckUse.Name = "CheckUse"
        Me.CheckUse.Size = New System.Drawing.Size(46, 16)
        Me.CheckUse.TabIndex = 0
        Me.CheckUse.Text = "No.1"
        Me.CheckUse.UseVisualStyleBackColor = True
        '
        'ComboCalc
        '
        Me.ComboCalc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboCalc.FormattingEnabled = True
        Me.ComboCalc.Location = New System.Drawing.Point(141, 0)
        Me.ComboCalc.Name = "ComboCalc"
        Me.ComboCalc.Size = New System.Drawing.Size(117, 20)
        Me.ComboCalc.TabIndex = 1
        '
        'ControlLevel2
        '
        Me.ControlLevel2.Location = New System.Drawing.Point(75, 26)
        Me.ControlLevel2.Name = "ControlLevel2"
        Me.ControlLevel2.Size = New System.Drawing.Size(420, 20)
        Me.ControlLevel2.TabIndex = 3
        Me.ControlLevel2.Visible = False
        '
        'LabelCalc
        '
        Me.LabelCalc.AutoSize = True
        Me.LabelCalc.Location = New System.Drawing.Point(78, 3)
        Me.LabelCalc.Name = "LabelCalc"
        Me.LabelCalc.Size = New System.Drawing.Size(53, 12)
        Me.LabelCalc.TabIndex = 4
        Me.LabelCalc.Text = "演算種類"
        '
        'Control2321CompValueLevel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LabelCalc)
        Me.Controls.Add(Me.ControlLevel2)
        Me.Controls.Add(Me.ComboCalc)
        Me.Controls.Add(Me.CheckUse)
        Me.Name = "Control2321CompValueLevel"
        Me.Size = New System.Drawing.Size(517, 46)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents CheckUse As System.Windows.Forms.CheckBox

    Private WithEvents ComboCalc As System.Windows.Forms.ComboBox
    Friend WithEvents ControlLevel2 As Control2321Level2
    Friend WithEvents LabelCalc As System.Windows.Forms.Label

End Class
