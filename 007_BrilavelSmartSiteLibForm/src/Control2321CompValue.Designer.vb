<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Control2321CompValue
    Inherits System.Windows.Forms.UserControl

    'UserControl は Dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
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
        Me.GroupValue = New System.Windows.Forms.GroupBox()
        Me.Control2321CompLevel1 = New Brilavel.SmartSite.LibForm.Control2321CompValueLevel()
        Me.Control2321CompLevel2 = New Brilavel.SmartSite.LibForm.Control2321CompValueLevel()
        Me.Control2321CompLevel4 = New Brilavel.SmartSite.LibForm.Control2321CompValueLevel()
        Me.Control2321CompLevel3 = New Brilavel.SmartSite.LibForm.Control2321CompValueLevel()
        Me.GroupValue.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupValue
        '
        Me.GroupValue.Controls.Add(Me.Control2321CompLevel1)
        Me.GroupValue.Controls.Add(Me.Control2321CompLevel2)
        Me.GroupValue.Controls.Add(Me.Control2321CompLevel4)
        Me.GroupValue.Controls.Add(Me.Control2321CompLevel3)
        Me.GroupValue.Location = New System.Drawing.Point(3, 3)
        Me.GroupValue.Name = "GroupValue"
        Me.GroupValue.Size = New System.Drawing.Size(529, 271)
        Me.GroupValue.TabIndex = 3
        Me.GroupValue.TabStop = False
        Me.GroupValue.Text = "数値判定設定"
        '
        'Control2321CompLevel1
        '
        Me.Control2321CompLevel1.Location = New System.Drawing.Point(15, 23)
        Me.Control2321CompLevel1.Name = "Control2321CompLevel1"
        Me.Control2321CompLevel1.Size = New System.Drawing.Size(510, 46)
        Me.Control2321CompLevel1.TabIndex = 0
        '
        'Control2321CompLevel2
        '
        Me.Control2321CompLevel2.Location = New System.Drawing.Point(15, 84)
        Me.Control2321CompLevel2.Name = "Control2321CompLevel2"
        Me.Control2321CompLevel2.Size = New System.Drawing.Size(510, 46)
        Me.Control2321CompLevel2.TabIndex = 1
        '
        'Control2321CompLevel4
        '
        Me.Control2321CompLevel4.Location = New System.Drawing.Point(15, 207)
        Me.Control2321CompLevel4.Name = "Control2321CompLevel4"
        Me.Control2321CompLevel4.Size = New System.Drawing.Size(510, 46)
        Me.Control2321CompLevel4.TabIndex = 3
        '
        'Control2321CompLevel3
        '
        Me.Control2321CompLevel3.Location = New System.Drawing.Point(15, 146)
        Me.Control2321CompLevel3.Name = "Control2321CompLevel3"
        Me.Control2321CompLevel3.Size = New System.Drawing.Size(510, 46)
        Me.Control2321CompLevel3.TabIndex = 2
        '
        'Control2321CompValue
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.GroupValue)
        Me.Name = "Control2321CompValue"
        Me.Size = New System.Drawing.Size(535, 535)
        Me.GroupValue.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents Control2321CompLevel4 As Control2321CompValueLevel
    Private WithEvents Control2321CompLevel3 As Control2321CompValueLevel
    Private WithEvents Control2321CompLevel2 As Control2321CompValueLevel
    Private WithEvents Control2321CompLevel1 As Control2321CompValueLevel
    Private WithEvents GroupValue As System.Windows.Forms.GroupBox

End Class
