<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormWaveList
    Inherits SmartSiteUtility.FormWarningList

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormWaveList))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnDown = New System.Windows.Forms.Button()
        Me.btnUp = New System.Windows.Forms.Button()
        Me.btnOpen = New System.Windows.Forms.Button()
        Me.btnTrigger = New System.Windows.Forms.Button()
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu()
        Me.MenuModuleSetting = New System.Windows.Forms.MenuItem()
        Me.MenuBar = New System.Windows.Forms.MenuItem()
        Me.Menu_Wave = New System.Windows.Forms.MenuItem()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.MenuAreaCsv = New System.Windows.Forms.MenuItem()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuFileExcel = New System.Windows.Forms.MenuItem()
        Me.MenuFileCSV = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.MenuWaveAuto = New System.Windows.Forms.MenuItem()
        Me.MenuWaveTopMost = New System.Windows.Forms.MenuItem()
        Me.MenuItem4 = New System.Windows.Forms.MenuItem()
        Me.MenuDispSize = New System.Windows.Forms.MenuItem()
        Me.MenuFont8 = New System.Windows.Forms.MenuItem()
        Me.MenuFont9 = New System.Windows.Forms.MenuItem()
        Me.MenuFont10 = New System.Windows.Forms.MenuItem()
        Me.MenuFont11 = New System.Windows.Forms.MenuItem()
        Me.MenuFont12 = New System.Windows.Forms.MenuItem()
        CType(Me.WarningDataTable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoEllipsis = True
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 236)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(8, 11)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = " "
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnDown
        '
        Me.btnDown.Image = CType(resources.GetObject("btnDown.Image"), System.Drawing.Image)
        Me.btnDown.Location = New System.Drawing.Point(359, 10)
        Me.btnDown.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(54, 29)
        Me.btnDown.TabIndex = 9
        Me.btnDown.UseVisualStyleBackColor = True
        '
        'btnUp
        '
        Me.btnUp.Image = CType(resources.GetObject("btnUp.Image"), System.Drawing.Image)
        Me.btnUp.Location = New System.Drawing.Point(579, 10)
        Me.btnUp.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(54, 29)
        Me.btnUp.TabIndex = 10
        Me.btnUp.UseVisualStyleBackColor = True
        '
        'btnOpen
        '
        Me.btnOpen.Location = New System.Drawing.Point(430, 10)
        Me.btnOpen.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(131, 29)
        Me.btnOpen.TabIndex = 11
        Me.btnOpen.Text = "波形を開く"
        Me.btnOpen.UseVisualStyleBackColor = True
        '
        'btnTrigger
        '
        Me.btnTrigger.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTrigger.AutoSize = True
        Me.btnTrigger.Location = New System.Drawing.Point(651, 10)
        Me.btnTrigger.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnTrigger.Name = "btnTrigger"
        Me.btnTrigger.Size = New System.Drawing.Size(97, 29)
        Me.btnTrigger.TabIndex = 12
        Me.btnTrigger.Text = "一括トリガ"
        Me.btnTrigger.UseVisualStyleBackColor = True
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuModuleSetting, Me.MenuBar, Me.Menu_Wave, Me.MenuItem5, Me.MenuAreaCsv})
        '
        'MenuModuleSetting
        '
        Me.MenuModuleSetting.Index = 0
        Me.MenuModuleSetting.Text = "の設定..."
        '
        'MenuBar
        '
        Me.MenuBar.Index = 1
        Me.MenuBar.Text = "-"
        '
        'Menu_Wave
        '
        Me.Menu_Wave.Index = 2
        Me.Menu_Wave.Text = "波形を開く"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 3
        Me.MenuItem5.Text = "-"
        '
        'MenuAreaCsv
        '
        Me.MenuAreaCsv.Index = 4
        Me.MenuAreaCsv.Text = "エリア判定用のCSVファイルを作成..."
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem2})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuFileExcel, Me.MenuFileCSV})
        Me.MenuItem1.Text = "ファイル(&F)"
        '
        'MenuFileExcel
        '
        Me.MenuFileExcel.Index = 0
        Me.MenuFileExcel.Text = "Microsoft Excelに貼り付け..."
        '
        'MenuFileCSV
        '
        Me.MenuFileCSV.Index = 1
        Me.MenuFileCSV.Text = "CSVファイルに出力..."
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem3, Me.MenuItem4, Me.MenuDispSize})
        Me.MenuItem2.Text = "表示(&V)"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 0
        Me.MenuItem3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuWaveAuto, Me.MenuWaveTopMost})
        Me.MenuItem3.Text = "波形表示(SSWv)の設定"
        '
        'MenuWaveAuto
        '
        Me.MenuWaveAuto.Index = 0
        Me.MenuWaveAuto.Text = "波形データが収集されたとき自動的に表示する"
        '
        'MenuWaveTopMost
        '
        Me.MenuWaveTopMost.Index = 1
        Me.MenuWaveTopMost.Text = "常に点前に表示する"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 1
        Me.MenuItem4.Text = "-"
        '
        'MenuDispSize
        '
        Me.MenuDispSize.Index = 2
        Me.MenuDispSize.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuFont8, Me.MenuFont9, Me.MenuFont10, Me.MenuFont11, Me.MenuFont12})
        Me.MenuDispSize.Text = "文字サイズ"
        '
        'MenuFont8
        '
        Me.MenuFont8.Index = 0
        Me.MenuFont8.Text = "8 pt"
        '
        'MenuFont9
        '
        Me.MenuFont9.Checked = True
        Me.MenuFont9.Index = 1
        Me.MenuFont9.Text = "9 pt"
        '
        'MenuFont10
        '
        Me.MenuFont10.Index = 2
        Me.MenuFont10.Text = "10 pt"
        '
        'MenuFont11
        '
        Me.MenuFont11.Index = 3
        Me.MenuFont11.Text = "11 pt"
        '
        'MenuFont12
        '
        Me.MenuFont12.Index = 4
        Me.MenuFont12.Text = "12 pt"
        '
        'FormWaveList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(762, 237)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnUp)
        Me.Controls.Add(Me.btnDown)
        Me.Controls.Add(Me.btnOpen)
        Me.Controls.Add(Me.btnTrigger)
        Me.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.Menu = Me.MainMenu1
        Me.MinimumSize = New System.Drawing.Size(686, 116)
        Me.Name = "FormWaveList"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "波形選択"
        Me.Controls.SetChildIndex(Me.btnTrigger, 0)
        Me.Controls.SetChildIndex(Me.btnOpen, 0)
        Me.Controls.SetChildIndex(Me.btnDown, 0)
        Me.Controls.SetChildIndex(Me.btnUp, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        CType(Me.WarningDataTable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnDown As System.Windows.Forms.Button
    Friend WithEvents btnUp As System.Windows.Forms.Button
    Friend WithEvents btnOpen As System.Windows.Forms.Button
    Friend WithEvents btnTrigger As System.Windows.Forms.Button
    Protected WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuModuleSetting As System.Windows.Forms.MenuItem
    Friend WithEvents MenuBar As System.Windows.Forms.MenuItem
    Friend WithEvents Menu_Wave As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFileExcel As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFileCSV As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuDispSize As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFont8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFont9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFont10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFont11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFont12 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuWaveAuto As System.Windows.Forms.MenuItem
    Friend WithEvents MenuWaveTopMost As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuAreaCsv As System.Windows.Forms.MenuItem
End Class
