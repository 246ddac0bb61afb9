<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Control2332Record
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
        Me.GroupMode = New System.Windows.Forms.GroupBox
        Me.GroupMember = New System.Windows.Forms.GroupBox
        Me.CheckWh = New System.Windows.Forms.CheckBox
        Me.CheckFreq = New System.Windows.Forms.CheckBox
        Me.CheckPF = New System.Windows.Forms.CheckBox
        Me.CheckQ = New System.Windows.Forms.CheckBox
        Me.CheckP = New System.Windows.Forms.CheckBox
        Me.CheckI = New System.Windows.Forms.CheckBox
        Me.CheckU = New System.Windows.Forms.CheckBox
        Me.CheckMin = New System.Windows.Forms.CheckBox
        Me.CheckMax = New System.Windows.Forms.CheckBox
        Me.CheckAve = New System.Windows.Forms.CheckBox
        Me.CheckInst = New System.Windows.Forms.CheckBox
        Me.GroupMode.SuspendLayout()
        Me.GroupMember.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupMode
        '
        Me.GroupMode.Controls.Add(Me.GroupMember)
        Me.GroupMode.Controls.Add(Me.CheckMin)
        Me.GroupMode.Controls.Add(Me.CheckMax)
        Me.GroupMode.Controls.Add(Me.CheckAve)
        Me.GroupMode.Controls.Add(Me.CheckInst)
        Me.GroupMode.Location = New System.Drawing.Point(7, 3)
        Me.GroupMode.Name = "GroupMode"
        Me.GroupMode.Size = New System.Drawing.Size(521, 118)
        Me.GroupMode.TabIndex = 0
        Me.GroupMode.TabStop = False
        Me.GroupMode.Text = "記録モード"
        '
        'GroupMember
        '
        Me.GroupMember.Controls.Add(Me.CheckWh)
        Me.GroupMember.Controls.Add(Me.CheckFreq)
        Me.GroupMember.Controls.Add(Me.CheckPF)
        Me.GroupMember.Controls.Add(Me.CheckQ)
        Me.GroupMember.Controls.Add(Me.CheckP)
        Me.GroupMember.Controls.Add(Me.CheckI)
        Me.GroupMember.Controls.Add(Me.CheckU)
        Me.GroupMember.Location = New System.Drawing.Point(6, 40)
        Me.GroupMember.Name = "GroupMember"
        Me.GroupMember.Size = New System.Drawing.Size(509, 65)
        Me.GroupMember.TabIndex = 4
        Me.GroupMember.TabStop = False
        Me.GroupMember.Text = "記録項目"
        '
        'CheckWh
        '
        Me.CheckWh.AutoSize = True
        Me.CheckWh.Location = New System.Drawing.Point(274, 40)
        Me.CheckWh.Name = "CheckWh"
        Me.CheckWh.Size = New System.Drawing.Size(106, 16)
        Me.CheckWh.TabIndex = 11
        Me.CheckWh.Text = "有効電力量WP+"
        Me.CheckWh.UseVisualStyleBackColor = True
        '
        'CheckFreq
        '
        Me.CheckFreq.AutoSize = True
        Me.CheckFreq.Location = New System.Drawing.Point(171, 40)
        Me.CheckFreq.Name = "CheckFreq"
        Me.CheckFreq.Size = New System.Drawing.Size(60, 16)
        Me.CheckFreq.TabIndex = 10
        Me.CheckFreq.Text = "周波数"
        Me.CheckFreq.UseVisualStyleBackColor = True
        '
        'CheckPF
        '
        Me.CheckPF.AutoSize = True
        Me.CheckPF.Location = New System.Drawing.Point(68, 40)
        Me.CheckPF.Name = "CheckPF"
        Me.CheckPF.Size = New System.Drawing.Size(62, 16)
        Me.CheckPF.TabIndex = 9
        Me.CheckPF.Text = "力率PF"
        Me.CheckPF.UseVisualStyleBackColor = True
        '
        'CheckQ
        '
        Me.CheckQ.AutoSize = True
        Me.CheckQ.Location = New System.Drawing.Point(377, 18)
        Me.CheckQ.Name = "CheckQ"
        Me.CheckQ.Size = New System.Drawing.Size(80, 16)
        Me.CheckQ.TabIndex = 8
        Me.CheckQ.Text = "無効電力Q"
        Me.CheckQ.UseVisualStyleBackColor = True
        '
        'CheckP
        '
        Me.CheckP.AutoSize = True
        Me.CheckP.Location = New System.Drawing.Point(274, 18)
        Me.CheckP.Name = "CheckP"
        Me.CheckP.Size = New System.Drawing.Size(79, 16)
        Me.CheckP.TabIndex = 7
        Me.CheckP.Text = "有効電力P"
        Me.CheckP.UseVisualStyleBackColor = True
        '
        'CheckI
        '
        Me.CheckI.AutoSize = True
        Me.CheckI.Location = New System.Drawing.Point(172, 18)
        Me.CheckI.Name = "CheckI"
        Me.CheckI.Size = New System.Drawing.Size(51, 16)
        Me.CheckI.TabIndex = 6
        Me.CheckI.Text = "電流I"
        Me.CheckI.UseVisualStyleBackColor = True
        '
        'CheckU
        '
        Me.CheckU.AutoSize = True
        Me.CheckU.Location = New System.Drawing.Point(68, 18)
        Me.CheckU.Name = "CheckU"
        Me.CheckU.Size = New System.Drawing.Size(56, 16)
        Me.CheckU.TabIndex = 5
        Me.CheckU.Text = "電圧U"
        Me.CheckU.UseVisualStyleBackColor = True
        '
        'CheckMin
        '
        Me.CheckMin.AutoSize = True
        Me.CheckMin.Location = New System.Drawing.Point(383, 18)
        Me.CheckMin.Name = "CheckMin"
        Me.CheckMin.Size = New System.Drawing.Size(56, 16)
        Me.CheckMin.TabIndex = 3
        Me.CheckMin.Text = "MIN値"
        Me.CheckMin.UseVisualStyleBackColor = True
        '
        'CheckMax
        '
        Me.CheckMax.AutoSize = True
        Me.CheckMax.Location = New System.Drawing.Point(280, 18)
        Me.CheckMax.Name = "CheckMax"
        Me.CheckMax.Size = New System.Drawing.Size(60, 16)
        Me.CheckMax.TabIndex = 2
        Me.CheckMax.Text = "MAX値"
        Me.CheckMax.UseVisualStyleBackColor = True
        '
        'CheckAve
        '
        Me.CheckAve.AutoSize = True
        Me.CheckAve.Location = New System.Drawing.Point(178, 18)
        Me.CheckAve.Name = "CheckAve"
        Me.CheckAve.Size = New System.Drawing.Size(59, 16)
        Me.CheckAve.TabIndex = 1
        Me.CheckAve.Text = "AVE値"
        Me.CheckAve.UseVisualStyleBackColor = True
        '
        'CheckInst
        '
        Me.CheckInst.AutoSize = True
        Me.CheckInst.Location = New System.Drawing.Point(75, 18)
        Me.CheckInst.Name = "CheckInst"
        Me.CheckInst.Size = New System.Drawing.Size(60, 16)
        Me.CheckInst.TabIndex = 0
        Me.CheckInst.Text = "瞬時値"
        Me.CheckInst.UseVisualStyleBackColor = True
        '
        'Control2332Record
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.GroupMode)
        Me.Name = "Control2332Record"
        Me.Size = New System.Drawing.Size(535, 126)
        Me.GroupMode.ResumeLayout(False)
        Me.GroupMode.PerformLayout()
        Me.GroupMember.ResumeLayout(False)
        Me.GroupMember.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupMode As System.Windows.Forms.GroupBox
    Friend WithEvents GroupMember As System.Windows.Forms.GroupBox
    Friend WithEvents CheckI As System.Windows.Forms.CheckBox
    Friend WithEvents CheckU As System.Windows.Forms.CheckBox
    Friend WithEvents CheckMin As System.Windows.Forms.CheckBox
    Friend WithEvents CheckMax As System.Windows.Forms.CheckBox
    Friend WithEvents CheckAve As System.Windows.Forms.CheckBox
    Friend WithEvents CheckInst As System.Windows.Forms.CheckBox
    Friend WithEvents CheckWh As System.Windows.Forms.CheckBox
    Friend WithEvents CheckFreq As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPF As System.Windows.Forms.CheckBox
    Friend WithEvents CheckQ As System.Windows.Forms.CheckBox
    Friend WithEvents CheckP As System.Windows.Forms.CheckBox

End Class
