<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class DialogLayoutComWindow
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
        Me.ComboModule = New System.Windows.Forms.ComboBox()
        Me.TextCommand = New System.Windows.Forms.TextBox()
        Me.NumCycle = New System.Windows.Forms.NumericUpDown()
        Me.LabelModule = New System.Windows.Forms.Label()
        Me.LabelCommand = New System.Windows.Forms.Label()
        Me.LabelCycle = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CheckHeader = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.NumCycle, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(302, 150)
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
        'ComboModule
        '
        Me.ComboModule.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboModule.FormattingEnabled = True
        Me.ComboModule.Location = New System.Drawing.Point(112, 58)
        Me.ComboModule.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ComboModule.Name = "ComboModule"
        Me.ComboModule.Size = New System.Drawing.Size(311, 23)
        Me.ComboModule.TabIndex = 1
        '
        'TextCommand
        '
        Me.TextCommand.Location = New System.Drawing.Point(112, 90)
        Me.TextCommand.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TextCommand.MaxLength = 100
        Me.TextCommand.Name = "TextCommand"
        Me.TextCommand.Size = New System.Drawing.Size(311, 23)
        Me.TextCommand.TabIndex = 2
        '
        'NumCycle
        '
        Me.NumCycle.Location = New System.Drawing.Point(112, 121)
        Me.NumCycle.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.NumCycle.Maximum = New Decimal(New Integer() {3600, 0, 0, 0})
        Me.NumCycle.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumCycle.Name = "NumCycle"
        Me.NumCycle.Size = New System.Drawing.Size(69, 23)
        Me.NumCycle.TabIndex = 3
        Me.NumCycle.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumCycle.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'LabelModule
        '
        Me.LabelModule.Location = New System.Drawing.Point(6, 61)
        Me.LabelModule.Name = "LabelModule"
        Me.LabelModule.Size = New System.Drawing.Size(99, 15)
        Me.LabelModule.TabIndex = 5
        Me.LabelModule.Text = "通信対象"
        Me.LabelModule.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelCommand
        '
        Me.LabelCommand.Location = New System.Drawing.Point(6, 94)
        Me.LabelCommand.Name = "LabelCommand"
        Me.LabelCommand.Size = New System.Drawing.Size(99, 15)
        Me.LabelCommand.TabIndex = 6
        Me.LabelCommand.Text = "送信コマンド"
        Me.LabelCommand.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelCycle
        '
        Me.LabelCycle.Location = New System.Drawing.Point(6, 124)
        Me.LabelCycle.Name = "LabelCycle"
        Me.LabelCycle.Size = New System.Drawing.Size(99, 15)
        Me.LabelCycle.TabIndex = 7
        Me.LabelCycle.Text = "通信周期"
        Me.LabelCycle.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(188, 124)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(23, 15)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "s"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(110, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(307, 30)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "通信データウインドウは、通信対象にコマンドを送信し" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "受信結果を表形式で表示す" & _
    "るレイアウトパーツです"
        '
        'CheckHeader
        '
        Me.CheckHeader.AutoSize = True
        Me.CheckHeader.Location = New System.Drawing.Point(112, 158)
        Me.CheckHeader.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CheckHeader.Name = "CheckHeader"
        Me.CheckHeader.Size = New System.Drawing.Size(110, 19)
        Me.CheckHeader.TabIndex = 10
        Me.CheckHeader.Text = "ヘッダ列を表示"
        Me.CheckHeader.UseVisualStyleBackColor = True
        '
        'DialogLayoutComWindow
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(486, 198)
        Me.Controls.Add(Me.CheckHeader)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LabelCycle)
        Me.Controls.Add(Me.LabelCommand)
        Me.Controls.Add(Me.LabelModule)
        Me.Controls.Add(Me.NumCycle)
        Me.Controls.Add(Me.TextCommand)
        Me.Controls.Add(Me.ComboModule)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogLayoutComWindow"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "通信データウインドウの設定"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.NumCycle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents ComboModule As System.Windows.Forms.ComboBox
    Private WithEvents TextCommand As System.Windows.Forms.TextBox
    Private WithEvents NumCycle As System.Windows.Forms.NumericUpDown
    Private WithEvents LabelModule As System.Windows.Forms.Label
    Private WithEvents LabelCommand As System.Windows.Forms.Label
    Private WithEvents LabelCycle As System.Windows.Forms.Label
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents OK_Button As System.Windows.Forms.Button
    Private WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents CheckHeader As System.Windows.Forms.CheckBox
End Class
