<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlFtpClient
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupFtpClient = New System.Windows.Forms.GroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PanelTime = New System.Windows.Forms.Panel()
        Me.DtTransTime = New System.Windows.Forms.DateTimePicker()
        Me.LabelTransTime = New System.Windows.Forms.Label()
        Me.PanelInterval = New System.Windows.Forms.Panel()
        Me.NumTransOffset = New System.Windows.Forms.NumericUpDown()
        Me.LabelTransOffset = New System.Windows.Forms.Label()
        Me.lblTransIntervalNotice = New System.Windows.Forms.Label()
        Me.NumTransInterval = New System.Windows.Forms.NumericUpDown()
        Me.LabelTransInterval = New System.Windows.Forms.Label()
        Me.TextServerPath = New Brilavel.SmartSite.LibForm.ControlUserPasswd()
        Me.TextFtpServer = New Brilavel.SmartSite.LibForm.ControlUserPasswd()
        Me.TextPasswd = New Brilavel.SmartSite.LibForm.ControlUserPasswd()
        Me.TextUserName = New Brilavel.SmartSite.LibForm.ControlUserPasswd()
        Me.lblFtpClientPortStd = New System.Windows.Forms.Label()
        Me.lblFtpClientPortNotice = New System.Windows.Forms.Label()
        Me.NumFtpClientPort = New System.Windows.Forms.NumericUpDown()
        Me.lblFtpClientPort = New System.Windows.Forms.Label()
        Me.LabelFtpIpOrName = New System.Windows.Forms.Label()
        Me.LabelServerPass = New System.Windows.Forms.Label()
        Me.LabelFtpServer = New System.Windows.Forms.Label()
        Me.LabelPasswd = New System.Windows.Forms.Label()
        Me.LabelUserName = New System.Windows.Forms.Label()
        Me.RadioPassive = New System.Windows.Forms.RadioButton()
        Me.RadioActive = New System.Windows.Forms.RadioButton()
        Me.CheckFtpClient = New System.Windows.Forms.CheckBox()
        Me.GroupFtpClient.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanelTime.SuspendLayout()
        Me.PanelInterval.SuspendLayout()
        CType(Me.NumTransOffset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumTransInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumFtpClientPort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupFtpClient
        '
        Me.GroupFtpClient.Controls.Add(Me.Panel1)
        Me.GroupFtpClient.Controls.Add(Me.CheckFtpClient)
        Me.GroupFtpClient.Location = New System.Drawing.Point(0, 0)
        Me.GroupFtpClient.Name = "GroupFtpClient"
        Me.GroupFtpClient.Size = New System.Drawing.Size(544, 202)
        Me.GroupFtpClient.TabIndex = 44
        Me.GroupFtpClient.TabStop = False
        Me.GroupFtpClient.Text = "FTPクライアントの設定"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.PanelInterval)
        Me.Panel1.Controls.Add(Me.TextServerPath)
        Me.Panel1.Controls.Add(Me.TextFtpServer)
        Me.Panel1.Controls.Add(Me.TextPasswd)
        Me.Panel1.Controls.Add(Me.TextUserName)
        Me.Panel1.Controls.Add(Me.lblFtpClientPortStd)
        Me.Panel1.Controls.Add(Me.lblFtpClientPortNotice)
        Me.Panel1.Controls.Add(Me.NumFtpClientPort)
        Me.Panel1.Controls.Add(Me.lblFtpClientPort)
        Me.Panel1.Controls.Add(Me.LabelFtpIpOrName)
        Me.Panel1.Controls.Add(Me.LabelServerPass)
        Me.Panel1.Controls.Add(Me.LabelFtpServer)
        Me.Panel1.Controls.Add(Me.LabelPasswd)
        Me.Panel1.Controls.Add(Me.LabelUserName)
        Me.Panel1.Controls.Add(Me.RadioPassive)
        Me.Panel1.Controls.Add(Me.RadioActive)
        Me.Panel1.Controls.Add(Me.PanelTime)
        Me.Panel1.Enabled = False
        Me.Panel1.Location = New System.Drawing.Point(3, 38)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(519, 162)
        Me.Panel1.TabIndex = 44
        '
        'PanelTime
        '
        Me.PanelTime.Controls.Add(Me.DtTransTime)
        Me.PanelTime.Controls.Add(Me.LabelTransTime)
        Me.PanelTime.Location = New System.Drawing.Point(285, 74)
        Me.PanelTime.Name = "PanelTime"
        Me.PanelTime.Size = New System.Drawing.Size(165, 32)
        Me.PanelTime.TabIndex = 45
        '
        'DtTransTime
        '
        Me.DtTransTime.CustomFormat = "HH:mm"
        Me.DtTransTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DtTransTime.Location = New System.Drawing.Point(71, 5)
        Me.DtTransTime.MaxDate = New Date(2000, 1, 1, 23, 59, 0, 0)
        Me.DtTransTime.MinDate = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.DtTransTime.Name = "DtTransTime"
        Me.DtTransTime.ShowUpDown = True
        Me.DtTransTime.Size = New System.Drawing.Size(83, 19)
        Me.DtTransTime.TabIndex = 6
        Me.DtTransTime.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'LabelTransTime
        '
        Me.LabelTransTime.Location = New System.Drawing.Point(4, 0)
        Me.LabelTransTime.Name = "LabelTransTime"
        Me.LabelTransTime.Size = New System.Drawing.Size(61, 28)
        Me.LabelTransTime.TabIndex = 4
        Me.LabelTransTime.Text = "転送時刻"
        Me.LabelTransTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PanelInterval
        '
        Me.PanelInterval.Controls.Add(Me.NumTransOffset)
        Me.PanelInterval.Controls.Add(Me.LabelTransOffset)
        Me.PanelInterval.Controls.Add(Me.lblTransIntervalNotice)
        Me.PanelInterval.Controls.Add(Me.NumTransInterval)
        Me.PanelInterval.Controls.Add(Me.LabelTransInterval)
        Me.PanelInterval.Location = New System.Drawing.Point(7, 126)
        Me.PanelInterval.Name = "PanelInterval"
        Me.PanelInterval.Size = New System.Drawing.Size(498, 31)
        Me.PanelInterval.TabIndex = 44
        '
        'NumTransOffset
        '
        Me.NumTransOffset.Location = New System.Drawing.Point(425, 7)
        Me.NumTransOffset.Maximum = New Decimal(New Integer() {86400, 0, 0, 0})
        Me.NumTransOffset.Name = "NumTransOffset"
        Me.NumTransOffset.Size = New System.Drawing.Size(67, 19)
        Me.NumTransOffset.TabIndex = 10
        Me.NumTransOffset.Value = New Decimal(New Integer() {86400, 0, 0, 0})
        '
        'LabelTransOffset
        '
        Me.LabelTransOffset.AutoSize = True
        Me.LabelTransOffset.Location = New System.Drawing.Point(295, 10)
        Me.LabelTransOffset.Name = "LabelTransOffset"
        Me.LabelTransOffset.Size = New System.Drawing.Size(121, 12)
        Me.LabelTransOffset.TabIndex = 43
        Me.LabelTransOffset.Text = "転送時刻オフセット(sec)"
        '
        'lblTransIntervalNotice
        '
        Me.lblTransIntervalNotice.AutoSize = True
        Me.lblTransIntervalNotice.Location = New System.Drawing.Point(170, 10)
        Me.lblTransIntervalNotice.Name = "lblTransIntervalNotice"
        Me.lblTransIntervalNotice.Size = New System.Drawing.Size(75, 12)
        Me.lblTransIntervalNotice.TabIndex = 42
        Me.lblTransIntervalNotice.Text = "(300 - 86400)"
        '
        'NumTransInterval
        '
        Me.NumTransInterval.Location = New System.Drawing.Point(97, 7)
        Me.NumTransInterval.Maximum = New Decimal(New Integer() {86400, 0, 0, 0})
        Me.NumTransInterval.Minimum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.NumTransInterval.Name = "NumTransInterval"
        Me.NumTransInterval.Size = New System.Drawing.Size(67, 19)
        Me.NumTransInterval.TabIndex = 9
        Me.NumTransInterval.Value = New Decimal(New Integer() {86400, 0, 0, 0})
        '
        'LabelTransInterval
        '
        Me.LabelTransInterval.AutoSize = True
        Me.LabelTransInterval.Location = New System.Drawing.Point(10, 10)
        Me.LabelTransInterval.Name = "LabelTransInterval"
        Me.LabelTransInterval.Size = New System.Drawing.Size(79, 12)
        Me.LabelTransInterval.TabIndex = 40
        Me.LabelTransInterval.Text = "転送間隔(sec)"
        '
        'TextServerPath
        '
        Me.TextServerPath.Location = New System.Drawing.Point(104, 79)
        Me.TextServerPath.MaxLength = 80
        Me.TextServerPath.Name = "TextServerPath"
        Me.TextServerPath.ShowPassword = True
        Me.TextServerPath.Size = New System.Drawing.Size(152, 19)
        Me.TextServerPath.SizeWidth = 152
        Me.TextServerPath.TabIndex = 5
        '
        'TextFtpServer
        '
        Me.TextFtpServer.Location = New System.Drawing.Point(104, 4)
        Me.TextFtpServer.MaxLength = 40
        Me.TextFtpServer.Name = "TextFtpServer"
        Me.TextFtpServer.ShowPassword = True
        Me.TextFtpServer.Size = New System.Drawing.Size(152, 19)
        Me.TextFtpServer.SizeWidth = 152
        Me.TextFtpServer.TabIndex = 1
        '
        'TextPasswd
        '
        Me.TextPasswd.Location = New System.Drawing.Point(356, 54)
        Me.TextPasswd.MaxLength = 20
        Me.TextPasswd.Name = "TextPasswd"
        Me.TextPasswd.ShowPassword = False
        Me.TextPasswd.Size = New System.Drawing.Size(120, 19)
        Me.TextPasswd.SizeWidth = 120
        Me.TextPasswd.TabIndex = 4
        '
        'TextUserName
        '
        Me.TextUserName.Location = New System.Drawing.Point(104, 54)
        Me.TextUserName.MaxLength = 20
        Me.TextUserName.Name = "TextUserName"
        Me.TextUserName.ShowPassword = True
        Me.TextUserName.Size = New System.Drawing.Size(120, 19)
        Me.TextUserName.SizeWidth = 120
        Me.TextUserName.TabIndex = 3
        '
        'lblFtpClientPortStd
        '
        Me.lblFtpClientPortStd.AutoSize = True
        Me.lblFtpClientPortStd.Location = New System.Drawing.Point(264, 31)
        Me.lblFtpClientPortStd.Name = "lblFtpClientPortStd"
        Me.lblFtpClientPortStd.Size = New System.Drawing.Size(57, 12)
        Me.lblFtpClientPortStd.TabIndex = 25
        Me.lblFtpClientPortStd.Text = "（標準 21）"
        '
        'lblFtpClientPortNotice
        '
        Me.lblFtpClientPortNotice.AutoSize = True
        Me.lblFtpClientPortNotice.Enabled = False
        Me.lblFtpClientPortNotice.Location = New System.Drawing.Point(168, 31)
        Me.lblFtpClientPortNotice.Name = "lblFtpClientPortNotice"
        Me.lblFtpClientPortNotice.Size = New System.Drawing.Size(63, 12)
        Me.lblFtpClientPortNotice.TabIndex = 24
        Me.lblFtpClientPortNotice.Text = "(1 - 65535)"
        '
        'NumFtpClientPort
        '
        Me.NumFtpClientPort.Enabled = False
        Me.NumFtpClientPort.Location = New System.Drawing.Point(104, 29)
        Me.NumFtpClientPort.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.NumFtpClientPort.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumFtpClientPort.Name = "NumFtpClientPort"
        Me.NumFtpClientPort.Size = New System.Drawing.Size(58, 19)
        Me.NumFtpClientPort.TabIndex = 2
        Me.NumFtpClientPort.Value = New Decimal(New Integer() {21, 0, 0, 0})
        '
        'lblFtpClientPort
        '
        Me.lblFtpClientPort.Enabled = False
        Me.lblFtpClientPort.Location = New System.Drawing.Point(3, 31)
        Me.lblFtpClientPort.Name = "lblFtpClientPort"
        Me.lblFtpClientPort.Size = New System.Drawing.Size(93, 12)
        Me.lblFtpClientPort.TabIndex = 22
        Me.lblFtpClientPort.Text = "通信ポートNo."
        Me.lblFtpClientPort.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelFtpIpOrName
        '
        Me.LabelFtpIpOrName.AutoSize = True
        Me.LabelFtpIpOrName.Location = New System.Drawing.Point(261, 7)
        Me.LabelFtpIpOrName.Name = "LabelFtpIpOrName"
        Me.LabelFtpIpOrName.Size = New System.Drawing.Size(115, 12)
        Me.LabelFtpIpOrName.TabIndex = 16
        Me.LabelFtpIpOrName.Text = "（IPアドレスまたは名前）"
        '
        'LabelServerPass
        '
        Me.LabelServerPass.Location = New System.Drawing.Point(3, 74)
        Me.LabelServerPass.Name = "LabelServerPass"
        Me.LabelServerPass.Size = New System.Drawing.Size(94, 29)
        Me.LabelServerPass.TabIndex = 13
        Me.LabelServerPass.Text = "サーバ格納パス"
        Me.LabelServerPass.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelFtpServer
        '
        Me.LabelFtpServer.Location = New System.Drawing.Point(5, 7)
        Me.LabelFtpServer.Name = "LabelFtpServer"
        Me.LabelFtpServer.Size = New System.Drawing.Size(91, 12)
        Me.LabelFtpServer.TabIndex = 11
        Me.LabelFtpServer.Text = "FTPサーバ"
        Me.LabelFtpServer.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelPasswd
        '
        Me.LabelPasswd.Location = New System.Drawing.Point(269, 57)
        Me.LabelPasswd.Name = "LabelPasswd"
        Me.LabelPasswd.Size = New System.Drawing.Size(79, 12)
        Me.LabelPasswd.TabIndex = 10
        Me.LabelPasswd.Text = "パスワード"
        Me.LabelPasswd.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelUserName
        '
        Me.LabelUserName.Location = New System.Drawing.Point(3, 57)
        Me.LabelUserName.Name = "LabelUserName"
        Me.LabelUserName.Size = New System.Drawing.Size(93, 12)
        Me.LabelUserName.TabIndex = 7
        Me.LabelUserName.Text = "ユーザ名"
        Me.LabelUserName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'RadioPassive
        '
        Me.RadioPassive.AutoSize = True
        Me.RadioPassive.Location = New System.Drawing.Point(242, 107)
        Me.RadioPassive.Name = "RadioPassive"
        Me.RadioPassive.Size = New System.Drawing.Size(87, 16)
        Me.RadioPassive.TabIndex = 8
        Me.RadioPassive.Text = "パッシブモード"
        Me.RadioPassive.UseVisualStyleBackColor = True
        '
        'RadioActive
        '
        Me.RadioActive.AutoSize = True
        Me.RadioActive.Checked = True
        Me.RadioActive.Location = New System.Drawing.Point(107, 107)
        Me.RadioActive.Name = "RadioActive"
        Me.RadioActive.Size = New System.Drawing.Size(93, 16)
        Me.RadioActive.TabIndex = 7
        Me.RadioActive.TabStop = True
        Me.RadioActive.Text = "アクティブモード"
        Me.RadioActive.UseVisualStyleBackColor = True
        '
        'CheckFtpClient
        '
        Me.CheckFtpClient.AutoSize = True
        Me.CheckFtpClient.Location = New System.Drawing.Point(16, 20)
        Me.CheckFtpClient.Name = "CheckFtpClient"
        Me.CheckFtpClient.Size = New System.Drawing.Size(67, 16)
        Me.CheckFtpClient.TabIndex = 0
        Me.CheckFtpClient.Text = "使用する"
        Me.CheckFtpClient.UseVisualStyleBackColor = True
        '
        'ControlFtpClient
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupFtpClient)
        Me.Name = "ControlFtpClient"
        Me.Size = New System.Drawing.Size(548, 206)
        Me.GroupFtpClient.ResumeLayout(False)
        Me.GroupFtpClient.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.PanelTime.ResumeLayout(False)
        Me.PanelInterval.ResumeLayout(False)
        Me.PanelInterval.PerformLayout()
        CType(Me.NumTransOffset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumTransInterval, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumFtpClientPort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents GroupFtpClient As System.Windows.Forms.GroupBox
    Private WithEvents TextServerPath As Brilavel.SmartSite.LibForm.ControlUserPasswd
    Private WithEvents TextFtpServer As Brilavel.SmartSite.LibForm.ControlUserPasswd
    Private WithEvents TextPasswd As Brilavel.SmartSite.LibForm.ControlUserPasswd
    Private WithEvents TextUserName As Brilavel.SmartSite.LibForm.ControlUserPasswd
    Private WithEvents NumTransOffset As System.Windows.Forms.NumericUpDown
    Private WithEvents LabelTransOffset As System.Windows.Forms.Label
    Private WithEvents lblTransIntervalNotice As System.Windows.Forms.Label
    Private WithEvents NumTransInterval As System.Windows.Forms.NumericUpDown
    Private WithEvents LabelTransInterval As System.Windows.Forms.Label
    Private WithEvents lblFtpClientPortStd As System.Windows.Forms.Label
    Private WithEvents lblFtpClientPortNotice As System.Windows.Forms.Label
    Private WithEvents NumFtpClientPort As System.Windows.Forms.NumericUpDown
    Private WithEvents lblFtpClientPort As System.Windows.Forms.Label
    Private WithEvents LabelFtpIpOrName As System.Windows.Forms.Label
    Private WithEvents DtTransTime As System.Windows.Forms.DateTimePicker
    Private WithEvents LabelServerPass As System.Windows.Forms.Label
    Private WithEvents LabelFtpServer As System.Windows.Forms.Label
    Private WithEvents LabelPasswd As System.Windows.Forms.Label
    Private WithEvents LabelUserName As System.Windows.Forms.Label
    Private WithEvents LabelTransTime As System.Windows.Forms.Label
    Private WithEvents RadioPassive As System.Windows.Forms.RadioButton
    Private WithEvents RadioActive As System.Windows.Forms.RadioButton
    Private WithEvents CheckFtpClient As System.Windows.Forms.CheckBox
    Private WithEvents Panel1 As System.Windows.Forms.Panel
    Private WithEvents PanelInterval As System.Windows.Forms.Panel
    Private WithEvents PanelTime As System.Windows.Forms.Panel
End Class
