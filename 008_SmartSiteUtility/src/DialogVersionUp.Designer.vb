<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogVersionUp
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
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.Start_Button = New System.Windows.Forms.Button
        Me.ComboComModule = New System.Windows.Forms.ComboBox
        Me.ComboModule = New System.Windows.Forms.ComboBox
        Me.RadioAllModule = New System.Windows.Forms.RadioButton
        Me.Radio1Module = New System.Windows.Forms.RadioButton
        Me.PanelComModule = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupMeasModule = New System.Windows.Forms.GroupBox
        Me.CheckForce = New System.Windows.Forms.CheckBox
        Me.Stop_Button = New System.Windows.Forms.Button
        Me.TextResult = New System.Windows.Forms.TextBox
        Me.LabelStatus = New System.Windows.Forms.Label
        Me.PanelComModule.SuspendLayout()
        Me.GroupMeasModule.SuspendLayout()
        Me.SuspendLayout()
        '
        'Cancel_Button
        '
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(560, 302)
        Me.Cancel_Button.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(78, 26)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "閉じる"
        Me.Cancel_Button.UseVisualStyleBackColor = True
        '
        'Start_Button
        '
        Me.Start_Button.Location = New System.Drawing.Point(532, 30)
        Me.Start_Button.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Start_Button.Name = "Start_Button"
        Me.Start_Button.Size = New System.Drawing.Size(78, 26)
        Me.Start_Button.TabIndex = 2
        Me.Start_Button.Text = "開始"
        Me.Start_Button.UseVisualStyleBackColor = True
        '
        'ComboComModule
        '
        Me.ComboComModule.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboComModule.Font = New System.Drawing.Font("MS UI Gothic", 9.75!)
        Me.ComboComModule.FormattingEnabled = True
        Me.ComboComModule.Location = New System.Drawing.Point(163, 5)
        Me.ComboComModule.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ComboComModule.Name = "ComboComModule"
        Me.ComboComModule.Size = New System.Drawing.Size(420, 21)
        Me.ComboComModule.TabIndex = 3
        '
        'ComboModule
        '
        Me.ComboModule.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboModule.FormattingEnabled = True
        Me.ComboModule.Location = New System.Drawing.Point(461, 190)
        Me.ComboModule.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ComboModule.Name = "ComboModule"
        Me.ComboModule.Size = New System.Drawing.Size(150, 23)
        Me.ComboModule.TabIndex = 4
        '
        'RadioAllModule
        '
        Me.RadioAllModule.AutoSize = True
        Me.RadioAllModule.Location = New System.Drawing.Point(461, 132)
        Me.RadioAllModule.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RadioAllModule.Name = "RadioAllModule"
        Me.RadioAllModule.Size = New System.Drawing.Size(97, 19)
        Me.RadioAllModule.TabIndex = 7
        Me.RadioAllModule.TabStop = True
        Me.RadioAllModule.Text = "全モジュール"
        Me.RadioAllModule.UseVisualStyleBackColor = True
        '
        'Radio1Module
        '
        Me.Radio1Module.AutoSize = True
        Me.Radio1Module.Location = New System.Drawing.Point(461, 162)
        Me.Radio1Module.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Radio1Module.Name = "Radio1Module"
        Me.Radio1Module.Size = New System.Drawing.Size(109, 19)
        Me.Radio1Module.TabIndex = 8
        Me.Radio1Module.TabStop = True
        Me.Radio1Module.Text = "指定モジュール"
        Me.Radio1Module.UseVisualStyleBackColor = True
        '
        'PanelComModule
        '
        Me.PanelComModule.Controls.Add(Me.Label1)
        Me.PanelComModule.Controls.Add(Me.ComboComModule)
        Me.PanelComModule.Location = New System.Drawing.Point(2, 9)
        Me.PanelComModule.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PanelComModule.Name = "PanelComModule"
        Me.PanelComModule.Size = New System.Drawing.Size(646, 36)
        Me.PanelComModule.TabIndex = 9
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(124, 15)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "対象通信モジュール"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupMeasModule
        '
        Me.GroupMeasModule.Controls.Add(Me.CheckForce)
        Me.GroupMeasModule.Controls.Add(Me.Stop_Button)
        Me.GroupMeasModule.Controls.Add(Me.TextResult)
        Me.GroupMeasModule.Controls.Add(Me.RadioAllModule)
        Me.GroupMeasModule.Controls.Add(Me.Start_Button)
        Me.GroupMeasModule.Controls.Add(Me.ComboModule)
        Me.GroupMeasModule.Controls.Add(Me.Radio1Module)
        Me.GroupMeasModule.Enabled = False
        Me.GroupMeasModule.Location = New System.Drawing.Point(14, 52)
        Me.GroupMeasModule.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupMeasModule.Name = "GroupMeasModule"
        Me.GroupMeasModule.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupMeasModule.Size = New System.Drawing.Size(624, 248)
        Me.GroupMeasModule.TabIndex = 10
        Me.GroupMeasModule.TabStop = False
        Me.GroupMeasModule.Text = "モジュールのバージョンアップ情報"
        '
        'CheckForce
        '
        Me.CheckForce.AutoSize = True
        Me.CheckForce.Location = New System.Drawing.Point(226, -1)
        Me.CheckForce.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CheckForce.Name = "CheckForce"
        Me.CheckForce.Size = New System.Drawing.Size(242, 19)
        Me.CheckForce.TabIndex = 13
        Me.CheckForce.Text = "バージョンチェックせず、必ず書き込み"
        Me.CheckForce.UseVisualStyleBackColor = True
        Me.CheckForce.Visible = False
        '
        'Stop_Button
        '
        Me.Stop_Button.Enabled = False
        Me.Stop_Button.Location = New System.Drawing.Point(532, 65)
        Me.Stop_Button.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Stop_Button.Name = "Stop_Button"
        Me.Stop_Button.Size = New System.Drawing.Size(79, 25)
        Me.Stop_Button.TabIndex = 13
        Me.Stop_Button.Text = "停止"
        Me.Stop_Button.UseVisualStyleBackColor = True
        '
        'TextResult
        '
        Me.TextResult.Location = New System.Drawing.Point(14, 25)
        Me.TextResult.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TextResult.Multiline = True
        Me.TextResult.Name = "TextResult"
        Me.TextResult.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextResult.Size = New System.Drawing.Size(438, 214)
        Me.TextResult.TabIndex = 11
        Me.TextResult.WordWrap = False
        '
        'LabelStatus
        '
        Me.LabelStatus.AutoSize = True
        Me.LabelStatus.Location = New System.Drawing.Point(41, 308)
        Me.LabelStatus.Name = "LabelStatus"
        Me.LabelStatus.Size = New System.Drawing.Size(22, 15)
        Me.LabelStatus.TabIndex = 12
        Me.LabelStatus.Text = "     "
        '
        'DialogVersionUp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(652, 334)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupMeasModule)
        Me.Controls.Add(Me.LabelStatus)
        Me.Controls.Add(Me.PanelComModule)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogVersionUp"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "モジュールバージョンアップフォーム"
        Me.PanelComModule.ResumeLayout(False)
        Me.PanelComModule.PerformLayout()
        Me.GroupMeasModule.ResumeLayout(False)
        Me.GroupMeasModule.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Start_Button As System.Windows.Forms.Button
    Friend WithEvents ComboComModule As System.Windows.Forms.ComboBox
    Friend WithEvents ComboModule As System.Windows.Forms.ComboBox
    Friend WithEvents RadioAllModule As System.Windows.Forms.RadioButton
    Friend WithEvents Radio1Module As System.Windows.Forms.RadioButton
    Friend WithEvents PanelComModule As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupMeasModule As System.Windows.Forms.GroupBox
    Friend WithEvents TextResult As System.Windows.Forms.TextBox
    Friend WithEvents LabelStatus As System.Windows.Forms.Label
    Friend WithEvents Stop_Button As System.Windows.Forms.Button
    Friend WithEvents CheckForce As System.Windows.Forms.CheckBox

End Class
