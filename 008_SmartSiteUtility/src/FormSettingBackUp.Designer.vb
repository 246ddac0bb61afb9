<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSettingBackUp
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
        Me.TextRef = New System.Windows.Forms.TextBox()
        Me.ButRef = New System.Windows.Forms.Button()
        Me.ButOK = New System.Windows.Forms.Button()
        Me.ButCancel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.RadioBackUpOne = New System.Windows.Forms.RadioButton()
        Me.RadioBackUpAll = New System.Windows.Forms.RadioButton()
        Me.MethodBox = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ModListBox = New System.Windows.Forms.ComboBox()
        Me.LabelRestor = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.BackUPInfo = New System.Windows.Forms.Label()
        Me.MethodBox.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextRef
        '
        Me.TextRef.BackColor = System.Drawing.Color.White
        Me.TextRef.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextRef.Location = New System.Drawing.Point(16, 35)
        Me.TextRef.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TextRef.Name = "TextRef"
        Me.TextRef.ReadOnly = True
        Me.TextRef.Size = New System.Drawing.Size(433, 23)
        Me.TextRef.TabIndex = 0
        '
        'ButRef
        '
        Me.ButRef.Location = New System.Drawing.Point(472, 34)
        Me.ButRef.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButRef.Name = "ButRef"
        Me.ButRef.Size = New System.Drawing.Size(78, 26)
        Me.ButRef.TabIndex = 1
        Me.ButRef.Text = "参照..."
        Me.ButRef.UseVisualStyleBackColor = True
        '
        'ButOK
        '
        Me.ButOK.Location = New System.Drawing.Point(413, 304)
        Me.ButOK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButOK.Name = "ButOK"
        Me.ButOK.Size = New System.Drawing.Size(78, 26)
        Me.ButOK.TabIndex = 3
        Me.ButOK.Text = "OK"
        Me.ButOK.UseVisualStyleBackColor = True
        '
        'ButCancel
        '
        Me.ButCancel.Location = New System.Drawing.Point(498, 304)
        Me.ButCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButCancel.Name = "ButCancel"
        Me.ButCancel.Size = New System.Drawing.Size(78, 26)
        Me.ButCancel.TabIndex = 0
        Me.ButCancel.Text = "キャンセル"
        Me.ButCancel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(0, 202)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(14, 15)
        Me.Label1.TabIndex = 5
        '
        'RadioBackUpOne
        '
        Me.RadioBackUpOne.AutoSize = True
        Me.RadioBackUpOne.Location = New System.Drawing.Point(16, 29)
        Me.RadioBackUpOne.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RadioBackUpOne.Name = "RadioBackUpOne"
        Me.RadioBackUpOne.Size = New System.Drawing.Size(229, 19)
        Me.RadioBackUpOne.TabIndex = 0
        Me.RadioBackUpOne.TabStop = True
        Me.RadioBackUpOne.Text = "選択したモジュールリストを復元する"
        Me.RadioBackUpOne.UseVisualStyleBackColor = True
        '
        'RadioBackUpAll
        '
        Me.RadioBackUpAll.AutoSize = True
        Me.RadioBackUpAll.Location = New System.Drawing.Point(16, 120)
        Me.RadioBackUpAll.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RadioBackUpAll.Name = "RadioBackUpAll"
        Me.RadioBackUpAll.Size = New System.Drawing.Size(217, 19)
        Me.RadioBackUpAll.TabIndex = 2
        Me.RadioBackUpAll.TabStop = True
        Me.RadioBackUpAll.Text = "全てのモジュールリストを復元する"
        Me.RadioBackUpAll.UseVisualStyleBackColor = True
        '
        'MethodBox
        '
        Me.MethodBox.Controls.Add(Me.Label2)
        Me.MethodBox.Controls.Add(Me.ModListBox)
        Me.MethodBox.Controls.Add(Me.RadioBackUpAll)
        Me.MethodBox.Controls.Add(Me.RadioBackUpOne)
        Me.MethodBox.Location = New System.Drawing.Point(26, 120)
        Me.MethodBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MethodBox.Name = "MethodBox"
        Me.MethodBox.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MethodBox.Size = New System.Drawing.Size(574, 165)
        Me.MethodBox.TabIndex = 2
        Me.MethodBox.TabStop = False
        Me.MethodBox.Text = "復元方法の設定"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(351, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 15)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Label2"
        '
        'ModListBox
        '
        Me.ModListBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ModListBox.FormattingEnabled = True
        Me.ModListBox.Location = New System.Drawing.Point(36, 66)
        Me.ModListBox.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ModListBox.Name = "ModListBox"
        Me.ModListBox.Size = New System.Drawing.Size(290, 23)
        Me.ModListBox.TabIndex = 1
        '
        'LabelRestor
        '
        Me.LabelRestor.AutoSize = True
        Me.LabelRestor.Location = New System.Drawing.Point(7, 5)
        Me.LabelRestor.Name = "LabelRestor"
        Me.LabelRestor.Size = New System.Drawing.Size(199, 15)
        Me.LabelRestor.TabIndex = 2
        Me.LabelRestor.Text = "バックアップ元を選択してください"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.BackUPInfo)
        Me.Panel1.Controls.Add(Me.LabelRestor)
        Me.Panel1.Controls.Add(Me.ButRef)
        Me.Panel1.Controls.Add(Me.TextRef)
        Me.Panel1.Location = New System.Drawing.Point(26, 15)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(574, 98)
        Me.Panel1.TabIndex = 1
        '
        'BackUPInfo
        '
        Me.BackUPInfo.AutoSize = True
        Me.BackUPInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.BackUPInfo.Location = New System.Drawing.Point(14, 62)
        Me.BackUPInfo.Name = "BackUPInfo"
        Me.BackUPInfo.Size = New System.Drawing.Size(41, 15)
        Me.BackUPInfo.TabIndex = 3
        Me.BackUPInfo.Text = "Label2"
        '
        'FormSettingBackUp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(611, 348)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.MethodBox)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ButCancel)
        Me.Controls.Add(Me.ButOK)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormSettingBackUp"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "モジュールリストの復元"
        Me.MethodBox.ResumeLayout(False)
        Me.MethodBox.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents TextRef As System.Windows.Forms.TextBox
    Private WithEvents ButRef As System.Windows.Forms.Button
    Private WithEvents ButOK As System.Windows.Forms.Button
    Private WithEvents ButCancel As System.Windows.Forms.Button
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents RadioBackUpOne As System.Windows.Forms.RadioButton
    Private WithEvents RadioBackUpAll As System.Windows.Forms.RadioButton
    Private WithEvents MethodBox As System.Windows.Forms.GroupBox
    Private WithEvents LabelRestor As System.Windows.Forms.Label
    Private WithEvents Panel1 As System.Windows.Forms.Panel
    Private WithEvents ModListBox As System.Windows.Forms.ComboBox
    Private WithEvents BackUPInfo As System.Windows.Forms.Label
    Private WithEvents Label2 As System.Windows.Forms.Label
End Class
