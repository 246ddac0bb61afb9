<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogMultiLineMessage
    Inherits System.Windows.Forms.Form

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
        OK_Button = New System.Windows.Forms.Button()
        TextBox1 = New System.Windows.Forms.TextBox()
        SuspendLayout()
        ' 
        ' OK_Button
        ' 
        OK_Button.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        OK_Button.Location = New System.Drawing.Point(343, 195)
        OK_Button.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        OK_Button.Name = "OK_Button"
        OK_Button.Size = New System.Drawing.Size(78, 26)
        OK_Button.TabIndex = 0
        OK_Button.Text = "OK"
        ' 
        ' TextBox1
        ' 
        TextBox1.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        TextBox1.Location = New System.Drawing.Point(0, 0)
        TextBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        TextBox1.Multiline = True
        TextBox1.Name = "TextBox1"
        TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Both
        TextBox1.Size = New System.Drawing.Size(433, 185)
        TextBox1.TabIndex = 1
        ' 
        ' DialogMultiLineMessage
        ' 
        AcceptButton = OK_Button
        AutoScaleDimensions = New System.Drawing.SizeF(7F, 15F)
        AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        ClientSize = New System.Drawing.Size(434, 230)
        Controls.Add(OK_Button)
        Controls.Add(TextBox1)
        Font = New System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        MaximizeBox = False
        MinimizeBox = False
        Name = "DialogMultiLineMessage"
        ShowInTaskbar = False
        StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Text = "Infomation"
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox

End Class
