<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlMonitor234x
    Inherits System.Windows.Forms.UserControl

    'コントロールがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CHMoni = New System.Windows.Forms.Label
        Me.LabMin_Integer = New System.Windows.Forms.Label
        Me.LabMin_String = New System.Windows.Forms.Label
        Me.ButtonOFF = New System.Windows.Forms.Button
        Me.ButtonON = New System.Windows.Forms.Button
        Me.LabelOFF = New System.Windows.Forms.Label
        Me.LabelON = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'CHMoni
        '
        Me.CHMoni.AutoSize = True
        Me.CHMoni.Location = New System.Drawing.Point(19, 3)
        Me.CHMoni.Name = "CHMoni"
        Me.CHMoni.Size = New System.Drawing.Size(0, 15)
        Me.CHMoni.TabIndex = 0
        '
        'LabMin_Integer
        '
        Me.LabMin_Integer.BackColor = System.Drawing.Color.Transparent
        Me.LabMin_Integer.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabMin_Integer.Location = New System.Drawing.Point(96, 43)
        Me.LabMin_Integer.Name = "LabMin_Integer"
        Me.LabMin_Integer.Size = New System.Drawing.Size(38, 12)
        Me.LabMin_Integer.TabIndex = 3
        Me.LabMin_Integer.Text = "●"
        Me.LabMin_Integer.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabMin_Integer.Visible = False
        '
        'LabMin_String
        '
        Me.LabMin_String.AutoSize = True
        Me.LabMin_String.BackColor = System.Drawing.Color.Transparent
        Me.LabMin_String.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabMin_String.Location = New System.Drawing.Point(38, 43)
        Me.LabMin_String.Name = "LabMin_String"
        Me.LabMin_String.Size = New System.Drawing.Size(0, 13)
        Me.LabMin_String.TabIndex = 4
        Me.LabMin_String.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabMin_String.Visible = False
        '
        'ButtonOFF
        '
        Me.ButtonOFF.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonOFF.Location = New System.Drawing.Point(31, 20)
        Me.ButtonOFF.Name = "ButtonOFF"
        Me.ButtonOFF.Size = New System.Drawing.Size(20, 20)
        Me.ButtonOFF.TabIndex = 5
        Me.ButtonOFF.UseVisualStyleBackColor = False
        Me.ButtonOFF.Visible = False
        '
        'ButtonON
        '
        Me.ButtonON.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonON.Location = New System.Drawing.Point(66, 20)
        Me.ButtonON.Name = "ButtonON"
        Me.ButtonON.Size = New System.Drawing.Size(20, 20)
        Me.ButtonON.TabIndex = 6
        Me.ButtonON.UseVisualStyleBackColor = False
        Me.ButtonON.Visible = False
        '
        'LabelOFF
        '
        Me.LabelOFF.BackColor = System.Drawing.Color.Blue
        Me.LabelOFF.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelOFF.Location = New System.Drawing.Point(31, 20)
        Me.LabelOFF.Name = "LabelOFF"
        Me.LabelOFF.Size = New System.Drawing.Size(20, 20)
        Me.LabelOFF.TabIndex = 7
        '
        'LabelON
        '
        Me.LabelON.BackColor = System.Drawing.Color.Red
        Me.LabelON.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelON.Location = New System.Drawing.Point(66, 20)
        Me.LabelON.Name = "LabelON"
        Me.LabelON.Size = New System.Drawing.Size(20, 20)
        Me.LabelON.TabIndex = 8
        Me.LabelON.Visible = False
        '
        'ControlMonitor234x
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.Controls.Add(Me.LabelON)
        Me.Controls.Add(Me.LabelOFF)
        Me.Controls.Add(Me.ButtonON)
        Me.Controls.Add(Me.ButtonOFF)
        Me.Controls.Add(Me.LabMin_String)
        Me.Controls.Add(Me.LabMin_Integer)
        Me.Controls.Add(Me.CHMoni)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ControlMonitor234x"
        Me.Size = New System.Drawing.Size(115, 53)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents CHMoni As System.Windows.Forms.Label
    Private WithEvents LabMin_Integer As System.Windows.Forms.Label
    Private WithEvents LabMin_String As System.Windows.Forms.Label
    Friend WithEvents ButtonOFF As System.Windows.Forms.Button
    Friend WithEvents ButtonON As System.Windows.Forms.Button
    Friend WithEvents LabelOFF As System.Windows.Forms.Label
    Friend WithEvents LabelON As System.Windows.Forms.Label

End Class
