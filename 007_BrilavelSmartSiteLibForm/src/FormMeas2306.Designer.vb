<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMeas2306
    Inherits Brilavel.SmartSite.LibForm.FormBaseMeas2

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Lab_FilterMsg = New System.Windows.Forms.Label()
        Me.Combo_Filter = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Control2306MeasTab8 = New Brilavel.SmartSite.LibForm.Control2306MeasTab()
        Me.Control2306MeasTab7 = New Brilavel.SmartSite.LibForm.Control2306MeasTab()
        Me.Control2306MeasTab6 = New Brilavel.SmartSite.LibForm.Control2306MeasTab()
        Me.Control2306MeasTab5 = New Brilavel.SmartSite.LibForm.Control2306MeasTab()
        Me.Control2306MeasTab4 = New Brilavel.SmartSite.LibForm.Control2306MeasTab()
        Me.Control2306MeasTab3 = New Brilavel.SmartSite.LibForm.Control2306MeasTab()
        Me.Control2306MeasTab2 = New Brilavel.SmartSite.LibForm.Control2306MeasTab()
        Me.Control2306MeasTab1 = New Brilavel.SmartSite.LibForm.Control2306MeasTab()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Lab_FilterMsg)
        Me.Panel1.Controls.Add(Me.Combo_Filter)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Control2306MeasTab8)
        Me.Panel1.Controls.Add(Me.Control2306MeasTab7)
        Me.Panel1.Controls.Add(Me.Control2306MeasTab6)
        Me.Panel1.Controls.Add(Me.Control2306MeasTab5)
        Me.Panel1.Controls.Add(Me.Control2306MeasTab4)
        Me.Panel1.Controls.Add(Me.Control2306MeasTab3)
        Me.Panel1.Controls.Add(Me.Control2306MeasTab2)
        Me.Panel1.Controls.Add(Me.Control2306MeasTab1)
        Me.Panel1.Location = New System.Drawing.Point(25, 109)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(535, 415)
        Me.Panel1.TabIndex = 11
        '
        'Lab_FilterMsg
        '
        Me.Lab_FilterMsg.ForeColor = System.Drawing.Color.Blue
        Me.Lab_FilterMsg.Location = New System.Drawing.Point(170, 2)
        Me.Lab_FilterMsg.Name = "Lab_FilterMsg"
        Me.Lab_FilterMsg.Size = New System.Drawing.Size(359, 34)
        Me.Lab_FilterMsg.TabIndex = 10
        Me.Lab_FilterMsg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Combo_Filter
        '
        Me.Combo_Filter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo_Filter.FormattingEnabled = True
        Me.Combo_Filter.Items.AddRange(New Object() {"OFF", "60Hz", "50Hz", "10Hz"})
        Me.Combo_Filter.Location = New System.Drawing.Point(94, 12)
        Me.Combo_Filter.Name = "Combo_Filter"
        Me.Combo_Filter.Size = New System.Drawing.Size(70, 20)
        Me.Combo_Filter.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(83, 12)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "ディジタルフィルタ"
        '
        'Control2306MeasTab8
        '
        Me.Control2306MeasTab8.Location = New System.Drawing.Point(268, 318)
        Me.Control2306MeasTab8.Name = "Control2306MeasTab8"
        Me.Control2306MeasTab8.Size = New System.Drawing.Size(262, 88)
        Me.Control2306MeasTab8.TabIndex = 9
        Me.Control2306MeasTab8.Used = False
        Me.Control2306MeasTab8.UsedEnabled = True
        '
        'Control2306MeasTab7
        '
        Me.Control2306MeasTab7.Location = New System.Drawing.Point(268, 225)
        Me.Control2306MeasTab7.Name = "Control2306MeasTab7"
        Me.Control2306MeasTab7.Size = New System.Drawing.Size(262, 88)
        Me.Control2306MeasTab7.TabIndex = 8
        Me.Control2306MeasTab7.Used = False
        Me.Control2306MeasTab7.UsedEnabled = True
        '
        'Control2306MeasTab6
        '
        Me.Control2306MeasTab6.Location = New System.Drawing.Point(268, 131)
        Me.Control2306MeasTab6.Name = "Control2306MeasTab6"
        Me.Control2306MeasTab6.Size = New System.Drawing.Size(262, 88)
        Me.Control2306MeasTab6.TabIndex = 7
        Me.Control2306MeasTab6.Used = False
        Me.Control2306MeasTab6.UsedEnabled = True
        '
        'Control2306MeasTab5
        '
        Me.Control2306MeasTab5.Location = New System.Drawing.Point(268, 38)
        Me.Control2306MeasTab5.Name = "Control2306MeasTab5"
        Me.Control2306MeasTab5.Size = New System.Drawing.Size(262, 88)
        Me.Control2306MeasTab5.TabIndex = 6
        Me.Control2306MeasTab5.Used = False
        Me.Control2306MeasTab5.UsedEnabled = True
        '
        'Control2306MeasTab4
        '
        Me.Control2306MeasTab4.Location = New System.Drawing.Point(3, 318)
        Me.Control2306MeasTab4.Name = "Control2306MeasTab4"
        Me.Control2306MeasTab4.Size = New System.Drawing.Size(262, 88)
        Me.Control2306MeasTab4.TabIndex = 5
        Me.Control2306MeasTab4.Used = False
        Me.Control2306MeasTab4.UsedEnabled = True
        '
        'Control2306MeasTab3
        '
        Me.Control2306MeasTab3.Location = New System.Drawing.Point(3, 224)
        Me.Control2306MeasTab3.Name = "Control2306MeasTab3"
        Me.Control2306MeasTab3.Size = New System.Drawing.Size(262, 88)
        Me.Control2306MeasTab3.TabIndex = 4
        Me.Control2306MeasTab3.Used = False
        Me.Control2306MeasTab3.UsedEnabled = True
        '
        'Control2306MeasTab2
        '
        Me.Control2306MeasTab2.Location = New System.Drawing.Point(3, 131)
        Me.Control2306MeasTab2.Name = "Control2306MeasTab2"
        Me.Control2306MeasTab2.Size = New System.Drawing.Size(262, 88)
        Me.Control2306MeasTab2.TabIndex = 3
        Me.Control2306MeasTab2.Used = False
        Me.Control2306MeasTab2.UsedEnabled = True
        '
        'Control2306MeasTab1
        '
        Me.Control2306MeasTab1.Location = New System.Drawing.Point(3, 38)
        Me.Control2306MeasTab1.Name = "Control2306MeasTab1"
        Me.Control2306MeasTab1.Size = New System.Drawing.Size(262, 88)
        Me.Control2306MeasTab1.TabIndex = 2
        Me.Control2306MeasTab1.Used = False
        Me.Control2306MeasTab1.UsedEnabled = True
        '
        'FormMeas2306
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 582)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "FormMeas2306"
        Me.Text = "FormMeas2306"
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Control2306MeasTab1 As Control2306MeasTab
    Friend WithEvents Control2306MeasTab8 As Control2306MeasTab
    Friend WithEvents Control2306MeasTab7 As Control2306MeasTab
    Friend WithEvents Control2306MeasTab6 As Control2306MeasTab
    Friend WithEvents Control2306MeasTab5 As Control2306MeasTab
    Friend WithEvents Control2306MeasTab4 As Control2306MeasTab
    Friend WithEvents Control2306MeasTab3 As Control2306MeasTab
    Friend WithEvents Control2306MeasTab2 As Control2306MeasTab
    Friend WithEvents Combo_Filter As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Lab_FilterMsg As System.Windows.Forms.Label
End Class
