<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogManageMode
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    '注意: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    Public WithEvents TextPassword As System.Windows.Forms.TextBox
    Public WithEvents TextPassword2 As System.Windows.Forms.TextBox
    Public WithEvents LabelPassword1 As System.Windows.Forms.Label
    Public WithEvents LabelPassword2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TextPassword = New System.Windows.Forms.TextBox()
        Me.TextPassword2 = New System.Windows.Forms.TextBox()
        Me.LabelPassword1 = New System.Windows.Forms.Label()
        Me.LabelPassword2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.RadioNotUse = New System.Windows.Forms.RadioButton()
        Me.RadioUse = New System.Windows.Forms.RadioButton()
        Me.RadioLogin = New System.Windows.Forms.RadioButton()
        Me.ButtonEntry = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TextPassword)
        Me.Panel1.Controls.Add(Me.TextPassword2)
        Me.Panel1.Controls.Add(Me.LabelPassword1)
        Me.Panel1.Controls.Add(Me.LabelPassword2)
        Me.Panel1.Location = New System.Drawing.Point(68, 120)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(310, 71)
        Me.Panel1.TabIndex = 8
        '
        'TextPassword
        '
        Me.TextPassword.AcceptsReturn = True
        Me.TextPassword.BackColor = System.Drawing.SystemColors.Window
        Me.TextPassword.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextPassword.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextPassword.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextPassword.Location = New System.Drawing.Point(157, 4)
        Me.TextPassword.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TextPassword.MaxLength = 15
        Me.TextPassword.Name = "TextPassword"
        Me.TextPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextPassword.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextPassword.Size = New System.Drawing.Size(129, 23)
        Me.TextPassword.TabIndex = 6
        Me.TextPassword.Text = "aaaaaaaaaaaaaaa"
        '
        'TextPassword2
        '
        Me.TextPassword2.AcceptsReturn = True
        Me.TextPassword2.BackColor = System.Drawing.SystemColors.Window
        Me.TextPassword2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextPassword2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextPassword2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextPassword2.Location = New System.Drawing.Point(157, 41)
        Me.TextPassword2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TextPassword2.MaxLength = 15
        Me.TextPassword2.Name = "TextPassword2"
        Me.TextPassword2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextPassword2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextPassword2.Size = New System.Drawing.Size(129, 23)
        Me.TextPassword2.TabIndex = 7
        '
        'LabelPassword1
        '
        Me.LabelPassword1.BackColor = System.Drawing.SystemColors.Control
        Me.LabelPassword1.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelPassword1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelPassword1.Location = New System.Drawing.Point(3, 6)
        Me.LabelPassword1.Name = "LabelPassword1"
        Me.LabelPassword1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelPassword1.Size = New System.Drawing.Size(149, 18)
        Me.LabelPassword1.TabIndex = 4
        Me.LabelPassword1.Text = "管理用パスワード:"
        Me.LabelPassword1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelPassword2
        '
        Me.LabelPassword2.BackColor = System.Drawing.SystemColors.Control
        Me.LabelPassword2.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelPassword2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelPassword2.Location = New System.Drawing.Point(3, 38)
        Me.LabelPassword2.Name = "LabelPassword2"
        Me.LabelPassword2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelPassword2.Size = New System.Drawing.Size(149, 30)
        Me.LabelPassword2.TabIndex = 5
        Me.LabelPassword2.Text = "パスワードの確認入力:"
        Me.LabelPassword2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(30, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(441, 35)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "誤った設定や操作を防ぐため、運用/管理モードの設定ができます"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(301, 294)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(170, 34)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 4)
        Me.OK_Button.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(78, 26)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(88, 4)
        Me.Cancel_Button.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(78, 26)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "キャンセル"
        '
        'RadioNotUse
        '
        Me.RadioNotUse.AutoSize = True
        Me.RadioNotUse.Location = New System.Drawing.Point(44, 64)
        Me.RadioNotUse.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RadioNotUse.Name = "RadioNotUse"
        Me.RadioNotUse.Size = New System.Drawing.Size(82, 19)
        Me.RadioNotUse.TabIndex = 3
        Me.RadioNotUse.TabStop = True
        Me.RadioNotUse.Text = "使用しない"
        Me.RadioNotUse.UseVisualStyleBackColor = True
        '
        'RadioUse
        '
        Me.RadioUse.AutoSize = True
        Me.RadioUse.Location = New System.Drawing.Point(44, 96)
        Me.RadioUse.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RadioUse.Name = "RadioUse"
        Me.RadioUse.Size = New System.Drawing.Size(253, 19)
        Me.RadioUse.TabIndex = 4
        Me.RadioUse.TabStop = True
        Me.RadioUse.Text = "運用/管理モードを使用する(管理者は一人)"
        Me.RadioUse.UseVisualStyleBackColor = True
        '
        'RadioLogin
        '
        Me.RadioLogin.AutoSize = True
        Me.RadioLogin.Location = New System.Drawing.Point(44, 211)
        Me.RadioLogin.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RadioLogin.Name = "RadioLogin"
        Me.RadioLogin.Size = New System.Drawing.Size(369, 19)
        Me.RadioLogin.TabIndex = 9
        Me.RadioLogin.TabStop = True
        Me.RadioLogin.Text = "ログイン機能を使用して、ユーザーごとに運用/管理モードを設定する"
        Me.RadioLogin.UseVisualStyleBackColor = True
        '
        'ButtonEntry
        '
        Me.ButtonEntry.Location = New System.Drawing.Point(300, 239)
        Me.ButtonEntry.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonEntry.Name = "ButtonEntry"
        Me.ButtonEntry.Size = New System.Drawing.Size(132, 26)
        Me.ButtonEntry.TabIndex = 10
        Me.ButtonEntry.Text = "ユーザー登録..."
        '
        'DialogManageMode
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(490, 338)
        Me.ControlBox = False
        Me.Controls.Add(Me.ButtonEntry)
        Me.Controls.Add(Me.RadioLogin)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.RadioUse)
        Me.Controls.Add(Me.RadioNotUse)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(316, 230)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogManageMode"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "運用/管理モード設定"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents RadioNotUse As System.Windows.Forms.RadioButton
    Friend WithEvents RadioUse As System.Windows.Forms.RadioButton
    Friend WithEvents RadioLogin As System.Windows.Forms.RadioButton
    Friend WithEvents ButtonEntry As System.Windows.Forms.Button
End Class
