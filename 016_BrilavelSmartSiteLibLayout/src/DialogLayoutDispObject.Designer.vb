<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogLayoutDispObject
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
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.ComboObject = New System.Windows.Forms.ComboBox()
        Me.ComboItem = New System.Windows.Forms.ComboBox()
        Me.LabelObject = New System.Windows.Forms.Label()
        Me.LabelItem = New System.Windows.Forms.Label()
        Me.GroupItem = New System.Windows.Forms.GroupBox()
        Me.LabelBtnCaption = New System.Windows.Forms.Label()
        Me.TextBtnCaption = New System.Windows.Forms.TextBox()
        Me.GroupFormat = New System.Windows.Forms.GroupBox()
        Me.PanelBorderStyle = New System.Windows.Forms.Panel()
        Me.LabelBorderStyle = New System.Windows.Forms.Label()
        Me.ComboBorderStyle = New System.Windows.Forms.ComboBox()
        Me.PanelFormat = New System.Windows.Forms.Panel()
        Me.RadioButton = New System.Windows.Forms.RadioButton()
        Me.RadioColor = New System.Windows.Forms.RadioButton()
        Me.RadioText = New System.Windows.Forms.RadioButton()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupItem.SuspendLayout()
        Me.GroupFormat.SuspendLayout()
        Me.PanelBorderStyle.SuspendLayout()
        Me.PanelFormat.SuspendLayout()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(321, 258)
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
        'ComboObject
        '
        Me.ComboObject.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboObject.FormattingEnabled = True
        Me.ComboObject.Location = New System.Drawing.Point(135, 21)
        Me.ComboObject.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ComboObject.Name = "ComboObject"
        Me.ComboObject.Size = New System.Drawing.Size(317, 23)
        Me.ComboObject.TabIndex = 0
        '
        'ComboItem
        '
        Me.ComboItem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboItem.FormattingEnabled = True
        Me.ComboItem.Location = New System.Drawing.Point(135, 54)
        Me.ComboItem.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ComboItem.Name = "ComboItem"
        Me.ComboItem.Size = New System.Drawing.Size(317, 23)
        Me.ComboItem.TabIndex = 1
        '
        'LabelObject
        '
        Me.LabelObject.Location = New System.Drawing.Point(9, 22)
        Me.LabelObject.Name = "LabelObject"
        Me.LabelObject.Size = New System.Drawing.Size(119, 24)
        Me.LabelObject.TabIndex = 3
        Me.LabelObject.Text = "表示オブジェクト"
        Me.LabelObject.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelItem
        '
        Me.LabelItem.Location = New System.Drawing.Point(7, 54)
        Me.LabelItem.Name = "LabelItem"
        Me.LabelItem.Size = New System.Drawing.Size(121, 24)
        Me.LabelItem.TabIndex = 4
        Me.LabelItem.Text = "表示項目"
        Me.LabelItem.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupItem
        '
        Me.GroupItem.Controls.Add(Me.LabelBtnCaption)
        Me.GroupItem.Controls.Add(Me.TextBtnCaption)
        Me.GroupItem.Controls.Add(Me.LabelItem)
        Me.GroupItem.Controls.Add(Me.ComboObject)
        Me.GroupItem.Controls.Add(Me.LabelObject)
        Me.GroupItem.Controls.Add(Me.ComboItem)
        Me.GroupItem.Location = New System.Drawing.Point(14, 15)
        Me.GroupItem.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupItem.Name = "GroupItem"
        Me.GroupItem.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupItem.Size = New System.Drawing.Size(478, 120)
        Me.GroupItem.TabIndex = 1
        Me.GroupItem.TabStop = False
        Me.GroupItem.Text = "表示項目の設定"
        '
        'LabelBtnCaption
        '
        Me.LabelBtnCaption.Location = New System.Drawing.Point(7, 88)
        Me.LabelBtnCaption.Name = "LabelBtnCaption"
        Me.LabelBtnCaption.Size = New System.Drawing.Size(121, 24)
        Me.LabelBtnCaption.TabIndex = 5
        Me.LabelBtnCaption.Text = "ボタン名称"
        Me.LabelBtnCaption.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBtnCaption
        '
        Me.TextBtnCaption.Location = New System.Drawing.Point(135, 88)
        Me.TextBtnCaption.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TextBtnCaption.Name = "TextBtnCaption"
        Me.TextBtnCaption.Size = New System.Drawing.Size(315, 23)
        Me.TextBtnCaption.TabIndex = 2
        '
        'GroupFormat
        '
        Me.GroupFormat.Controls.Add(Me.PanelBorderStyle)
        Me.GroupFormat.Controls.Add(Me.PanelFormat)
        Me.GroupFormat.Location = New System.Drawing.Point(14, 142)
        Me.GroupFormat.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupFormat.Name = "GroupFormat"
        Me.GroupFormat.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupFormat.Size = New System.Drawing.Size(478, 105)
        Me.GroupFormat.TabIndex = 2
        Me.GroupFormat.TabStop = False
        Me.GroupFormat.Text = "表示形式の設定"
        '
        'PanelBorderStyle
        '
        Me.PanelBorderStyle.Controls.Add(Me.LabelBorderStyle)
        Me.PanelBorderStyle.Controls.Add(Me.ComboBorderStyle)
        Me.PanelBorderStyle.Location = New System.Drawing.Point(9, 56)
        Me.PanelBorderStyle.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PanelBorderStyle.Name = "PanelBorderStyle"
        Me.PanelBorderStyle.Size = New System.Drawing.Size(311, 38)
        Me.PanelBorderStyle.TabIndex = 1
        '
        'LabelBorderStyle
        '
        Me.LabelBorderStyle.Location = New System.Drawing.Point(12, 5)
        Me.LabelBorderStyle.Name = "LabelBorderStyle"
        Me.LabelBorderStyle.Size = New System.Drawing.Size(121, 24)
        Me.LabelBorderStyle.TabIndex = 1
        Me.LabelBorderStyle.Text = "境界線のスタイル"
        Me.LabelBorderStyle.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboBorderStyle
        '
        Me.ComboBorderStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBorderStyle.FormattingEnabled = True
        Me.ComboBorderStyle.Location = New System.Drawing.Point(140, 5)
        Me.ComboBorderStyle.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ComboBorderStyle.Name = "ComboBorderStyle"
        Me.ComboBorderStyle.Size = New System.Drawing.Size(156, 23)
        Me.ComboBorderStyle.TabIndex = 0
        '
        'PanelFormat
        '
        Me.PanelFormat.Controls.Add(Me.RadioButton)
        Me.PanelFormat.Controls.Add(Me.RadioColor)
        Me.PanelFormat.Controls.Add(Me.RadioText)
        Me.PanelFormat.Location = New System.Drawing.Point(9, 22)
        Me.PanelFormat.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PanelFormat.Name = "PanelFormat"
        Me.PanelFormat.Size = New System.Drawing.Size(456, 35)
        Me.PanelFormat.TabIndex = 0
        '
        'RadioButton
        '
        Me.RadioButton.AutoSize = True
        Me.RadioButton.Location = New System.Drawing.Point(352, 8)
        Me.RadioButton.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RadioButton.Name = "RadioButton"
        Me.RadioButton.Size = New System.Drawing.Size(61, 19)
        Me.RadioButton.TabIndex = 2
        Me.RadioButton.Text = "ボタン"
        Me.RadioButton.UseVisualStyleBackColor = True
        '
        'RadioColor
        '
        Me.RadioColor.AutoSize = True
        Me.RadioColor.Location = New System.Drawing.Point(211, 8)
        Me.RadioColor.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RadioColor.Name = "RadioColor"
        Me.RadioColor.Size = New System.Drawing.Size(37, 19)
        Me.RadioColor.TabIndex = 1
        Me.RadioColor.Text = "色"
        Me.RadioColor.UseVisualStyleBackColor = True
        '
        'RadioText
        '
        Me.RadioText.AutoSize = True
        Me.RadioText.Checked = True
        Me.RadioText.Location = New System.Drawing.Point(31, 8)
        Me.RadioText.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RadioText.Name = "RadioText"
        Me.RadioText.Size = New System.Drawing.Size(109, 19)
        Me.RadioText.TabIndex = 0
        Me.RadioText.TabStop = True
        Me.RadioText.Text = "テキストラベル"
        Me.RadioText.UseVisualStyleBackColor = True
        '
        'DialogLayoutDispObject
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(505, 305)
        Me.Controls.Add(Me.GroupFormat)
        Me.Controls.Add(Me.GroupItem)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogLayoutDispObject"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "表示オブジェクトの設定"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupItem.ResumeLayout(False)
        Me.GroupItem.PerformLayout()
        Me.GroupFormat.ResumeLayout(False)
        Me.PanelBorderStyle.ResumeLayout(False)
        Me.PanelFormat.ResumeLayout(False)
        Me.PanelFormat.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents ComboObject As System.Windows.Forms.ComboBox
    Friend WithEvents ComboItem As System.Windows.Forms.ComboBox
    Friend WithEvents LabelObject As System.Windows.Forms.Label
    Friend WithEvents LabelItem As System.Windows.Forms.Label
    Friend WithEvents GroupItem As System.Windows.Forms.GroupBox
    Friend WithEvents GroupFormat As System.Windows.Forms.GroupBox
    Friend WithEvents RadioText As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents RadioColor As System.Windows.Forms.RadioButton
    Friend WithEvents LabelBorderStyle As System.Windows.Forms.Label
    Private WithEvents ComboBorderStyle As System.Windows.Forms.ComboBox
    Friend WithEvents PanelFormat As System.Windows.Forms.Panel
    Friend WithEvents PanelBorderStyle As System.Windows.Forms.Panel
    Friend WithEvents LabelBtnCaption As System.Windows.Forms.Label
    Friend WithEvents TextBtnCaption As System.Windows.Forms.TextBox

End Class
