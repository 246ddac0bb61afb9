<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlUserPasswd
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TextUserPasswd = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'TextUserPasswd
        '
        Me.TextUserPasswd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextUserPasswd.Location = New System.Drawing.Point(0, 0)
        Me.TextUserPasswd.MaxLength = 12
        Me.TextUserPasswd.Name = "TextUserPasswd"
        Me.TextUserPasswd.Size = New System.Drawing.Size(120, 19)
        Me.TextUserPasswd.TabIndex = 38
        '
        'ControlUserPasswd
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.TextUserPasswd)
        Me.Name = "ControlUserPasswd"
        Me.Size = New System.Drawing.Size(120, 19)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextUserPasswd As System.Windows.Forms.TextBox

End Class
