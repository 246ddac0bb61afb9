<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Control2343OptionMeasTab
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.TxtCommand = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtWait = New System.Windows.Forms.TextBox
        Me.txtInterval = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Radio_Binary = New System.Windows.Forms.RadioButton
        Me.Radio_ASC = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Attention = New System.Windows.Forms.Label
        Me.cboSeparate = New System.Windows.Forms.ComboBox
        Me.txtSeparate = New System.Windows.Forms.TextBox
        Me.labPause = New System.Windows.Forms.Label
        Me.GridRecv = New System.Windows.Forms.DataGridView
        Me.Label6 = New System.Windows.Forms.Label
        Me.cboAnalyze = New System.Windows.Forms.ComboBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.ComboFile = New System.Windows.Forms.ComboBox
        Me.ButtonFile = New System.Windows.Forms.Button
        Me.PanelFile = New System.Windows.Forms.Panel
        Me.ButtonClear = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.GridRecv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.PanelFile.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TxtCommand)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtWait)
        Me.GroupBox1.Controls.Add(Me.txtInterval)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Radio_Binary)
        Me.GroupBox1.Controls.Add(Me.Radio_ASC)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 15)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(507, 101)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "送信設定"
        '
        'TxtCommand
        '
        Me.TxtCommand.Location = New System.Drawing.Point(8, 32)
        Me.TxtCommand.Multiline = True
        Me.TxtCommand.Name = "TxtCommand"
        Me.TxtCommand.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TxtCommand.Size = New System.Drawing.Size(264, 63)
        Me.TxtCommand.TabIndex = 11
        Me.TxtCommand.WordWrap = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(447, 79)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(28, 12)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "(ms)"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(447, 57)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(19, 12)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "(s)"
        '
        'txtWait
        '
        Me.txtWait.Location = New System.Drawing.Point(403, 76)
        Me.txtWait.MaxLength = 5
        Me.txtWait.Name = "txtWait"
        Me.txtWait.Size = New System.Drawing.Size(38, 19)
        Me.txtWait.TabIndex = 8
        Me.txtWait.Text = "0"
        '
        'txtInterval
        '
        Me.txtInterval.Location = New System.Drawing.Point(403, 54)
        Me.txtInterval.MaxLength = 4
        Me.txtInterval.Name = "txtInterval"
        Me.txtInterval.Size = New System.Drawing.Size(38, 19)
        Me.txtInterval.TabIndex = 7
        Me.txtInterval.Text = "1"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(285, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(112, 24)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "測定コマンド間ウェイト"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(285, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 24)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "通信周期"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Radio_Binary
        '
        Me.Radio_Binary.AutoSize = True
        Me.Radio_Binary.Location = New System.Drawing.Point(278, 27)
        Me.Radio_Binary.Name = "Radio_Binary"
        Me.Radio_Binary.Size = New System.Drawing.Size(173, 16)
        Me.Radio_Binary.TabIndex = 4
        Me.Radio_Binary.Text = "バイナリ形式(16進表記)で入力"
        Me.Radio_Binary.UseVisualStyleBackColor = True
        '
        'Radio_ASC
        '
        Me.Radio_ASC.AutoSize = True
        Me.Radio_ASC.Checked = True
        Me.Radio_ASC.Location = New System.Drawing.Point(278, 10)
        Me.Radio_ASC.Name = "Radio_ASC"
        Me.Radio_ASC.Size = New System.Drawing.Size(116, 16)
        Me.Radio_ASC.TabIndex = 3
        Me.Radio_ASC.TabStop = True
        Me.Radio_ASC.Text = "ASCⅡ形式で入力"
        Me.Radio_ASC.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(233, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "測定コマンド(n回分の送信データを、n行で記述)"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Attention)
        Me.GroupBox2.Controls.Add(Me.cboSeparate)
        Me.GroupBox2.Controls.Add(Me.txtSeparate)
        Me.GroupBox2.Controls.Add(Me.labPause)
        Me.GroupBox2.Controls.Add(Me.GridRecv)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.cboAnalyze)
        Me.GroupBox2.Location = New System.Drawing.Point(10, 119)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(507, 225)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "受信データの解釈設定"
        '
        'Attention
        '
        Me.Attention.AutoSize = True
        Me.Attention.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Attention.ForeColor = System.Drawing.Color.Blue
        Me.Attention.Location = New System.Drawing.Point(121, 43)
        Me.Attention.Name = "Attention"
        Me.Attention.Size = New System.Drawing.Size(311, 13)
        Me.Attention.TabIndex = 8
        Me.Attention.Text = "データ型がBITの時のみ、BIT位置を入力してください。"
        '
        'cboSeparate
        '
        Me.cboSeparate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSeparate.FormattingEnabled = True
        Me.cboSeparate.Items.AddRange(New Object() {"スペース", "タブ", "その他 >"})
        Me.cboSeparate.Location = New System.Drawing.Point(374, 39)
        Me.cboSeparate.Name = "cboSeparate"
        Me.cboSeparate.Size = New System.Drawing.Size(77, 20)
        Me.cboSeparate.TabIndex = 7
        Me.cboSeparate.Visible = False
        '
        'txtSeparate
        '
        Me.txtSeparate.Location = New System.Drawing.Point(457, 39)
        Me.txtSeparate.MaxLength = 1
        Me.txtSeparate.Name = "txtSeparate"
        Me.txtSeparate.Size = New System.Drawing.Size(41, 19)
        Me.txtSeparate.TabIndex = 6
        Me.txtSeparate.Text = " "
        Me.txtSeparate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtSeparate.Visible = False
        '
        'labPause
        '
        Me.labPause.AutoSize = True
        Me.labPause.Location = New System.Drawing.Point(307, 42)
        Me.labPause.Name = "labPause"
        Me.labPause.Size = New System.Drawing.Size(61, 12)
        Me.labPause.TabIndex = 5
        Me.labPause.Text = "区切り文字"
        Me.labPause.Visible = False
        '
        'GridRecv
        '
        Me.GridRecv.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllHeaders
        Me.GridRecv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridRecv.Location = New System.Drawing.Point(8, 63)
        Me.GridRecv.MultiSelect = False
        Me.GridRecv.Name = "GridRecv"
        Me.GridRecv.RowHeadersWidth = 25
        Me.GridRecv.RowTemplate.Height = 21
        Me.GridRecv.ShowCellToolTips = False
        Me.GridRecv.ShowEditingIcon = False
        Me.GridRecv.Size = New System.Drawing.Size(490, 156)
        Me.GridRecv.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 46)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(87, 12)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "測定項目の設定"
        '
        'cboAnalyze
        '
        Me.cboAnalyze.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAnalyze.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboAnalyze.FormattingEnabled = True
        Me.cboAnalyze.Items.AddRange(New Object() {"ASCⅡ形式で" & Global.Microsoft.VisualBasic.ChrW(12288) & "，；(カンマ・セミコロン)で区切られた数値データ(多くのHIOKI製品)", "ASCⅡ形式で任意の１文字で区切られたデータ", "バイナリ形式の固定長データ(ビッグエンディアン)", "バイナリ形式の固定長データ(リトルエンディアン)"})
        Me.cboAnalyze.Location = New System.Drawing.Point(8, 15)
        Me.cboAnalyze.Name = "cboAnalyze"
        Me.cboAnalyze.Size = New System.Drawing.Size(490, 21)
        Me.cboAnalyze.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.GroupBox1)
        Me.GroupBox3.Controls.Add(Me.GroupBox2)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 38)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(529, 348)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "設定(任意機器)"
        '
        'ComboFile
        '
        Me.ComboFile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboFile.DropDownWidth = 220
        Me.ComboFile.FormattingEnabled = True
        Me.ComboFile.Location = New System.Drawing.Point(3, 6)
        Me.ComboFile.Name = "ComboFile"
        Me.ComboFile.Size = New System.Drawing.Size(182, 20)
        Me.ComboFile.TabIndex = 4
        '
        'ButtonFile
        '
        Me.ButtonFile.Location = New System.Drawing.Point(191, 6)
        Me.ButtonFile.Name = "ButtonFile"
        Me.ButtonFile.Size = New System.Drawing.Size(50, 20)
        Me.ButtonFile.TabIndex = 5
        Me.ButtonFile.Text = "読込"
        Me.ButtonFile.UseVisualStyleBackColor = True
        '
        'PanelFile
        '
        Me.PanelFile.Controls.Add(Me.ButtonClear)
        Me.PanelFile.Controls.Add(Me.ButtonFile)
        Me.PanelFile.Controls.Add(Me.ComboFile)
        Me.PanelFile.Location = New System.Drawing.Point(217, 5)
        Me.PanelFile.Name = "PanelFile"
        Me.PanelFile.Size = New System.Drawing.Size(314, 32)
        Me.PanelFile.TabIndex = 6
        Me.PanelFile.Visible = False
        '
        'ButtonClear
        '
        Me.ButtonClear.Location = New System.Drawing.Point(261, 6)
        Me.ButtonClear.Name = "ButtonClear"
        Me.ButtonClear.Size = New System.Drawing.Size(50, 20)
        Me.ButtonClear.TabIndex = 6
        Me.ButtonClear.Text = "クリア"
        Me.ButtonClear.UseVisualStyleBackColor = True
        '
        'Control2343OptionMeasTab
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.PanelFile)
        Me.Controls.Add(Me.GroupBox3)
        Me.Name = "Control2343OptionMeasTab"
        Me.Size = New System.Drawing.Size(535, 388)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.GridRecv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.PanelFile.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Radio_Binary As System.Windows.Forms.RadioButton
    Friend WithEvents Radio_ASC As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtWait As System.Windows.Forms.TextBox
    Friend WithEvents txtInterval As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GridRecv As System.Windows.Forms.DataGridView
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cboAnalyze As System.Windows.Forms.ComboBox
    Friend WithEvents cboSeparate As System.Windows.Forms.ComboBox
    Friend WithEvents txtSeparate As System.Windows.Forms.TextBox
    Friend WithEvents labPause As System.Windows.Forms.Label
    Friend WithEvents TxtCommand As System.Windows.Forms.TextBox
    Friend WithEvents Attention As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboFile As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonFile As System.Windows.Forms.Button
    Friend WithEvents PanelFile As System.Windows.Forms.Panel
    Friend WithEvents ButtonClear As System.Windows.Forms.Button

End Class
