<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormBase235x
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
        Me.GroupComment = New System.Windows.Forms.GroupBox
        Me.TextComment = New Brilavel.SmartSite.LibForm.ControlComment
        Me.LabelModule = New System.Windows.Forms.Label
        Me.ComboComID = New System.Windows.Forms.ComboBox
        Me.Panel2351LAN = New System.Windows.Forms.Panel
        Me.Label2353ID0 = New System.Windows.Forms.Label
        Me.LabelComID0 = New System.Windows.Forms.Label
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.LabelVersion = New System.Windows.Forms.Label
        Me.LabelComID = New System.Windows.Forms.Label
        Me.GroupComment.SuspendLayout()
        Me.Panel2351LAN.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupComment
        '
        Me.GroupComment.Controls.Add(Me.TextComment)
        Me.GroupComment.Location = New System.Drawing.Point(23, 62)
        Me.GroupComment.Name = "GroupComment"
        Me.GroupComment.Size = New System.Drawing.Size(544, 48)
        Me.GroupComment.TabIndex = 10
        Me.GroupComment.TabStop = False
        Me.GroupComment.Text = "機種コメント"
        '
        'TextComment
        '
        Me.TextComment.Comment = ""
        Me.TextComment.Location = New System.Drawing.Point(16, 19)
        Me.TextComment.MaxLength = 20
        Me.TextComment.Name = "TextComment"
        Me.TextComment.Size = New System.Drawing.Size(512, 19)
        Me.TextComment.TabIndex = 1
        '
        'LabelModule
        '
        Me.LabelModule.AutoSize = True
        Me.LabelModule.Location = New System.Drawing.Point(36, 18)
        Me.LabelModule.Name = "LabelModule"
        Me.LabelModule.Size = New System.Drawing.Size(38, 12)
        Me.LabelModule.TabIndex = 11
        Me.LabelModule.Text = "Label1"
        '
        'ComboComID
        '
        Me.ComboComID.Location = New System.Drawing.Point(266, 15)
        Me.ComboComID.MaxLength = 3
        Me.ComboComID.Name = "ComboComID"
        Me.ComboComID.Size = New System.Drawing.Size(52, 20)
        Me.ComboComID.TabIndex = 9
        '
        'Panel2351LAN
        '
        Me.Panel2351LAN.Controls.Add(Me.Label2353ID0)
        Me.Panel2351LAN.Controls.Add(Me.LabelComID0)
        Me.Panel2351LAN.Location = New System.Drawing.Point(32, 36)
        Me.Panel2351LAN.Name = "Panel2351LAN"
        Me.Panel2351LAN.Size = New System.Drawing.Size(340, 22)
        Me.Panel2351LAN.TabIndex = 18
        '
        'Label2353ID0
        '
        Me.Label2353ID0.AutoSize = True
        Me.Label2353ID0.Location = New System.Drawing.Point(4, 4)
        Me.Label2353ID0.Name = "Label2353ID0"
        Me.Label2353ID0.Size = New System.Drawing.Size(102, 12)
        Me.Label2353ID0.TabIndex = 16
        Me.Label2353ID0.Text = "2353 LANモジュール"
        '
        'LabelComID0
        '
        Me.LabelComID0.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelComID0.Location = New System.Drawing.Point(184, 4)
        Me.LabelComID0.Name = "LabelComID0"
        Me.LabelComID0.Size = New System.Drawing.Size(104, 15)
        Me.LabelComID0.TabIndex = 15
        Me.LabelComID0.Text = "COM ID   0"
        '
        'ButtonOK
        '
        Me.ButtonOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonOK.Location = New System.Drawing.Point(361, 409)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(97, 33)
        Me.ButtonOK.TabIndex = 40
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(476, 409)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(97, 33)
        Me.ButtonCancel.TabIndex = 41
        Me.ButtonCancel.Text = "キャンセル"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'LabelVersion
        '
        Me.LabelVersion.ForeColor = System.Drawing.Color.Blue
        Me.LabelVersion.Location = New System.Drawing.Point(359, 18)
        Me.LabelVersion.Name = "LabelVersion"
        Me.LabelVersion.Size = New System.Drawing.Size(191, 13)
        Me.LabelVersion.TabIndex = 29
        Me.LabelVersion.Text = "ファームウェア  Version 2.25"
        Me.LabelVersion.Visible = False
        '
        'LabelComID
        '
        Me.LabelComID.AutoSize = True
        Me.LabelComID.Location = New System.Drawing.Point(216, 18)
        Me.LabelComID.Name = "LabelComID"
        Me.LabelComID.Size = New System.Drawing.Size(45, 12)
        Me.LabelComID.TabIndex = 42
        Me.LabelComID.Text = "COM ID"
        '
        'FormBase235x
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(588, 454)
        Me.Controls.Add(Me.LabelComID)
        Me.Controls.Add(Me.LabelVersion)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.Panel2351LAN)
        Me.Controls.Add(Me.GroupComment)
        Me.Controls.Add(Me.ComboComID)
        Me.Controls.Add(Me.LabelModule)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormBase235x"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Form235x"
        Me.GroupComment.ResumeLayout(False)
        Me.Panel2351LAN.ResumeLayout(False)
        Me.Panel2351LAN.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Protected WithEvents GroupComment As System.Windows.Forms.GroupBox
    Protected WithEvents LabelModule As System.Windows.Forms.Label
    Protected WithEvents ComboComID As System.Windows.Forms.ComboBox
    Protected WithEvents Panel2351LAN As System.Windows.Forms.Panel
    Protected WithEvents Label2353ID0 As System.Windows.Forms.Label
    Protected WithEvents LabelComID0 As System.Windows.Forms.Label
    Protected WithEvents ButtonOK As System.Windows.Forms.Button
    Protected WithEvents ButtonCancel As System.Windows.Forms.Button
    Protected WithEvents TextComment As Brilavel.SmartSite.LibForm.ControlComment
    Protected WithEvents LabelVersion As System.Windows.Forms.Label
    Protected WithEvents LabelComID As System.Windows.Forms.Label
End Class
