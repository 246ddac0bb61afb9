<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class DialogAlarmSetting
    Inherits System.Windows.Forms.Form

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

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.NumReAlarmInterval = New System.Windows.Forms.NumericUpDown()
        Me.CheckReAlarm = New System.Windows.Forms.CheckBox()
        Me.MeasSound = New SmartSiteUtility.ControlSound()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.LabelEvenIf = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.NumComErrorFilterWidth = New System.Windows.Forms.NumericUpDown()
        Me.ComSound = New SmartSiteUtility.ControlSound()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.LabelTime24 = New System.Windows.Forms.Label()
        Me.LabelNoAlarm = New System.Windows.Forms.Label()
        Me.ControlTimeSpan6 = New Brilavel.SmartSite.Lib.ControlTimeSpan()
        Me.ControlTimeSpan7 = New Brilavel.SmartSite.Lib.ControlTimeSpan()
        Me.ControlTimeSpan8 = New Brilavel.SmartSite.Lib.ControlTimeSpan()
        Me.ControlTimeSpan9 = New Brilavel.SmartSite.Lib.ControlTimeSpan()
        Me.ControlTimeSpan10 = New Brilavel.SmartSite.Lib.ControlTimeSpan()
        Me.ControlTimeSpan5 = New Brilavel.SmartSite.Lib.ControlTimeSpan()
        Me.ControlTimeSpan4 = New Brilavel.SmartSite.Lib.ControlTimeSpan()
        Me.ControlTimeSpan3 = New Brilavel.SmartSite.Lib.ControlTimeSpan()
        Me.ControlTimeSpan2 = New Brilavel.SmartSite.Lib.ControlTimeSpan()
        Me.ControlTimeSpan1 = New Brilavel.SmartSite.Lib.ControlTimeSpan()
        Me.CheckAutoRecognized = New System.Windows.Forms.CheckBox()
        Me.CheckPopupList = New System.Windows.Forms.CheckBox()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.NumReAlarmInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.NumComErrorFilterWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonOK
        '
        Me.ButtonOK.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ButtonOK.Location = New System.Drawing.Point(328, 301)
        Me.ButtonOK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(106, 29)
        Me.ButtonOK.TabIndex = 2
        Me.ButtonOK.Text = "OK"
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(441, 301)
        Me.ButtonCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(106, 29)
        Me.ButtonCancel.TabIndex = 0
        Me.ButtonCancel.Text = "キャンセル"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(14, 12)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(542, 258)
        Me.TabControl1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.TabPage1.Controls.Add(Me.CheckReAlarm)
        Me.TabPage1.Controls.Add(Me.MeasSound)
        Me.TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.TabPage1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabPage1.Size = New System.Drawing.Size(534, 230)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "測定データ"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.NumReAlarmInterval)
        Me.Panel1.Enabled = False
        Me.Panel1.Location = New System.Drawing.Point(26, 182)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(484, 41)
        Me.Panel1.TabIndex = 8
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(281, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(115, 15)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "分    (範囲: 1～1440)"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(13, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(205, 30)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "再度アラームを発生するまでの時間" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "だよ"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NumReAlarmInterval
        '
        Me.NumReAlarmInterval.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NumReAlarmInterval.Location = New System.Drawing.Point(220, 9)
        Me.NumReAlarmInterval.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.NumReAlarmInterval.Maximum = New Decimal(New Integer() {1440, 0, 0, 0})
        Me.NumReAlarmInterval.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumReAlarmInterval.Name = "NumReAlarmInterval"
        Me.NumReAlarmInterval.Size = New System.Drawing.Size(57, 23)
        Me.NumReAlarmInterval.TabIndex = 2
        Me.NumReAlarmInterval.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumReAlarmInterval.Value = New Decimal(New Integer() {30, 0, 0, 0})
        '
        'CheckReAlarm
        '
        Me.CheckReAlarm.AutoSize = True
        Me.CheckReAlarm.Location = New System.Drawing.Point(17, 147)
        Me.CheckReAlarm.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CheckReAlarm.Name = "CheckReAlarm"
        Me.CheckReAlarm.Size = New System.Drawing.Size(461, 19)
        Me.CheckReAlarm.TabIndex = 1
        Me.CheckReAlarm.Text = "確認後、一定時間経過してもアラームが解除されない場合、再度アラームを発生する"
        Me.CheckReAlarm.UseVisualStyleBackColor = True
        '
        'MeasSound
        '
        Me.MeasSound.CheckBoxText = "アラーム発生時に音を鳴らす"
        Me.MeasSound.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MeasSound.Location = New System.Drawing.Point(17, 8)
        Me.MeasSound.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MeasSound.Name = "MeasSound"
        Me.MeasSound.Size = New System.Drawing.Size(411, 139)
        Me.MeasSound.SoundEnabled = True
        Me.MeasSound.SoundFile = ""
        Me.MeasSound.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.LabelEvenIf)
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.NumComErrorFilterWidth)
        Me.TabPage2.Controls.Add(Me.ComSound)
        Me.TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.TabPage2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabPage2.Size = New System.Drawing.Size(534, 230)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "通信"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'LabelEvenIf
        '
        Me.LabelEvenIf.AutoSize = True
        Me.LabelEvenIf.Location = New System.Drawing.Point(42, 8)
        Me.LabelEvenIf.Name = "LabelEvenIf"
        Me.LabelEvenIf.Size = New System.Drawing.Size(107, 15)
        Me.LabelEvenIf.TabIndex = 13
        Me.LabelEvenIf.Text = "Even if it passes for"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(350, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(114, 15)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "(分の範囲: 1～1440)"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(105, 30)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(325, 15)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "分以上経過しても、通信が復帰しない場合に通信エラーとする"
        '
        'NumComErrorFilterWidth
        '
        Me.NumComErrorFilterWidth.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NumComErrorFilterWidth.Location = New System.Drawing.Point(44, 28)
        Me.NumComErrorFilterWidth.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.NumComErrorFilterWidth.Maximum = New Decimal(New Integer() {1440, 0, 0, 0})
        Me.NumComErrorFilterWidth.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumComErrorFilterWidth.Name = "NumComErrorFilterWidth"
        Me.NumComErrorFilterWidth.Size = New System.Drawing.Size(57, 23)
        Me.NumComErrorFilterWidth.TabIndex = 0
        Me.NumComErrorFilterWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumComErrorFilterWidth.Value = New Decimal(New Integer() {30, 0, 0, 0})
        '
        'ComSound
        '
        Me.ComSound.CheckBoxText = "アラーム発生時に音を鳴らす"
        Me.ComSound.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComSound.Location = New System.Drawing.Point(44, 75)
        Me.ComSound.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ComSound.Name = "ComSound"
        Me.ComSound.Size = New System.Drawing.Size(411, 139)
        Me.ComSound.SoundEnabled = True
        Me.ComSound.SoundFile = ""
        Me.ComSound.TabIndex = 1
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.LabelTime24)
        Me.TabPage3.Controls.Add(Me.LabelNoAlarm)
        Me.TabPage3.Controls.Add(Me.ControlTimeSpan6)
        Me.TabPage3.Controls.Add(Me.ControlTimeSpan7)
        Me.TabPage3.Controls.Add(Me.ControlTimeSpan8)
        Me.TabPage3.Controls.Add(Me.ControlTimeSpan9)
        Me.TabPage3.Controls.Add(Me.ControlTimeSpan10)
        Me.TabPage3.Controls.Add(Me.ControlTimeSpan5)
        Me.TabPage3.Controls.Add(Me.ControlTimeSpan4)
        Me.TabPage3.Controls.Add(Me.ControlTimeSpan3)
        Me.TabPage3.Controls.Add(Me.ControlTimeSpan2)
        Me.TabPage3.Controls.Add(Me.ControlTimeSpan1)
        Me.TabPage3.Location = New System.Drawing.Point(4, 24)
        Me.TabPage3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabPage3.Size = New System.Drawing.Size(534, 230)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "マスク時間帯"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'LabelTime24
        '
        Me.LabelTime24.AutoSize = True
        Me.LabelTime24.Location = New System.Drawing.Point(341, 15)
        Me.LabelTime24.Name = "LabelTime24"
        Me.LabelTime24.Size = New System.Drawing.Size(45, 15)
        Me.LabelTime24.TabIndex = 11
        Me.LabelTime24.Text = "ここにも"
        '
        'LabelNoAlarm
        '
        Me.LabelNoAlarm.AutoSize = True
        Me.LabelNoAlarm.Location = New System.Drawing.Point(33, 15)
        Me.LabelNoAlarm.Name = "LabelNoAlarm"
        Me.LabelNoAlarm.Size = New System.Drawing.Size(81, 15)
        Me.LabelNoAlarm.TabIndex = 5
        Me.LabelNoAlarm.Text = "ここにlabelある"
        '
        'ControlTimeSpan6
        '
        Me.ControlTimeSpan6.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControlTimeSpan6.Location = New System.Drawing.Point(294, 64)
        Me.ControlTimeSpan6.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ControlTimeSpan6.Name = "ControlTimeSpan6"
        Me.ControlTimeSpan6.Size = New System.Drawing.Size(203, 26)
        Me.ControlTimeSpan6.TabIndex = 10
        '
        'ControlTimeSpan7
        '
        Me.ControlTimeSpan7.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControlTimeSpan7.Location = New System.Drawing.Point(294, 98)
        Me.ControlTimeSpan7.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ControlTimeSpan7.Name = "ControlTimeSpan7"
        Me.ControlTimeSpan7.Size = New System.Drawing.Size(203, 26)
        Me.ControlTimeSpan7.TabIndex = 9
        '
        'ControlTimeSpan8
        '
        Me.ControlTimeSpan8.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControlTimeSpan8.Location = New System.Drawing.Point(294, 132)
        Me.ControlTimeSpan8.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ControlTimeSpan8.Name = "ControlTimeSpan8"
        Me.ControlTimeSpan8.Size = New System.Drawing.Size(203, 26)
        Me.ControlTimeSpan8.TabIndex = 8
        '
        'ControlTimeSpan9
        '
        Me.ControlTimeSpan9.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControlTimeSpan9.Location = New System.Drawing.Point(294, 166)
        Me.ControlTimeSpan9.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ControlTimeSpan9.Name = "ControlTimeSpan9"
        Me.ControlTimeSpan9.Size = New System.Drawing.Size(203, 26)
        Me.ControlTimeSpan9.TabIndex = 7
        '
        'ControlTimeSpan10
        '
        Me.ControlTimeSpan10.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControlTimeSpan10.Location = New System.Drawing.Point(294, 199)
        Me.ControlTimeSpan10.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ControlTimeSpan10.Name = "ControlTimeSpan10"
        Me.ControlTimeSpan10.Size = New System.Drawing.Size(203, 26)
        Me.ControlTimeSpan10.TabIndex = 6
        '
        'ControlTimeSpan5
        '
        Me.ControlTimeSpan5.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControlTimeSpan5.Location = New System.Drawing.Point(35, 199)
        Me.ControlTimeSpan5.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ControlTimeSpan5.Name = "ControlTimeSpan5"
        Me.ControlTimeSpan5.Size = New System.Drawing.Size(203, 26)
        Me.ControlTimeSpan5.TabIndex = 4
        '
        'ControlTimeSpan4
        '
        Me.ControlTimeSpan4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControlTimeSpan4.Location = New System.Drawing.Point(35, 166)
        Me.ControlTimeSpan4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ControlTimeSpan4.Name = "ControlTimeSpan4"
        Me.ControlTimeSpan4.Size = New System.Drawing.Size(203, 26)
        Me.ControlTimeSpan4.TabIndex = 3
        '
        'ControlTimeSpan3
        '
        Me.ControlTimeSpan3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControlTimeSpan3.Location = New System.Drawing.Point(35, 132)
        Me.ControlTimeSpan3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ControlTimeSpan3.Name = "ControlTimeSpan3"
        Me.ControlTimeSpan3.Size = New System.Drawing.Size(203, 26)
        Me.ControlTimeSpan3.TabIndex = 2
        '
        'ControlTimeSpan2
        '
        Me.ControlTimeSpan2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControlTimeSpan2.Location = New System.Drawing.Point(35, 98)
        Me.ControlTimeSpan2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ControlTimeSpan2.Name = "ControlTimeSpan2"
        Me.ControlTimeSpan2.Size = New System.Drawing.Size(203, 26)
        Me.ControlTimeSpan2.TabIndex = 1
        '
        'ControlTimeSpan1
        '
        Me.ControlTimeSpan1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControlTimeSpan1.Location = New System.Drawing.Point(35, 64)
        Me.ControlTimeSpan1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ControlTimeSpan1.Name = "ControlTimeSpan1"
        Me.ControlTimeSpan1.Size = New System.Drawing.Size(203, 26)
        Me.ControlTimeSpan1.TabIndex = 0
        '
        'CheckAutoRecognized
        '
        Me.CheckAutoRecognized.AutoSize = True
        Me.CheckAutoRecognized.Location = New System.Drawing.Point(14, 275)
        Me.CheckAutoRecognized.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CheckAutoRecognized.Name = "CheckAutoRecognized"
        Me.CheckAutoRecognized.Size = New System.Drawing.Size(281, 19)
        Me.CheckAutoRecognized.TabIndex = 3
        Me.CheckAutoRecognized.Text = "アラームが解除されたとき、自動的に確認済にする"
        Me.CheckAutoRecognized.UseVisualStyleBackColor = True
        '
        'CheckPopupList
        '
        Me.CheckPopupList.AutoSize = True
        Me.CheckPopupList.Location = New System.Drawing.Point(14, 306)
        Me.CheckPopupList.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CheckPopupList.Name = "CheckPopupList"
        Me.CheckPopupList.Size = New System.Drawing.Size(229, 19)
        Me.CheckPopupList.TabIndex = 3
        Me.CheckPopupList.Text = "アラーム発生時に、ポップアップ表示する"
        Me.CheckPopupList.UseVisualStyleBackColor = True
        '
        'DialogAlarmSetting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(569, 339)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.CheckAutoRecognized)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.CheckPopupList)
        Me.Controls.Add(Me.TabControl1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogAlarmSetting"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "アラーム動作の設定"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.NumReAlarmInterval, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.NumComErrorFilterWidth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents MeasSound As ControlSound
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents CheckAutoRecognized As System.Windows.Forms.CheckBox
    Friend WithEvents CheckPopupList As System.Windows.Forms.CheckBox
    Friend WithEvents CheckReAlarm As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents NumReAlarmInterval As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents NumComErrorFilterWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents ComSound As ControlSound
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LabelEvenIf As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents LabelTime24 As System.Windows.Forms.Label
    Friend WithEvents ControlTimeSpan6 As Brilavel.SmartSite.Lib.ControlTimeSpan
    Friend WithEvents ControlTimeSpan7 As Brilavel.SmartSite.Lib.ControlTimeSpan
    Friend WithEvents ControlTimeSpan8 As Brilavel.SmartSite.Lib.ControlTimeSpan
    Friend WithEvents ControlTimeSpan9 As Brilavel.SmartSite.Lib.ControlTimeSpan
    Friend WithEvents ControlTimeSpan10 As Brilavel.SmartSite.Lib.ControlTimeSpan
    Friend WithEvents LabelNoAlarm As System.Windows.Forms.Label
    Friend WithEvents ControlTimeSpan5 As Brilavel.SmartSite.Lib.ControlTimeSpan
    Friend WithEvents ControlTimeSpan4 As Brilavel.SmartSite.Lib.ControlTimeSpan
    Friend WithEvents ControlTimeSpan3 As Brilavel.SmartSite.Lib.ControlTimeSpan
    Friend WithEvents ControlTimeSpan2 As Brilavel.SmartSite.Lib.ControlTimeSpan
    Friend WithEvents ControlTimeSpan1 As Brilavel.SmartSite.Lib.ControlTimeSpan
End Class
