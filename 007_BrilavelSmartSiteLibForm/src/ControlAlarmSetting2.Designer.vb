<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlAlarmSetting2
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
        Me.GroupAlPC = New System.Windows.Forms.GroupBox()
        Me.PanelHiLo = New System.Windows.Forms.Panel()
        Me.LabelAlLowUnit = New System.Windows.Forms.Label()
        Me.LabelAlHiUnit = New System.Windows.Forms.Label()
        Me.LabelLo = New System.Windows.Forms.Label()
        Me.LabelHi = New System.Windows.Forms.Label()
        Me.TextAlLow = New System.Windows.Forms.TextBox()
        Me.TextAlHi = New System.Windows.Forms.TextBox()
        Me.PanelFilter = New System.Windows.Forms.Panel()
        Me.LabelSpan = New System.Windows.Forms.Label()
        Me.LabelSec = New System.Windows.Forms.Label()
        Me.NumFilter = New System.Windows.Forms.NumericUpDown()
        Me.LabelFilter1 = New System.Windows.Forms.Label()
        Me.GroupAlPC.SuspendLayout()
        Me.PanelHiLo.SuspendLayout()
        Me.PanelFilter.SuspendLayout()
        CType(Me.NumFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupAlPC
        '
        Me.GroupAlPC.Controls.Add(Me.PanelHiLo)
        Me.GroupAlPC.Controls.Add(Me.PanelFilter)
        Me.GroupAlPC.Location = New System.Drawing.Point(0, 0)
        Me.GroupAlPC.Name = "GroupAlPC"
        Me.GroupAlPC.Size = New System.Drawing.Size(520, 80)
        Me.GroupAlPC.TabIndex = 1
        Me.GroupAlPC.TabStop = False
        Me.GroupAlPC.Text = "GroupBox1"
        '
        'PanelHiLo
        '
        Me.PanelHiLo.Controls.Add(Me.LabelAlLowUnit)
        Me.PanelHiLo.Controls.Add(Me.LabelAlHiUnit)
        Me.PanelHiLo.Controls.Add(Me.LabelLo)
        Me.PanelHiLo.Controls.Add(Me.LabelHi)
        Me.PanelHiLo.Controls.Add(Me.TextAlLow)
        Me.PanelHiLo.Controls.Add(Me.TextAlHi)
        Me.PanelHiLo.Location = New System.Drawing.Point(13, 15)
        Me.PanelHiLo.Name = "PanelHiLo"
        Me.PanelHiLo.Size = New System.Drawing.Size(497, 26)
        Me.PanelHiLo.TabIndex = 6
        '
        'LabelAlLowUnit
        '
        Me.LabelAlLowUnit.AutoSize = True
        Me.LabelAlLowUnit.Location = New System.Drawing.Point(185, 6)
        Me.LabelAlLowUnit.Name = "LabelAlLowUnit"
        Me.LabelAlLowUnit.Size = New System.Drawing.Size(38, 12)
        Me.LabelAlLowUnit.TabIndex = 5
        Me.LabelAlLowUnit.Text = "Label2"
        '
        'LabelAlHiUnit
        '
        Me.LabelAlHiUnit.AutoSize = True
        Me.LabelAlHiUnit.Location = New System.Drawing.Point(410, 6)
        Me.LabelAlHiUnit.Name = "LabelAlHiUnit"
        Me.LabelAlHiUnit.Size = New System.Drawing.Size(38, 12)
        Me.LabelAlHiUnit.TabIndex = 4
        Me.LabelAlHiUnit.Text = "Label1"
        '
        'LabelLo
        '
        Me.LabelLo.Location = New System.Drawing.Point(22, 4)
        Me.LabelLo.Name = "LabelLo"
        Me.LabelLo.Size = New System.Drawing.Size(63, 16)
        Me.LabelLo.TabIndex = 3
        Me.LabelLo.Text = "下限値"
        Me.LabelLo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelHi
        '
        Me.LabelHi.Location = New System.Drawing.Point(245, 4)
        Me.LabelHi.Name = "LabelHi"
        Me.LabelHi.Size = New System.Drawing.Size(65, 16)
        Me.LabelHi.TabIndex = 2
        Me.LabelHi.Text = "上限値"
        Me.LabelHi.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextAlLow
        '
        Me.TextAlLow.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextAlLow.Location = New System.Drawing.Point(91, 3)
        Me.TextAlLow.MaxLength = 15
        Me.TextAlLow.Name = "TextAlLow"
        Me.TextAlLow.Size = New System.Drawing.Size(88, 19)
        Me.TextAlLow.TabIndex = 0
        '
        'TextAlHi
        '
        Me.TextAlHi.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextAlHi.Location = New System.Drawing.Point(316, 3)
        Me.TextAlHi.MaxLength = 15
        Me.TextAlHi.Name = "TextAlHi"
        Me.TextAlHi.Size = New System.Drawing.Size(88, 19)
        Me.TextAlHi.TabIndex = 1
        '
        'PanelFilter
        '
        Me.PanelFilter.Controls.Add(Me.LabelSpan)
        Me.PanelFilter.Controls.Add(Me.LabelSec)
        Me.PanelFilter.Controls.Add(Me.NumFilter)
        Me.PanelFilter.Controls.Add(Me.LabelFilter1)
        Me.PanelFilter.Location = New System.Drawing.Point(47, 46)
        Me.PanelFilter.Name = "PanelFilter"
        Me.PanelFilter.Size = New System.Drawing.Size(308, 28)
        Me.PanelFilter.TabIndex = 2
        '
        'LabelSpan
        '
        Me.LabelSpan.AutoSize = True
        Me.LabelSpan.Location = New System.Drawing.Point(197, 9)
        Me.LabelSpan.Name = "LabelSpan"
        Me.LabelSpan.Size = New System.Drawing.Size(29, 12)
        Me.LabelSpan.TabIndex = 11
        Me.LabelSpan.Text = "span"
        Me.LabelSpan.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelSec
        '
        Me.LabelSec.AutoSize = True
        Me.LabelSec.Location = New System.Drawing.Point(160, 9)
        Me.LabelSec.Name = "LabelSec"
        Me.LabelSec.Size = New System.Drawing.Size(17, 12)
        Me.LabelSec.TabIndex = 10
        Me.LabelSec.Text = "秒"
        Me.LabelSec.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NumFilter
        '
        Me.NumFilter.Location = New System.Drawing.Point(93, 7)
        Me.NumFilter.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.NumFilter.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumFilter.Name = "NumFilter"
        Me.NumFilter.Size = New System.Drawing.Size(61, 19)
        Me.NumFilter.TabIndex = 9
        Me.NumFilter.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumFilter.Value = New Decimal(New Integer() {255, 0, 0, 0})
        '
        'LabelFilter1
        '
        Me.LabelFilter1.Location = New System.Drawing.Point(4, 9)
        Me.LabelFilter1.Name = "LabelFilter1"
        Me.LabelFilter1.Size = New System.Drawing.Size(84, 16)
        Me.LabelFilter1.TabIndex = 8
        Me.LabelFilter1.Text = "フィルタ時間幅"
        Me.LabelFilter1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ControlAlarmSetting2
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.GroupAlPC)
        Me.Name = "ControlAlarmSetting2"
        Me.Size = New System.Drawing.Size(520, 80)
        Me.GroupAlPC.ResumeLayout(False)
        Me.PanelHiLo.ResumeLayout(False)
        Me.PanelHiLo.PerformLayout()
        Me.PanelFilter.ResumeLayout(False)
        Me.PanelFilter.PerformLayout()
        CType(Me.NumFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents GroupAlPC As System.Windows.Forms.GroupBox
    Private WithEvents LabelAlLowUnit As System.Windows.Forms.Label
    Private WithEvents LabelAlHiUnit As System.Windows.Forms.Label
    Private WithEvents LabelLo As System.Windows.Forms.Label
    Private WithEvents LabelHi As System.Windows.Forms.Label
    Private WithEvents TextAlLow As System.Windows.Forms.TextBox
    Private WithEvents TextAlHi As System.Windows.Forms.TextBox
    Private WithEvents LabelSec As System.Windows.Forms.Label
    Private WithEvents LabelFilter1 As System.Windows.Forms.Label
    Private WithEvents LabelSpan As System.Windows.Forms.Label
    Private WithEvents PanelHiLo As System.Windows.Forms.Panel
    Private WithEvents PanelFilter As System.Windows.Forms.Panel
    Private WithEvents NumFilter As System.Windows.Forms.NumericUpDown

End Class
