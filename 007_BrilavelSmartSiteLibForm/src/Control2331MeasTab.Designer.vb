<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Control2331MeasTab
    Inherits System.Windows.Forms.UserControl

    'UserControl は、コンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Visual Basic Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 次のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.fra2331P1P2P3 = New System.Windows.Forms.GroupBox()
        Me.chk2331P1P2P3 = New System.Windows.Forms.CheckBox()
        Me.fra2331Suppress = New System.Windows.Forms.GroupBox()
        Me.RadioSuppressOn = New System.Windows.Forms.RadioButton()
        Me.RadioSuppressOff = New System.Windows.Forms.RadioButton()
        Me.fra2331Scaling = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LabelVT = New System.Windows.Forms.Label()
        Me.NumCT = New System.Windows.Forms.NumericUpDown()
        Me.NumVT = New System.Windows.Forms.NumericUpDown()
        Me.lbl2331CT = New System.Windows.Forms.Label()
        Me.lbl2331VT = New System.Windows.Forms.Label()
        Me.fra2331Para_0 = New System.Windows.Forms.GroupBox()
        Me.ComboWiring = New System.Windows.Forms.ComboBox()
        Me.fra2331Para_1 = New System.Windows.Forms.GroupBox()
        Me.ComboClamp = New System.Windows.Forms.ComboBox()
        Me.ComboVolt = New System.Windows.Forms.ComboBox()
        Me.lbl2331_1 = New System.Windows.Forms.Label()
        Me.lbl2331_0 = New System.Windows.Forms.Label()
        Me.ButtonMonitor = New System.Windows.Forms.Button()
        Me.GroupCurrOnly = New System.Windows.Forms.GroupBox()
        Me.PanelFixed = New System.Windows.Forms.Panel()
        Me.NumFixedPF = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.NumFixedU = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CheckCurrOnly = New System.Windows.Forms.CheckBox()
        Me.fra2331P1P2P3.SuspendLayout()
        Me.fra2331Suppress.SuspendLayout()
        Me.fra2331Scaling.SuspendLayout()
        CType(Me.NumCT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumVT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fra2331Para_0.SuspendLayout()
        Me.fra2331Para_1.SuspendLayout()
        Me.GroupCurrOnly.SuspendLayout()
        Me.PanelFixed.SuspendLayout()
        CType(Me.NumFixedPF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumFixedU, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'fra2331P1P2P3
        '
        Me.fra2331P1P2P3.BackColor = System.Drawing.SystemColors.Control
        Me.fra2331P1P2P3.Controls.Add(Me.chk2331P1P2P3)
        Me.fra2331P1P2P3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fra2331P1P2P3.Location = New System.Drawing.Point(8, 379)
        Me.fra2331P1P2P3.Name = "fra2331P1P2P3"
        Me.fra2331P1P2P3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fra2331P1P2P3.Size = New System.Drawing.Size(521, 36)
        Me.fra2331P1P2P3.TabIndex = 125
        Me.fra2331P1P2P3.TabStop = False
        Me.fra2331P1P2P3.Text = "測定パラメータ (特注) "
        Me.fra2331P1P2P3.Visible = False
        '
        'chk2331P1P2P3
        '
        Me.chk2331P1P2P3.BackColor = System.Drawing.SystemColors.Control
        Me.chk2331P1P2P3.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk2331P1P2P3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk2331P1P2P3.Location = New System.Drawing.Point(19, 13)
        Me.chk2331P1P2P3.Name = "chk2331P1P2P3"
        Me.chk2331P1P2P3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk2331P1P2P3.Size = New System.Drawing.Size(385, 17)
        Me.chk2331P1P2P3.TabIndex = 18
        Me.chk2331P1P2P3.Text = "有効電力P1/P2/P3を表示する     (P/PF/FREQは表示しなくなります)"
        Me.chk2331P1P2P3.UseVisualStyleBackColor = False
        '
        'fra2331Suppress
        '
        Me.fra2331Suppress.BackColor = System.Drawing.SystemColors.Control
        Me.fra2331Suppress.Controls.Add(Me.RadioSuppressOn)
        Me.fra2331Suppress.Controls.Add(Me.RadioSuppressOff)
        Me.fra2331Suppress.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fra2331Suppress.Location = New System.Drawing.Point(8, 174)
        Me.fra2331Suppress.Name = "fra2331Suppress"
        Me.fra2331Suppress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fra2331Suppress.Size = New System.Drawing.Size(145, 49)
        Me.fra2331Suppress.TabIndex = 124
        Me.fra2331Suppress.TabStop = False
        Me.fra2331Suppress.Text = "ゼロサプレス"
        Me.fra2331Suppress.Visible = False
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
        'fra2331Scaling
        '
        Me.fra2331Scaling.BackColor = System.Drawing.SystemColors.Control
        Me.fra2331Scaling.Controls.Add(Me.Label1)
        Me.fra2331Scaling.Controls.Add(Me.LabelVT)
        Me.fra2331Scaling.Controls.Add(Me.NumCT)
        Me.fra2331Scaling.Controls.Add(Me.NumVT)
        Me.fra2331Scaling.Controls.Add(Me.lbl2331CT)
        Me.fra2331Scaling.Controls.Add(Me.lbl2331VT)
        Me.fra2331Scaling.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fra2331Scaling.Location = New System.Drawing.Point(8, 119)
        Me.fra2331Scaling.Name = "fra2331Scaling"
        Me.fra2331Scaling.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fra2331Scaling.Size = New System.Drawing.Size(521, 49)
        Me.fra2331Scaling.TabIndex = 123
        Me.fra2331Scaling.TabStop = False
        Me.fra2331Scaling.Text = "スケーリング"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(397, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 12)
        Me.Label1.TabIndex = 122
        Me.Label1.Text = "(1 - 10000)"
        '
        'LabelVT
        '
        Me.LabelVT.AutoSize = True
        Me.LabelVT.Location = New System.Drawing.Point(186, 19)
        Me.LabelVT.Name = "LabelVT"
        Me.LabelVT.Size = New System.Drawing.Size(63, 12)
        Me.LabelVT.TabIndex = 121
        Me.LabelVT.Text = "(1 - 10000)"
        '
        'NumCT
        '
        Me.NumCT.Location = New System.Drawing.Point(335, 17)
        Me.NumCT.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NumCT.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumCT.Name = "NumCT"
        Me.NumCT.Size = New System.Drawing.Size(56, 19)
        Me.NumCT.TabIndex = 120
        Me.NumCT.Value = New Decimal(New Integer() {10000, 0, 0, 0})
        '
        'NumVT
        '
        Me.NumVT.Location = New System.Drawing.Point(124, 17)
        Me.NumVT.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NumVT.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumVT.Name = "NumVT"
        Me.NumVT.Size = New System.Drawing.Size(56, 19)
        Me.NumVT.TabIndex = 119
        Me.NumVT.Value = New Decimal(New Integer() {10000, 0, 0, 0})
        '
        'lbl2331CT
        '
        Me.lbl2331CT.BackColor = System.Drawing.SystemColors.Control
        Me.lbl2331CT.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl2331CT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl2331CT.Location = New System.Drawing.Point(239, 19)
        Me.lbl2331CT.Name = "lbl2331CT"
        Me.lbl2331CT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl2331CT.Size = New System.Drawing.Size(90, 12)
        Me.lbl2331CT.TabIndex = 118
        Me.lbl2331CT.Text = "CT比"
        Me.lbl2331CT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl2331VT
        '
        Me.lbl2331VT.BackColor = System.Drawing.SystemColors.Control
        Me.lbl2331VT.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl2331VT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl2331VT.Location = New System.Drawing.Point(42, 19)
        Me.lbl2331VT.Name = "lbl2331VT"
        Me.lbl2331VT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl2331VT.Size = New System.Drawing.Size(76, 12)
        Me.lbl2331VT.TabIndex = 117
        Me.lbl2331VT.Text = "VT(PT)比"
        Me.lbl2331VT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'fra2331Para_0
        '
        Me.fra2331Para_0.BackColor = System.Drawing.SystemColors.Control
        Me.fra2331Para_0.Controls.Add(Me.ComboWiring)
        Me.fra2331Para_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fra2331Para_0.Location = New System.Drawing.Point(8, 9)
        Me.fra2331Para_0.Name = "fra2331Para_0"
        Me.fra2331Para_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fra2331Para_0.Size = New System.Drawing.Size(143, 49)
        Me.fra2331Para_0.TabIndex = 122
        Me.fra2331Para_0.TabStop = False
        Me.fra2331Para_0.Text = "測定ライン"
        '
        'ComboWiring
        '
        Me.ComboWiring.BackColor = System.Drawing.SystemColors.Window
        Me.ComboWiring.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboWiring.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboWiring.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboWiring.Location = New System.Drawing.Point(19, 16)
        Me.ComboWiring.Name = "ComboWiring"
        Me.ComboWiring.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboWiring.Size = New System.Drawing.Size(97, 20)
        Me.ComboWiring.TabIndex = 5
        '
        'fra2331Para_1
        '
        Me.fra2331Para_1.BackColor = System.Drawing.SystemColors.Control
        Me.fra2331Para_1.Controls.Add(Me.ComboClamp)
        Me.fra2331Para_1.Controls.Add(Me.ComboVolt)
        Me.fra2331Para_1.Controls.Add(Me.lbl2331_1)
        Me.fra2331Para_1.Controls.Add(Me.lbl2331_0)
        Me.fra2331Para_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fra2331Para_1.Location = New System.Drawing.Point(8, 64)
        Me.fra2331Para_1.Name = "fra2331Para_1"
        Me.fra2331Para_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fra2331Para_1.Size = New System.Drawing.Size(521, 49)
        Me.fra2331Para_1.TabIndex = 121
        Me.fra2331Para_1.TabStop = False
        Me.fra2331Para_1.Text = "測定レンジ"
        '
        'ComboClamp
        '
        Me.ComboClamp.BackColor = System.Drawing.SystemColors.Window
        Me.ComboClamp.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboClamp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboClamp.DropDownWidth = 180
        Me.ComboClamp.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboClamp.Location = New System.Drawing.Point(335, 18)
        Me.ComboClamp.Name = "ComboClamp"
        Me.ComboClamp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboClamp.Size = New System.Drawing.Size(180, 20)
        Me.ComboClamp.TabIndex = 7
        '
        'ComboVolt
        '
        Me.ComboVolt.BackColor = System.Drawing.SystemColors.Window
        Me.ComboVolt.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboVolt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboVolt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboVolt.Location = New System.Drawing.Point(136, 18)
        Me.ComboVolt.Name = "ComboVolt"
        Me.ComboVolt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboVolt.Size = New System.Drawing.Size(77, 20)
        Me.ComboVolt.TabIndex = 6
        '
        'lbl2331_1
        '
        Me.lbl2331_1.BackColor = System.Drawing.SystemColors.Control
        Me.lbl2331_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl2331_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl2331_1.Location = New System.Drawing.Point(219, 12)
        Me.lbl2331_1.Name = "lbl2331_1"
        Me.lbl2331_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl2331_1.Size = New System.Drawing.Size(110, 30)
        Me.lbl2331_1.TabIndex = 115
        Me.lbl2331_1.Text = "クランプ電流レンジ"
        Me.lbl2331_1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl2331_0
        '
        Me.lbl2331_0.BackColor = System.Drawing.SystemColors.Control
        Me.lbl2331_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbl2331_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl2331_0.Location = New System.Drawing.Point(6, 12)
        Me.lbl2331_0.Name = "lbl2331_0"
        Me.lbl2331_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl2331_0.Size = New System.Drawing.Size(126, 30)
        Me.lbl2331_0.TabIndex = 114
        Me.lbl2331_0.Text = "電圧レンジ(本体設定)"
        Me.lbl2331_0.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ButtonMonitor
        '
        Me.ButtonMonitor.Location = New System.Drawing.Point(171, 188)
        Me.ButtonMonitor.Name = "ButtonMonitor"
        Me.ButtonMonitor.Size = New System.Drawing.Size(104, 26)
        Me.ButtonMonitor.TabIndex = 126
        Me.ButtonMonitor.Text = "モニター値の設定..."
        Me.ButtonMonitor.UseVisualStyleBackColor = True
        Me.ButtonMonitor.Visible = False
        '
        'GroupCurrOnly
        '
        Me.GroupCurrOnly.Controls.Add(Me.PanelFixed)
        Me.GroupCurrOnly.Controls.Add(Me.CheckCurrOnly)
        Me.GroupCurrOnly.Location = New System.Drawing.Point(8, 329)
        Me.GroupCurrOnly.Name = "GroupCurrOnly"
        Me.GroupCurrOnly.Size = New System.Drawing.Size(521, 44)
        Me.GroupCurrOnly.TabIndex = 127
        Me.GroupCurrOnly.TabStop = False
        Me.GroupCurrOnly.Text = "電圧・力率固定 (2331Ver9.10特注のみ)"
        Me.GroupCurrOnly.Visible = False
        '
        'PanelFixed
        '
        Me.PanelFixed.Controls.Add(Me.NumFixedPF)
        Me.PanelFixed.Controls.Add(Me.Label5)
        Me.PanelFixed.Controls.Add(Me.Label3)
        Me.PanelFixed.Controls.Add(Me.NumFixedU)
        Me.PanelFixed.Controls.Add(Me.Label2)
        Me.PanelFixed.Enabled = False
        Me.PanelFixed.Location = New System.Drawing.Point(117, 13)
        Me.PanelFixed.Name = "PanelFixed"
        Me.PanelFixed.Size = New System.Drawing.Size(323, 25)
        Me.PanelFixed.TabIndex = 1
        '
        'NumFixedPF
        '
        Me.NumFixedPF.DecimalPlaces = 3
        Me.NumFixedPF.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NumFixedPF.Location = New System.Drawing.Point(247, 3)
        Me.NumFixedPF.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumFixedPF.Minimum = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.NumFixedPF.Name = "NumFixedPF"
        Me.NumFixedPF.Size = New System.Drawing.Size(66, 19)
        Me.NumFixedPF.TabIndex = 123
        Me.NumFixedPF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumFixedPF.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(165, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(79, 12)
        Me.Label5.TabIndex = 122
        Me.Label5.Text = "固定力率値"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(146, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(13, 12)
        Me.Label3.TabIndex = 121
        Me.Label3.Text = "V"
        '
        'NumFixedU
        '
        Me.NumFixedU.DecimalPlaces = 1
        Me.NumFixedU.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumFixedU.Location = New System.Drawing.Point(85, 3)
        Me.NumFixedU.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NumFixedU.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumFixedU.Name = "NumFixedU"
        Me.NumFixedU.Size = New System.Drawing.Size(55, 19)
        Me.NumFixedU.TabIndex = 120
        Me.NumFixedU.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumFixedU.Value = New Decimal(New Integer() {10000, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(3, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "固定電圧値"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CheckCurrOnly
        '
        Me.CheckCurrOnly.AutoSize = True
        Me.CheckCurrOnly.Location = New System.Drawing.Point(19, 19)
        Me.CheckCurrOnly.Name = "CheckCurrOnly"
        Me.CheckCurrOnly.Size = New System.Drawing.Size(76, 16)
        Me.CheckCurrOnly.TabIndex = 0
        Me.CheckCurrOnly.Text = "固定モード"
        Me.CheckCurrOnly.UseVisualStyleBackColor = True
        '
        'Control2331MeasTab
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.GroupCurrOnly)
        Me.Controls.Add(Me.ButtonMonitor)
        Me.Controls.Add(Me.fra2331P1P2P3)
        Me.Controls.Add(Me.fra2331Suppress)
        Me.Controls.Add(Me.fra2331Scaling)
        Me.Controls.Add(Me.fra2331Para_0)
        Me.Controls.Add(Me.fra2331Para_1)
        Me.Name = "Control2331MeasTab"
        Me.Size = New System.Drawing.Size(535, 415)
        Me.fra2331P1P2P3.ResumeLayout(False)
        Me.fra2331Suppress.ResumeLayout(False)
        Me.fra2331Scaling.ResumeLayout(False)
        Me.fra2331Scaling.PerformLayout()
        CType(Me.NumCT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumVT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fra2331Para_0.ResumeLayout(False)
        Me.fra2331Para_1.ResumeLayout(False)
        Me.GroupCurrOnly.ResumeLayout(False)
        Me.GroupCurrOnly.PerformLayout()
        Me.PanelFixed.ResumeLayout(False)
        Me.PanelFixed.PerformLayout()
        CType(Me.NumFixedPF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumFixedU, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents fra2331P1P2P3 As System.Windows.Forms.GroupBox
    Private WithEvents chk2331P1P2P3 As System.Windows.Forms.CheckBox
    Private WithEvents fra2331Suppress As System.Windows.Forms.GroupBox
    Private WithEvents RadioSuppressOn As System.Windows.Forms.RadioButton
    Private WithEvents RadioSuppressOff As System.Windows.Forms.RadioButton
    Private WithEvents fra2331Scaling As System.Windows.Forms.GroupBox
    Private WithEvents lbl2331CT As System.Windows.Forms.Label
    Private WithEvents lbl2331VT As System.Windows.Forms.Label
    Private WithEvents fra2331Para_0 As System.Windows.Forms.GroupBox
    Private WithEvents ComboWiring As System.Windows.Forms.ComboBox
    Private WithEvents fra2331Para_1 As System.Windows.Forms.GroupBox

    Private WithEvents ComboClamp As System.Windows.Forms.ComboBox
    Private WithEvents ComboVolt As System.Windows.Forms.ComboBox
    Private WithEvents lbl2331_1 As System.Windows.Forms.Label
    Private WithEvents lbl2331_0 As System.Windows.Forms.Label
    Private WithEvents NumCT As System.Windows.Forms.NumericUpDown
    Private WithEvents NumVT As System.Windows.Forms.NumericUpDown
    Private WithEvents ButtonMonitor As System.Windows.Forms.Button
    Friend WithEvents LabelVT As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupCurrOnly As System.Windows.Forms.GroupBox
    Friend WithEvents PanelFixed As System.Windows.Forms.Panel
    Friend WithEvents CheckCurrOnly As System.Windows.Forms.CheckBox
    Private WithEvents NumFixedU As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents NumFixedPF As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label

End Class
