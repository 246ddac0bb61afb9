<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMeas2321
    Inherits FormBaseMeas2

    'Form は Dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ButtonCH2 = New System.Windows.Forms.Button()
        Me.ButtonCH1 = New System.Windows.Forms.Button()
        Me.ButtonALL = New System.Windows.Forms.Button()
        Me.TabTrig2 = New System.Windows.Forms.TabPage()
        Me.Control2321TriggerTab2 = New Control2321TriggerTab()
        Me.TabTrig1 = New System.Windows.Forms.TabPage()
        Me.Control2321TriggerTab1 = New Control2321TriggerTab()
        Me.Control2321MeasCH1 = New Control2321MeasCH()
        Me.Control2321MeasCH2 = New Control2321MeasCH()
        Me.Control2321Record1 = New Control2321Record()
        Me.Control2321Record2 = New Control2321Record()
        Me.TabCompValue1 = New System.Windows.Forms.TabPage()
        Me.Control2321CompValue1 = New Control2321CompValue()
        Me.TabCompValue2 = New System.Windows.Forms.TabPage()
        Me.Control2321CompValue2 = New Control2321CompValue()
        Me.TabCompArea1 = New System.Windows.Forms.TabPage()
        Me.TabCompArea2 = New System.Windows.Forms.TabPage()
        Me.Control2321CompArea1 = New Control2321CompArea()
        Me.Control2321CompArea2 = New Control2321CompArea()
        Me.GroComment.SuspendLayout()
        Me.TabSet.SuspendLayout()
        Me.TabMeasure.SuspendLayout()
        Me.TabRecord.SuspendLayout()
        Me.GroRecMode.SuspendLayout()
        Me.GroInterval.SuspendLayout()
        Me.TabPcAlarm.SuspendLayout()
        Me.TabCH.SuspendLayout()
        Me.TabIntAlarm.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabTrig2.SuspendLayout()
        Me.TabTrig1.SuspendLayout()
        Me.TabCompValue1.SuspendLayout()
        Me.TabCompValue2.SuspendLayout()
        Me.TabCompArea1.SuspendLayout()
        Me.TabCompArea2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButCancel
        '
        Me.ButCancel.Location = New System.Drawing.Point(317, 658)
        '
        'ButOK
        '
        Me.ButOK.Location = New System.Drawing.Point(165, 658)
        '
        'TabSet
        '
        Me.TabSet.Controls.Add(Me.TabTrig1)
        Me.TabSet.Controls.Add(Me.TabTrig2)
        Me.TabSet.Controls.Add(Me.TabCompValue1)
        Me.TabSet.Controls.Add(Me.TabCompValue2)
        Me.TabSet.Controls.Add(Me.TabCompArea1)
        Me.TabSet.Controls.Add(Me.TabCompArea2)
        Me.TabSet.Size = New System.Drawing.Size(543, 560)
        Me.TabSet.Controls.SetChildIndex(Me.TabCompArea2, 0)
        Me.TabSet.Controls.SetChildIndex(Me.TabCompArea1, 0)
        Me.TabSet.Controls.SetChildIndex(Me.TabCompValue2, 0)
        Me.TabSet.Controls.SetChildIndex(Me.TabCompValue1, 0)
        Me.TabSet.Controls.SetChildIndex(Me.TabTrig2, 0)
        Me.TabSet.Controls.SetChildIndex(Me.TabTrig1, 0)
        Me.TabSet.Controls.SetChildIndex(Me.TabPcAlarm, 0)
        Me.TabSet.Controls.SetChildIndex(Me.TabIntAlarm, 0)
        Me.TabSet.Controls.SetChildIndex(Me.TabRecord, 0)
        Me.TabSet.Controls.SetChildIndex(Me.TabCH, 0)
        Me.TabSet.Controls.SetChildIndex(Me.TabMeasure, 0)
        '
        'TabMeasure
        '
        Me.TabMeasure.Controls.Add(Me.Control2321MeasCH2)
        Me.TabMeasure.Controls.Add(Me.Control2321MeasCH1)
        Me.TabMeasure.Size = New System.Drawing.Size(535, 535)
        '
        'TabRecord
        '
        Me.TabRecord.Controls.Add(Me.Control2321Record2)
        Me.TabRecord.Controls.Add(Me.Control2321Record1)
        Me.TabRecord.Size = New System.Drawing.Size(535, 535)
        Me.TabRecord.Controls.SetChildIndex(Me.Control2321Record1, 0)
        Me.TabRecord.Controls.SetChildIndex(Me.GroInterval, 0)
        Me.TabRecord.Controls.SetChildIndex(Me.GroRecMode, 0)
        Me.TabRecord.Controls.SetChildIndex(Me.Control2321Record2, 0)
        '
        'TabPcAlarm
        '
        Me.TabPcAlarm.Size = New System.Drawing.Size(535, 535)
        '
        'TabCH
        '
        Me.TabCH.Size = New System.Drawing.Size(535, 535)
        '
        'ListViewPcAlarm
        '
        Me.ListViewPcAlarm.Size = New System.Drawing.Size(520, 314)
        '
        'TabIntAlarm
        '
        Me.TabIntAlarm.Size = New System.Drawing.Size(535, 535)
        '
        'ComALJudge
        '
        Me.ComALJudge.Location = New System.Drawing.Point(263, 501)
        '
        'LabelPcAlarm3
        '
        Me.LabelPcAlarm3.Location = New System.Drawing.Point(66, 504)
        '
        'LabelClient
        '
        Me.LabelClient.Location = New System.Drawing.Point(57, 658)
        '
        'SetListView
        '
        Me.SetListView.Size = New System.Drawing.Size(520, 289)
        '
        'GroupBox1
        '
        Me.GroupBox1.AutoSize = True
        Me.GroupBox1.Controls.Add(Me.ButtonCH2)
        Me.GroupBox1.Controls.Add(Me.ButtonCH1)
        Me.GroupBox1.Controls.Add(Me.ButtonALL)
        Me.GroupBox1.Location = New System.Drawing.Point(570, 109)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(62, 268)
        Me.GroupBox1.TabIndex = 101
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "トリガ"
        '
        'ButtonCH2
        '
        Me.ButtonCH2.Location = New System.Drawing.Point(6, 180)
        Me.ButtonCH2.Name = "ButtonCH2"
        Me.ButtonCH2.Size = New System.Drawing.Size(50, 70)
        Me.ButtonCH2.TabIndex = 2
        Me.ButtonCH2.Tag = "2"
        Me.ButtonCH2.Text = "CH2"
        Me.ButtonCH2.UseVisualStyleBackColor = True
        '
        'ButtonCH1
        '
        Me.ButtonCH1.Location = New System.Drawing.Point(5, 100)
        Me.ButtonCH1.Name = "ButtonCH1"
        Me.ButtonCH1.Size = New System.Drawing.Size(50, 70)
        Me.ButtonCH1.TabIndex = 1
        Me.ButtonCH1.Tag = "1"
        Me.ButtonCH1.Text = "CH1"
        Me.ButtonCH1.UseVisualStyleBackColor = True
        '
        'ButtonALL
        '
        Me.ButtonALL.Location = New System.Drawing.Point(5, 20)
        Me.ButtonALL.Name = "ButtonALL"
        Me.ButtonALL.Size = New System.Drawing.Size(50, 70)
        Me.ButtonALL.TabIndex = 0
        Me.ButtonALL.Tag = "0"
        Me.ButtonALL.Text = "ALL"
        Me.ButtonALL.UseVisualStyleBackColor = True
        '
        'TabTrig2
        '
        Me.TabTrig2.Controls.Add(Me.Control2321TriggerTab2)
        Me.TabTrig2.Location = New System.Drawing.Point(4, 21)
        Me.TabTrig2.Name = "TabTrig2"
        Me.TabTrig2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabTrig2.Size = New System.Drawing.Size(535, 535)
        Me.TabTrig2.TabIndex = 6
        Me.TabTrig2.Text = "TabTrig2"
        Me.TabTrig2.UseVisualStyleBackColor = True
        '
        'Control2321TriggerTab2
        '
        Me.Control2321TriggerTab2.Location = New System.Drawing.Point(0, 0)
        Me.Control2321TriggerTab2.Margin = New System.Windows.Forms.Padding(0)
        Me.Control2321TriggerTab2.Name = "Control2321TriggerTab2"
        Me.Control2321TriggerTab2.Size = New System.Drawing.Size(535, 535)
        Me.Control2321TriggerTab2.TabIndex = 0
        '
        'TabTrig1
        '
        Me.TabTrig1.Controls.Add(Me.Control2321TriggerTab1)
        Me.TabTrig1.Location = New System.Drawing.Point(4, 21)
        Me.TabTrig1.Name = "TabTrig1"
        Me.TabTrig1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabTrig1.Size = New System.Drawing.Size(535, 535)
        Me.TabTrig1.TabIndex = 7
        Me.TabTrig1.Text = "TabTrig1"
        Me.TabTrig1.UseVisualStyleBackColor = True
        '
        'Control2321TriggerTab1
        '
        Me.Control2321TriggerTab1.Location = New System.Drawing.Point(0, 0)
        Me.Control2321TriggerTab1.Margin = New System.Windows.Forms.Padding(0)
        Me.Control2321TriggerTab1.Name = "Control2321TriggerTab1"
        Me.Control2321TriggerTab1.Size = New System.Drawing.Size(535, 535)
        Me.Control2321TriggerTab1.TabIndex = 1
        '
        'Control2321MeasCH1
        '
        Me.Control2321MeasCH1.Location = New System.Drawing.Point(7, 3)
        Me.Control2321MeasCH1.Name = "Control2321MeasCH1"
        Me.Control2321MeasCH1.Size = New System.Drawing.Size(520, 254)
        Me.Control2321MeasCH1.TabIndex = 0
        Me.Control2321MeasCH1.Tag = "0"
        '
        'Control2321MeasCH2
        '
        Me.Control2321MeasCH2.Location = New System.Drawing.Point(7, 272)
        Me.Control2321MeasCH2.Name = "Control2321MeasCH2"
        Me.Control2321MeasCH2.Size = New System.Drawing.Size(520, 254)
        Me.Control2321MeasCH2.TabIndex = 1
        Me.Control2321MeasCH2.Tag = "1"
        '
        'Control2321Record1
        '
        Me.Control2321Record1.Location = New System.Drawing.Point(9, 138)
        Me.Control2321Record1.Name = "Control2321Record1"
        Me.Control2321Record1.Size = New System.Drawing.Size(521, 123)
        Me.Control2321Record1.TabIndex = 2
        '
        'Control2321Record2
        '
        Me.Control2321Record2.Location = New System.Drawing.Point(9, 276)
        Me.Control2321Record2.Name = "Control2321Record2"
        Me.Control2321Record2.Size = New System.Drawing.Size(521, 123)
        Me.Control2321Record2.TabIndex = 3
        '
        'TabCompValue1
        '
        Me.TabCompValue1.Controls.Add(Me.Control2321CompValue1)
        Me.TabCompValue1.Location = New System.Drawing.Point(4, 21)
        Me.TabCompValue1.Name = "TabCompValue1"
        Me.TabCompValue1.Size = New System.Drawing.Size(535, 535)
        Me.TabCompValue1.TabIndex = 8
        Me.TabCompValue1.Text = "TabAreaValue1"
        Me.TabCompValue1.UseVisualStyleBackColor = True
        '
        'Control2321CompValue1
        '
        Me.Control2321CompValue1.Location = New System.Drawing.Point(0, 0)
        Me.Control2321CompValue1.Name = "Control2321CompValue1"
        Me.Control2321CompValue1.Size = New System.Drawing.Size(535, 535)
        Me.Control2321CompValue1.TabIndex = 0
        '
        'TabCompValue2
        '
        Me.TabCompValue2.Controls.Add(Me.Control2321CompValue2)
        Me.TabCompValue2.Location = New System.Drawing.Point(4, 21)
        Me.TabCompValue2.Name = "TabCompValue2"
        Me.TabCompValue2.Size = New System.Drawing.Size(535, 535)
        Me.TabCompValue2.TabIndex = 9
        Me.TabCompValue2.Text = "TabAreaValue2"
        Me.TabCompValue2.UseVisualStyleBackColor = True
        '
        'Control2321CompValue2
        '
        Me.Control2321CompValue2.Location = New System.Drawing.Point(0, 0)
        Me.Control2321CompValue2.Name = "Control2321CompValue2"
        Me.Control2321CompValue2.Size = New System.Drawing.Size(535, 535)
        Me.Control2321CompValue2.TabIndex = 0
        '
        'TabCompArea1
        '
        Me.TabCompArea1.Controls.Add(Me.Control2321CompArea1)
        Me.TabCompArea1.Location = New System.Drawing.Point(4, 21)
        Me.TabCompArea1.Name = "TabCompArea1"
        Me.TabCompArea1.Size = New System.Drawing.Size(535, 535)
        Me.TabCompArea1.TabIndex = 10
        Me.TabCompArea1.Text = "TabCompArea1"
        Me.TabCompArea1.UseVisualStyleBackColor = True
        '
        'TabCompArea2
        '
        Me.TabCompArea2.Controls.Add(Me.Control2321CompArea2)
        Me.TabCompArea2.Location = New System.Drawing.Point(4, 21)
        Me.TabCompArea2.Name = "TabCompArea2"
        Me.TabCompArea2.Size = New System.Drawing.Size(535, 535)
        Me.TabCompArea2.TabIndex = 11
        Me.TabCompArea2.Text = "TabCompArea2"
        Me.TabCompArea2.UseVisualStyleBackColor = True
        '
        'Control2321CompArea1
        '
        Me.Control2321CompArea1.Location = New System.Drawing.Point(0, 0)
        Me.Control2321CompArea1.Name = "Control2321CompArea1"
        Me.Control2321CompArea1.Size = New System.Drawing.Size(535, 535)
        Me.Control2321CompArea1.TabIndex = 0
        '
        'Control2321CompArea2
        '
        Me.Control2321CompArea2.Location = New System.Drawing.Point(0, 0)
        Me.Control2321CompArea2.Name = "Control2321CompArea2"
        Me.Control2321CompArea2.Size = New System.Drawing.Size(535, 535)
        Me.Control2321CompArea2.TabIndex = 0
        '
        'FormMeas2321
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(642, 702)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "FormMeas2321"
        Me.Text = "FormMeas2321"
        Me.Controls.SetChildIndex(Me.LabelClient, 0)
        Me.Controls.SetChildIndex(Me.LabModule, 0)
        Me.Controls.SetChildIndex(Me.LabModuleID, 0)
        Me.Controls.SetChildIndex(Me.ComModuleID, 0)
        Me.Controls.SetChildIndex(Me.GroComment, 0)
        Me.Controls.SetChildIndex(Me.ButOK, 0)
        Me.Controls.SetChildIndex(Me.ButCancel, 0)
        Me.Controls.SetChildIndex(Me.TabSet, 0)
        Me.Controls.SetChildIndex(Me.LabelVersion, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.GroComment.ResumeLayout(False)
        Me.GroComment.PerformLayout()
        Me.TabSet.ResumeLayout(False)
        Me.TabMeasure.ResumeLayout(False)
        Me.TabRecord.ResumeLayout(False)
        Me.GroRecMode.ResumeLayout(False)
        Me.GroInterval.ResumeLayout(False)
        Me.TabPcAlarm.ResumeLayout(False)
        Me.TabPcAlarm.PerformLayout()
        Me.TabCH.ResumeLayout(False)
        Me.TabIntAlarm.ResumeLayout(False)
        Me.TabIntAlarm.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.TabTrig2.ResumeLayout(False)
        Me.TabTrig1.ResumeLayout(False)
        Me.TabCompValue1.ResumeLayout(False)
        Me.TabCompValue2.ResumeLayout(False)
        Me.TabCompArea1.ResumeLayout(False)
        Me.TabCompArea2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TabTrig2 As System.Windows.Forms.TabPage
    Friend WithEvents TabTrig1 As System.Windows.Forms.TabPage
    Friend WithEvents Control2321TriggerTab2 As Control2321TriggerTab
    Friend WithEvents ButtonALL As System.Windows.Forms.Button
    Friend WithEvents ButtonCH2 As System.Windows.Forms.Button
    Friend WithEvents ButtonCH1 As System.Windows.Forms.Button
    Friend WithEvents Control2321TriggerTab1 As Control2321TriggerTab
    Friend WithEvents Control2321MeasCH1 As Control2321MeasCH
    Friend WithEvents Control2321MeasCH2 As Control2321MeasCH
    Friend WithEvents Control2321Record1 As Control2321Record
    Friend WithEvents Control2321Record2 As Control2321Record
    Friend WithEvents TabCompValue1 As System.Windows.Forms.TabPage
    Friend WithEvents Control2321CompValue1 As Control2321CompValue
    Friend WithEvents TabCompValue2 As System.Windows.Forms.TabPage
    Friend WithEvents Control2321CompValue2 As Control2321CompValue
    Friend WithEvents TabCompArea1 As System.Windows.Forms.TabPage
    Friend WithEvents TabCompArea2 As System.Windows.Forms.TabPage
    Friend WithEvents Control2321CompArea1 As Control2321CompArea
    Friend WithEvents Control2321CompArea2 As Control2321CompArea
End Class
