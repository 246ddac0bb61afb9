<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Control2321Record
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupLogic = New System.Windows.Forms.GroupBox
        Me.CheckL4 = New System.Windows.Forms.CheckBox
        Me.CheckL3 = New System.Windows.Forms.CheckBox
        Me.CheckL2 = New System.Windows.Forms.CheckBox
        Me.CheckL1 = New System.Windows.Forms.CheckBox
        Me.GroupAnalog = New System.Windows.Forms.GroupBox
        Me.CheckBox8 = New System.Windows.Forms.CheckBox
        Me.CheckBox7 = New System.Windows.Forms.CheckBox
        Me.CheckBox6 = New System.Windows.Forms.CheckBox
        Me.CheckBox5 = New System.Windows.Forms.CheckBox
        Me.CheckBox4 = New System.Windows.Forms.CheckBox
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.GroupBox1.SuspendLayout()
        Me.GroupLogic.SuspendLayout()
        Me.GroupAnalog.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupLogic)
        Me.GroupBox1.Controls.Add(Me.GroupAnalog)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(520, 120)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "GroupBox1"
        '
        'GroupLogic
        '
        Me.GroupLogic.Controls.Add(Me.CheckL4)
        Me.GroupLogic.Controls.Add(Me.CheckL3)
        Me.GroupLogic.Controls.Add(Me.CheckL2)
        Me.GroupLogic.Controls.Add(Me.CheckL1)
        Me.GroupLogic.Location = New System.Drawing.Point(6, 68)
        Me.GroupLogic.Name = "GroupLogic"
        Me.GroupLogic.Size = New System.Drawing.Size(508, 44)
        Me.GroupLogic.TabIndex = 1
        Me.GroupLogic.TabStop = False
        Me.GroupLogic.Text = "ロジック選択"
        '
        'CheckL4
        '
        Me.CheckL4.AutoSize = True
        Me.CheckL4.Location = New System.Drawing.Point(391, 18)
        Me.CheckL4.Name = "CheckL4"
        Me.CheckL4.Size = New System.Drawing.Size(38, 16)
        Me.CheckL4.TabIndex = 6
        Me.CheckL4.Text = "Ap"
        Me.CheckL4.UseVisualStyleBackColor = True
        '
        'CheckL3
        '
        Me.CheckL3.AutoSize = True
        Me.CheckL3.Location = New System.Drawing.Point(271, 18)
        Me.CheckL3.Name = "CheckL3"
        Me.CheckL3.Size = New System.Drawing.Size(48, 16)
        Me.CheckL3.TabIndex = 4
        Me.CheckL3.Text = "RMS"
        Me.CheckL3.UseVisualStyleBackColor = True
        '
        'CheckL2
        '
        Me.CheckL2.AutoSize = True
        Me.CheckL2.Location = New System.Drawing.Point(144, 18)
        Me.CheckL2.Name = "CheckL2"
        Me.CheckL2.Size = New System.Drawing.Size(49, 16)
        Me.CheckL2.TabIndex = 2
        Me.CheckL2.Text = "Peak"
        Me.CheckL2.UseVisualStyleBackColor = True
        '
        'CheckL1
        '
        Me.CheckL1.AutoSize = True
        Me.CheckL1.Location = New System.Drawing.Point(24, 18)
        Me.CheckL1.Name = "CheckL1"
        Me.CheckL1.Size = New System.Drawing.Size(43, 16)
        Me.CheckL1.TabIndex = 0
        Me.CheckL1.Text = "Inst"
        Me.CheckL1.UseVisualStyleBackColor = True
        '
        'GroupAnalog
        '
        Me.GroupAnalog.Controls.Add(Me.CheckBox8)
        Me.GroupAnalog.Controls.Add(Me.CheckBox7)
        Me.GroupAnalog.Controls.Add(Me.CheckBox6)
        Me.GroupAnalog.Controls.Add(Me.CheckBox5)
        Me.GroupAnalog.Controls.Add(Me.CheckBox4)
        Me.GroupAnalog.Controls.Add(Me.CheckBox3)
        Me.GroupAnalog.Controls.Add(Me.CheckBox2)
        Me.GroupAnalog.Controls.Add(Me.CheckBox1)
        Me.GroupAnalog.Location = New System.Drawing.Point(6, 18)
        Me.GroupAnalog.Name = "GroupAnalog"
        Me.GroupAnalog.Size = New System.Drawing.Size(508, 44)
        Me.GroupAnalog.TabIndex = 0
        Me.GroupAnalog.TabStop = False
        Me.GroupAnalog.Text = "演算値選択"
        '
        'CheckBox8
        '
        Me.CheckBox8.AutoSize = True
        Me.CheckBox8.Location = New System.Drawing.Point(451, 18)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.Size = New System.Drawing.Size(39, 16)
        Me.CheckBox8.TabIndex = 7
        Me.CheckBox8.Text = "CF"
        Me.CheckBox8.UseVisualStyleBackColor = True
        '
        'CheckBox7
        '
        Me.CheckBox7.AutoSize = True
        Me.CheckBox7.Location = New System.Drawing.Point(391, 18)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Size = New System.Drawing.Size(38, 16)
        Me.CheckBox7.TabIndex = 6
        Me.CheckBox7.Text = "Ap"
        Me.CheckBox7.UseVisualStyleBackColor = True
        '
        'CheckBox6
        '
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.Location = New System.Drawing.Point(331, 18)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(42, 16)
        Me.CheckBox6.TabIndex = 5
        Me.CheckBox6.Text = "p-p"
        Me.CheckBox6.UseVisualStyleBackColor = True
        '
        'CheckBox5
        '
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.Location = New System.Drawing.Point(271, 18)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(48, 16)
        Me.CheckBox5.TabIndex = 4
        Me.CheckBox5.Text = "RMS"
        Me.CheckBox5.UseVisualStyleBackColor = True
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Location = New System.Drawing.Point(204, 18)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(61, 16)
        Me.CheckBox4.TabIndex = 3
        Me.CheckBox4.Text = "Bottom"
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(144, 18)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(49, 16)
        Me.CheckBox3.TabIndex = 2
        Me.CheckBox3.Text = "Peak"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(84, 18)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(51, 16)
        Me.CheckBox2.TabIndex = 1
        Me.CheckBox2.Text = "Mean"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(24, 18)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(43, 16)
        Me.CheckBox1.TabIndex = 0
        Me.CheckBox1.Text = "Inst"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Control2321Record
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "Control2321Record"
        Me.Size = New System.Drawing.Size(520, 120)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupLogic.ResumeLayout(False)
        Me.GroupLogic.PerformLayout()
        Me.GroupAnalog.ResumeLayout(False)
        Me.GroupAnalog.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupAnalog As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox8 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupLogic As System.Windows.Forms.GroupBox
    Friend WithEvents CheckL4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckL3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckL2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckL1 As System.Windows.Forms.CheckBox

End Class
