<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlMonitor2321Logic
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
        Me.CHMoni = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'CHMoni
        '
        Me.CHMoni.AutoSize = True
        Me.CHMoni.Location = New System.Drawing.Point(0, 4)
        Me.CHMoni.Name = "CHMoni"
        Me.CHMoni.Size = New System.Drawing.Size(41, 15)
        Me.CHMoni.TabIndex = 0
        Me.CHMoni.Text = "Label1"
        '
        'ControlMonitor2321Logic
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.CHMoni)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ControlMonitor2321Logic"
        Me.Size = New System.Drawing.Size(135, 21)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents CHMoni As System.Windows.Forms.Label
End Class
