<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Control2306MeasTab
    Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CheckUse = New System.Windows.Forms.CheckBox()
        Me.LabelRange = New System.Windows.Forms.Label()
        Me.ComboRange = New System.Windows.Forms.ComboBox()
        Me.CheckPoint = New System.Windows.Forms.CheckBox()
        Me.CheckCutoff = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CheckUse)
        Me.GroupBox1.Controls.Add(Me.LabelRange)
        Me.GroupBox1.Controls.Add(Me.ComboRange)
        Me.GroupBox1.Controls.Add(Me.CheckPoint)
        Me.GroupBox1.Controls.Add(Me.CheckCutoff)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Text = "CH"
        Me.CheckUse.AutoSize = True
        Me.CheckUse.Location = New System.Drawing.Point(10, 16)
        Me.CheckUse.Text = "使用"
        Me.LabelRange.AutoSize = True
        Me.LabelRange.Location = New System.Drawing.Point(10, 42)
        Me.LabelRange.Text = "レンジ"
        Me.ComboRange.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboRange.Location = New System.Drawing.Point(70, 38)
        Me.ComboRange.Size = New System.Drawing.Size(100, 20)
        Me.CheckPoint.AutoSize = True
        Me.CheckPoint.Location = New System.Drawing.Point(10, 64)
        Me.CheckPoint.Text = "基準接点"
        Me.CheckCutoff.AutoSize = True
        Me.CheckCutoff.Location = New System.Drawing.Point(130, 64)
        Me.CheckCutoff.Text = "断線検出"
        '
        'Control2306MeasTab
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "Control2306MeasTab"
        Me.Size = New System.Drawing.Size(262, 88)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckUse As System.Windows.Forms.CheckBox
    Friend WithEvents LabelRange As System.Windows.Forms.Label
    Friend WithEvents ComboRange As System.Windows.Forms.ComboBox
    Friend WithEvents CheckPoint As System.Windows.Forms.CheckBox
    Friend WithEvents CheckCutoff As System.Windows.Forms.CheckBox
End Class
