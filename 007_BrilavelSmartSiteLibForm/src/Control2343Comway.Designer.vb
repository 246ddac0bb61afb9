<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Control2343Comway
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtByteTimeOut = New System.Windows.Forms.TextBox
        Me.txtCommTimeOut = New System.Windows.Forms.TextBox
        Me.cboCommParity = New System.Windows.Forms.ComboBox
        Me.cboCommLength = New System.Windows.Forms.ComboBox
        Me.cboCommReceiveDelimiter = New System.Windows.Forms.ComboBox
        Me.cboCommSendDelimiter = New System.Windows.Forms.ComboBox
        Me.cboCommStopBit = New System.Windows.Forms.ComboBox
        Me.cboCommBaudRate = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.txtByteTimeOut)
        Me.GroupBox1.Controls.Add(Me.txtCommTimeOut)
        Me.GroupBox1.Controls.Add(Me.cboCommParity)
        Me.GroupBox1.Controls.Add(Me.cboCommLength)
        Me.GroupBox1.Controls.Add(Me.cboCommReceiveDelimiter)
        Me.GroupBox1.Controls.Add(Me.cboCommSendDelimiter)
        Me.GroupBox1.Controls.Add(Me.cboCommStopBit)
        Me.GroupBox1.Controls.Add(Me.cboCommBaudRate)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(14, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(504, 239)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "通信設定"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(333, 211)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(40, 12)
        Me.Label10.TabIndex = 17
        Me.Label10.Text = "[msec]"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(333, 186)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(40, 12)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "[msec]"
        '
        'txtByteTimeOut
        '
        Me.txtByteTimeOut.Location = New System.Drawing.Point(175, 204)
        Me.txtByteTimeOut.MaxLength = 4
        Me.txtByteTimeOut.Name = "txtByteTimeOut"
        Me.txtByteTimeOut.Size = New System.Drawing.Size(152, 19)
        Me.txtByteTimeOut.TabIndex = 15
        Me.txtByteTimeOut.Text = "50"
        '
        'txtCommTimeOut
        '
        Me.txtCommTimeOut.Location = New System.Drawing.Point(175, 179)
        Me.txtCommTimeOut.MaxLength = 4
        Me.txtCommTimeOut.Name = "txtCommTimeOut"
        Me.txtCommTimeOut.Size = New System.Drawing.Size(152, 19)
        Me.txtCommTimeOut.TabIndex = 14
        Me.txtCommTimeOut.Text = "300"
        '
        'cboCommParity
        '
        Me.cboCommParity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCommParity.FormattingEnabled = True
        Me.cboCommParity.Location = New System.Drawing.Point(175, 49)
        Me.cboCommParity.Name = "cboCommParity"
        Me.cboCommParity.Size = New System.Drawing.Size(152, 20)
        Me.cboCommParity.TabIndex = 13
        '
        'cboCommLength
        '
        Me.cboCommLength.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCommLength.FormattingEnabled = True
        Me.cboCommLength.Location = New System.Drawing.Point(175, 75)
        Me.cboCommLength.Name = "cboCommLength"
        Me.cboCommLength.Size = New System.Drawing.Size(152, 20)
        Me.cboCommLength.TabIndex = 12
        '
        'cboCommReceiveDelimiter
        '
        Me.cboCommReceiveDelimiter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCommReceiveDelimiter.FormattingEnabled = True
        Me.cboCommReceiveDelimiter.Location = New System.Drawing.Point(175, 153)
        Me.cboCommReceiveDelimiter.Name = "cboCommReceiveDelimiter"
        Me.cboCommReceiveDelimiter.Size = New System.Drawing.Size(152, 20)
        Me.cboCommReceiveDelimiter.TabIndex = 11
        '
        'cboCommSendDelimiter
        '
        Me.cboCommSendDelimiter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCommSendDelimiter.FormattingEnabled = True
        Me.cboCommSendDelimiter.Location = New System.Drawing.Point(175, 127)
        Me.cboCommSendDelimiter.Name = "cboCommSendDelimiter"
        Me.cboCommSendDelimiter.Size = New System.Drawing.Size(152, 20)
        Me.cboCommSendDelimiter.TabIndex = 10
        '
        'cboCommStopBit
        '
        Me.cboCommStopBit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCommStopBit.FormattingEnabled = True
        Me.cboCommStopBit.Location = New System.Drawing.Point(175, 101)
        Me.cboCommStopBit.Name = "cboCommStopBit"
        Me.cboCommStopBit.Size = New System.Drawing.Size(152, 20)
        Me.cboCommStopBit.TabIndex = 9
        '
        'cboCommBaudRate
        '
        Me.cboCommBaudRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCommBaudRate.FormattingEnabled = True
        Me.cboCommBaudRate.Location = New System.Drawing.Point(175, 22)
        Me.cboCommBaudRate.Name = "cboCommBaudRate"
        Me.cboCommBaudRate.Size = New System.Drawing.Size(152, 20)
        Me.cboCommBaudRate.TabIndex = 8
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(6, 50)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(147, 16)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "パリティ"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(6, 76)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(147, 16)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "データ長"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(6, 102)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(147, 16)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "ストップビット"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(6, 128)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(147, 16)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "送信デリミタ"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(6, 154)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(147, 16)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "受信デリミタ"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(6, 180)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(147, 16)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "受信タイムアウト"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(6, 205)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(147, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "バイト間隔タイムアウト"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(147, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "通信速度"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Control2343Comway
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "Control2343Comway"
        Me.Size = New System.Drawing.Size(535, 257)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents Label8 As System.Windows.Forms.Label
    Private WithEvents Label7 As System.Windows.Forms.Label
    Private WithEvents Label6 As System.Windows.Forms.Label
    Private WithEvents Label5 As System.Windows.Forms.Label
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents txtByteTimeOut As System.Windows.Forms.TextBox
    Private WithEvents txtCommTimeOut As System.Windows.Forms.TextBox
    Private WithEvents cboCommParity As System.Windows.Forms.ComboBox
    Private WithEvents cboCommLength As System.Windows.Forms.ComboBox
    Private WithEvents cboCommReceiveDelimiter As System.Windows.Forms.ComboBox
    Private WithEvents cboCommSendDelimiter As System.Windows.Forms.ComboBox
    Private WithEvents cboCommStopBit As System.Windows.Forms.ComboBox
    Private WithEvents cboCommBaudRate As System.Windows.Forms.ComboBox
    Private WithEvents Label9 As System.Windows.Forms.Label
    Private WithEvents Label10 As System.Windows.Forms.Label

End Class
