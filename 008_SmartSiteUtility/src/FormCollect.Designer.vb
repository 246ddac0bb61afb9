<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormCollect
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
        Me.R_Nothing = New System.Windows.Forms.RadioButton()
        Me.R_Interval = New System.Windows.Forms.RadioButton()
        Me.R_Time = New System.Windows.Forms.RadioButton()
        Me.Hour = New System.Windows.Forms.ComboBox()
        Me.L_hour = New System.Windows.Forms.Label()
        Me.Minute = New System.Windows.Forms.ComboBox()
        Me.L_minute = New System.Windows.Forms.Label()
        Me.Second = New System.Windows.Forms.ComboBox()
        Me.L_second = New System.Windows.Forms.Label()
        Me.Save = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CheckModuleCheck = New System.Windows.Forms.CheckBox()
        Me.R_CollectBlock = New System.Windows.Forms.RadioButton()
        Me.R_Collect = New System.Windows.Forms.RadioButton()
        Me.ButtonExtApp = New System.Windows.Forms.Button()
        Me.CheckNotDisp = New System.Windows.Forms.CheckBox()
        Me.LabelCancel = New System.Windows.Forms.Label()
        Me.Time = New SmartSiteUtility.ControlSetTime()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'R_Nothing
        '
        Me.R_Nothing.AutoSize = True
        Me.R_Nothing.Location = New System.Drawing.Point(12, 22)
        Me.R_Nothing.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.R_Nothing.Name = "R_Nothing"
        Me.R_Nothing.Size = New System.Drawing.Size(85, 19)
        Me.R_Nothing.TabIndex = 0
        Me.R_Nothing.Tag = "0"
        Me.R_Nothing.Text = "収集しない"
        Me.R_Nothing.UseVisualStyleBackColor = True
        '
        'R_Interval
        '
        Me.R_Interval.AutoSize = True
        Me.R_Interval.Location = New System.Drawing.Point(22, 128)
        Me.R_Interval.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.R_Interval.Name = "R_Interval"
        Me.R_Interval.Size = New System.Drawing.Size(193, 19)
        Me.R_Interval.TabIndex = 1
        Me.R_Interval.Tag = "1"
        Me.R_Interval.Text = "記録データを定期的に収集する"
        Me.R_Interval.UseVisualStyleBackColor = True
        '
        'R_Time
        '
        Me.R_Time.AutoSize = True
        Me.R_Time.Location = New System.Drawing.Point(22, 200)
        Me.R_Time.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.R_Time.Name = "R_Time"
        Me.R_Time.Size = New System.Drawing.Size(205, 19)
        Me.R_Time.TabIndex = 2
        Me.R_Time.Tag = "2"
        Me.R_Time.Text = "記録データを指定時刻に収集する"
        Me.R_Time.UseVisualStyleBackColor = True
        '
        'Hour
        '
        Me.Hour.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Hour.FormattingEnabled = True
        Me.Hour.Location = New System.Drawing.Point(47, 155)
        Me.Hour.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Hour.Name = "Hour"
        Me.Hour.Size = New System.Drawing.Size(54, 23)
        Me.Hour.TabIndex = 3
        '
        'L_hour
        '
        Me.L_hour.AutoSize = True
        Me.L_hour.Location = New System.Drawing.Point(104, 165)
        Me.L_hour.Name = "L_hour"
        Me.L_hour.Size = New System.Drawing.Size(31, 15)
        Me.L_hour.TabIndex = 4
        Me.L_hour.Text = "時間"
        '
        'Minute
        '
        Me.Minute.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Minute.FormattingEnabled = True
        Me.Minute.Location = New System.Drawing.Point(145, 155)
        Me.Minute.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Minute.Name = "Minute"
        Me.Minute.Size = New System.Drawing.Size(54, 23)
        Me.Minute.TabIndex = 4
        '
        'L_minute
        '
        Me.L_minute.AutoSize = True
        Me.L_minute.Location = New System.Drawing.Point(202, 165)
        Me.L_minute.Name = "L_minute"
        Me.L_minute.Size = New System.Drawing.Size(19, 15)
        Me.L_minute.TabIndex = 6
        Me.L_minute.Text = "分"
        '
        'Second
        '
        Me.Second.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Second.FormattingEnabled = True
        Me.Second.Location = New System.Drawing.Point(229, 155)
        Me.Second.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Second.Name = "Second"
        Me.Second.Size = New System.Drawing.Size(54, 23)
        Me.Second.TabIndex = 5
        '
        'L_second
        '
        Me.L_second.AutoSize = True
        Me.L_second.Location = New System.Drawing.Point(286, 165)
        Me.L_second.Name = "L_second"
        Me.L_second.Size = New System.Drawing.Size(55, 15)
        Me.L_second.TabIndex = 8
        Me.L_second.Text = "秒　ごと"
        '
        'Save
        '
        Me.Save.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Save.Location = New System.Drawing.Point(126, 415)
        Me.Save.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Save.Name = "Save"
        Me.Save.Size = New System.Drawing.Size(106, 29)
        Me.Save.TabIndex = 7
        Me.Save.Text = "設定"
        Me.Save.UseVisualStyleBackColor = True
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(239, 415)
        Me.Cancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(106, 29)
        Me.Cancel.TabIndex = 8
        Me.Cancel.Text = "キャンセル"
        Me.Cancel.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CheckModuleCheck)
        Me.GroupBox1.Controls.Add(Me.R_CollectBlock)
        Me.GroupBox1.Controls.Add(Me.R_Collect)
        Me.GroupBox1.Controls.Add(Me.R_Nothing)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 12)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(335, 108)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "データ収集"
        '
        'CheckModuleCheck
        '
        Me.CheckModuleCheck.AutoSize = True
        Me.CheckModuleCheck.Location = New System.Drawing.Point(90, 0)
        Me.CheckModuleCheck.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CheckModuleCheck.Name = "CheckModuleCheck"
        Me.CheckModuleCheck.Size = New System.Drawing.Size(254, 19)
        Me.CheckModuleCheck.TabIndex = 10
        Me.CheckModuleCheck.Text = "収集後、モジュール設定のチェックを行う"
        Me.CheckModuleCheck.UseVisualStyleBackColor = True
        Me.CheckModuleCheck.Visible = False
        '
        'R_CollectBlock
        '
        Me.R_CollectBlock.Location = New System.Drawing.Point(12, 76)
        Me.R_CollectBlock.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.R_CollectBlock.Name = "R_CollectBlock"
        Me.R_CollectBlock.Size = New System.Drawing.Size(318, 22)
        Me.R_CollectBlock.TabIndex = 2
        Me.R_CollectBlock.TabStop = True
        Me.R_CollectBlock.Text = "収集する (長期間のデータ向け。メモリブロック収集)"
        Me.R_CollectBlock.UseVisualStyleBackColor = True
        '
        'R_Collect
        '
        Me.R_Collect.Location = New System.Drawing.Point(12, 49)
        Me.R_Collect.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.R_Collect.Name = "R_Collect"
        Me.R_Collect.Size = New System.Drawing.Size(318, 22)
        Me.R_Collect.TabIndex = 1
        Me.R_Collect.TabStop = True
        Me.R_Collect.Text = "収集する (短期間のデータ向け。1時刻ずつの収集)"
        Me.R_Collect.UseVisualStyleBackColor = True
        '
        'ButtonExtApp
        '
        Me.ButtonExtApp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonExtApp.Location = New System.Drawing.Point(14, 415)
        Me.ButtonExtApp.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonExtApp.Name = "ButtonExtApp"
        Me.ButtonExtApp.Size = New System.Drawing.Size(89, 29)
        Me.ButtonExtApp.TabIndex = 10
        Me.ButtonExtApp.Text = "拡張機能..."
        Me.ButtonExtApp.UseVisualStyleBackColor = True
        Me.ButtonExtApp.Visible = False
        '
        'CheckNotDisp
        '
        Me.CheckNotDisp.AutoSize = True
        Me.CheckNotDisp.Location = New System.Drawing.Point(22, 332)
        Me.CheckNotDisp.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CheckNotDisp.Name = "CheckNotDisp"
        Me.CheckNotDisp.Size = New System.Drawing.Size(242, 19)
        Me.CheckNotDisp.TabIndex = 11
        Me.CheckNotDisp.Text = "データ収集中のウインドウを表示しない"
        Me.CheckNotDisp.UseVisualStyleBackColor = True
        '
        'LabelCancel
        '
        Me.LabelCancel.Location = New System.Drawing.Point(20, 356)
        Me.LabelCancel.Name = "LabelCancel"
        Me.LabelCancel.Size = New System.Drawing.Size(331, 55)
        Me.LabelCancel.TabIndex = 12
        Me.LabelCancel.Text = "収集の間隔が短い場合にチェックしてください" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ただし、収集のキャンセルができなくなります"
        '
        'Time
        '
        Me.Time.Location = New System.Drawing.Point(26, 222)
        Me.Time.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Time.Name = "Time"
        Me.Time.Size = New System.Drawing.Size(320, 102)
        Me.Time.TabIndex = 9
        '
        'FormCollect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(357, 459)
        Me.ControlBox = False
        Me.Controls.Add(Me.LabelCancel)
        Me.Controls.Add(Me.CheckNotDisp)
        Me.Controls.Add(Me.Time)
        Me.Controls.Add(Me.ButtonExtApp)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.Save)
        Me.Controls.Add(Me.L_second)
        Me.Controls.Add(Me.Second)
        Me.Controls.Add(Me.L_minute)
        Me.Controls.Add(Me.Minute)
        Me.Controls.Add(Me.L_hour)
        Me.Controls.Add(Me.Hour)
        Me.Controls.Add(Me.R_Time)
        Me.Controls.Add(Me.R_Interval)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormCollect"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "定期収集設定"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents R_Nothing As System.Windows.Forms.RadioButton
    Friend WithEvents R_Interval As System.Windows.Forms.RadioButton
    Friend WithEvents R_Time As System.Windows.Forms.RadioButton
    Friend WithEvents Hour As System.Windows.Forms.ComboBox
    Friend WithEvents L_hour As System.Windows.Forms.Label
    Friend WithEvents Minute As System.Windows.Forms.ComboBox
    Friend WithEvents L_minute As System.Windows.Forms.Label
    Friend WithEvents Second As System.Windows.Forms.ComboBox
    Friend WithEvents L_second As System.Windows.Forms.Label
    Friend WithEvents Save As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents R_Collect As System.Windows.Forms.RadioButton
    Friend WithEvents R_CollectBlock As System.Windows.Forms.RadioButton
    Friend WithEvents CheckModuleCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonExtApp As System.Windows.Forms.Button
    Friend WithEvents Time As SmartSiteUtility.ControlSetTime
    Friend WithEvents CheckNotDisp As System.Windows.Forms.CheckBox
    Friend WithEvents LabelCancel As System.Windows.Forms.Label
End Class
