<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlSntpClient
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
        Me.GroupSntp = New System.Windows.Forms.GroupBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.PanelUtc = New System.Windows.Forms.Panel
        Me.RadioUtcMinus = New System.Windows.Forms.RadioButton
        Me.RadioUtcPlus = New System.Windows.Forms.RadioButton
        Me.DtOffset = New System.Windows.Forms.DateTimePicker
        Me.LabelOffset = New System.Windows.Forms.Label
        Me.TextNtpServer = New Brilavel.SmartSite.LibForm.ControlUserPasswd
        Me.LabelNtpIpOrName = New System.Windows.Forms.Label
        Me.lblSntpPortStd = New System.Windows.Forms.Label
        Me.LabelSettingTime = New System.Windows.Forms.Label
        Me.DtSettingTime = New System.Windows.Forms.DateTimePicker
        Me.CheckUtc = New System.Windows.Forms.CheckBox
        Me.LabelNtpServer = New System.Windows.Forms.Label
        Me.lblSntpPortNotice = New System.Windows.Forms.Label
        Me.NumSntpPort = New System.Windows.Forms.NumericUpDown
        Me.lblSntpPort = New System.Windows.Forms.Label
        Me.CheckSntp = New System.Windows.Forms.CheckBox
        Me.GroupSntp.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanelUtc.SuspendLayout()
        CType(Me.NumSntpPort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupSntp
        '
        Me.GroupSntp.Controls.Add(Me.Panel1)
        Me.GroupSntp.Controls.Add(Me.CheckSntp)
        Me.GroupSntp.Location = New System.Drawing.Point(0, 0)
        Me.GroupSntp.Name = "GroupSntp"
        Me.GroupSntp.Size = New System.Drawing.Size(544, 175)
        Me.GroupSntp.TabIndex = 45
        Me.GroupSntp.TabStop = False
        Me.GroupSntp.Text = "SNTPクライアントの設定"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.PanelUtc)
        Me.Panel1.Controls.Add(Me.TextNtpServer)
        Me.Panel1.Controls.Add(Me.LabelNtpIpOrName)
        Me.Panel1.Controls.Add(Me.lblSntpPortStd)
        Me.Panel1.Controls.Add(Me.LabelSettingTime)
        Me.Panel1.Controls.Add(Me.DtSettingTime)
        Me.Panel1.Controls.Add(Me.CheckUtc)
        Me.Panel1.Controls.Add(Me.LabelNtpServer)
        Me.Panel1.Controls.Add(Me.lblSntpPortNotice)
        Me.Panel1.Controls.Add(Me.NumSntpPort)
        Me.Panel1.Controls.Add(Me.lblSntpPort)
        Me.Panel1.Enabled = False
        Me.Panel1.Location = New System.Drawing.Point(16, 38)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(504, 135)
        Me.Panel1.TabIndex = 24
        '
        'PanelUtc
        '
        Me.PanelUtc.Controls.Add(Me.RadioUtcMinus)
        Me.PanelUtc.Controls.Add(Me.RadioUtcPlus)
        Me.PanelUtc.Controls.Add(Me.DtOffset)
        Me.PanelUtc.Controls.Add(Me.LabelOffset)
        Me.PanelUtc.Enabled = False
        Me.PanelUtc.Location = New System.Drawing.Point(56, 52)
        Me.PanelUtc.Name = "PanelUtc"
        Me.PanelUtc.Size = New System.Drawing.Size(423, 28)
        Me.PanelUtc.TabIndex = 23
        '
        'RadioUtcMinus
        '
        Me.RadioUtcMinus.AutoSize = True
        Me.RadioUtcMinus.Location = New System.Drawing.Point(147, 6)
        Me.RadioUtcMinus.Name = "RadioUtcMinus"
        Me.RadioUtcMinus.Size = New System.Drawing.Size(111, 16)
        Me.RadioUtcMinus.TabIndex = 4
        Me.RadioUtcMinus.TabStop = True
        Me.RadioUtcMinus.Text = "時差遅れ（UTC-）"
        Me.RadioUtcMinus.UseVisualStyleBackColor = True
        '
        'RadioUtcPlus
        '
        Me.RadioUtcPlus.AutoSize = True
        Me.RadioUtcPlus.Checked = True
        Me.RadioUtcPlus.Location = New System.Drawing.Point(12, 6)
        Me.RadioUtcPlus.Name = "RadioUtcPlus"
        Me.RadioUtcPlus.Size = New System.Drawing.Size(111, 16)
        Me.RadioUtcPlus.TabIndex = 3
        Me.RadioUtcPlus.TabStop = True
        Me.RadioUtcPlus.Text = "時差進み（UTC+）"
        Me.RadioUtcPlus.UseVisualStyleBackColor = True
        '
        'DtOffset
        '
        Me.DtOffset.CustomFormat = "HH:mm"
        Me.DtOffset.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtOffset.Location = New System.Drawing.Point(331, 5)
        Me.DtOffset.MaxDate = New Date(2000, 1, 1, 23, 59, 0, 0)
        Me.DtOffset.MinDate = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.DtOffset.Name = "DtOffset"
        Me.DtOffset.ShowUpDown = True
        Me.DtOffset.Size = New System.Drawing.Size(83, 19)
        Me.DtOffset.TabIndex = 5
        Me.DtOffset.Value = New Date(2000, 1, 1, 9, 0, 0, 0)
        '
        'LabelOffset
        '
        Me.LabelOffset.Location = New System.Drawing.Point(264, 0)
        Me.LabelOffset.Name = "LabelOffset"
        Me.LabelOffset.Size = New System.Drawing.Size(61, 28)
        Me.LabelOffset.TabIndex = 5
        Me.LabelOffset.Text = "時差"
        Me.LabelOffset.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextNtpServer
        '
        Me.TextNtpServer.Location = New System.Drawing.Point(84, 86)
        Me.TextNtpServer.MaxLength = 40
        Me.TextNtpServer.Name = "TextNtpServer"
        Me.TextNtpServer.ShowPassword = True
        Me.TextNtpServer.Size = New System.Drawing.Size(152, 19)
        Me.TextNtpServer.SizeWidth = 152
        Me.TextNtpServer.TabIndex = 6
        '
        'LabelNtpIpOrName
        '
        Me.LabelNtpIpOrName.AutoSize = True
        Me.LabelNtpIpOrName.Location = New System.Drawing.Point(241, 89)
        Me.LabelNtpIpOrName.Name = "LabelNtpIpOrName"
        Me.LabelNtpIpOrName.Size = New System.Drawing.Size(115, 12)
        Me.LabelNtpIpOrName.TabIndex = 22
        Me.LabelNtpIpOrName.Text = "（IPアドレスまたは名前）"
        '
        'lblSntpPortStd
        '
        Me.lblSntpPortStd.AutoSize = True
        Me.lblSntpPortStd.Location = New System.Drawing.Point(244, 114)
        Me.lblSntpPortStd.Name = "lblSntpPortStd"
        Me.lblSntpPortStd.Size = New System.Drawing.Size(63, 12)
        Me.lblSntpPortStd.TabIndex = 21
        Me.lblSntpPortStd.Text = "（標準 123）"
        '
        'LabelSettingTime
        '
        Me.LabelSettingTime.Location = New System.Drawing.Point(13, 0)
        Me.LabelSettingTime.Name = "LabelSettingTime"
        Me.LabelSettingTime.Size = New System.Drawing.Size(109, 26)
        Me.LabelSettingTime.TabIndex = 17
        Me.LabelSettingTime.Text = "時刻合わせの時刻"
        Me.LabelSettingTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DtSettingTime
        '
        Me.DtSettingTime.CustomFormat = "HH:mm"
        Me.DtSettingTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtSettingTime.Location = New System.Drawing.Point(128, 4)
        Me.DtSettingTime.MaxDate = New Date(2000, 1, 1, 23, 59, 0, 0)
        Me.DtSettingTime.MinDate = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.DtSettingTime.Name = "DtSettingTime"
        Me.DtSettingTime.ShowUpDown = True
        Me.DtSettingTime.Size = New System.Drawing.Size(83, 19)
        Me.DtSettingTime.TabIndex = 1
        Me.DtSettingTime.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'CheckUtc
        '
        Me.CheckUtc.AutoSize = True
        Me.CheckUtc.Location = New System.Drawing.Point(22, 32)
        Me.CheckUtc.Name = "CheckUtc"
        Me.CheckUtc.Size = New System.Drawing.Size(340, 16)
        Me.CheckUtc.TabIndex = 2
        Me.CheckUtc.Text = "協定世界時（UTC)との時差を変更する（日本の場合はUTC+9:00）"
        Me.CheckUtc.UseVisualStyleBackColor = True
        '
        'LabelNtpServer
        '
        Me.LabelNtpServer.AutoSize = True
        Me.LabelNtpServer.Location = New System.Drawing.Point(21, 89)
        Me.LabelNtpServer.Name = "LabelNtpServer"
        Me.LabelNtpServer.Size = New System.Drawing.Size(57, 12)
        Me.LabelNtpServer.TabIndex = 10
        Me.LabelNtpServer.Text = "NTPサーバ"
        '
        'lblSntpPortNotice
        '
        Me.lblSntpPortNotice.AutoSize = True
        Me.lblSntpPortNotice.Location = New System.Drawing.Point(148, 114)
        Me.lblSntpPortNotice.Name = "lblSntpPortNotice"
        Me.lblSntpPortNotice.Size = New System.Drawing.Size(63, 12)
        Me.lblSntpPortNotice.TabIndex = 9
        Me.lblSntpPortNotice.Text = "(1 - 65535)"
        '
        'NumSntpPort
        '
        Me.NumSntpPort.Location = New System.Drawing.Point(84, 112)
        Me.NumSntpPort.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.NumSntpPort.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumSntpPort.Name = "NumSntpPort"
        Me.NumSntpPort.Size = New System.Drawing.Size(58, 19)
        Me.NumSntpPort.TabIndex = 7
        Me.NumSntpPort.Value = New Decimal(New Integer() {123, 0, 0, 0})
        '
        'lblSntpPort
        '
        Me.lblSntpPort.AutoSize = True
        Me.lblSntpPort.Location = New System.Drawing.Point(5, 114)
        Me.lblSntpPort.Name = "lblSntpPort"
        Me.lblSntpPort.Size = New System.Drawing.Size(73, 12)
        Me.lblSntpPort.TabIndex = 7
        Me.lblSntpPort.Text = "通信ポートNo."
        '
        'CheckSntp
        '
        Me.CheckSntp.AutoSize = True
        Me.CheckSntp.Location = New System.Drawing.Point(16, 20)
        Me.CheckSntp.Name = "CheckSntp"
        Me.CheckSntp.Size = New System.Drawing.Size(67, 16)
        Me.CheckSntp.TabIndex = 0
        Me.CheckSntp.Text = "使用する"
        Me.CheckSntp.UseVisualStyleBackColor = True
        '
        'ControlSntpClient
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupSntp)
        Me.Name = "ControlSntpClient"
        Me.Size = New System.Drawing.Size(548, 179)
        Me.GroupSntp.ResumeLayout(False)
        Me.GroupSntp.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.PanelUtc.ResumeLayout(False)
        Me.PanelUtc.PerformLayout()
        CType(Me.NumSntpPort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents GroupSntp As System.Windows.Forms.GroupBox
    Private WithEvents PanelUtc As System.Windows.Forms.Panel
    Private WithEvents RadioUtcMinus As System.Windows.Forms.RadioButton
    Private WithEvents RadioUtcPlus As System.Windows.Forms.RadioButton
    Private WithEvents DtOffset As System.Windows.Forms.DateTimePicker
    Private WithEvents LabelOffset As System.Windows.Forms.Label
    Private WithEvents TextNtpServer As ControlUserPasswd
    Private WithEvents LabelNtpIpOrName As System.Windows.Forms.Label
    Private WithEvents lblSntpPortStd As System.Windows.Forms.Label
    Private WithEvents LabelSettingTime As System.Windows.Forms.Label
    Private WithEvents DtSettingTime As System.Windows.Forms.DateTimePicker
    Private WithEvents CheckUtc As System.Windows.Forms.CheckBox
    Private WithEvents LabelNtpServer As System.Windows.Forms.Label
    Private WithEvents lblSntpPortNotice As System.Windows.Forms.Label
    Private WithEvents NumSntpPort As System.Windows.Forms.NumericUpDown
    Private WithEvents lblSntpPort As System.Windows.Forms.Label
    Private WithEvents CheckSntp As System.Windows.Forms.CheckBox
    Private WithEvents Panel1 As System.Windows.Forms.Panel

End Class
