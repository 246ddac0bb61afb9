<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class DialogGraph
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
        Me.Setting = New System.Windows.Forms.Button
        Me.ModuleName = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Setting
        '
        Me.Setting.Location = New System.Drawing.Point(28, 99)
        Me.Setting.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Setting.Name = "Setting"
        Me.Setting.Size = New System.Drawing.Size(78, 26)
        Me.Setting.TabIndex = 2
        Me.Setting.Text = "詳細設定"
        Me.Setting.UseVisualStyleBackColor = True
        '
        'ModuleName
        '
        Me.ModuleName.AutoSize = True
        Me.ModuleName.Location = New System.Drawing.Point(24, 10)
        Me.ModuleName.Name = "ModuleName"
        Me.ModuleName.Size = New System.Drawing.Size(0, 15)
        Me.ModuleName.TabIndex = 3
        '
        'DialogGraph
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(394, 136)
        Me.ControlBox = False
        Me.Controls.Add(Me.Setting)
        Me.Controls.Add(Me.ModuleName)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "DialogGraph"
        Me.Text = "トレンドグラフの設定"
        Me.Controls.SetChildIndex(Me.ModuleName, 0)
        Me.Controls.SetChildIndex(Me.Setting, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Setting As System.Windows.Forms.Button
    Friend WithEvents ModuleName As System.Windows.Forms.Label

End Class
