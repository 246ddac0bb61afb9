<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Control2321Point
    Inherits System.Windows.Forms.UserControl

    'UserControl は コンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
        Me.LabelName = New System.Windows.Forms.Label()
        Me.NumPoint = New System.Windows.Forms.NumericUpDown()
        Me.LabelTime = New System.Windows.Forms.Label()
        CType(Me.NumPoint, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelName
        '
        Me.LabelName.Location = New System.Drawing.Point(3, 3)
        Me.LabelName.Name = "LabelName"
        Me.LabelName.Size = New System.Drawing.Size(68, 14)
        Me.LabelName.TabIndex = 0
        Me.LabelName.Text = "ポストトリガ"
        Me.LabelName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NumPoint
        '
        Me.NumPoint.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.NumPoint.Location = New System.Drawing.Point(73, 0)
        Me.NumPoint.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.NumPoint.Name = "NumPoint"
        Me.NumPoint.Size = New System.Drawing.Size(53, 21)
        Me.NumPoint.TabIndex = 1
        Me.NumPoint.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumPoint.Value = New Decimal(New Integer() {1, 0, 0, -2147483648})
        '
        'LabelTime
        '
        Me.LabelTime.Location = New System.Drawing.Point(125, 3)
        Me.LabelTime.Name = "LabelTime"
        Me.LabelTime.Size = New System.Drawing.Size(84, 14)
        Me.LabelTime.TabIndex = 2
        Me.LabelTime.Text = "time"
        Me.LabelTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Control2321Point
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.LabelTime)
        Me.Controls.Add(Me.NumPoint)
        Me.Controls.Add(Me.LabelName)
        Me.Name = "Control2321Point"
        Me.Size = New System.Drawing.Size(211, 20)
        CType(Me.NumPoint, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelName As System.Windows.Forms.Label
    Friend WithEvents NumPoint As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelTime As System.Windows.Forms.Label

End Class
