<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlComment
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
        Me.TextComment = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'TextComment
        '
        Me.TextComment.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextComment.Location = New System.Drawing.Point(0, 0)
        Me.TextComment.MaxLength = 20
        Me.TextComment.Name = "TextComment"
        Me.TextComment.Size = New System.Drawing.Size(512, 19)
        Me.TextComment.TabIndex = 4
        '
        'ControlComment
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.TextComment)
        Me.Name = "ControlComment"
        Me.Size = New System.Drawing.Size(512, 19)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents TextComment As System.Windows.Forms.TextBox

End Class
