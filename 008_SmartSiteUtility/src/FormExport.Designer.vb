<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormExport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormExport))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadMode4 = New System.Windows.Forms.RadioButton()
        Me.RadMode3 = New System.Windows.Forms.RadioButton()
        Me.RadMode2 = New System.Windows.Forms.RadioButton()
        Me.RadMode1 = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtFileName = New System.Windows.Forms.TextBox()
        Me.cmdRef = New System.Windows.Forms.Button()
        Me.cmdOut = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(33, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(304, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "モジュールリストの構成をCSVファイルに出力します。"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(241, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(205, 15)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "(ID、コメント、レポート用メンバID)"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadMode4)
        Me.GroupBox1.Controls.Add(Me.RadMode3)
        Me.GroupBox1.Controls.Add(Me.RadMode2)
        Me.GroupBox1.Controls.Add(Me.RadMode1)
        Me.GroupBox1.Location = New System.Drawing.Point(35, 59)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(393, 151)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "記録モードの設定"
        '
        'RadMode4
        '
        Me.RadMode4.AutoSize = True
        Me.RadMode4.Location = New System.Drawing.Point(20, 105)
        Me.RadMode4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RadMode4.Name = "RadMode4"
        Me.RadMode4.Size = New System.Drawing.Size(265, 19)
        Me.RadMode4.TabIndex = 3
        Me.RadMode4.TabStop = True
        Me.RadMode4.Text = "瞬時値+MAX,MIN,AVE記録モードとして出力"
        Me.RadMode4.UseVisualStyleBackColor = True
        '
        'RadMode3
        '
        Me.RadMode3.AutoSize = True
        Me.RadMode3.Location = New System.Drawing.Point(20, 78)
        Me.RadMode3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RadMode3.Name = "RadMode3"
        Me.RadMode3.Size = New System.Drawing.Size(221, 19)
        Me.RadMode3.TabIndex = 2
        Me.RadMode3.TabStop = True
        Me.RadMode3.Text = "MAX,MIN,AVE記録モードとして出力"
        Me.RadMode3.UseVisualStyleBackColor = True
        '
        'RadMode2
        '
        Me.RadMode2.AutoSize = True
        Me.RadMode2.Location = New System.Drawing.Point(20, 50)
        Me.RadMode2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RadMode2.Name = "RadMode2"
        Me.RadMode2.Size = New System.Drawing.Size(181, 19)
        Me.RadMode2.TabIndex = 1
        Me.RadMode2.TabStop = True
        Me.RadMode2.Text = "瞬時値記録モードとして出力"
        Me.RadMode2.UseVisualStyleBackColor = True
        '
        'RadMode1
        '
        Me.RadMode1.AutoSize = True
        Me.RadMode1.Location = New System.Drawing.Point(20, 22)
        Me.RadMode1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RadMode1.Name = "RadMode1"
        Me.RadMode1.Size = New System.Drawing.Size(229, 19)
        Me.RadMode1.TabIndex = 0
        Me.RadMode1.TabStop = True
        Me.RadMode1.Text = "各計測モジュールの現在の設定に従う"
        Me.RadMode1.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(33, 230)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(91, 15)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "出力ファイル名"
        '
        'txtFileName
        '
        Me.txtFileName.Location = New System.Drawing.Point(35, 249)
        Me.txtFileName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(334, 23)
        Me.txtFileName.TabIndex = 4
        '
        'cmdRef
        '
        Me.cmdRef.Location = New System.Drawing.Point(377, 246)
        Me.cmdRef.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdRef.Name = "cmdRef"
        Me.cmdRef.Size = New System.Drawing.Size(87, 29)
        Me.cmdRef.TabIndex = 5
        Me.cmdRef.Text = "参照..."
        Me.cmdRef.UseVisualStyleBackColor = True
        '
        'cmdOut
        '
        Me.cmdOut.Location = New System.Drawing.Point(170, 289)
        Me.cmdOut.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdOut.Name = "cmdOut"
        Me.cmdOut.Size = New System.Drawing.Size(87, 29)
        Me.cmdOut.TabIndex = 6
        Me.cmdOut.Text = "出力"
        Me.cmdOut.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(377, 289)
        Me.cmdClose.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(87, 29)
        Me.cmdClose.TabIndex = 7
        Me.cmdClose.Text = "閉じる"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'FormExport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(468, 332)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdOut)
        Me.Controls.Add(Me.cmdRef)
        Me.Controls.Add(Me.txtFileName)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "FormExport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "モジュールの構成をCSVファイルに出力"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadMode1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadMode3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadMode2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadMode4 As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtFileName As System.Windows.Forms.TextBox
    Friend WithEvents cmdRef As System.Windows.Forms.Button
    Friend WithEvents cmdOut As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
End Class
