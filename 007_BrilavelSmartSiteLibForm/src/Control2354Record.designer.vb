<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Control2354Record
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
        Me.GroupMemory = New System.Windows.Forms.GroupBox
        Me.RadioStop = New System.Windows.Forms.RadioButton
        Me.RadioOverWrite = New System.Windows.Forms.RadioButton
        Me.GroupCsvSave = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.CheckCsvSave = New System.Windows.Forms.CheckBox
        Me.GroupAlarmDataArea = New System.Windows.Forms.GroupBox
        Me.LabelAlarmDataRange = New System.Windows.Forms.Label
        Me.NumericUpDownAlarmAreaRate = New System.Windows.Forms.NumericUpDown
        Me.LabelAlarmDataArea = New System.Windows.Forms.Label
        Me.GroupMemory.SuspendLayout()
        Me.GroupCsvSave.SuspendLayout()
        Me.GroupAlarmDataArea.SuspendLayout()
        CType(Me.NumericUpDownAlarmAreaRate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupMemory
        '
        Me.GroupMemory.Controls.Add(Me.RadioStop)
        Me.GroupMemory.Controls.Add(Me.RadioOverWrite)
        Me.GroupMemory.Location = New System.Drawing.Point(0, 0)
        Me.GroupMemory.Name = "GroupMemory"
        Me.GroupMemory.Size = New System.Drawing.Size(441, 45)
        Me.GroupMemory.TabIndex = 0
        Me.GroupMemory.TabStop = False
        Me.GroupMemory.Text = "CFの空き容量が足りなくなったときの動作"
        '
        'RadioStop
        '
        Me.RadioStop.AutoSize = True
        Me.RadioStop.Location = New System.Drawing.Point(225, 20)
        Me.RadioStop.Name = "RadioStop"
        Me.RadioStop.Size = New System.Drawing.Size(80, 16)
        Me.RadioStop.TabIndex = 1
        Me.RadioStop.TabStop = True
        Me.RadioStop.Text = "記録を停止"
        Me.RadioStop.UseVisualStyleBackColor = True
        '
        'RadioOverWrite
        '
        Me.RadioOverWrite.AutoSize = True
        Me.RadioOverWrite.Location = New System.Drawing.Point(18, 20)
        Me.RadioOverWrite.Name = "RadioOverWrite"
        Me.RadioOverWrite.Size = New System.Drawing.Size(177, 16)
        Me.RadioOverWrite.TabIndex = 0
        Me.RadioOverWrite.TabStop = True
        Me.RadioOverWrite.Text = "記録を継続(古いファイルを削除)"
        Me.RadioOverWrite.UseVisualStyleBackColor = True
        '
        'GroupCsvSave
        '
        Me.GroupCsvSave.Controls.Add(Me.Label1)
        Me.GroupCsvSave.Controls.Add(Me.CheckCsvSave)
        Me.GroupCsvSave.Location = New System.Drawing.Point(0, 51)
        Me.GroupCsvSave.Name = "GroupCsvSave"
        Me.GroupCsvSave.Size = New System.Drawing.Size(441, 49)
        Me.GroupCsvSave.TabIndex = 1
        Me.GroupCsvSave.TabStop = False
        Me.GroupCsvSave.Text = "CF内のファイル形式"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(178, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(235, 24)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "※バイナリファイルは常に作成されます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "※2343のデータはCSVファイルに保存されません。"
        '
        'CheckCsvSave
        '
        Me.CheckCsvSave.AutoSize = True
        Me.CheckCsvSave.Location = New System.Drawing.Point(18, 18)
        Me.CheckCsvSave.Name = "CheckCsvSave"
        Me.CheckCsvSave.Size = New System.Drawing.Size(133, 16)
        Me.CheckCsvSave.TabIndex = 0
        Me.CheckCsvSave.Text = "CSVファイルを作成する"
        Me.CheckCsvSave.UseVisualStyleBackColor = True
        '
        'GroupAlarmDataArea
        '
        Me.GroupAlarmDataArea.Controls.Add(Me.LabelAlarmDataRange)
        Me.GroupAlarmDataArea.Controls.Add(Me.NumericUpDownAlarmAreaRate)
        Me.GroupAlarmDataArea.Controls.Add(Me.LabelAlarmDataArea)
        Me.GroupAlarmDataArea.Location = New System.Drawing.Point(0, 106)
        Me.GroupAlarmDataArea.Name = "GroupAlarmDataArea"
        Me.GroupAlarmDataArea.Size = New System.Drawing.Size(441, 45)
        Me.GroupAlarmDataArea.TabIndex = 2
        Me.GroupAlarmDataArea.TabStop = False
        Me.GroupAlarmDataArea.Text = "CF内のアラームデータ（波形データを含む）保存領域"
        '
        'LabelAlarmDataRange
        '
        Me.LabelAlarmDataRange.AutoSize = True
        Me.LabelAlarmDataRange.Location = New System.Drawing.Point(289, 20)
        Me.LabelAlarmDataRange.Name = "LabelAlarmDataRange"
        Me.LabelAlarmDataRange.Size = New System.Drawing.Size(51, 12)
        Me.LabelAlarmDataRange.TabIndex = 2
        Me.LabelAlarmDataRange.Text = "(0 - 100)"
        Me.LabelAlarmDataRange.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NumericUpDownAlarmAreaRate
        '
        Me.NumericUpDownAlarmAreaRate.Location = New System.Drawing.Point(225, 17)
        Me.NumericUpDownAlarmAreaRate.Name = "NumericUpDownAlarmAreaRate"
        Me.NumericUpDownAlarmAreaRate.Size = New System.Drawing.Size(58, 19)
        Me.NumericUpDownAlarmAreaRate.TabIndex = 1
        '
        'LabelAlarmDataArea
        '
        Me.LabelAlarmDataArea.AutoSize = True
        Me.LabelAlarmDataArea.Location = New System.Drawing.Point(18, 20)
        Me.LabelAlarmDataArea.Name = "LabelAlarmDataArea"
        Me.LabelAlarmDataArea.Size = New System.Drawing.Size(132, 12)
        Me.LabelAlarmDataArea.TabIndex = 0
        Me.LabelAlarmDataArea.Text = "アラームデータ保存領域(%)"
        '
        'Control2354Record
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.GroupAlarmDataArea)
        Me.Controls.Add(Me.GroupCsvSave)
        Me.Controls.Add(Me.GroupMemory)
        Me.Name = "Control2354Record"
        Me.Size = New System.Drawing.Size(444, 158)
        Me.GroupMemory.ResumeLayout(False)
        Me.GroupMemory.PerformLayout()
        Me.GroupCsvSave.ResumeLayout(False)
        Me.GroupCsvSave.PerformLayout()
        Me.GroupAlarmDataArea.ResumeLayout(False)
        Me.GroupAlarmDataArea.PerformLayout()
        CType(Me.NumericUpDownAlarmAreaRate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupMemory As System.Windows.Forms.GroupBox
    Friend WithEvents RadioOverWrite As System.Windows.Forms.RadioButton
    Friend WithEvents RadioStop As System.Windows.Forms.RadioButton
    Friend WithEvents GroupCsvSave As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LabelAlarmDataArea As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownAlarmAreaRate As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelAlarmDataRange As System.Windows.Forms.Label
    Public WithEvents CheckCsvSave As System.Windows.Forms.CheckBox
    Public WithEvents GroupAlarmDataArea As System.Windows.Forms.GroupBox

End Class
