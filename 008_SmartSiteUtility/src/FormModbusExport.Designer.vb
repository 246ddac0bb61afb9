<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormModbusExport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormModbusExport))
        Me.btnOutput = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.chkRemake = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblDI = New System.Windows.Forms.Label()
        Me.lblREG = New System.Windows.Forms.Label()
        Me.txtDIAddress = New System.Windows.Forms.TextBox()
        Me.txtREGAddress = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOutput
        '
        Me.btnOutput.Location = New System.Drawing.Point(3, 3)
        Me.btnOutput.Name = "btnOutput"
        Me.btnOutput.Size = New System.Drawing.Size(65, 25)
        Me.btnOutput.TabIndex = 0
        Me.btnOutput.Text = "開始"
        Me.btnOutput.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(89, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(65, 25)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "中止"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'chkRemake
        '
        Me.chkRemake.AutoSize = True
        Me.chkRemake.Location = New System.Drawing.Point(14, 119)
        Me.chkRemake.Name = "chkRemake"
        Me.chkRemake.Size = New System.Drawing.Size(230, 19)
        Me.chkRemake.TabIndex = 2
        Me.chkRemake.Text = "全アドレスを振り直してから出力する"
        Me.chkRemake.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(231, 15)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Modbusのアドレスマップを出力します。"
        '
        'lblDI
        '
        Me.lblDI.AutoSize = True
        Me.lblDI.Enabled = False
        Me.lblDI.Location = New System.Drawing.Point(20, 18)
        Me.lblDI.Name = "lblDI"
        Me.lblDI.Size = New System.Drawing.Size(194, 15)
        Me.lblDI.TabIndex = 4
        Me.lblDI.Text = "DI用の開始アドレス(10001～19999)"
        '
        'lblREG
        '
        Me.lblREG.AutoSize = True
        Me.lblREG.Enabled = False
        Me.lblREG.Location = New System.Drawing.Point(20, 40)
        Me.lblREG.Name = "lblREG"
        Me.lblREG.Size = New System.Drawing.Size(204, 15)
        Me.lblREG.TabIndex = 5
        Me.lblREG.Text = "REG用の開始アドレス(30001～39999)"
        '
        'txtDIAddress
        '
        Me.txtDIAddress.Enabled = False
        Me.txtDIAddress.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDIAddress.Location = New System.Drawing.Point(235, 15)
        Me.txtDIAddress.MaxLength = 5
        Me.txtDIAddress.Name = "txtDIAddress"
        Me.txtDIAddress.Size = New System.Drawing.Size(71, 23)
        Me.txtDIAddress.TabIndex = 7
        Me.txtDIAddress.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtREGAddress
        '
        Me.txtREGAddress.Enabled = False
        Me.txtREGAddress.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtREGAddress.Location = New System.Drawing.Point(235, 40)
        Me.txtREGAddress.MaxLength = 5
        Me.txtREGAddress.Name = "txtREGAddress"
        Me.txtREGAddress.Size = New System.Drawing.Size(71, 23)
        Me.txtREGAddress.TabIndex = 8
        Me.txtREGAddress.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblREG)
        Me.GroupBox1.Controls.Add(Me.txtREGAddress)
        Me.GroupBox1.Controls.Add(Me.lblDI)
        Me.GroupBox1.Controls.Add(Me.txtDIAddress)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 141)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(314, 69)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "現在のアドレス設定"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(22, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(306, 46)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "[開始]をクリックすると"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnOutput)
        Me.Panel1.Location = New System.Drawing.Point(174, 221)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(154, 30)
        Me.Panel1.TabIndex = 11
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(22, 88)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(135, 15)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "[開始]をクリックすると"
        '
        'FormModbusExport
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(340, 263)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkRemake)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormModbusExport"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ｍｏｄｂｕｓアドレスマップ出力"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOutput As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents chkRemake As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblDI As System.Windows.Forms.Label
    Friend WithEvents lblREG As System.Windows.Forms.Label
    Friend WithEvents txtDIAddress As System.Windows.Forms.TextBox
    Friend WithEvents txtREGAddress As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
