<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Control2332MeasTab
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
        Me.GroupSuppress = New System.Windows.Forms.GroupBox()
        Me.RadioSuppressOn = New System.Windows.Forms.RadioButton()
        Me.RadioSuppressOff = New System.Windows.Forms.RadioButton()
        Me.GroupScaling = New System.Windows.Forms.GroupBox()
        Me.RadioDecimal3 = New System.Windows.Forms.RadioButton()
        Me.RadioDecimal2 = New System.Windows.Forms.RadioButton()
        Me.RadioDecimal1 = New System.Windows.Forms.RadioButton()
        Me.LabelCTDecimal = New System.Windows.Forms.Label()
        Me.NumCT3 = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.NumCT2 = New System.Windows.Forms.NumericUpDown()
        Me.LabelSpan = New System.Windows.Forms.Label()
        Me.NumCT1 = New System.Windows.Forms.NumericUpDown()
        Me.NumVT = New System.Windows.Forms.NumericUpDown()
        Me.LabelCT = New System.Windows.Forms.Label()
        Me.LabelVT = New System.Windows.Forms.Label()
        Me.GroupWiring = New System.Windows.Forms.GroupBox()
        Me.LabelCircuit = New System.Windows.Forms.Label()
        Me.ComboCircuit = New System.Windows.Forms.ComboBox()
        Me.ComboWiring = New System.Windows.Forms.ComboBox()
        Me.GroupClamp = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ComboClamp3 = New System.Windows.Forms.ComboBox()
        Me.ComboClamp2 = New System.Windows.Forms.ComboBox()
        Me.ComboClamp1 = New System.Windows.Forms.ComboBox()
        Me.lbl2331_1 = New System.Windows.Forms.Label()
        Me.ButtonMonitor = New System.Windows.Forms.Button()
        Me.GroupLED = New System.Windows.Forms.GroupBox()
        Me.ComboLED = New System.Windows.Forms.ComboBox()
        Me.ComboModel = New System.Windows.Forms.ComboBox()
        Me.GroupModel = New System.Windows.Forms.GroupBox()
        Me.RadioDecimal4 = New System.Windows.Forms.RadioButton()
        Me.GroupSuppress.SuspendLayout()
        Me.GroupScaling.SuspendLayout()
        CType(Me.NumCT3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumCT2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumCT1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumVT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupWiring.SuspendLayout()
        Me.GroupClamp.SuspendLayout()
        Me.GroupLED.SuspendLayout()
        Me.GroupModel.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupSuppress
        '
        Me.GroupSuppress.BackColor = System.Drawing.SystemColors.Control
        Me.GroupSuppress.Controls.Add(Me.RadioSuppressOn)
        Me.GroupSuppress.Controls.Add(Me.RadioSuppressOff)
        Me.GroupSuppress.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupSuppress.Location = New System.Drawing.Point(8, 223)
        Me.GroupSuppress.Name = "GroupSuppress"
        Me.GroupSuppress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupSuppress.Size = New System.Drawing.Size(145, 49)
        Me.GroupSuppress.TabIndex = 4
        Me.GroupSuppress.TabStop = False
        Me.GroupSuppress.Text = "ゼロサプレス"
        Me.GroupSuppress.Visible = False
        '
        'RadioSuppressOn
        '
        Me.RadioSuppressOn.BackColor = System.Drawing.SystemColors.Control
        Me.RadioSuppressOn.Cursor = System.Windows.Forms.Cursors.Default
        Me.RadioSuppressOn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RadioSuppressOn.Location = New System.Drawing.Point(87, 19)
        Me.RadioSuppressOn.Name = "RadioSuppressOn"
        Me.RadioSuppressOn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RadioSuppressOn.Size = New System.Drawing.Size(52, 17)
        Me.RadioSuppressOn.TabIndex = 17
        Me.RadioSuppressOn.TabStop = True
        Me.RadioSuppressOn.Text = "ON"
        Me.RadioSuppressOn.UseVisualStyleBackColor = False
        '
        'RadioSuppressOff
        '
        Me.RadioSuppressOff.BackColor = System.Drawing.SystemColors.Control
        Me.RadioSuppressOff.Cursor = System.Windows.Forms.Cursors.Default
        Me.RadioSuppressOff.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RadioSuppressOff.Location = New System.Drawing.Point(17, 19)
        Me.RadioSuppressOff.Name = "RadioSuppressOff"
        Me.RadioSuppressOff.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RadioSuppressOff.Size = New System.Drawing.Size(53, 17)
        Me.RadioSuppressOff.TabIndex = 16
        Me.RadioSuppressOff.TabStop = True
        Me.RadioSuppressOff.Text = "OFF"
        Me.RadioSuppressOff.UseVisualStyleBackColor = False
        '
        'GroupScaling
        '
        Me.GroupScaling.BackColor = System.Drawing.SystemColors.Control
        Me.GroupScaling.Controls.Add(Me.RadioDecimal4)
        Me.GroupScaling.Controls.Add(Me.RadioDecimal3)
        Me.GroupScaling.Controls.Add(Me.RadioDecimal2)
        Me.GroupScaling.Controls.Add(Me.RadioDecimal1)
        Me.GroupScaling.Controls.Add(Me.LabelCTDecimal)
        Me.GroupScaling.Controls.Add(Me.NumCT3)
        Me.GroupScaling.Controls.Add(Me.Label7)
        Me.GroupScaling.Controls.Add(Me.Label6)
        Me.GroupScaling.Controls.Add(Me.Label5)
        Me.GroupScaling.Controls.Add(Me.NumCT2)
        Me.GroupScaling.Controls.Add(Me.LabelSpan)
        Me.GroupScaling.Controls.Add(Me.NumCT1)
        Me.GroupScaling.Controls.Add(Me.NumVT)
        Me.GroupScaling.Controls.Add(Me.LabelCT)
        Me.GroupScaling.Controls.Add(Me.LabelVT)
        Me.GroupScaling.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupScaling.Location = New System.Drawing.Point(8, 119)
        Me.GroupScaling.Name = "GroupScaling"
        Me.GroupScaling.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupScaling.Size = New System.Drawing.Size(521, 98)
        Me.GroupScaling.TabIndex = 3
        Me.GroupScaling.TabStop = False
        Me.GroupScaling.Text = "スケーリング"
        '
        'RadioDecimal3
        '
        Me.RadioDecimal3.AutoSize = True
        Me.RadioDecimal3.Location = New System.Drawing.Point(285, 71)
        Me.RadioDecimal3.Name = "RadioDecimal3"
        Me.RadioDecimal3.Size = New System.Drawing.Size(59, 16)
        Me.RadioDecimal3.TabIndex = 6
        Me.RadioDecimal3.TabStop = True
        Me.RadioDecimal3.Text = "x1/100"
        Me.RadioDecimal3.UseVisualStyleBackColor = True
        '
        'RadioDecimal2
        '
        Me.RadioDecimal2.AutoSize = True
        Me.RadioDecimal2.Location = New System.Drawing.Point(215, 71)
        Me.RadioDecimal2.Name = "RadioDecimal2"
        Me.RadioDecimal2.Size = New System.Drawing.Size(53, 16)
        Me.RadioDecimal2.TabIndex = 5
        Me.RadioDecimal2.TabStop = True
        Me.RadioDecimal2.Text = "x1/10"
        Me.RadioDecimal2.UseVisualStyleBackColor = True
        '
        'RadioDecimal1
        '
        Me.RadioDecimal1.AutoSize = True
        Me.RadioDecimal1.Location = New System.Drawing.Point(151, 71)
        Me.RadioDecimal1.Name = "RadioDecimal1"
        Me.RadioDecimal1.Size = New System.Drawing.Size(35, 16)
        Me.RadioDecimal1.TabIndex = 4
        Me.RadioDecimal1.TabStop = True
        Me.RadioDecimal1.Text = "x1"
        Me.RadioDecimal1.UseVisualStyleBackColor = True
        '
        'LabelCTDecimal
        '
        Me.LabelCTDecimal.BackColor = System.Drawing.SystemColors.Control
        Me.LabelCTDecimal.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelCTDecimal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelCTDecimal.Location = New System.Drawing.Point(9, 73)
        Me.LabelCTDecimal.Name = "LabelCTDecimal"
        Me.LabelCTDecimal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelCTDecimal.Size = New System.Drawing.Size(74, 12)
        Me.LabelCTDecimal.TabIndex = 128
        Me.LabelCTDecimal.Text = "CT比倍率"
        Me.LabelCTDecimal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NumCT3
        '
        Me.NumCT3.Location = New System.Drawing.Point(399, 44)
        Me.NumCT3.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NumCT3.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumCT3.Name = "NumCT3"
        Me.NumCT3.Size = New System.Drawing.Size(56, 19)
        Me.NumCT3.TabIndex = 3
        Me.NumCT3.Value = New Decimal(New Integer() {10000, 0, 0, 0})
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(346, 46)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(47, 12)
        Me.Label7.TabIndex = 126
        Me.Label7.Text = "(I5/I6)"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(223, 46)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(47, 12)
        Me.Label6.TabIndex = 125
        Me.Label6.Text = "(I3/I4)"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(98, 46)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(47, 12)
        Me.Label5.TabIndex = 124
        Me.Label5.Text = "(I1/I2)"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NumCT2
        '
        Me.NumCT2.Location = New System.Drawing.Point(276, 44)
        Me.NumCT2.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NumCT2.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumCT2.Name = "NumCT2"
        Me.NumCT2.Size = New System.Drawing.Size(56, 19)
        Me.NumCT2.TabIndex = 2
        Me.NumCT2.Value = New Decimal(New Integer() {10000, 0, 0, 0})
        '
        'LabelSpan
        '
        Me.LabelSpan.AutoSize = True
        Me.LabelSpan.Location = New System.Drawing.Point(327, 19)
        Me.LabelSpan.Name = "LabelSpan"
        Me.LabelSpan.Size = New System.Drawing.Size(177, 12)
        Me.LabelSpan.TabIndex = 121
        Me.LabelSpan.Text = "※ VT/CTの数値範囲 (1 - 10000)"
        '
        'NumCT1
        '
        Me.NumCT1.Location = New System.Drawing.Point(151, 44)
        Me.NumCT1.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NumCT1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumCT1.Name = "NumCT1"
        Me.NumCT1.Size = New System.Drawing.Size(56, 19)
        Me.NumCT1.TabIndex = 1
        Me.NumCT1.Value = New Decimal(New Integer() {10000, 0, 0, 0})
        '
        'NumVT
        '
        Me.NumVT.Location = New System.Drawing.Point(151, 17)
        Me.NumVT.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NumVT.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumVT.Name = "NumVT"
        Me.NumVT.Size = New System.Drawing.Size(56, 19)
        Me.NumVT.TabIndex = 0
        Me.NumVT.Value = New Decimal(New Integer() {10000, 0, 0, 0})
        '
        'LabelCT
        '
        Me.LabelCT.BackColor = System.Drawing.SystemColors.Control
        Me.LabelCT.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelCT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelCT.Location = New System.Drawing.Point(9, 46)
        Me.LabelCT.Name = "LabelCT"
        Me.LabelCT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelCT.Size = New System.Drawing.Size(74, 12)
        Me.LabelCT.TabIndex = 118
        Me.LabelCT.Text = "CT比"
        Me.LabelCT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelVT
        '
        Me.LabelVT.BackColor = System.Drawing.SystemColors.Control
        Me.LabelVT.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelVT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelVT.Location = New System.Drawing.Point(7, 19)
        Me.LabelVT.Name = "LabelVT"
        Me.LabelVT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelVT.Size = New System.Drawing.Size(76, 12)
        Me.LabelVT.TabIndex = 117
        Me.LabelVT.Text = "VT(PT)比"
        Me.LabelVT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupWiring
        '
        Me.GroupWiring.BackColor = System.Drawing.SystemColors.Control
        Me.GroupWiring.Controls.Add(Me.LabelCircuit)
        Me.GroupWiring.Controls.Add(Me.ComboCircuit)
        Me.GroupWiring.Controls.Add(Me.ComboWiring)
        Me.GroupWiring.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupWiring.Location = New System.Drawing.Point(8, 9)
        Me.GroupWiring.Name = "GroupWiring"
        Me.GroupWiring.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupWiring.Size = New System.Drawing.Size(284, 49)
        Me.GroupWiring.TabIndex = 0
        Me.GroupWiring.TabStop = False
        Me.GroupWiring.Text = "測定ライン"
        '
        'LabelCircuit
        '
        Me.LabelCircuit.Location = New System.Drawing.Point(122, 20)
        Me.LabelCircuit.Name = "LabelCircuit"
        Me.LabelCircuit.Size = New System.Drawing.Size(99, 15)
        Me.LabelCircuit.TabIndex = 7
        Me.LabelCircuit.Text = "最大回路数"
        Me.LabelCircuit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboCircuit
        '
        Me.ComboCircuit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboCircuit.FormattingEnabled = True
        Me.ComboCircuit.Location = New System.Drawing.Point(227, 18)
        Me.ComboCircuit.Name = "ComboCircuit"
        Me.ComboCircuit.Size = New System.Drawing.Size(41, 20)
        Me.ComboCircuit.TabIndex = 1
        '
        'ComboWiring
        '
        Me.ComboWiring.BackColor = System.Drawing.SystemColors.Window
        Me.ComboWiring.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboWiring.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboWiring.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboWiring.Location = New System.Drawing.Point(19, 18)
        Me.ComboWiring.Name = "ComboWiring"
        Me.ComboWiring.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboWiring.Size = New System.Drawing.Size(97, 20)
        Me.ComboWiring.TabIndex = 0
        '
        'GroupClamp
        '
        Me.GroupClamp.BackColor = System.Drawing.SystemColors.Control
        Me.GroupClamp.Controls.Add(Me.Label4)
        Me.GroupClamp.Controls.Add(Me.Label3)
        Me.GroupClamp.Controls.Add(Me.ComboClamp3)
        Me.GroupClamp.Controls.Add(Me.ComboClamp2)
        Me.GroupClamp.Controls.Add(Me.ComboClamp1)
        Me.GroupClamp.Controls.Add(Me.lbl2331_1)
        Me.GroupClamp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupClamp.Location = New System.Drawing.Point(8, 64)
        Me.GroupClamp.Name = "GroupClamp"
        Me.GroupClamp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupClamp.Size = New System.Drawing.Size(521, 49)
        Me.GroupClamp.TabIndex = 2
        Me.GroupClamp.TabStop = False
        Me.GroupClamp.Text = "クランプ電流レンジ"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(346, 21)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(47, 12)
        Me.Label4.TabIndex = 119
        Me.Label4.Text = "(I5/I6)"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(174, 21)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(47, 12)
        Me.Label3.TabIndex = 118
        Me.Label3.Text = "(I3/I4)"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboClamp3
        '
        Me.ComboClamp3.BackColor = System.Drawing.SystemColors.Window
        Me.ComboClamp3.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboClamp3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboClamp3.DropDownWidth = 170
        Me.ComboClamp3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboClamp3.Location = New System.Drawing.Point(399, 18)
        Me.ComboClamp3.Name = "ComboClamp3"
        Me.ComboClamp3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboClamp3.Size = New System.Drawing.Size(105, 20)
        Me.ComboClamp3.TabIndex = 2
        '
        'ComboClamp2
        '
        Me.ComboClamp2.BackColor = System.Drawing.SystemColors.Window
        Me.ComboClamp2.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboClamp2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboClamp2.DropDownWidth = 170
        Me.ComboClamp2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboClamp2.Location = New System.Drawing.Point(227, 18)
        Me.ComboClamp2.Name = "ComboClamp2"
        Me.ComboClamp2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboClamp2.Size = New System.Drawing.Size(105, 20)
        Me.ComboClamp2.TabIndex = 1
        '
        'ComboClamp1
        '
        Me.ComboClamp1.BackColor = System.Drawing.SystemColors.Window
        Me.ComboClamp1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboClamp1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboClamp1.DropDownWidth = 170
        Me.ComboClamp1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboClamp1.Location = New System.Drawing.Point(63, 18)
        Me.ComboClamp1.Name = "ComboClamp1"
        Me.ComboClamp1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboClamp1.Size = New System.Drawing.Size(105, 20)
        Me.ComboClamp1.TabIndex = 0
        '
        'lbl2331_1
        '
        Me.lbl2331_1.BackColor = System.Drawing.SystemColors.Control
        Me.lbl2331_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl2331_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl2331_1.Location = New System.Drawing.Point(10, 21)
        Me.lbl2331_1.Name = "lbl2331_1"
        Me.lbl2331_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl2331_1.Size = New System.Drawing.Size(47, 12)
        Me.lbl2331_1.TabIndex = 115
        Me.lbl2331_1.Text = "(I1/I2)"
        Me.lbl2331_1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ButtonMonitor
        '
        Me.ButtonMonitor.Location = New System.Drawing.Point(172, 242)
        Me.ButtonMonitor.Name = "ButtonMonitor"
        Me.ButtonMonitor.Size = New System.Drawing.Size(104, 26)
        Me.ButtonMonitor.TabIndex = 5
        Me.ButtonMonitor.Text = "モニター値の設定..."
        Me.ButtonMonitor.UseVisualStyleBackColor = True
        Me.ButtonMonitor.Visible = False
        '
        'GroupLED
        '
        Me.GroupLED.Controls.Add(Me.ComboLED)
        Me.GroupLED.Location = New System.Drawing.Point(309, 9)
        Me.GroupLED.Name = "GroupLED"
        Me.GroupLED.Size = New System.Drawing.Size(220, 48)
        Me.GroupLED.TabIndex = 1
        Me.GroupLED.TabStop = False
        Me.GroupLED.Text = "LEDモニター"
        '
        'ComboLED
        '
        Me.ComboLED.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboLED.FormattingEnabled = True
        Me.ComboLED.Location = New System.Drawing.Point(11, 18)
        Me.ComboLED.Name = "ComboLED"
        Me.ComboLED.Size = New System.Drawing.Size(200, 20)
        Me.ComboLED.TabIndex = 0
        '
        'ComboModel
        '
        Me.ComboModel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboModel.FormattingEnabled = True
        Me.ComboModel.Items.AddRange(New Object() {"標準品", "リーク電流測定仕様(特殊品)"})
        Me.ComboModel.Location = New System.Drawing.Point(6, 18)
        Me.ComboModel.Name = "ComboModel"
        Me.ComboModel.Size = New System.Drawing.Size(187, 20)
        Me.ComboModel.TabIndex = 6
        '
        'GroupModel
        '
        Me.GroupModel.Controls.Add(Me.ComboModel)
        Me.GroupModel.Location = New System.Drawing.Point(167, 362)
        Me.GroupModel.Name = "GroupModel"
        Me.GroupModel.Size = New System.Drawing.Size(201, 50)
        Me.GroupModel.TabIndex = 7
        Me.GroupModel.TabStop = False
        Me.GroupModel.Text = "モジュールハードウェア"
        '
        'RadioDecimal4
        '
        Me.RadioDecimal4.AutoSize = True
        Me.RadioDecimal4.Location = New System.Drawing.Point(355, 71)
        Me.RadioDecimal4.Name = "RadioDecimal4"
        Me.RadioDecimal4.Size = New System.Drawing.Size(65, 16)
        Me.RadioDecimal4.TabIndex = 129
        Me.RadioDecimal4.TabStop = True
        Me.RadioDecimal4.Text = "x1/1000"
        Me.RadioDecimal4.UseVisualStyleBackColor = True
        '
        'Control2332MeasTab
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.GroupModel)
        Me.Controls.Add(Me.GroupLED)
        Me.Controls.Add(Me.ButtonMonitor)
        Me.Controls.Add(Me.GroupSuppress)
        Me.Controls.Add(Me.GroupScaling)
        Me.Controls.Add(Me.GroupWiring)
        Me.Controls.Add(Me.GroupClamp)
        Me.Name = "Control2332MeasTab"
        Me.Size = New System.Drawing.Size(535, 415)
        Me.GroupSuppress.ResumeLayout(False)
        Me.GroupScaling.ResumeLayout(False)
        Me.GroupScaling.PerformLayout()
        CType(Me.NumCT3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumCT2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumCT1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumVT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupWiring.ResumeLayout(False)
        Me.GroupClamp.ResumeLayout(False)
        Me.GroupLED.ResumeLayout(False)
        Me.GroupModel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents GroupSuppress As System.Windows.Forms.GroupBox
    Private WithEvents RadioSuppressOn As System.Windows.Forms.RadioButton
    Private WithEvents RadioSuppressOff As System.Windows.Forms.RadioButton
    Private WithEvents GroupScaling As System.Windows.Forms.GroupBox
    Private WithEvents LabelCT As System.Windows.Forms.Label
    Private WithEvents LabelVT As System.Windows.Forms.Label
    Private WithEvents GroupWiring As System.Windows.Forms.GroupBox
    Private WithEvents ComboWiring As System.Windows.Forms.ComboBox
    Private WithEvents GroupClamp As System.Windows.Forms.GroupBox
    Private WithEvents ComboClamp1 As System.Windows.Forms.ComboBox
    Private WithEvents lbl2331_1 As System.Windows.Forms.Label
    Private WithEvents NumCT1 As System.Windows.Forms.NumericUpDown
    Private WithEvents NumVT As System.Windows.Forms.NumericUpDown
    Private WithEvents ButtonMonitor As System.Windows.Forms.Button
    Friend WithEvents LabelCircuit As System.Windows.Forms.Label
    Friend WithEvents ComboCircuit As System.Windows.Forms.ComboBox
    Private WithEvents ComboClamp3 As System.Windows.Forms.ComboBox
    Private WithEvents ComboClamp2 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupLED As System.Windows.Forms.GroupBox
    Friend WithEvents ComboLED As System.Windows.Forms.ComboBox
    Private WithEvents NumCT2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelSpan As System.Windows.Forms.Label
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents LabelCTDecimal As System.Windows.Forms.Label
    Private WithEvents NumCT3 As System.Windows.Forms.NumericUpDown
    Private WithEvents Label7 As System.Windows.Forms.Label
    Private WithEvents Label6 As System.Windows.Forms.Label
    Private WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents RadioDecimal3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioDecimal2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioDecimal1 As System.Windows.Forms.RadioButton
    Friend WithEvents ComboModel As System.Windows.Forms.ComboBox
    Friend WithEvents GroupModel As System.Windows.Forms.GroupBox
    Friend WithEvents RadioDecimal4 As System.Windows.Forms.RadioButton

End Class
