<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlMonitor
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
        Me.CHMoni = New System.Windows.Forms.Label()
        Me.LabMoni = New System.Windows.Forms.Label()
        Me.LabUnit = New System.Windows.Forms.Label()
        Me.LabMin_Integer = New System.Windows.Forms.Label()
        Me.LabMin_String = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'CHMoni
        '
        Me.CHMoni.AutoSize = True
        Me.CHMoni.Location = New System.Drawing.Point(0, 3)
        Me.CHMoni.Name = "CHMoni"
        Me.CHMoni.Size = New System.Drawing.Size(0, 15)
        Me.CHMoni.TabIndex = 0
        Me.CHMoni.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabMoni
        '
        Me.LabMoni.AutoSize = True
        Me.LabMoni.BackColor = System.Drawing.SystemColors.ControlText
        Me.LabMoni.ForeColor = System.Drawing.Color.SpringGreen
        Me.LabMoni.Location = New System.Drawing.Point(16, 30)
        Me.LabMoni.Name = "LabMoni"
        Me.LabMoni.Size = New System.Drawing.Size(0, 15)
        Me.LabMoni.TabIndex = 1
        Me.LabMoni.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabUnit
        '
        Me.LabUnit.AutoSize = True
        Me.LabUnit.BackColor = System.Drawing.Color.Transparent
        Me.LabUnit.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabUnit.Location = New System.Drawing.Point(190, 52)
        Me.LabUnit.Name = "LabUnit"
        Me.LabUnit.Size = New System.Drawing.Size(0, 13)
        Me.LabUnit.TabIndex = 2
        Me.LabUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabMin_Integer
        '
        Me.LabMin_Integer.AutoSize = True
        Me.LabMin_Integer.BackColor = System.Drawing.Color.Transparent
        Me.LabMin_Integer.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabMin_Integer.Location = New System.Drawing.Point(96, 43)
        Me.LabMin_Integer.Name = "LabMin_Integer"
        Me.LabMin_Integer.Size = New System.Drawing.Size(0, 12)
        Me.LabMin_Integer.TabIndex = 3
        Me.LabMin_Integer.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabMin_Integer.Visible = False
        '
        'LabMin_String
        '
        Me.LabMin_String.AutoSize = True
        Me.LabMin_String.BackColor = System.Drawing.Color.Transparent
        Me.LabMin_String.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabMin_String.Location = New System.Drawing.Point(4, 3)
        Me.LabMin_String.Name = "LabMin_String"
        Me.LabMin_String.Size = New System.Drawing.Size(0, 13)
        Me.LabMin_String.TabIndex = 4
        Me.LabMin_String.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabMin_String.Visible = False
        '
        'ControlMonitor
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.Controls.Add(Me.CHMoni)
        Me.Controls.Add(Me.LabMin_String)
        Me.Controls.Add(Me.LabMin_Integer)
        Me.Controls.Add(Me.LabUnit)
        Me.Controls.Add(Me.LabMoni)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ControlMonitor"
        Me.Size = New System.Drawing.Size(212, 81)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents CHMoni As System.Windows.Forms.Label
    Private WithEvents LabMoni As System.Windows.Forms.Label
    Private WithEvents LabUnit As System.Windows.Forms.Label
    Private WithEvents LabMin_Integer As System.Windows.Forms.Label
    Private WithEvents LabMin_String As System.Windows.Forms.Label

End Class
