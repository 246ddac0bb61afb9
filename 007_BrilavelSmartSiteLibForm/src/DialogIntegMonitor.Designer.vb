<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogIntegMonitor
    Inherits System.Windows.Forms.Form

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
        Me.LabelMember = New System.Windows.Forms.Label()
        Me.GroupReset = New System.Windows.Forms.GroupBox()
        Me.ComboMode = New System.Windows.Forms.ComboBox()
        Me.LabelMax1 = New System.Windows.Forms.Label()
        Me.TextMax1 = New System.Windows.Forms.TextBox()
        Me.LabelMax2 = New System.Windows.Forms.Label()
        Me.TextMax2 = New System.Windows.Forms.TextBox()
        Me.DateResetTime = New System.Windows.Forms.DateTimePicker()
        Me.CheckRecUse = New System.Windows.Forms.CheckBox()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.GroupReset.SuspendLayout()
        Me.SuspendLayout()
        Me.LabelMember.AutoSize = True
        Me.LabelMember.Location = New System.Drawing.Point(12, 12)
        '
        'GroupReset
        '
        Me.GroupReset.Controls.Add(Me.ComboMode)
        Me.GroupReset.Controls.Add(Me.LabelMax1)
        Me.GroupReset.Controls.Add(Me.TextMax1)
        Me.GroupReset.Controls.Add(Me.LabelMax2)
        Me.GroupReset.Controls.Add(Me.TextMax2)
        Me.GroupReset.Controls.Add(Me.DateResetTime)
        Me.GroupReset.Location = New System.Drawing.Point(12, 34)
        Me.GroupReset.Size = New System.Drawing.Size(360, 120)
        Me.GroupReset.Text = "リセット"
        Me.ComboMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboMode.Location = New System.Drawing.Point(10, 20)
        Me.ComboMode.Size = New System.Drawing.Size(220, 20)
        Me.LabelMax1.AutoSize = True
        Me.LabelMax1.Location = New System.Drawing.Point(10, 54)
        Me.TextMax1.Location = New System.Drawing.Point(150, 50)
        Me.TextMax1.Size = New System.Drawing.Size(100, 19)
        Me.LabelMax2.AutoSize = True
        Me.LabelMax2.Location = New System.Drawing.Point(10, 80)
        Me.TextMax2.Location = New System.Drawing.Point(150, 76)
        Me.TextMax2.Size = New System.Drawing.Size(100, 19)
        Me.DateResetTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.DateResetTime.ShowUpDown = True
        Me.DateResetTime.Location = New System.Drawing.Point(150, 50)
        Me.DateResetTime.Size = New System.Drawing.Size(100, 19)
        Me.CheckRecUse.AutoSize = True
        Me.CheckRecUse.Location = New System.Drawing.Point(12, 162)
        '
        'OK_Button / Cancel_Button
        '
        Me.OK_Button.Location = New System.Drawing.Point(216, 190)
        Me.OK_Button.Size = New System.Drawing.Size(75, 23)
        Me.OK_Button.Text = "OK"
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(297, 190)
        Me.Cancel_Button.Size = New System.Drawing.Size(75, 23)
        Me.Cancel_Button.Text = "キャンセル"
        '
        'DialogIntegMonitor
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(384, 225)
        Me.Controls.Add(Me.LabelMember)
        Me.Controls.Add(Me.GroupReset)
        Me.Controls.Add(Me.CheckRecUse)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.Cancel_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogIntegMonitor"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.GroupReset.ResumeLayout(False)
        Me.GroupReset.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelMember As System.Windows.Forms.Label
    Friend WithEvents GroupReset As System.Windows.Forms.GroupBox
    Friend WithEvents ComboMode As System.Windows.Forms.ComboBox
    Friend WithEvents LabelMax1 As System.Windows.Forms.Label
    Friend WithEvents TextMax1 As System.Windows.Forms.TextBox
    Friend WithEvents LabelMax2 As System.Windows.Forms.Label
    Friend WithEvents TextMax2 As System.Windows.Forms.TextBox
    Friend WithEvents DateResetTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents CheckRecUse As System.Windows.Forms.CheckBox
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
End Class
