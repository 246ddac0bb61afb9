<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogLayoutButton
    Inherits DialogBaseSettingItem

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
        Me.ButtonMemberClear = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'ButtonMemberClear
        '
        Me.ButtonMemberClear.Location = New System.Drawing.Point(28, 69)
        Me.ButtonMemberClear.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonMemberClear.Name = "ButtonMemberClear"
        Me.ButtonMemberClear.Size = New System.Drawing.Size(86, 26)
        Me.ButtonMemberClear.TabIndex = 5
        Me.ButtonMemberClear.Text = "クリア"
        Me.ButtonMemberClear.UseVisualStyleBackColor = True
        Me.ButtonMemberClear.Visible = False
        '
        'DialogLayoutButton
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(394, 102)
        Me.Controls.Add(Me.ButtonMemberClear)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "DialogLayoutButton"
        Me.Controls.SetChildIndex(Me.ButtonMemberClear, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonMemberClear As System.Windows.Forms.Button
End Class
