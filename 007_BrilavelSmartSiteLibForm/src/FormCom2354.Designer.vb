<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormCom2354
    Inherits FormBase235x

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabBasic = New System.Windows.Forms.TabPage
        Me.Group2354Record = New System.Windows.Forms.GroupBox
        Me.Control2354Record1 = New Brilavel.SmartSite.LibForm.Control2354Record
        Me.ControlSetting = New Brilavel.SmartSite.LibForm.Control235x
        Me.TabAdvanced = New System.Windows.Forms.TabPage
        Me.ControlSntpClient1 = New Brilavel.SmartSite.LibForm.ControlSntpClient
        Me.ControlFtpClient1 = New Brilavel.SmartSite.LibForm.ControlFtpClient
        Me.ControlFtpServer1 = New Brilavel.SmartSite.LibForm.ControlFtpServer
        Me.ButtonFtpTest = New System.Windows.Forms.Button
        Me.GroupComment.SuspendLayout()
        Me.Panel2351LAN.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabBasic.SuspendLayout()
        Me.Group2354Record.SuspendLayout()
        Me.TabAdvanced.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(361, 666)
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Location = New System.Drawing.Point(470, 666)
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabBasic)
        Me.TabControl1.Controls.Add(Me.TabAdvanced)
        Me.TabControl1.Location = New System.Drawing.Point(12, 116)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(564, 541)
        Me.TabControl1.TabIndex = 43
        '
        'TabBasic
        '
        Me.TabBasic.Controls.Add(Me.Group2354Record)
        Me.TabBasic.Controls.Add(Me.ControlSetting)
        Me.TabBasic.Location = New System.Drawing.Point(4, 21)
        Me.TabBasic.Name = "TabBasic"
        Me.TabBasic.Padding = New System.Windows.Forms.Padding(3)
        Me.TabBasic.Size = New System.Drawing.Size(556, 516)
        Me.TabBasic.TabIndex = 0
        Me.TabBasic.Text = "TabPage1"
        Me.TabBasic.UseVisualStyleBackColor = True
        '
        'Group2354Record
        '
        Me.Group2354Record.Controls.Add(Me.Control2354Record1)
        Me.Group2354Record.Location = New System.Drawing.Point(3, 325)
        Me.Group2354Record.Name = "Group2354Record"
        Me.Group2354Record.Size = New System.Drawing.Size(546, 182)
        Me.Group2354Record.TabIndex = 1
        Me.Group2354Record.TabStop = False
        Me.Group2354Record.Text = "GroupBox1"
        '
        'Control2354Record1
        '
        Me.Control2354Record1.AlarmAreaRate = 0
        Me.Control2354Record1.CSVSave = False
        Me.Control2354Record1.FrameWidth = 441
        Me.Control2354Record1.Location = New System.Drawing.Point(51, 18)
        Me.Control2354Record1.MemoryFullStop = True
        Me.Control2354Record1.Name = "Control2354Record1"
        Me.Control2354Record1.Size = New System.Drawing.Size(470, 158)
        Me.Control2354Record1.TabIndex = 0
        '
        'ControlSetting
        '
        Me.ControlSetting.Location = New System.Drawing.Point(3, 3)
        Me.ControlSetting.Name = "ControlSetting"
        Me.ControlSetting.Size = New System.Drawing.Size(546, 316)
        Me.ControlSetting.TabIndex = 0
        '
        'TabAdvanced
        '
        Me.TabAdvanced.Controls.Add(Me.ButtonFtpTest)
        Me.TabAdvanced.Controls.Add(Me.ControlSntpClient1)
        Me.TabAdvanced.Controls.Add(Me.ControlFtpClient1)
        Me.TabAdvanced.Controls.Add(Me.ControlFtpServer1)
        Me.TabAdvanced.Location = New System.Drawing.Point(4, 21)
        Me.TabAdvanced.Name = "TabAdvanced"
        Me.TabAdvanced.Padding = New System.Windows.Forms.Padding(3)
        Me.TabAdvanced.Size = New System.Drawing.Size(556, 516)
        Me.TabAdvanced.TabIndex = 1
        Me.TabAdvanced.Text = "TabPage2"
        Me.TabAdvanced.UseVisualStyleBackColor = True
        '
        'ControlSntpClient1
        '
        Me.ControlSntpClient1.Location = New System.Drawing.Point(3, 325)
        Me.ControlSntpClient1.Name = "ControlSntpClient1"
        Me.ControlSntpClient1.Size = New System.Drawing.Size(547, 185)
        Me.ControlSntpClient1.TabIndex = 2
        '
        'ControlFtpClient1
        '
        Me.ControlFtpClient1.Location = New System.Drawing.Point(3, 116)
        Me.ControlFtpClient1.Name = "ControlFtpClient1"
        Me.ControlFtpClient1.Size = New System.Drawing.Size(553, 204)
        Me.ControlFtpClient1.TabIndex = 1
        '
        'ControlFtpServer1
        '
        Me.ControlFtpServer1.Location = New System.Drawing.Point(3, 6)
        Me.ControlFtpServer1.Name = "ControlFtpServer1"
        Me.ControlFtpServer1.Size = New System.Drawing.Size(547, 104)
        Me.ControlFtpServer1.TabIndex = 0
        '
        'ButtonFtpTest
        '
        Me.ButtonFtpTest.Location = New System.Drawing.Point(392, 138)
        Me.ButtonFtpTest.Name = "ButtonFtpTest"
        Me.ButtonFtpTest.Size = New System.Drawing.Size(131, 23)
        Me.ButtonFtpTest.TabIndex = 3
        Me.ButtonFtpTest.Text = "FTPクライアントのテスト..."
        Me.ButtonFtpTest.UseVisualStyleBackColor = True
        Me.ButtonFtpTest.Visible = False
        '
        'FormCom2354
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(588, 711)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "FormCom2354"
        Me.Text = ""
        Me.Controls.SetChildIndex(Me.TabControl1, 0)
        Me.Controls.SetChildIndex(Me.ButtonOK, 0)
        Me.Controls.SetChildIndex(Me.ButtonCancel, 0)
        Me.Controls.SetChildIndex(Me.LabelModule, 0)
        Me.Controls.SetChildIndex(Me.ComboComID, 0)
        Me.Controls.SetChildIndex(Me.GroupComment, 0)
        Me.Controls.SetChildIndex(Me.Panel2351LAN, 0)
        Me.Controls.SetChildIndex(Me.LabelVersion, 0)
        Me.Controls.SetChildIndex(Me.LabelComID, 0)
        Me.GroupComment.ResumeLayout(False)
        Me.Panel2351LAN.ResumeLayout(False)
        Me.Panel2351LAN.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabBasic.ResumeLayout(False)
        Me.Group2354Record.ResumeLayout(False)
        Me.TabAdvanced.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabBasic As System.Windows.Forms.TabPage
    Friend WithEvents ControlSetting As Brilavel.SmartSite.LibForm.Control235x
    Friend WithEvents TabAdvanced As System.Windows.Forms.TabPage
    Friend WithEvents Group2354Record As System.Windows.Forms.GroupBox
    Friend WithEvents Control2354Record1 As Brilavel.SmartSite.LibForm.Control2354Record
    Friend WithEvents ControlFtpServer1 As Brilavel.SmartSite.LibForm.ControlFtpServer
    Friend WithEvents ControlFtpClient1 As Brilavel.SmartSite.LibForm.ControlFtpClient
    Friend WithEvents ControlSntpClient1 As Brilavel.SmartSite.LibForm.ControlSntpClient
    Friend WithEvents ButtonFtpTest As System.Windows.Forms.Button
End Class
