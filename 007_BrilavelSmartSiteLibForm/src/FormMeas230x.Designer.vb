<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMeas230x
    Inherits FormBaseMeas2

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Control230xMeasTab2 As Brilavel.SmartSite.LibForm.Control230xMeasTab
    Friend WithEvents Control230xMeasTab1 As Brilavel.SmartSite.LibForm.Control230xMeasTab
    Friend WithEvents Label2304 As System.Windows.Forms.Label
    Private WithEvents ButtonMonitor As System.Windows.Forms.Button
    Private WithEvents ButtonClear As System.Windows.Forms.Button
    Friend WithEvents Lab_HeatTime As System.Windows.Forms.Label
    Friend WithEvents Check_preHeat As System.Windows.Forms.CheckBox
    Friend WithEvents Combo_HeatTime As System.Windows.Forms.ComboBox
    Friend WithEvents Lab_preHeat As System.Windows.Forms.Label
    Friend WithEvents Lab_preheat2 As System.Windows.Forms.Label
    Friend WithEvents Panel_Preheat As System.Windows.Forms.Panel
    Friend WithEvents GroupEdge As System.Windows.Forms.GroupBox
    Friend WithEvents RadioHi2Lo As System.Windows.Forms.RadioButton
    Friend WithEvents RadioLo2Hi As System.Windows.Forms.RadioButton

    '注意: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel_Preheat = New System.Windows.Forms.Panel()
        Me.Check_preHeat = New System.Windows.Forms.CheckBox()
        Me.Lab_preheat2 = New System.Windows.Forms.Label()
        Me.Lab_HeatTime = New System.Windows.Forms.Label()
        Me.Lab_preHeat = New System.Windows.Forms.Label()
        Me.Combo_HeatTime = New System.Windows.Forms.ComboBox()
        Me.ButtonClear = New System.Windows.Forms.Button()
        Me.ButtonMonitor = New System.Windows.Forms.Button()
        Me.Label2304 = New System.Windows.Forms.Label()
        Me.Control230xMeasTab2 = New Brilavel.SmartSite.LibForm.Control230xMeasTab()
        Me.Control230xMeasTab1 = New Brilavel.SmartSite.LibForm.Control230xMeasTab()
        Me.GroupEdge = New System.Windows.Forms.GroupBox()
        Me.RadioLo2Hi = New System.Windows.Forms.RadioButton()
        Me.RadioHi2Lo = New System.Windows.Forms.RadioButton()
        Me.GroComment.SuspendLayout()
        Me.TabSet.SuspendLayout()
        Me.TabRecord.SuspendLayout()
        Me.GroRecMode.SuspendLayout()
        Me.GroInterval.SuspendLayout()
        Me.TabPcAlarm.SuspendLayout()
        Me.TabCH.SuspendLayout()
        Me.TabIntAlarm.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel_Preheat.SuspendLayout()
        Me.GroupEdge.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.GroupEdge)
        Me.Panel1.Controls.Add(Me.Panel_Preheat)
        Me.Panel1.Controls.Add(Me.ButtonClear)
        Me.Panel1.Controls.Add(Me.ButtonMonitor)
        Me.Panel1.Controls.Add(Me.Label2304)
        Me.Panel1.Controls.Add(Me.Control230xMeasTab2)
        Me.Panel1.Controls.Add(Me.Control230xMeasTab1)
        Me.Panel1.Location = New System.Drawing.Point(25, 109)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(535, 415)
        Me.Panel1.TabIndex = 9
        '
        'Panel_Preheat
        '
        Me.Panel_Preheat.Controls.Add(Me.Check_preHeat)
        Me.Panel_Preheat.Controls.Add(Me.Lab_preheat2)
        Me.Panel_Preheat.Controls.Add(Me.Lab_HeatTime)
        Me.Panel_Preheat.Controls.Add(Me.Lab_preHeat)
        Me.Panel_Preheat.Controls.Add(Me.Combo_HeatTime)
        Me.Panel_Preheat.Location = New System.Drawing.Point(11, 178)
        Me.Panel_Preheat.Name = "Panel_Preheat"
        Me.Panel_Preheat.Size = New System.Drawing.Size(512, 112)
        Me.Panel_Preheat.TabIndex = 2
        Me.Panel_Preheat.Visible = False
        '
        'Check_preHeat
        '
        Me.Check_preHeat.AutoSize = True
        Me.Check_preHeat.Location = New System.Drawing.Point(38, 6)
        Me.Check_preHeat.Name = "Check_preHeat"
        Me.Check_preHeat.Size = New System.Drawing.Size(144, 16)
        Me.Check_preHeat.TabIndex = 129
        Me.Check_preHeat.Text = "プレヒート機能を使用する"
        Me.Check_preHeat.UseVisualStyleBackColor = True
        '
        'Lab_preheat2
        '
        Me.Lab_preheat2.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Lab_preheat2.Location = New System.Drawing.Point(36, 80)
        Me.Lab_preheat2.Name = "Lab_preheat2"
        Me.Lab_preheat2.Size = New System.Drawing.Size(452, 25)
        Me.Lab_preheat2.TabIndex = 133
        Me.Lab_preheat2.Text = "プレヒート機能はファームウェアのバージョンが2.37以上の場合に限り使用可能です。"
        '
        'Lab_HeatTime
        '
        Me.Lab_HeatTime.AutoSize = True
        Me.Lab_HeatTime.Enabled = False
        Me.Lab_HeatTime.Location = New System.Drawing.Point(81, 27)
        Me.Lab_HeatTime.Name = "Lab_HeatTime"
        Me.Lab_HeatTime.Size = New System.Drawing.Size(73, 12)
        Me.Lab_HeatTime.TabIndex = 130
        Me.Lab_HeatTime.Text = "プレヒート時間"
        '
        'Lab_preHeat
        '
        Me.Lab_preHeat.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Lab_preHeat.Location = New System.Drawing.Point(36, 50)
        Me.Lab_preHeat.Name = "Lab_preHeat"
        Me.Lab_preHeat.Size = New System.Drawing.Size(452, 25)
        Me.Lab_preHeat.TabIndex = 132
        Me.Lab_preHeat.Text = "プレヒート機能を使用する場合には、アラーム端子出力機能は使用できなくなります。"
        '
        'Combo_HeatTime
        '
        Me.Combo_HeatTime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo_HeatTime.Enabled = False
        Me.Combo_HeatTime.FormattingEnabled = True
        Me.Combo_HeatTime.Location = New System.Drawing.Point(171, 24)
        Me.Combo_HeatTime.Name = "Combo_HeatTime"
        Me.Combo_HeatTime.Size = New System.Drawing.Size(121, 20)
        Me.Combo_HeatTime.TabIndex = 131
        '
        'ButtonClear
        '
        Me.ButtonClear.Location = New System.Drawing.Point(204, 308)
        Me.ButtonClear.Name = "ButtonClear"
        Me.ButtonClear.Size = New System.Drawing.Size(124, 26)
        Me.ButtonClear.TabIndex = 4
        Me.ButtonClear.Text = "パルスカウンタのクリア"
        Me.ButtonClear.UseVisualStyleBackColor = True
        '
        'ButtonMonitor
        '
        Me.ButtonMonitor.Location = New System.Drawing.Point(24, 308)
        Me.ButtonMonitor.Name = "ButtonMonitor"
        Me.ButtonMonitor.Size = New System.Drawing.Size(104, 26)
        Me.ButtonMonitor.TabIndex = 3
        Me.ButtonMonitor.Text = "モニター値の設定..."
        Me.ButtonMonitor.UseVisualStyleBackColor = True
        Me.ButtonMonitor.Visible = False
        '
        'Label2304
        '
        Me.Label2304.AutoSize = True
        Me.Label2304.Location = New System.Drawing.Point(22, 153)
        Me.Label2304.Name = "Label2304"
        Me.Label2304.Size = New System.Drawing.Size(38, 12)
        Me.Label2304.TabIndex = 2
        Me.Label2304.Text = "Label1"
        Me.Label2304.Visible = False
        '
        'Control230xMeasTab2
        '
        Me.Control230xMeasTab2.Location = New System.Drawing.Point(8, 83)
        Me.Control230xMeasTab2.Name = "Control230xMeasTab2"
        Me.Control230xMeasTab2.Size = New System.Drawing.Size(520, 52)
        Me.Control230xMeasTab2.TabIndex = 1
        Me.Control230xMeasTab2.Used = False
        Me.Control230xMeasTab2.UsedEnabled = True
        '
        'Control230xMeasTab1
        '
        Me.Control230xMeasTab1.Location = New System.Drawing.Point(8, 16)
        Me.Control230xMeasTab1.Name = "Control230xMeasTab1"
        Me.Control230xMeasTab1.Size = New System.Drawing.Size(520, 52)
        Me.Control230xMeasTab1.TabIndex = 0
        Me.Control230xMeasTab1.Used = False
        Me.Control230xMeasTab1.UsedEnabled = True
        '
        'GroupEdge
        '
        Me.GroupEdge.Controls.Add(Me.RadioHi2Lo)
        Me.GroupEdge.Controls.Add(Me.RadioLo2Hi)
        Me.GroupEdge.Location = New System.Drawing.Point(8, 345)
        Me.GroupEdge.Name = "GroupEdge"
        Me.GroupEdge.Size = New System.Drawing.Size(520, 52)
        Me.GroupEdge.TabIndex = 5
        Me.GroupEdge.TabStop = False
        Me.GroupEdge.Text = "パルスのカウント方法"
        Me.GroupEdge.Visible = False
        '
        'RadioLo2Hi
        '
        Me.RadioLo2Hi.AutoSize = True
        Me.RadioLo2Hi.Location = New System.Drawing.Point(16, 23)
        Me.RadioLo2Hi.Name = "RadioLo2Hi"
        Me.RadioLo2Hi.Size = New System.Drawing.Size(209, 16)
        Me.RadioLo2Hi.TabIndex = 0
        Me.RadioLo2Hi.TabStop = True
        Me.RadioLo2Hi.Text = "[LoからHi] / [短絡から開放] でカウント"
        Me.RadioLo2Hi.UseVisualStyleBackColor = True
        '
        'RadioHi2Lo
        '
        Me.RadioHi2Lo.AutoSize = True
        Me.RadioHi2Lo.Location = New System.Drawing.Point(266, 23)
        Me.RadioHi2Lo.Name = "RadioHi2Lo"
        Me.RadioHi2Lo.Size = New System.Drawing.Size(209, 16)
        Me.RadioHi2Lo.TabIndex = 1
        Me.RadioHi2Lo.TabStop = True
        Me.RadioHi2Lo.Text = "[HiからLo] / [開放から短絡] でカウント"
        Me.RadioHi2Lo.UseVisualStyleBackColor = True
        '
        'FormMeas230x
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 582)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "FormMeas230x"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Controls.SetChildIndex(Me.LabelClient, 0)
        Me.Controls.SetChildIndex(Me.LabModule, 0)
        Me.Controls.SetChildIndex(Me.LabModuleID, 0)
        Me.Controls.SetChildIndex(Me.ComModuleID, 0)
        Me.Controls.SetChildIndex(Me.GroComment, 0)
        Me.Controls.SetChildIndex(Me.ButOK, 0)
        Me.Controls.SetChildIndex(Me.ButCancel, 0)
        Me.Controls.SetChildIndex(Me.TabSet, 0)
        Me.Controls.SetChildIndex(Me.LabelVersion, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.GroComment.ResumeLayout(False)
        Me.GroComment.PerformLayout()
        Me.TabSet.ResumeLayout(False)
        Me.TabRecord.ResumeLayout(False)
        Me.GroRecMode.ResumeLayout(False)
        Me.GroInterval.ResumeLayout(False)
        Me.TabPcAlarm.ResumeLayout(False)
        Me.TabPcAlarm.PerformLayout()
        Me.TabCH.ResumeLayout(False)
        Me.TabIntAlarm.ResumeLayout(False)
        Me.TabIntAlarm.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel_Preheat.ResumeLayout(False)
        Me.Panel_Preheat.PerformLayout()
        Me.GroupEdge.ResumeLayout(False)
        Me.GroupEdge.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
