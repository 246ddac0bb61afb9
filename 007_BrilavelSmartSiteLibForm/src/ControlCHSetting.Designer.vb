<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlCHSetting
    Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LabelComment = New System.Windows.Forms.Label()
        Me.TextComment = New System.Windows.Forms.TextBox()
        Me.GroupDigit = New System.Windows.Forms.GroupBox()
        Me.RadioDigitOFF = New System.Windows.Forms.RadioButton()
        Me.RadioDigitON = New System.Windows.Forms.RadioButton()
        Me.ComboDigit = New System.Windows.Forms.ComboBox()
        Me.LabelDisable = New System.Windows.Forms.Label()
        Me.GroupScale = New System.Windows.Forms.GroupBox()
        Me.R_RadioScaleOFF = New System.Windows.Forms.RadioButton()
        Me.R_RadioAB = New System.Windows.Forms.RadioButton()
        Me.R_Radio2P = New System.Windows.Forms.RadioButton()
        Me.PanelAB = New System.Windows.Forms.Panel()
        Me.LabelAB = New System.Windows.Forms.Label()
        Me.TextA = New System.Windows.Forms.TextBox()
        Me.LabelABUnit = New System.Windows.Forms.Label()
        Me.TextB = New System.Windows.Forms.TextBox()
        Me.Panel2P = New System.Windows.Forms.Panel()
        Me.LabelMeas = New System.Windows.Forms.Label()
        Me.TextMeasLo = New System.Windows.Forms.TextBox()
        Me.LabelTilde1 = New System.Windows.Forms.Label()
        Me.TextMeasHi = New System.Windows.Forms.TextBox()
        Me.LabelShow = New System.Windows.Forms.Label()
        Me.TextDispLo = New System.Windows.Forms.TextBox()
        Me.LabelTilde2 = New System.Windows.Forms.Label()
        Me.TextDispHi = New System.Windows.Forms.TextBox()
        Me.LabelUnit = New System.Windows.Forms.Label()
        Me.TextUnit = New System.Windows.Forms.TextBox()
        Me.GroupDigit.SuspendLayout()
        Me.GroupScale.SuspendLayout()
        Me.PanelAB.SuspendLayout()
        Me.Panel2P.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabelComment / TextComment
        '
        Me.LabelComment.AutoSize = True
        Me.LabelComment.Location = New System.Drawing.Point(7, 8)
        Me.LabelComment.Text = "CHコメント"
        Me.TextComment.Location = New System.Drawing.Point(100, 5)
        Me.TextComment.MaxLength = 40
        Me.TextComment.Size = New System.Drawing.Size(300, 19)
        Me.TextComment.TabIndex = 0
        '
        'GroupDigit
        '
        Me.GroupDigit.Controls.Add(Me.RadioDigitOFF)
        Me.GroupDigit.Controls.Add(Me.RadioDigitON)
        Me.GroupDigit.Controls.Add(Me.ComboDigit)
        Me.GroupDigit.Location = New System.Drawing.Point(7, 30)
        Me.GroupDigit.Size = New System.Drawing.Size(505, 45)
        Me.GroupDigit.TabIndex = 1
        Me.GroupDigit.Text = "小数点以下"
        Me.RadioDigitOFF.AutoSize = True
        Me.RadioDigitOFF.Location = New System.Drawing.Point(10, 18)
        Me.RadioDigitOFF.Text = "自動"
        Me.RadioDigitON.AutoSize = True
        Me.RadioDigitON.Location = New System.Drawing.Point(140, 18)
        Me.RadioDigitON.Text = "設定"
        Me.ComboDigit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboDigit.Location = New System.Drawing.Point(225, 16)
        Me.ComboDigit.Size = New System.Drawing.Size(120, 20)
        '
        'LabelDisable
        '
        Me.LabelDisable.AutoSize = True
        Me.LabelDisable.ForeColor = System.Drawing.Color.Blue
        Me.LabelDisable.Location = New System.Drawing.Point(7, 80)
        Me.LabelDisable.Visible = False
        '
        'GroupScale
        '
        Me.GroupScale.Controls.Add(Me.R_RadioScaleOFF)
        Me.GroupScale.Controls.Add(Me.R_RadioAB)
        Me.GroupScale.Controls.Add(Me.R_Radio2P)
        Me.GroupScale.Controls.Add(Me.PanelAB)
        Me.GroupScale.Controls.Add(Me.Panel2P)
        Me.GroupScale.Controls.Add(Me.LabelUnit)
        Me.GroupScale.Controls.Add(Me.TextUnit)
        Me.GroupScale.Location = New System.Drawing.Point(7, 80)
        Me.GroupScale.Size = New System.Drawing.Size(505, 140)
        Me.GroupScale.TabIndex = 2
        Me.GroupScale.Text = "スケーリング"
        Me.R_RadioScaleOFF.AutoSize = True
        Me.R_RadioScaleOFF.Location = New System.Drawing.Point(10, 18)
        Me.R_RadioScaleOFF.Text = "OFF"
        Me.R_RadioAB.AutoSize = True
        Me.R_RadioAB.Location = New System.Drawing.Point(10, 44)
        Me.R_RadioAB.Text = "AB"
        Me.R_Radio2P.AutoSize = True
        Me.R_Radio2P.Location = New System.Drawing.Point(10, 78)
        Me.R_Radio2P.Text = "2P"
        '
        'PanelAB
        '
        Me.PanelAB.Controls.Add(Me.LabelAB)
        Me.PanelAB.Controls.Add(Me.TextA)
        Me.PanelAB.Controls.Add(Me.LabelABUnit)
        Me.PanelAB.Controls.Add(Me.TextB)
        Me.PanelAB.Location = New System.Drawing.Point(130, 40)
        Me.PanelAB.Size = New System.Drawing.Size(370, 26)
        Me.LabelAB.AutoSize = True
        Me.LabelAB.Location = New System.Drawing.Point(0, 6)
        Me.LabelAB.Text = "A:"
        Me.TextA.Location = New System.Drawing.Point(95, 3)
        Me.TextA.Size = New System.Drawing.Size(90, 19)
        Me.LabelABUnit.AutoSize = True
        Me.LabelABUnit.Location = New System.Drawing.Point(190, 6)
        Me.LabelABUnit.Text = "B:"
        Me.TextB.Location = New System.Drawing.Point(210, 3)
        Me.TextB.Size = New System.Drawing.Size(90, 19)
        '
        'Panel2P
        '
        Me.Panel2P.Controls.Add(Me.LabelMeas)
        Me.Panel2P.Controls.Add(Me.TextMeasLo)
        Me.Panel2P.Controls.Add(Me.LabelTilde1)
        Me.Panel2P.Controls.Add(Me.TextMeasHi)
        Me.Panel2P.Controls.Add(Me.LabelShow)
        Me.Panel2P.Controls.Add(Me.TextDispLo)
        Me.Panel2P.Controls.Add(Me.LabelTilde2)
        Me.Panel2P.Controls.Add(Me.TextDispHi)
        Me.Panel2P.Location = New System.Drawing.Point(130, 70)
        Me.Panel2P.Size = New System.Drawing.Size(370, 50)
        Me.LabelMeas.AutoSize = True
        Me.LabelMeas.Location = New System.Drawing.Point(0, 6)
        Me.LabelMeas.Text = "測定値"
        Me.TextMeasLo.Location = New System.Drawing.Point(95, 3)
        Me.TextMeasLo.Size = New System.Drawing.Size(90, 19)
        Me.LabelTilde1.AutoSize = True
        Me.LabelTilde1.Location = New System.Drawing.Point(190, 6)
        Me.LabelTilde1.Text = "～"
        Me.TextMeasHi.Location = New System.Drawing.Point(210, 3)
        Me.TextMeasHi.Size = New System.Drawing.Size(90, 19)
        Me.LabelShow.AutoSize = True
        Me.LabelShow.Location = New System.Drawing.Point(0, 30)
        Me.LabelShow.Text = "表示値"
        Me.TextDispLo.Location = New System.Drawing.Point(95, 27)
        Me.TextDispLo.Size = New System.Drawing.Size(90, 19)
        Me.LabelTilde2.AutoSize = True
        Me.LabelTilde2.Location = New System.Drawing.Point(190, 30)
        Me.LabelTilde2.Text = "～"
        Me.TextDispHi.Location = New System.Drawing.Point(210, 27)
        Me.TextDispHi.Size = New System.Drawing.Size(90, 19)
        '
        'LabelUnit / TextUnit
        '
        Me.LabelUnit.AutoSize = True
        Me.LabelUnit.Location = New System.Drawing.Point(130, 20)
        Me.LabelUnit.Text = "単位"
        Me.TextUnit.Location = New System.Drawing.Point(225, 16)
        Me.TextUnit.MaxLength = 8
        Me.TextUnit.Size = New System.Drawing.Size(90, 19)
        '
        'ControlCHSetting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LabelComment)
        Me.Controls.Add(Me.TextComment)
        Me.Controls.Add(Me.GroupDigit)
        Me.Controls.Add(Me.GroupScale)
        Me.Controls.Add(Me.LabelDisable)
        Me.Name = "ControlCHSetting"
        Me.Size = New System.Drawing.Size(535, 225)
        Me.GroupDigit.ResumeLayout(False)
        Me.GroupDigit.PerformLayout()
        Me.GroupScale.ResumeLayout(False)
        Me.GroupScale.PerformLayout()
        Me.PanelAB.ResumeLayout(False)
        Me.PanelAB.PerformLayout()
        Me.Panel2P.ResumeLayout(False)
        Me.Panel2P.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelComment As System.Windows.Forms.Label
    Friend WithEvents TextComment As System.Windows.Forms.TextBox
    Friend WithEvents GroupDigit As System.Windows.Forms.GroupBox
    Friend WithEvents RadioDigitOFF As System.Windows.Forms.RadioButton
    Friend WithEvents RadioDigitON As System.Windows.Forms.RadioButton
    Friend WithEvents ComboDigit As System.Windows.Forms.ComboBox
    Friend WithEvents LabelDisable As System.Windows.Forms.Label
    Friend WithEvents GroupScale As System.Windows.Forms.GroupBox
    Friend WithEvents R_RadioScaleOFF As System.Windows.Forms.RadioButton
    Friend WithEvents R_RadioAB As System.Windows.Forms.RadioButton
    Friend WithEvents R_Radio2P As System.Windows.Forms.RadioButton
    Friend WithEvents PanelAB As System.Windows.Forms.Panel
    Friend WithEvents LabelAB As System.Windows.Forms.Label
    Friend WithEvents TextA As System.Windows.Forms.TextBox
    Friend WithEvents LabelABUnit As System.Windows.Forms.Label
    Friend WithEvents TextB As System.Windows.Forms.TextBox
    Friend WithEvents Panel2P As System.Windows.Forms.Panel
    Friend WithEvents LabelMeas As System.Windows.Forms.Label
    Friend WithEvents TextMeasLo As System.Windows.Forms.TextBox
    Friend WithEvents LabelTilde1 As System.Windows.Forms.Label
    Friend WithEvents TextMeasHi As System.Windows.Forms.TextBox
    Friend WithEvents LabelShow As System.Windows.Forms.Label
    Friend WithEvents TextDispLo As System.Windows.Forms.TextBox
    Friend WithEvents LabelTilde2 As System.Windows.Forms.Label
    Friend WithEvents TextDispHi As System.Windows.Forms.TextBox
    Friend WithEvents LabelUnit As System.Windows.Forms.Label
    Friend WithEvents TextUnit As System.Windows.Forms.TextBox
End Class
