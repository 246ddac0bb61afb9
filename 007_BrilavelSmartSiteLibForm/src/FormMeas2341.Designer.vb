<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMeas2341
    Inherits Brilavel.SmartSite.LibForm.FormBaseMeas2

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
        Me.CheckLogicLogger = New System.Windows.Forms.CheckBox()
        Me.GroupOpeTime = New System.Windows.Forms.GroupBox()
        Me.RadioOpeTimeOff = New System.Windows.Forms.RadioButton()
        Me.RadioOpeTimeOn = New System.Windows.Forms.RadioButton()
        Me.LabelOpeTimeUnit = New System.Windows.Forms.Label()
        Me.ComboOpeTimeUnit = New System.Windows.Forms.ComboBox()
        Me.GroupOpeTime.SuspendLayout()
        Me.SuspendLayout()
        Me.CheckLogicLogger.AutoSize = True
        Me.CheckLogicLogger.Location = New System.Drawing.Point(12, 250)
        '
        'GroupOpeTime
        '
        Me.GroupOpeTime.Controls.Add(Me.RadioOpeTimeOff)
        Me.GroupOpeTime.Controls.Add(Me.RadioOpeTimeOn)
        Me.GroupOpeTime.Controls.Add(Me.LabelOpeTimeUnit)
        Me.GroupOpeTime.Controls.Add(Me.ComboOpeTimeUnit)
        Me.GroupOpeTime.Location = New System.Drawing.Point(12, 276)
        Me.GroupOpeTime.Size = New System.Drawing.Size(510, 50)
        Me.RadioOpeTimeOff.AutoSize = True
        Me.RadioOpeTimeOff.Location = New System.Drawing.Point(10, 20)
        Me.RadioOpeTimeOn.AutoSize = True
        Me.RadioOpeTimeOn.Location = New System.Drawing.Point(100, 20)
        Me.LabelOpeTimeUnit.AutoSize = True
        Me.LabelOpeTimeUnit.Location = New System.Drawing.Point(200, 22)
        Me.ComboOpeTimeUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboOpeTimeUnit.Location = New System.Drawing.Point(300, 18)
        Me.ComboOpeTimeUnit.Size = New System.Drawing.Size(80, 20)
        '
        'FormMeas2341
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 582)
        Me.Name = "FormMeas2341"
        Me.GroupOpeTime.ResumeLayout(False)
        Me.GroupOpeTime.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CheckLogicLogger As System.Windows.Forms.CheckBox
    Friend WithEvents GroupOpeTime As System.Windows.Forms.GroupBox
    Friend WithEvents RadioOpeTimeOff As System.Windows.Forms.RadioButton
    Friend WithEvents RadioOpeTimeOn As System.Windows.Forms.RadioButton
    Friend WithEvents LabelOpeTimeUnit As System.Windows.Forms.Label
    Friend WithEvents ComboOpeTimeUnit As System.Windows.Forms.ComboBox
End Class
