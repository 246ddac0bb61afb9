<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlFtpServer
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
        Me.GroupFtp = New System.Windows.Forms.GroupBox()
        Me.CheckFtpAuth = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TextPasswd = New Brilavel.SmartSite.LibForm.ControlUserPasswd()
        Me.TextUserName = New Brilavel.SmartSite.LibForm.ControlUserPasswd()
        Me.LabelFtpPass = New System.Windows.Forms.Label()
        Me.LabelFtpUser = New System.Windows.Forms.Label()
        Me.lblFtpPortStd = New System.Windows.Forms.Label()
        Me.lblFtpPortNotice = New System.Windows.Forms.Label()
        Me.NumFtpPort = New System.Windows.Forms.NumericUpDown()
        Me.lblFtpPort = New System.Windows.Forms.Label()
        Me.GroupFtp.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.NumFtpPort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupFtp
        '
        Me.GroupFtp.Controls.Add(Me.CheckFtpAuth)
        Me.GroupFtp.Controls.Add(Me.Panel1)
        Me.GroupFtp.Controls.Add(Me.lblFtpPortStd)
        Me.GroupFtp.Controls.Add(Me.lblFtpPortNotice)
        Me.GroupFtp.Controls.Add(Me.NumFtpPort)
        Me.GroupFtp.Controls.Add(Me.lblFtpPort)
        Me.GroupFtp.Location = New System.Drawing.Point(0, 0)
        Me.GroupFtp.Name = "GroupFtp"
        Me.GroupFtp.Size = New System.Drawing.Size(544, 100)
        Me.GroupFtp.TabIndex = 32
        Me.GroupFtp.TabStop = False
        Me.GroupFtp.Text = "FTPサーバの設定"
        '
        'CheckFtpAuth
        '
        Me.CheckFtpAuth.AutoSize = True
        Me.CheckFtpAuth.Location = New System.Drawing.Point(18, 42)
        Me.CheckFtpAuth.Name = "CheckFtpAuth"
        Me.CheckFtpAuth.Size = New System.Drawing.Size(130, 16)
        Me.CheckFtpAuth.TabIndex = 45
        Me.CheckFtpAuth.Text = "ユーザ認証を使用する"
        Me.CheckFtpAuth.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TextPasswd)
        Me.Panel1.Controls.Add(Me.TextUserName)
        Me.Panel1.Controls.Add(Me.LabelFtpPass)
        Me.Panel1.Controls.Add(Me.LabelFtpUser)
        Me.Panel1.Enabled = False
        Me.Panel1.Location = New System.Drawing.Point(3, 61)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(532, 33)
        Me.Panel1.TabIndex = 44
        '
        'TextPasswd
        '
        Me.TextPasswd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextPasswd.Location = New System.Drawing.Point(398, 6)
        Me.TextPasswd.MaxLength = 12
        Me.TextPasswd.Name = "TextPasswd"
        Me.TextPasswd.ShowPassword = False
        Me.TextPasswd.Size = New System.Drawing.Size(127, 24)
        Me.TextPasswd.SizeWidth = 120
        Me.TextPasswd.TabIndex = 43
        '
        'TextUserName
        '
        Me.TextUserName.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextUserName.Location = New System.Drawing.Point(158, 6)
        Me.TextUserName.MaxLength = 12
        Me.TextUserName.Name = "TextUserName"
        Me.TextUserName.ShowPassword = True
        Me.TextUserName.Size = New System.Drawing.Size(128, 24)
        Me.TextUserName.SizeWidth = 120
        Me.TextUserName.TabIndex = 42
        '
        'LabelFtpPass
        '
        Me.LabelFtpPass.Location = New System.Drawing.Point(292, 6)
        Me.LabelFtpPass.Name = "LabelFtpPass"
        Me.LabelFtpPass.Size = New System.Drawing.Size(100, 18)
        Me.LabelFtpPass.TabIndex = 41
        Me.LabelFtpPass.Text = "パスワード"
        Me.LabelFtpPass.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelFtpUser
        '
        Me.LabelFtpUser.Location = New System.Drawing.Point(22, 6)
        Me.LabelFtpUser.Name = "LabelFtpUser"
        Me.LabelFtpUser.Size = New System.Drawing.Size(130, 18)
        Me.LabelFtpUser.TabIndex = 40
        Me.LabelFtpUser.Text = "ユーザ名"
        Me.LabelFtpUser.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFtpPortStd
        '
        Me.lblFtpPortStd.AutoSize = True
        Me.lblFtpPortStd.Location = New System.Drawing.Point(255, 19)
        Me.lblFtpPortStd.Name = "lblFtpPortStd"
        Me.lblFtpPortStd.Size = New System.Drawing.Size(57, 12)
        Me.lblFtpPortStd.TabIndex = 22
        Me.lblFtpPortStd.Text = "（標準 21）"
        '
        'lblFtpPortNotice
        '
        Me.lblFtpPortNotice.AutoSize = True
        Me.lblFtpPortNotice.Location = New System.Drawing.Point(159, 19)
        Me.lblFtpPortNotice.Name = "lblFtpPortNotice"
        Me.lblFtpPortNotice.Size = New System.Drawing.Size(63, 12)
        Me.lblFtpPortNotice.TabIndex = 3
        Me.lblFtpPortNotice.Text = "(1 - 65535)"
        '
        'NumFtpPort
        '
        Me.NumFtpPort.Location = New System.Drawing.Point(95, 17)
        Me.NumFtpPort.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.NumFtpPort.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumFtpPort.Name = "NumFtpPort"
        Me.NumFtpPort.Size = New System.Drawing.Size(58, 19)
        Me.NumFtpPort.TabIndex = 0
        Me.NumFtpPort.Value = New Decimal(New Integer() {21, 0, 0, 0})
        '
        'lblFtpPort
        '
        Me.lblFtpPort.AutoSize = True
        Me.lblFtpPort.Location = New System.Drawing.Point(16, 19)
        Me.lblFtpPort.Name = "lblFtpPort"
        Me.lblFtpPort.Size = New System.Drawing.Size(73, 12)
        Me.lblFtpPort.TabIndex = 1
        Me.lblFtpPort.Text = "通信ポートNo."
        '
        'ControlFtpServer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupFtp)
        Me.Name = "ControlFtpServer"
        Me.Size = New System.Drawing.Size(546, 104)
        Me.GroupFtp.ResumeLayout(False)
        Me.GroupFtp.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        CType(Me.NumFtpPort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents GroupFtp As System.Windows.Forms.GroupBox
    Private WithEvents lblFtpPortStd As System.Windows.Forms.Label
    Private WithEvents lblFtpPortNotice As System.Windows.Forms.Label
    Private WithEvents NumFtpPort As System.Windows.Forms.NumericUpDown
    Private WithEvents lblFtpPort As System.Windows.Forms.Label
    Private WithEvents TextPasswd As Brilavel.SmartSite.LibForm.ControlUserPasswd
    Private WithEvents TextUserName As Brilavel.SmartSite.LibForm.ControlUserPasswd
    Private WithEvents LabelFtpPass As System.Windows.Forms.Label
    Private WithEvents LabelFtpUser As System.Windows.Forms.Label
    Private WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents CheckFtpAuth As System.Windows.Forms.CheckBox

End Class
