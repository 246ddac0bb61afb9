<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogLayoutCommandButton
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.LabelName = New System.Windows.Forms.Label()
        Me.TextName = New System.Windows.Forms.TextBox()
        Me.LabelFile = New System.Windows.Forms.Label()
        Me.TextFile = New System.Windows.Forms.TextBox()
        Me.ButtonRefFile = New System.Windows.Forms.Button()
        Me.ChkDisp = New System.Windows.Forms.CheckBox()
        Me.lblOption = New System.Windows.Forms.Label()
        Me.txtOption = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(288, 202)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(170, 34)
        Me.TableLayoutPanel1.TabIndex = 0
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
        'LabelName
        '
        Me.LabelName.AutoSize = True
        Me.LabelName.Location = New System.Drawing.Point(37, 25)
        Me.LabelName.Name = "LabelName"
        Me.LabelName.Size = New System.Drawing.Size(91, 15)
        Me.LabelName.TabIndex = 1
        Me.LabelName.Text = "ボタン表示名称"
        Me.LabelName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextName
        '
        Me.TextName.Location = New System.Drawing.Point(138, 21)
        Me.TextName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TextName.MaxLength = 50
        Me.TextName.Name = "TextName"
        Me.TextName.Size = New System.Drawing.Size(314, 23)
        Me.TextName.TabIndex = 2
        '
        'LabelFile
        '
        Me.LabelFile.AutoSize = True
        Me.LabelFile.Location = New System.Drawing.Point(35, 64)
        Me.LabelFile.Name = "LabelFile"
        Me.LabelFile.Size = New System.Drawing.Size(103, 15)
        Me.LabelFile.TabIndex = 3
        Me.LabelFile.Text = "実行するファイル"
        Me.LabelFile.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextFile
        '
        Me.TextFile.Location = New System.Drawing.Point(138, 60)
        Me.TextFile.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TextFile.MaxLength = 500
        Me.TextFile.Name = "TextFile"
        Me.TextFile.ReadOnly = True
        Me.TextFile.Size = New System.Drawing.Size(314, 23)
        Me.TextFile.TabIndex = 4
        '
        'ButtonRefFile
        '
        Me.ButtonRefFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonRefFile.Location = New System.Drawing.Point(365, 91)
        Me.ButtonRefFile.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonRefFile.Name = "ButtonRefFile"
        Me.ButtonRefFile.Size = New System.Drawing.Size(87, 29)
        Me.ButtonRefFile.TabIndex = 5
        Me.ButtonRefFile.Text = "参照"
        Me.ButtonRefFile.UseVisualStyleBackColor = True
        '
        'ChkDisp
        '
        Me.ChkDisp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChkDisp.AutoSize = True
        Me.ChkDisp.Location = New System.Drawing.Point(41, 188)
        Me.ChkDisp.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ChkDisp.Name = "ChkDisp"
        Me.ChkDisp.Size = New System.Drawing.Size(218, 19)
        Me.ChkDisp.TabIndex = 6
        Me.ChkDisp.Text = "実行前に確認メッセージを表示する"
        Me.ChkDisp.UseVisualStyleBackColor = True
        Me.ChkDisp.Visible = False
        '
        'lblOption
        '
        Me.lblOption.AutoSize = True
        Me.lblOption.Location = New System.Drawing.Point(97, 144)
        Me.lblOption.Name = "lblOption"
        Me.lblOption.Size = New System.Drawing.Size(31, 15)
        Me.lblOption.TabIndex = 7
        Me.lblOption.Text = "引数"
        Me.lblOption.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtOption
        '
        Me.txtOption.Location = New System.Drawing.Point(138, 140)
        Me.txtOption.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtOption.MaxLength = 300
        Me.txtOption.Name = "txtOption"
        Me.txtOption.Size = New System.Drawing.Size(314, 23)
        Me.txtOption.TabIndex = 8
        '
        'DialogLayoutCommandButton
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(472, 250)
        Me.Controls.Add(Me.txtOption)
        Me.Controls.Add(Me.lblOption)
        Me.Controls.Add(Me.ChkDisp)
        Me.Controls.Add(Me.ButtonRefFile)
        Me.Controls.Add(Me.TextFile)
        Me.Controls.Add(Me.LabelFile)
        Me.Controls.Add(Me.TextName)
        Me.Controls.Add(Me.LabelName)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogLayoutCommandButton"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "コマンドボタンの設定"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents LabelName As System.Windows.Forms.Label
    Friend WithEvents TextName As System.Windows.Forms.TextBox
    Friend WithEvents LabelFile As System.Windows.Forms.Label
    Friend WithEvents TextFile As System.Windows.Forms.TextBox
    Friend WithEvents ButtonRefFile As System.Windows.Forms.Button
    Friend WithEvents ChkDisp As System.Windows.Forms.CheckBox
    Friend WithEvents lblOption As System.Windows.Forms.Label
    Friend WithEvents txtOption As System.Windows.Forms.TextBox

End Class
