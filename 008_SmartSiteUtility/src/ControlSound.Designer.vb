Option Strict On
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlSound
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TextAlarmSound = New System.Windows.Forms.TextBox()
        Me.CheckAlarmSound = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.TextAlarmSound)
        Me.GroupBox1.Location = New System.Drawing.Point(31, 26)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(319, 79)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "再生するサウンドファイル"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(146, 46)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 5
        Me.Button2.Text = "テスト"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(227, 46)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "参照"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TextAlarmSound
        '
        Me.TextAlarmSound.BackColor = System.Drawing.SystemColors.Window
        Me.TextAlarmSound.Location = New System.Drawing.Point(17, 18)
        Me.TextAlarmSound.Name = "TextAlarmSound"
        Me.TextAlarmSound.ReadOnly = True
        Me.TextAlarmSound.Size = New System.Drawing.Size(285, 23)
        Me.TextAlarmSound.TabIndex = 3
        '
        'CheckAlarmSound
        '
        Me.CheckAlarmSound.AutoSize = True
        Me.CheckAlarmSound.Checked = True
        Me.CheckAlarmSound.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckAlarmSound.Location = New System.Drawing.Point(0, 0)
        Me.CheckAlarmSound.Name = "CheckAlarmSound"
        Me.CheckAlarmSound.Size = New System.Drawing.Size(182, 19)
        Me.CheckAlarmSound.TabIndex = 3
        Me.CheckAlarmSound.Text = "アラーム発生時に音を鳴らす"
        Me.CheckAlarmSound.UseVisualStyleBackColor = True
        '
        'ControlSound
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.CheckAlarmSound)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ControlSound"
        Me.Size = New System.Drawing.Size(353, 108)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents CheckAlarmSound As System.Windows.Forms.CheckBox
    Private WithEvents Button2 As System.Windows.Forms.Button
    Private WithEvents Button1 As System.Windows.Forms.Button
    Private WithEvents TextAlarmSound As System.Windows.Forms.TextBox

End Class
