Partial Class FormBaseMonitor
    Inherits System.Windows.Forms.UserControl

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents MoniButton As System.Windows.Forms.Button
    Friend WithEvents LabModule As System.Windows.Forms.Label
    Protected WithEvents ConMoni As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuSize As System.Windows.Forms.MenuItem
    Friend WithEvents MenuMove As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents ChangeItem As System.Windows.Forms.MenuItem
    Friend WithEvents MenuGraph As System.Windows.Forms.MenuItem
    Friend WithEvents MeasSettingMenu As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
    Friend WithEvents ConClose As System.Windows.Forms.MenuItem
    Friend WithEvents Size_Button As System.Windows.Forms.MenuItem
    Friend WithEvents Size_Max As System.Windows.Forms.MenuItem
    Friend WithEvents Size_Mdl As System.Windows.Forms.MenuItem
    Friend WithEvents Size_Min As System.Windows.Forms.MenuItem
    Friend WithEvents Size_ExrMin As System.Windows.Forms.MenuItem
    Friend WithEvents Allow As System.Windows.Forms.MenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents MenuForeColor As System.Windows.Forms.MenuItem
    Friend WithEvents MenuBackColor As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuNormal As System.Windows.Forms.MenuItem
    Friend WithEvents MenuAlarm As System.Windows.Forms.MenuItem
    Friend WithEvents Copy As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents NotAllow As System.Windows.Forms.MenuItem

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MoniButton = New System.Windows.Forms.Button()
        Me.LabModule = New System.Windows.Forms.Label()
        Me.ConMoni = New System.Windows.Forms.ContextMenu()
        Me.ChangeItem = New System.Windows.Forms.MenuItem()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuSize = New System.Windows.Forms.MenuItem()
        Me.Size_Max = New System.Windows.Forms.MenuItem()
        Me.Size_Mdl = New System.Windows.Forms.MenuItem()
        Me.Size_Min = New System.Windows.Forms.MenuItem()
        Me.Size_ExrMin = New System.Windows.Forms.MenuItem()
        Me.Size_Button = New System.Windows.Forms.MenuItem()
        Me.MenuMove = New System.Windows.Forms.MenuItem()
        Me.Allow = New System.Windows.Forms.MenuItem()
        Me.NotAllow = New System.Windows.Forms.MenuItem()
        Me.MenuItem13 = New System.Windows.Forms.MenuItem()
        Me.MenuForeColor = New System.Windows.Forms.MenuItem()
        Me.MenuNormal = New System.Windows.Forms.MenuItem()
        Me.MenuAlarm = New System.Windows.Forms.MenuItem()
        Me.MenuBackColor = New System.Windows.Forms.MenuItem()
        Me.MenuItem4 = New System.Windows.Forms.MenuItem()
        Me.Copy = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.MenuGraph = New System.Windows.Forms.MenuItem()
        Me.MeasSettingMenu = New System.Windows.Forms.MenuItem()
        Me.MenuItem17 = New System.Windows.Forms.MenuItem()
        Me.ConClose = New System.Windows.Forms.MenuItem()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'MoniButton
        '
        Me.MoniButton.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MoniButton.Location = New System.Drawing.Point(0, 0)
        Me.MoniButton.Name = "MoniButton"
        Me.MoniButton.Size = New System.Drawing.Size(23, 23)
        Me.MoniButton.TabIndex = 0
        Me.MoniButton.Text = "<"
        Me.MoniButton.UseVisualStyleBackColor = False
        '
        'LabModule
        '
        Me.LabModule.AutoSize = True
        Me.LabModule.BackColor = System.Drawing.Color.Transparent
        Me.LabModule.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabModule.ForeColor = System.Drawing.Color.Blue
        Me.LabModule.Location = New System.Drawing.Point(28, 3)
        Me.LabModule.Name = "LabModule"
        Me.LabModule.Size = New System.Drawing.Size(0, 11)
        Me.LabModule.TabIndex = 1
        '
        'ConMoni
        '
        Me.ConMoni.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ChangeItem, Me.MenuItem1, Me.MenuSize, Me.MenuMove, Me.MenuItem13, Me.MenuForeColor, Me.MenuBackColor, Me.MenuItem4, Me.Copy, Me.MenuItem2, Me.MenuGraph, Me.MeasSettingMenu, Me.MenuItem17, Me.ConClose})
        '
        'ChangeItem
        '
        Me.ChangeItem.Index = 0
        Me.ChangeItem.Text = "表示測定項目の選択..."
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 1
        Me.MenuItem1.Text = "-"
        '
        'MenuSize
        '
        Me.MenuSize.Index = 2
        Me.MenuSize.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Size_Max, Me.Size_Mdl, Me.Size_Min, Me.Size_ExrMin, Me.Size_Button})
        Me.MenuSize.Text = "画面サイズ"
        '
        'Size_Max
        '
        Me.Size_Max.Index = 0
        Me.Size_Max.Text = "大"
        '
        'Size_Mdl
        '
        Me.Size_Mdl.Index = 1
        Me.Size_Mdl.Text = "中"
        '
        'Size_Min
        '
        Me.Size_Min.Index = 2
        Me.Size_Min.Text = "小"
        '
        'Size_ExrMin
        '
        Me.Size_ExrMin.Index = 3
        Me.Size_ExrMin.Text = "極小"
        '
        'Size_Button
        '
        Me.Size_Button.Index = 4
        Me.Size_Button.Text = "ボタン"
        '
        'MenuMove
        '
        Me.MenuMove.Index = 3
        Me.MenuMove.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Allow, Me.NotAllow})
        Me.MenuMove.Text = "画面移動"
        '
        'Allow
        '
        Me.Allow.Index = 0
        Me.Allow.Text = "許可"
        '
        'NotAllow
        '
        Me.NotAllow.Index = 1
        Me.NotAllow.Text = "禁止"
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 4
        Me.MenuItem13.Text = "-"
        '
        'MenuForeColor
        '
        Me.MenuForeColor.Index = 5
        Me.MenuForeColor.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuNormal, Me.MenuAlarm})
        Me.MenuForeColor.Text = "測定値色"
        '
        'MenuNormal
        '
        Me.MenuNormal.Index = 0
        Me.MenuNormal.Text = "正常時の色..."
        '
        'MenuAlarm
        '
        Me.MenuAlarm.Index = 1
        Me.MenuAlarm.Text = "アラーム時の色..."
        '
        'MenuBackColor
        '
        Me.MenuBackColor.Index = 6
        Me.MenuBackColor.Text = "背景色..."
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 7
        Me.MenuItem4.Text = "-"
        '
        'Copy
        '
        Me.Copy.Index = 8
        Me.Copy.Text = "モニターのコピー"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 9
        Me.MenuItem2.Text = "-"
        '
        'MenuGraph
        '
        Me.MenuGraph.Index = 10
        Me.MenuGraph.Text = "トレンドグラフの表示..."
        '
        'MeasSettingMenu
        '
        Me.MeasSettingMenu.Index = 11
        Me.MeasSettingMenu.Text = ""
        '
        'MenuItem17
        '
        Me.MenuItem17.Index = 12
        Me.MenuItem17.Text = "-"
        '
        'ConClose
        '
        Me.ConClose.Index = 13
        Me.ConClose.Text = "閉じる"
        '
        'FormBaseMonitor
        '
        Me.AllowDrop = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.ContextMenu = Me.ConMoni
        Me.Controls.Add(Me.LabModule)
        Me.Controls.Add(Me.MoniButton)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "FormBaseMonitor"
        Me.Size = New System.Drawing.Size(292, 266)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
