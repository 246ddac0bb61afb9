<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMoniItemSetting2332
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
        Me.Save = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.GroupModule = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupCH = New System.Windows.Forms.GroupBox()
        Me.LabelModule = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Save
        '
        Me.Save.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Save.Location = New System.Drawing.Point(132, 122)
        Me.Save.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Save.Name = "Save"
        Me.Save.Size = New System.Drawing.Size(87, 29)
        Me.Save.TabIndex = 9
        Me.Save.Text = "表示"
        Me.Save.UseVisualStyleBackColor = True
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.Location = New System.Drawing.Point(226, 122)
        Me.Cancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(87, 29)
        Me.Cancel.TabIndex = 8
        Me.Cancel.Text = "キャンセル"
        Me.Cancel.UseVisualStyleBackColor = True
        '
        'GroupModule
        '
        Me.GroupModule.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupModule.AutoSize = True
        Me.GroupModule.Location = New System.Drawing.Point(17, 78)
        Me.GroupModule.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupModule.Name = "GroupModule"
        Me.GroupModule.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupModule.Size = New System.Drawing.Size(139, 32)
        Me.GroupModule.TabIndex = 7
        Me.GroupModule.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(189, 15)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "表示項目を選択して下さい。"
        '
        'GroupCH
        '
        Me.GroupCH.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupCH.AutoSize = True
        Me.GroupCH.Location = New System.Drawing.Point(166, 78)
        Me.GroupCH.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupCH.Name = "GroupCH"
        Me.GroupCH.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupCH.Size = New System.Drawing.Size(148, 32)
        Me.GroupCH.TabIndex = 10
        Me.GroupCH.TabStop = False
        '
        'LabelModule
        '
        Me.LabelModule.AutoSize = True
        Me.LabelModule.ForeColor = System.Drawing.Color.Blue
        Me.LabelModule.Location = New System.Drawing.Point(33, 50)
        Me.LabelModule.Name = "LabelModule"
        Me.LabelModule.Size = New System.Drawing.Size(0, 15)
        Me.LabelModule.TabIndex = 11
        '
        'FormMoniItemSetting2332
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(328, 166)
        Me.Controls.Add(Me.LabelModule)
        Me.Controls.Add(Me.GroupCH)
        Me.Controls.Add(Me.Save)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.GroupModule)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormMoniItemSetting2332"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "表示項目の設定"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Save As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents GroupModule As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupCH As System.Windows.Forms.GroupBox
    Friend WithEvents LabelModule As System.Windows.Forms.Label
End Class
