<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Control2321Logic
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
        Me.ComboAndOr = New System.Windows.Forms.ComboBox()
        Me.LabelCH = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        Me.ComboAndOr.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboAndOr.Location = New System.Drawing.Point(0, 0)
        Me.ComboAndOr.Size = New System.Drawing.Size(60, 20)
        Me.LabelCH.AutoSize = True
        Me.LabelCH.Location = New System.Drawing.Point(66, 4)
        '
        'Control2321Logic
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ComboAndOr)
        Me.Controls.Add(Me.LabelCH)
        Me.Name = "Control2321Logic"
        Me.Size = New System.Drawing.Size(384, 20)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ComboAndOr As System.Windows.Forms.ComboBox
    Friend WithEvents LabelCH As System.Windows.Forms.Label
End Class
