<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormCom2351to2353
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
        Me.ControlSetting = New Brilavel.SmartSite.LibForm.Control235x()
        Me.GroupComment.SuspendLayout()
        Me.Panel2351LAN.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(361, 598)
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Location = New System.Drawing.Point(470, 598)
        '
        'ControlSetting
        '
        Me.ControlSetting.Location = New System.Drawing.Point(23, 116)
        Me.ControlSetting.Name = "ControlSetting"
        Me.ControlSetting.Size = New System.Drawing.Size(544, 471)
        Me.ControlSetting.TabIndex = 43
        '
        'FormCom2351to2353
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(588, 643)
        Me.Controls.Add(Me.ControlSetting)
        Me.Name = "FormCom2351to2353"
        Me.Text = ""
        Me.Controls.SetChildIndex(Me.ButtonOK, 0)
        Me.Controls.SetChildIndex(Me.ButtonCancel, 0)
        Me.Controls.SetChildIndex(Me.ControlSetting, 0)
        Me.Controls.SetChildIndex(Me.LabelModule, 0)
        Me.Controls.SetChildIndex(Me.ComboComID, 0)
        Me.Controls.SetChildIndex(Me.GroupComment, 0)
        Me.Controls.SetChildIndex(Me.Panel2351LAN, 0)
        Me.Controls.SetChildIndex(Me.LabelVersion, 0)
        Me.Controls.SetChildIndex(Me.LabelComID, 0)
        Me.GroupComment.ResumeLayout(False)
        Me.Panel2351LAN.ResumeLayout(False)
        Me.Panel2351LAN.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ControlSetting As Control235x
End Class
