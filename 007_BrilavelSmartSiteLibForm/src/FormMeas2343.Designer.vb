<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMeas2343
    Inherits Brilavel.SmartSite.LibForm.FormBaseMeas2

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.LabelDelete = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.ButTest = New System.Windows.Forms.Button
        Me.cboTypeSetting = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Control2343Op = New Brilavel.SmartSite.LibForm.Control2343OptionMeasTab
        Me.Control2343Mel = New Brilavel.SmartSite.LibForm.Control2343MelsecMeasTab
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.LabelDelete)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.ButTest)
        Me.Panel1.Controls.Add(Me.cboTypeSetting)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Control2343Op)
        Me.Panel1.Controls.Add(Me.Control2343Mel)
        Me.Panel1.Location = New System.Drawing.Point(24, 109)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(535, 415)
        Me.Panel1.TabIndex = 11
        '
        'LabelDelete
        '
        Me.LabelDelete.AutoSize = True
        Me.LabelDelete.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelDelete.Location = New System.Drawing.Point(10, 394)
        Me.LabelDelete.Name = "LabelDelete"
        Me.LabelDelete.Size = New System.Drawing.Size(289, 11)
        Me.LabelDelete.TabIndex = 11
        Me.LabelDelete.Text = "When you delete a line, select a line and push the Delete key."
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(79, 394)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(238, 12)
        Me.Label2.TabIndex = 10
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(12, 389)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(59, 23)
        Me.Button1.TabIndex = 9
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'ButTest
        '
        Me.ButTest.AutoSize = True
        Me.ButTest.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButTest.ForeColor = System.Drawing.Color.Blue
        Me.ButTest.Location = New System.Drawing.Point(330, 389)
        Me.ButTest.Name = "ButTest"
        Me.ButTest.Size = New System.Drawing.Size(200, 23)
        Me.ButTest.TabIndex = 8
        Me.ButTest.Text = "設定送信後の通信確認"
        Me.ButTest.UseVisualStyleBackColor = True
        '
        'cboTypeSetting
        '
        Me.cboTypeSetting.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTypeSetting.FormattingEnabled = True
        Me.cboTypeSetting.Items.AddRange(New Object() {"MELSEC", "任意機器"})
        Me.cboTypeSetting.Location = New System.Drawing.Point(81, 11)
        Me.cboTypeSetting.Name = "cboTypeSetting"
        Me.cboTypeSetting.Size = New System.Drawing.Size(130, 20)
        Me.cboTypeSetting.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 30)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "機種設定"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Control2343Op
        '
        Me.Control2343Op.Location = New System.Drawing.Point(0, 0)
        Me.Control2343Op.Name = "Control2343Op"
        Me.Control2343Op.Size = New System.Drawing.Size(533, 388)
        Me.Control2343Op.TabIndex = 4
        '
        'Control2343Mel
        '
        Me.Control2343Mel.Location = New System.Drawing.Point(0, 35)
        Me.Control2343Mel.Name = "Control2343Mel"
        Me.Control2343Mel.Size = New System.Drawing.Size(535, 372)
        Me.Control2343Mel.TabIndex = 7
        '
        'FormMeas2343
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 582)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "FormMeas2343"
        Me.Text = "FormMeas2343"
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Control2343Op As Brilavel.SmartSite.LibForm.Control2343OptionMeasTab
    Friend WithEvents cboTypeSetting As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Control2343Mel As Brilavel.SmartSite.LibForm.Control2343MelsecMeasTab
    Friend WithEvents ButTest As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LabelDelete As System.Windows.Forms.Label
End Class
