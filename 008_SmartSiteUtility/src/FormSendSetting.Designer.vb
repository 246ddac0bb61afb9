<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSendSetting
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

	Public WithEvents cboCom As System.Windows.Forms.ComboBox
	Public WithEvents lblCom As System.Windows.Forms.Label
	Public WithEvents FraComPort As System.Windows.Forms.GroupBox
	Public WithEvents Check1 As System.Windows.Forms.CheckBox
	Public WithEvents FraOption As System.Windows.Forms.GroupBox
    Public WithEvents cmdEnd As System.Windows.Forms.Button
    Public WithEvents LabelHelp As System.Windows.Forms.Label
	Public WithEvents Lbl_To As System.Windows.Forms.Label
	Public WithEvents LblComModule As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.FraComPort = New System.Windows.Forms.GroupBox()
        Me.cboCom = New System.Windows.Forms.ComboBox()
        Me.lblCom = New System.Windows.Forms.Label()
        Me.FraOption = New System.Windows.Forms.GroupBox()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.CmdSend = New System.Windows.Forms.Button()
        Me.cmdEnd = New System.Windows.Forms.Button()
        Me.LabelHelp = New System.Windows.Forms.Label()
        Me.Lbl_To = New System.Windows.Forms.Label()
        Me.LblComModule = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.FraComPort.SuspendLayout()
        Me.FraOption.SuspendLayout()
        Me.SuspendLayout()
        '
        'FraComPort
        '
        Me.FraComPort.BackColor = System.Drawing.SystemColors.Control
        Me.FraComPort.Controls.Add(Me.cboCom)
        Me.FraComPort.Controls.Add(Me.lblCom)
        Me.FraComPort.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FraComPort.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraComPort.Location = New System.Drawing.Point(24, 158)
        Me.FraComPort.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.FraComPort.Name = "FraComPort"
        Me.FraComPort.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.FraComPort.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FraComPort.Size = New System.Drawing.Size(385, 64)
        Me.FraComPort.TabIndex = 10
        Me.FraComPort.TabStop = False
        Me.FraComPort.Text = "設定送信で使用するCOMポート"
        Me.FraComPort.Visible = False
        '
        'cboCom
        '
        Me.cboCom.BackColor = System.Drawing.SystemColors.Window
        Me.cboCom.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboCom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCom.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboCom.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboCom.Location = New System.Drawing.Point(168, 24)
        Me.cboCom.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cboCom.Name = "cboCom"
        Me.cboCom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboCom.Size = New System.Drawing.Size(73, 20)
        Me.cboCom.TabIndex = 11
        Me.cboCom.Tag = "DependTop"
        '
        'lblCom
        '
        Me.lblCom.BackColor = System.Drawing.SystemColors.Control
        Me.lblCom.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCom.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCom.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCom.Location = New System.Drawing.Point(64, 28)
        Me.lblCom.Name = "lblCom"
        Me.lblCom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCom.Size = New System.Drawing.Size(89, 22)
        Me.lblCom.TabIndex = 12
        Me.lblCom.Tag = "DependTop"
        Me.lblCom.Text = "Label1"
        Me.lblCom.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FraOption
        '
        Me.FraOption.BackColor = System.Drawing.SystemColors.Control
        Me.FraOption.Controls.Add(Me.Check1)
        Me.FraOption.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FraOption.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraOption.Location = New System.Drawing.Point(24, 242)
        Me.FraOption.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.FraOption.Name = "FraOption"
        Me.FraOption.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.FraOption.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FraOption.Size = New System.Drawing.Size(385, 64)
        Me.FraOption.TabIndex = 7
        Me.FraOption.TabStop = False
        Me.FraOption.Text = "オプション"
        '
        'Check1
        '
        Me.Check1.BackColor = System.Drawing.SystemColors.Control
        Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Check1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1.Location = New System.Drawing.Point(16, 21)
        Me.Check1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Check1.Name = "Check1"
        Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check1.Size = New System.Drawing.Size(353, 33)
        Me.Check1.TabIndex = 8
        Me.Check1.Text = "計測モジュールには設定を送信しない"
        Me.Check1.UseVisualStyleBackColor = True
        '
        'CmdSend
        '
        Me.CmdSend.BackColor = System.Drawing.SystemColors.Control
        Me.CmdSend.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmdSend.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmdSend.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdSend.Location = New System.Drawing.Point(192, 326)
        Me.CmdSend.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CmdSend.Name = "CmdSend"
        Me.CmdSend.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmdSend.Size = New System.Drawing.Size(65, 43)
        Me.CmdSend.TabIndex = 3
        Me.CmdSend.Text = "送信"
        Me.CmdSend.UseVisualStyleBackColor = True
        '
        'cmdEnd
        '
        Me.cmdEnd.BackColor = System.Drawing.SystemColors.Control
        Me.cmdEnd.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdEnd.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdEnd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdEnd.Location = New System.Drawing.Point(336, 326)
        Me.cmdEnd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdEnd.Name = "cmdEnd"
        Me.cmdEnd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdEnd.Size = New System.Drawing.Size(65, 43)
        Me.cmdEnd.TabIndex = 2
        Me.cmdEnd.Text = "終了"
        Me.cmdEnd.UseVisualStyleBackColor = True
        '
        'LabelHelp
        '
        Me.LabelHelp.BackColor = System.Drawing.SystemColors.Control
        Me.LabelHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelHelp.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelHelp.ForeColor = System.Drawing.Color.Blue
        Me.LabelHelp.Location = New System.Drawing.Point(40, 74)
        Me.LabelHelp.Name = "LabelHelp"
        Me.LabelHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelHelp.Size = New System.Drawing.Size(361, 80)
        Me.LabelHelp.TabIndex = 9
        '
        'Lbl_To
        '
        Me.Lbl_To.AutoSize = True
        Me.Lbl_To.BackColor = System.Drawing.SystemColors.Control
        Me.Lbl_To.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lbl_To.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Lbl_To.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lbl_To.Location = New System.Drawing.Point(384, 10)
        Me.Lbl_To.Name = "Lbl_To"
        Me.Lbl_To.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lbl_To.Size = New System.Drawing.Size(25, 16)
        Me.Lbl_To.TabIndex = 6
        Me.Lbl_To.Text = " と"
        '
        'LblComModule
        '
        Me.LblComModule.AutoSize = True
        Me.LblComModule.BackColor = System.Drawing.SystemColors.Control
        Me.LblComModule.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblComModule.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblComModule.ForeColor = System.Drawing.Color.Red
        Me.LblComModule.Location = New System.Drawing.Point(32, 10)
        Me.LblComModule.Name = "LblComModule"
        Me.LblComModule.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblComModule.Size = New System.Drawing.Size(83, 16)
        Me.LblComModule.TabIndex = 5
        Me.LblComModule.Text = "commodule"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(32, 42)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(377, 22)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "そこに接続される計測モジュールの設定を送信します。"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(56, 116)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(337, 22)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "にケーブルを接続して設定を送信してください。"
        Me.Label2.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(56, 84)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(337, 22)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "通信モジュールのRS-232Cポート(有線ポート)"
        Me.Label1.Visible = False
        '
        'FormSendSetting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 21.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(424, 373)
        Me.ControlBox = False
        Me.Controls.Add(Me.FraComPort)
        Me.Controls.Add(Me.FraOption)
        Me.Controls.Add(Me.CmdSend)
        Me.Controls.Add(Me.cmdEnd)
        Me.Controls.Add(Me.LabelHelp)
        Me.Controls.Add(Me.Lbl_To)
        Me.Controls.Add(Me.LblComModule)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 22)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormSendSetting"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "モジュールに設定を送信"
        Me.FraComPort.ResumeLayout(False)
        Me.FraOption.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CmdSend As System.Windows.Forms.Button
End Class
