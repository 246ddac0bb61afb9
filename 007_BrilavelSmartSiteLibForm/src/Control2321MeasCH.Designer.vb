<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Control2321MeasCH
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides Dispose to clean up the component list.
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupMode = New System.Windows.Forms.GroupBox
        Me.RadioComp = New System.Windows.Forms.RadioButton
        Me.RadioNormal = New System.Windows.Forms.RadioButton
        Me.GroupSampling = New System.Windows.Forms.GroupBox
        Me.ComboSampling = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupMemory = New System.Windows.Forms.GroupBox
        Me.UcPostTrigger = New Brilavel.SmartSite.LibForm.Control2321Point
        Me.UcPreTrigger = New Brilavel.SmartSite.LibForm.Control2321Point
        Me.LabelSecond = New System.Windows.Forms.Label
        Me.NumRecordLength = New System.Windows.Forms.NumericUpDown
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.ComboMemoryDIV = New System.Windows.Forms.ComboBox
        Me.GroupAnalog = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.ComboFilter = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.ComboRange = New System.Windows.Forms.ComboBox
        Me.CheckUse = New System.Windows.Forms.CheckBox
        Me.GroupBox1.SuspendLayout()
        Me.GroupMode.SuspendLayout()
        Me.GroupSampling.SuspendLayout()
        Me.GroupMemory.SuspendLayout()
        CType(Me.NumRecordLength, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupAnalog.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupMode)
        Me.GroupBox1.Controls.Add(Me.GroupSampling)
        Me.GroupBox1.Controls.Add(Me.GroupMemory)
        Me.GroupBox1.Controls.Add(Me.GroupAnalog)
        Me.GroupBox1.Controls.Add(Me.CheckUse)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(520, 253)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "."
        '
        'GroupMode
        '
        Me.GroupMode.Controls.Add(Me.RadioComp)
        Me.GroupMode.Controls.Add(Me.RadioNormal)
        Me.GroupMode.Location = New System.Drawing.Point(135, 18)
        Me.GroupMode.Name = "GroupMode"
        Me.GroupMode.Size = New System.Drawing.Size(379, 42)
        Me.GroupMode.TabIndex = 4
        Me.GroupMode.TabStop = False
        Me.GroupMode.Text = "モード設定"
        '
        'RadioComp
        '
        Me.RadioComp.AutoSize = True
        Me.RadioComp.Location = New System.Drawing.Point(218, 15)
        Me.RadioComp.Name = "RadioComp"
        Me.RadioComp.Size = New System.Drawing.Size(107, 16)
        Me.RadioComp.TabIndex = 1
        Me.RadioComp.TabStop = True
        Me.RadioComp.Text = "波形判定モード"
        Me.RadioComp.UseVisualStyleBackColor = True
        '
        'RadioNormal
        '
        Me.RadioNormal.AutoSize = True
        Me.RadioNormal.Location = New System.Drawing.Point(61, 15)
        Me.RadioNormal.Name = "RadioNormal"
        Me.RadioNormal.Size = New System.Drawing.Size(107, 16)
        Me.RadioNormal.TabIndex = 0
        Me.RadioNormal.TabStop = True
        Me.RadioNormal.Text = "波形取得モード"
        Me.RadioNormal.UseVisualStyleBackColor = True
        '
        'GroupSampling
        '
        Me.GroupSampling.Controls.Add(Me.ComboSampling)
        Me.GroupSampling.Controls.Add(Me.Label2)
        Me.GroupSampling.Location = New System.Drawing.Point(7, 114)
        Me.GroupSampling.Name = "GroupSampling"
        Me.GroupSampling.Size = New System.Drawing.Size(507, 42)
        Me.GroupSampling.TabIndex = 3
        Me.GroupSampling.TabStop = False
        Me.GroupSampling.Text = "サンプリング設定"
        '
        'ComboSampling
        '
        Me.ComboSampling.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboSampling.FormattingEnabled = True
        Me.ComboSampling.Location = New System.Drawing.Point(128, 14)
        Me.ComboSampling.Name = "ComboSampling"
        Me.ComboSampling.Size = New System.Drawing.Size(115, 20)
        Me.ComboSampling.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(29, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(95, 20)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "測定サンプリング"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupMemory
        '
        Me.GroupMemory.Controls.Add(Me.UcPostTrigger)
        Me.GroupMemory.Controls.Add(Me.UcPreTrigger)
        Me.GroupMemory.Controls.Add(Me.LabelSecond)
        Me.GroupMemory.Controls.Add(Me.NumRecordLength)
        Me.GroupMemory.Controls.Add(Me.Label4)
        Me.GroupMemory.Controls.Add(Me.Label6)
        Me.GroupMemory.Controls.Add(Me.ComboMemoryDIV)
        Me.GroupMemory.Location = New System.Drawing.Point(7, 162)
        Me.GroupMemory.Name = "GroupMemory"
        Me.GroupMemory.Size = New System.Drawing.Size(507, 78)
        Me.GroupMemory.TabIndex = 2
        Me.GroupMemory.TabStop = False
        Me.GroupMemory.Text = "メモリ設定"
        '
        'UcPostTrigger
        '
        Me.UcPostTrigger.Location = New System.Drawing.Point(263, 48)
        Me.UcPostTrigger.Name = "UcPostTrigger"
        Me.UcPostTrigger.Size = New System.Drawing.Size(200, 20)
        Me.UcPostTrigger.TabIndex = 9
        '
        'UcPreTrigger
        '
        Me.UcPreTrigger.Location = New System.Drawing.Point(44, 48)
        Me.UcPreTrigger.Name = "UcPreTrigger"
        Me.UcPreTrigger.Size = New System.Drawing.Size(200, 20)
        Me.UcPreTrigger.TabIndex = 8
        '
        'LabelSecond
        '
        Me.LabelSecond.AutoSize = True
        Me.LabelSecond.Location = New System.Drawing.Point(422, 19)
        Me.LabelSecond.Name = "LabelSecond"
        Me.LabelSecond.Size = New System.Drawing.Size(53, 12)
        Me.LabelSecond.TabIndex = 7
        Me.LabelSecond.Text = "データ長"
        Me.LabelSecond.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NumRecordLength
        '
        Me.NumRecordLength.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.NumRecordLength.Increment = New Decimal(New Integer() {100, 0, 0, 0})
        Me.NumRecordLength.Location = New System.Drawing.Point(346, 17)
        Me.NumRecordLength.Maximum = New Decimal(New Integer() {32000, 0, 0, 0})
        Me.NumRecordLength.Minimum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.NumRecordLength.Name = "NumRecordLength"
        Me.NumRecordLength.Size = New System.Drawing.Size(70, 21)
        Me.NumRecordLength.TabIndex = 6
        Me.NumRecordLength.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumRecordLength.Value = New Decimal(New Integer() {32000, 0, 0, 0})
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(266, 13)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(74, 25)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "データ長"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(31, 13)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(93, 25)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "メモリ分割数"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboMemoryDIV
        '
        Me.ComboMemoryDIV.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboMemoryDIV.FormattingEnabled = True
        Me.ComboMemoryDIV.Location = New System.Drawing.Point(128, 16)
        Me.ComboMemoryDIV.Name = "ComboMemoryDIV"
        Me.ComboMemoryDIV.Size = New System.Drawing.Size(115, 20)
        Me.ComboMemoryDIV.TabIndex = 0
        '
        'GroupAnalog
        '
        Me.GroupAnalog.Controls.Add(Me.Label3)
        Me.GroupAnalog.Controls.Add(Me.ComboFilter)
        Me.GroupAnalog.Controls.Add(Me.Label1)
        Me.GroupAnalog.Controls.Add(Me.ComboRange)
        Me.GroupAnalog.Location = New System.Drawing.Point(7, 66)
        Me.GroupAnalog.Name = "GroupAnalog"
        Me.GroupAnalog.Size = New System.Drawing.Size(507, 42)
        Me.GroupAnalog.TabIndex = 1
        Me.GroupAnalog.TabStop = False
        Me.GroupAnalog.Text = "アナログ設定"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(249, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(91, 26)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "ローパスフィルタ"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboFilter
        '
        Me.ComboFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboFilter.FormattingEnabled = True
        Me.ComboFilter.Location = New System.Drawing.Point(346, 14)
        Me.ComboFilter.Name = "ComboFilter"
        Me.ComboFilter.Size = New System.Drawing.Size(115, 20)
        Me.ComboFilter.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(27, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(97, 19)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "測定レンジ"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboRange
        '
        Me.ComboRange.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboRange.FormattingEnabled = True
        Me.ComboRange.Location = New System.Drawing.Point(128, 14)
        Me.ComboRange.Name = "ComboRange"
        Me.ComboRange.Size = New System.Drawing.Size(115, 20)
        Me.ComboRange.TabIndex = 0
        '
        'CheckUse
        '
        Me.CheckUse.AutoSize = True
        Me.CheckUse.Location = New System.Drawing.Point(36, 35)
        Me.CheckUse.Name = "CheckUse"
        Me.CheckUse.Size = New System.Drawing.Size(72, 16)
        Me.CheckUse.TabIndex = 0
        Me.CheckUse.Text = "使用する"
        Me.CheckUse.UseVisualStyleBackColor = True
        '
        'Control2321MeasCH
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "Control2321MeasCH"
        Me.Size = New System.Drawing.Size(520, 253)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupMode.ResumeLayout(False)
        Me.GroupMode.PerformLayout()
        Me.GroupSampling.ResumeLayout(False)
        Me.GroupMemory.ResumeLayout(False)
        Me.GroupMemory.PerformLayout()
        CType(Me.NumRecordLength, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupAnalog.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents CheckUse As System.Windows.Forms.CheckBox
    Friend WithEvents GroupAnalog As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboRange As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboFilter As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboSampling As System.Windows.Forms.ComboBox
    Friend WithEvents GroupMemory As System.Windows.Forms.GroupBox
    Friend WithEvents LabelSecond As System.Windows.Forms.Label
    Friend WithEvents NumRecordLength As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ComboMemoryDIV As System.Windows.Forms.ComboBox
    Friend WithEvents GroupSampling As System.Windows.Forms.GroupBox
    Friend WithEvents UcPostTrigger As Brilavel.SmartSite.LibForm.Control2321Point
    Friend WithEvents UcPreTrigger As Brilavel.SmartSite.LibForm.Control2321Point
    Friend WithEvents GroupMode As System.Windows.Forms.GroupBox
    Friend WithEvents RadioComp As System.Windows.Forms.RadioButton
    Friend WithEvents RadioNormal As System.Windows.Forms.RadioButton

End Class
