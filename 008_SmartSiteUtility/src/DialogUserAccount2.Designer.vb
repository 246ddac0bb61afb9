<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogUserAccount2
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.TextUser = New System.Windows.Forms.TextBox()
        Me.TextPassword1 = New System.Windows.Forms.TextBox()
        Me.TextPassword2 = New System.Windows.Forms.TextBox()
        Me.ComboMode = New System.Windows.Forms.ComboBox()
        Dim LabelUser As System.Windows.Forms.Label
        Dim LabelPassword1 As System.Windows.Forms.Label
        Dim LabelPassword2 As System.Windows.Forms.Label
        Dim LabelMode As System.Windows.Forms.Label
        LabelUser = New System.Windows.Forms.Label()
        LabelPassword1 = New System.Windows.Forms.Label()
        LabelPassword2 = New System.Windows.Forms.Label()
        LabelMode = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabelUser
        '
        LabelUser.AutoSize = True
        LabelUser.Location = New System.Drawing.Point(26, 19)
        LabelUser.Name = "LabelUser"
        LabelUser.Size = New System.Drawing.Size(55, 15)
        LabelUser.TabIndex = 1
        LabelUser.Text = "ユーザー"
        '
        'LabelPassword1
        '
        LabelPassword1.AutoSize = True
        LabelPassword1.Location = New System.Drawing.Point(26, 64)
        LabelPassword1.Name = "LabelPassword1"
        LabelPassword1.Size = New System.Drawing.Size(67, 15)
        LabelPassword1.TabIndex = 3
        LabelPassword1.Text = "パスワード"
        '
        'LabelPassword2
        '
        LabelPassword2.AutoSize = True
        LabelPassword2.Location = New System.Drawing.Point(26, 91)
        LabelPassword2.Name = "LabelPassword2"
        LabelPassword2.Size = New System.Drawing.Size(79, 30)
        LabelPassword2.TabIndex = 5
        LabelPassword2.Text = "パスワードの" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "確認入力"
        '
        'LabelMode
        '
        LabelMode.AutoSize = True
        LabelMode.Location = New System.Drawing.Point(26, 141)
        LabelMode.Name = "LabelMode"
        LabelMode.Size = New System.Drawing.Size(67, 15)
        LabelMode.TabIndex = 7
        LabelMode.Text = "権限モード"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(175, 191)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(170, 34)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(88, 4)
        Me.Cancel_Button.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(78, 26)
        Me.Cancel_Button.TabIndex = 0
        Me.Cancel_Button.Text = "キャンセル"
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 4)
        Me.OK_Button.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(78, 26)
        Me.OK_Button.TabIndex = 1
        Me.OK_Button.Text = "OK"
        '
        'TextUser
        '
        Me.TextUser.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextUser.Location = New System.Drawing.Point(147, 15)
        Me.TextUser.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TextUser.MaxLength = 50
        Me.TextUser.Name = "TextUser"
        Me.TextUser.Size = New System.Drawing.Size(198, 23)
        Me.TextUser.TabIndex = 2
        '
        'TextPassword1
        '
        Me.TextPassword1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextPassword1.Location = New System.Drawing.Point(147, 60)
        Me.TextPassword1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TextPassword1.MaxLength = 50
        Me.TextPassword1.Name = "TextPassword1"
        Me.TextPassword1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextPassword1.Size = New System.Drawing.Size(198, 23)
        Me.TextPassword1.TabIndex = 4
        '
        'TextPassword2
        '
        Me.TextPassword2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextPassword2.Location = New System.Drawing.Point(147, 91)
        Me.TextPassword2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TextPassword2.MaxLength = 50
        Me.TextPassword2.Name = "TextPassword2"
        Me.TextPassword2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextPassword2.Size = New System.Drawing.Size(198, 23)
        Me.TextPassword2.TabIndex = 6
        '
        'ComboMode
        '
        Me.ComboMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboMode.FormattingEnabled = True
        Me.ComboMode.Location = New System.Drawing.Point(147, 138)
        Me.ComboMode.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ComboMode.Name = "ComboMode"
        Me.ComboMode.Size = New System.Drawing.Size(198, 23)
        Me.ComboMode.TabIndex = 8
        '
        'DialogUserAccount2
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(374, 240)
        Me.Controls.Add(Me.ComboMode)
        Me.Controls.Add(LabelMode)
        Me.Controls.Add(Me.TextPassword2)
        Me.Controls.Add(LabelPassword2)
        Me.Controls.Add(Me.TextPassword1)
        Me.Controls.Add(LabelPassword1)
        Me.Controls.Add(Me.TextUser)
        Me.Controls.Add(LabelUser)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogUserAccount2"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ユーザーの追加"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents TextUser As TextBox
    Private WithEvents TextPassword1 As TextBox
    Private WithEvents TextPassword2 As TextBox
    Private WithEvents ComboMode As ComboBox
    Private WithEvents TableLayoutPanel1 As TableLayoutPanel
    Private WithEvents OK_Button As Button
    Private WithEvents Cancel_Button As Button
End Class
