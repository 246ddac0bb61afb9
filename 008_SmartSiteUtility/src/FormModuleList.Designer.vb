Partial Class FormModuleList
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormModuleList))
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.MenuItemSetting = New System.Windows.Forms.MenuItem
        Me.MenuItem2354WriteConfigToCF = New System.Windows.Forms.MenuItem
        Me.MenuBar2354CF = New System.Windows.Forms.MenuItem
        Me.Menu2354CfView = New System.Windows.Forms.MenuItem
        Me.MenuBarMonitor = New System.Windows.Forms.MenuItem
        Me.MenuItemMonitor = New System.Windows.Forms.MenuItem
        Me.MenuBarSaveFile = New System.Windows.Forms.MenuItem
        Me.MenuItemSave = New System.Windows.Forms.MenuItem
        Me.MenuBarCommEnabled = New System.Windows.Forms.MenuItem
        Me.MenuCommEnabled = New System.Windows.Forms.MenuItem
        Me.MenuBarComm = New System.Windows.Forms.MenuItem
        Me.MenuItemComm = New System.Windows.Forms.MenuItem
        Me.MenuBarMail = New System.Windows.Forms.MenuItem
        Me.MenuItemMail = New System.Windows.Forms.MenuItem
        Me.MenuBarDemand = New System.Windows.Forms.MenuItem
        Me.MenuDemandSet = New System.Windows.Forms.MenuItem
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.TableLayoutPanelLayoutList = New System.Windows.Forms.TableLayoutPanel
        Me.LayoutTreeView = New System.Windows.Forms.TreeView
        Me.LayoutImage = New System.Windows.Forms.ImageList(Me.components)
        Me.TableLayoutPanelLabelAndButton = New System.Windows.Forms.TableLayoutPanel
        Me.LabelCurrentLayoutName = New System.Windows.Forms.Label
        Me.ButtonCreateLayout = New System.Windows.Forms.Button
        Me.TopViewCheck = New System.Windows.Forms.CheckBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.LayoutPictureBox = New System.Windows.Forms.PictureBox
        Me.LayoutMenu = New System.Windows.Forms.ContextMenu
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.ContextMenuPic = New System.Windows.Forms.ContextMenu
        Me.MenuLayoutSave = New System.Windows.Forms.MenuItem
        Me.MenuLayoutOverwrite = New System.Windows.Forms.MenuItem
        Me.MenuLayoutSaveAs = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuLayoutScreen = New System.Windows.Forms.MenuItem
        Me.MenuLayoutEdit = New System.Windows.Forms.MenuItem
        Me.MenuLayoutEditEnable = New System.Windows.Forms.MenuItem
        Me.MenuLayoutEditDisable = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.MenuLayoutImage = New System.Windows.Forms.MenuItem
        Me.MenuLayoutBackColor = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MenuLayoutParts = New System.Windows.Forms.MenuItem
        Me.MenuLayoutComment = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.MenuLayoutMeas = New System.Windows.Forms.MenuItem
        Me.MenuLayoutGraphic = New System.Windows.Forms.MenuItem
        Me.MenuLayoutIoPicture = New System.Windows.Forms.MenuItem
        Me.MenuLayoutTrendGraph = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.MenuLayoutMeasComment = New System.Windows.Forms.MenuItem
        Me.MenuLayoutAlarmHi = New System.Windows.Forms.MenuItem
        Me.MenuLayoutAlarmLo = New System.Windows.Forms.MenuItem
        Me.MenuLayoutAlarmOnOff = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.MenuLayoutButton = New System.Windows.Forms.MenuItem
        Me.MenuLayoutPicture = New System.Windows.Forms.MenuItem
        Me.MenuLayoutBarComWindow = New System.Windows.Forms.MenuItem
        Me.MenuLayoutDispObject = New System.Windows.Forms.MenuItem
        Me.MenuLayoutComButton = New System.Windows.Forms.MenuItem
        Me.MenuLayoutComWindow = New System.Windows.Forms.MenuItem
        Me.MenuLayoutCommandButton = New System.Windows.Forms.MenuItem
        Me.MenuLayoutMove = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.MenuLayoutExplorer = New System.Windows.Forms.MenuItem
        Me.MenuLayoutToolWindow = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.MenuLayoutClear = New System.Windows.Forms.MenuItem
        Me.MenuLayoutImageClear = New System.Windows.Forms.MenuItem
        Me.MenuLayoutMonitorClear = New System.Windows.Forms.MenuItem
        Me.MenuLayoutAllClear = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.MenuLayoutMemberClear = New System.Windows.Forms.MenuItem
        Me.MenuLayoutBarAppQuit = New System.Windows.Forms.MenuItem
        Me.MenuLayoutAppQuit = New System.Windows.Forms.MenuItem
        Me.ContextMenuPicU = New System.Windows.Forms.ContextMenu
        Me.MenuLayoutScreenU = New System.Windows.Forms.MenuItem
        Me.MenuLayoutBarAppQuitU = New System.Windows.Forms.MenuItem
        Me.MenuLayoutAppQuitU = New System.Windows.Forms.MenuItem
        Me.TopLayoutMenu = New System.Windows.Forms.ContextMenu
        Me.ContextMenuVCalc = New System.Windows.Forms.ContextMenu
        Me.MenuVCalcAdd = New System.Windows.Forms.MenuItem
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TableLayoutPanelLayoutList.SuspendLayout()
        Me.TableLayoutPanelLabelAndButton.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.LayoutPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemSetting, Me.MenuItem2354WriteConfigToCF, Me.MenuBar2354CF, Me.Menu2354CfView, Me.MenuBarMonitor, Me.MenuItemMonitor, Me.MenuBarSaveFile, Me.MenuItemSave, Me.MenuBarCommEnabled, Me.MenuCommEnabled, Me.MenuBarComm, Me.MenuItemComm, Me.MenuBarMail, Me.MenuItemMail, Me.MenuBarDemand, Me.MenuDemandSet})
        '
        'MenuItemSetting
        '
        Me.MenuItemSetting.Index = 0
        Me.MenuItemSetting.Text = "モジュールの設定..."
        Me.MenuItemSetting.Visible = False
        '
        'MenuItem2354WriteConfigToCF
        '
        Me.MenuItem2354WriteConfigToCF.Index = 1
        Me.MenuItem2354WriteConfigToCF.Text = "設定ファイルをCFに保存..."
        Me.MenuItem2354WriteConfigToCF.Visible = False
        '
        'MenuBar2354CF
        '
        Me.MenuBar2354CF.Index = 2
        Me.MenuBar2354CF.Text = "-"
        Me.MenuBar2354CF.Visible = False
        '
        'Menu2354CfView
        '
        Me.Menu2354CfView.Index = 3
        Me.Menu2354CfView.Text = "2354本体のCFカードを閲覧..."
        Me.Menu2354CfView.Visible = False
        '
        'MenuBarMonitor
        '
        Me.MenuBarMonitor.Index = 4
        Me.MenuBarMonitor.Text = "-"
        Me.MenuBarMonitor.Visible = False
        '
        'MenuItemMonitor
        '
        Me.MenuItemMonitor.Index = 5
        Me.MenuItemMonitor.Text = "モニターを開く"
        '
        'MenuBarSaveFile
        '
        Me.MenuBarSaveFile.Index = 6
        Me.MenuBarSaveFile.Text = "-"
        Me.MenuBarSaveFile.Visible = False
        '
        'MenuItemSave
        '
        Me.MenuItemSave.Index = 7
        Me.MenuItemSave.Text = "メモリ中の全データを取得..."
        Me.MenuItemSave.Visible = False
        '
        'MenuBarCommEnabled
        '
        Me.MenuBarCommEnabled.Index = 8
        Me.MenuBarCommEnabled.Text = "-"
        Me.MenuBarCommEnabled.Visible = False
        '
        'MenuCommEnabled
        '
        Me.MenuCommEnabled.Index = 9
        Me.MenuCommEnabled.Text = "通信を無効にする"
        Me.MenuCommEnabled.Visible = False
        '
        'MenuBarComm
        '
        Me.MenuBarComm.Index = 10
        Me.MenuBarComm.Text = "-"
        Me.MenuBarComm.Visible = False
        '
        'MenuItemComm
        '
        Me.MenuItemComm.Index = 11
        Me.MenuItemComm.Text = "通信状態の表示..."
        Me.MenuItemComm.Visible = False
        '
        'MenuBarMail
        '
        Me.MenuBarMail.Index = 12
        Me.MenuBarMail.Text = "-"
        '
        'MenuItemMail
        '
        Me.MenuItemMail.Index = 13
        Me.MenuItemMail.Text = "メールの設定..."
        '
        'MenuBarDemand
        '
        Me.MenuBarDemand.Index = 14
        Me.MenuBarDemand.Text = "-"
        Me.MenuBarDemand.Visible = False
        '
        'MenuDemandSet
        '
        Me.MenuDemandSet.Index = 15
        Me.MenuDemandSet.Text = "デマンド監視の設定..."
        Me.MenuDemandSet.Visible = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.SystemColors.Window
        Me.SplitContainer1.Panel1.Controls.Add(Me.TabControl1)
        Me.SplitContainer1.Panel1MinSize = 0
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.SystemColors.Window
        Me.SplitContainer1.Panel2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel1)
        Me.SplitContainer1.Size = New System.Drawing.Size(818, 486)
        Me.SplitContainer1.SplitterDistance = 290
        Me.SplitContainer1.TabIndex = 0
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.ShowToolTips = True
        Me.TabControl1.Size = New System.Drawing.Size(290, 486)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.Transparent
        Me.TabPage1.Controls.Add(Me.TreeView1)
        Me.TabPage1.Location = New System.Drawing.Point(8, 84)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(274, 394)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "モジュールリスト"
        Me.TabPage1.ToolTipText = "設定された全モジュールをリスト表示します"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TreeView1
        '
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.Location = New System.Drawing.Point(3, 3)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(268, 388)
        Me.TreeView1.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.Transparent
        Me.TabPage2.Controls.Add(Me.TableLayoutPanelLayoutList)
        Me.TabPage2.Controls.Add(Me.TopViewCheck)
        Me.TabPage2.Location = New System.Drawing.Point(8, 84)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(274, 394)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "レイアウトリスト"
        Me.TabPage2.ToolTipText = "設定された全レイアウトをリスト表示します"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TableLayoutPanelLayoutList
        '
        Me.TableLayoutPanelLayoutList.ColumnCount = 1
        Me.TableLayoutPanelLayoutList.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanelLayoutList.Controls.Add(Me.LayoutTreeView, 0, 1)
        Me.TableLayoutPanelLayoutList.Controls.Add(Me.TableLayoutPanelLabelAndButton, 0, 0)
        Me.TableLayoutPanelLayoutList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelLayoutList.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanelLayoutList.Name = "TableLayoutPanelLayoutList"
        Me.TableLayoutPanelLayoutList.RowCount = 2
        Me.TableLayoutPanelLayoutList.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanelLayoutList.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanelLayoutList.Size = New System.Drawing.Size(268, 344)
        Me.TableLayoutPanelLayoutList.TabIndex = 4
        '
        'LayoutTreeView
        '
        Me.LayoutTreeView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutTreeView.HideSelection = False
        Me.LayoutTreeView.ImageIndex = 2
        Me.LayoutTreeView.ImageList = Me.LayoutImage
        Me.LayoutTreeView.Location = New System.Drawing.Point(8, 43)
        Me.LayoutTreeView.Margin = New System.Windows.Forms.Padding(8)
        Me.LayoutTreeView.Name = "LayoutTreeView"
        Me.LayoutTreeView.SelectedImageIndex = 2
        Me.LayoutTreeView.ShowNodeToolTips = True
        Me.LayoutTreeView.Size = New System.Drawing.Size(252, 293)
        Me.LayoutTreeView.TabIndex = 2
        '
        'LayoutImage
        '
        Me.LayoutImage.ImageStream = CType(resources.GetObject("LayoutImage.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.LayoutImage.TransparentColor = System.Drawing.Color.Transparent
        Me.LayoutImage.Images.SetKeyName(0, "PENS03.ICO")
        Me.LayoutImage.Images.SetKeyName(1, "NOTE15.ICO")
        Me.LayoutImage.Images.SetKeyName(2, "NodeIcon.ico")
        '
        'TableLayoutPanelLabelAndButton
        '
        Me.TableLayoutPanelLabelAndButton.ColumnCount = 2
        Me.TableLayoutPanelLabelAndButton.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanelLabelAndButton.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanelLabelAndButton.Controls.Add(Me.LabelCurrentLayoutName, 0, 0)
        Me.TableLayoutPanelLabelAndButton.Controls.Add(Me.ButtonCreateLayout, 1, 0)
        Me.TableLayoutPanelLabelAndButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelLabelAndButton.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanelLabelAndButton.Name = "TableLayoutPanelLabelAndButton"
        Me.TableLayoutPanelLabelAndButton.RowCount = 1
        Me.TableLayoutPanelLabelAndButton.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanelLabelAndButton.Size = New System.Drawing.Size(262, 29)
        Me.TableLayoutPanelLabelAndButton.TabIndex = 4
        '
        'LabelCurrentLayoutName
        '
        Me.LabelCurrentLayoutName.AutoSize = True
        Me.LabelCurrentLayoutName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelCurrentLayoutName.Location = New System.Drawing.Point(3, 0)
        Me.LabelCurrentLayoutName.Name = "LabelCurrentLayoutName"
        Me.LabelCurrentLayoutName.Size = New System.Drawing.Size(125, 29)
        Me.LabelCurrentLayoutName.TabIndex = 3
        Me.LabelCurrentLayoutName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ButtonCreateLayout
        '
        Me.ButtonCreateLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonCreateLayout.Location = New System.Drawing.Point(134, 3)
        Me.ButtonCreateLayout.Name = "ButtonCreateLayout"
        Me.ButtonCreateLayout.Size = New System.Drawing.Size(125, 23)
        Me.ButtonCreateLayout.TabIndex = 4
        Me.ButtonCreateLayout.Text = "新規レイアウト"
        Me.ButtonCreateLayout.UseVisualStyleBackColor = True
        '
        'TopViewCheck
        '
        Me.TopViewCheck.BackColor = System.Drawing.SystemColors.Control
        Me.TopViewCheck.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TopViewCheck.Location = New System.Drawing.Point(3, 347)
        Me.TopViewCheck.Margin = New System.Windows.Forms.Padding(30, 3, 3, 3)
        Me.TopViewCheck.Name = "TopViewCheck"
        Me.TopViewCheck.Size = New System.Drawing.Size(268, 44)
        Me.TopViewCheck.TabIndex = 0
        Me.TopViewCheck.Text = "トップビューボタンの表示"
        Me.TopViewCheck.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.Controls.Add(Me.LayoutPictureBox)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(524, 486)
        Me.Panel1.TabIndex = 0
        '
        'LayoutPictureBox
        '
        Me.LayoutPictureBox.Location = New System.Drawing.Point(0, 0)
        Me.LayoutPictureBox.Name = "LayoutPictureBox"
        Me.LayoutPictureBox.Size = New System.Drawing.Size(188, 124)
        Me.LayoutPictureBox.TabIndex = 1
        Me.LayoutPictureBox.TabStop = False
        '
        'LayoutMenu
        '
        Me.LayoutMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem2, Me.MenuItem5, Me.MenuItem6})
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 0
        Me.MenuItem2.Text = "復元"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 1
        Me.MenuItem5.Text = "-"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 2
        Me.MenuItem6.Text = "削除"
        '
        'ContextMenuPic
        '
        Me.ContextMenuPic.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuLayoutSave, Me.MenuItem3, Me.MenuLayoutScreen, Me.MenuLayoutEdit, Me.MenuItem10, Me.MenuLayoutImage, Me.MenuLayoutBackColor, Me.MenuItem7, Me.MenuLayoutParts, Me.MenuLayoutMove, Me.MenuItem9, Me.MenuLayoutExplorer, Me.MenuLayoutToolWindow, Me.MenuItem14, Me.MenuLayoutClear, Me.MenuLayoutBarAppQuit, Me.MenuLayoutAppQuit})
        '
        'MenuLayoutSave
        '
        Me.MenuLayoutSave.Index = 0
        Me.MenuLayoutSave.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuLayoutOverwrite, Me.MenuLayoutSaveAs})
        Me.MenuLayoutSave.Tag = "1"
        Me.MenuLayoutSave.Text = "レイアウトの保存..."
        '
        'MenuLayoutOverwrite
        '
        Me.MenuLayoutOverwrite.Index = 0
        Me.MenuLayoutOverwrite.Text = "上書き保存"
        '
        'MenuLayoutSaveAs
        '
        Me.MenuLayoutSaveAs.Index = 1
        Me.MenuLayoutSaveAs.Text = "名前を付けて保存"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 1
        Me.MenuItem3.Text = "-"
        '
        'MenuLayoutScreen
        '
        Me.MenuLayoutScreen.Index = 2
        Me.MenuLayoutScreen.Tag = "1"
        Me.MenuLayoutScreen.Text = "画面全体表示"
        '
        'MenuLayoutEdit
        '
        Me.MenuLayoutEdit.Index = 3
        Me.MenuLayoutEdit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuLayoutEditEnable, Me.MenuLayoutEditDisable})
        Me.MenuLayoutEdit.Tag = "1"
        Me.MenuLayoutEdit.Text = "画面編集"
        '
        'MenuLayoutEditEnable
        '
        Me.MenuLayoutEditEnable.Index = 0
        Me.MenuLayoutEditEnable.Text = "すべて許可"
        '
        'MenuLayoutEditDisable
        '
        Me.MenuLayoutEditDisable.Index = 1
        Me.MenuLayoutEditDisable.Text = "すべて禁止"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 4
        Me.MenuItem10.Text = "-"
        '
        'MenuLayoutImage
        '
        Me.MenuLayoutImage.Index = 5
        Me.MenuLayoutImage.Text = "背景画像を変更..."
        '
        'MenuLayoutBackColor
        '
        Me.MenuLayoutBackColor.Index = 6
        Me.MenuLayoutBackColor.Text = "背景色..."
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 7
        Me.MenuItem7.Text = "-"
        '
        'MenuLayoutParts
        '
        Me.MenuLayoutParts.Index = 8
        Me.MenuLayoutParts.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuLayoutComment, Me.MenuItem1, Me.MenuItem13, Me.MenuLayoutMeas, Me.MenuLayoutGraphic, Me.MenuLayoutIoPicture, Me.MenuLayoutTrendGraph, Me.MenuItem8, Me.MenuLayoutMeasComment, Me.MenuLayoutAlarmHi, Me.MenuLayoutAlarmLo, Me.MenuLayoutAlarmOnOff, Me.MenuItem11, Me.MenuLayoutButton, Me.MenuLayoutPicture, Me.MenuLayoutBarComWindow, Me.MenuLayoutDispObject, Me.MenuLayoutComButton, Me.MenuLayoutComWindow, Me.MenuLayoutCommandButton})
        Me.MenuLayoutParts.Text = "レイアウトパーツの追加"
        '
        'MenuLayoutComment
        '
        Me.MenuLayoutComment.Index = 0
        Me.MenuLayoutComment.Text = "コメント..."
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 1
        Me.MenuItem1.Text = "-"
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 2
        Me.MenuItem13.Text = "モニターウインドウ..."
        '
        'MenuLayoutMeas
        '
        Me.MenuLayoutMeas.Index = 3
        Me.MenuLayoutMeas.Text = "測定値ラベル..."
        '
        'MenuLayoutGraphic
        '
        Me.MenuLayoutGraphic.Index = 4
        Me.MenuLayoutGraphic.Text = "測定値グラフィック..."
        '
        'MenuLayoutIoPicture
        '
        Me.MenuLayoutIoPicture.Index = 5
        Me.MenuLayoutIoPicture.Text = "ON/OFF表示器..."
        '
        'MenuLayoutTrendGraph
        '
        Me.MenuLayoutTrendGraph.Index = 6
        Me.MenuLayoutTrendGraph.Text = "トレンドグラフ..."
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 7
        Me.MenuItem8.Text = "-"
        '
        'MenuLayoutMeasComment
        '
        Me.MenuLayoutMeasComment.Index = 8
        Me.MenuLayoutMeasComment.Text = "測定項目 - コメントラベル..."
        '
        'MenuLayoutAlarmHi
        '
        Me.MenuLayoutAlarmHi.Index = 9
        Me.MenuLayoutAlarmHi.Text = "測定項目 - アラーム上限値ラベル..."
        '
        'MenuLayoutAlarmLo
        '
        Me.MenuLayoutAlarmLo.Index = 10
        Me.MenuLayoutAlarmLo.Text = "測定項目 - アラーム下限値ラベル..."
        '
        'MenuLayoutAlarmOnOff
        '
        Me.MenuLayoutAlarmOnOff.Index = 11
        Me.MenuLayoutAlarmOnOff.Text = "測定項目 - アラームON/OFFボタン..."
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 12
        Me.MenuItem11.Text = "-"
        '
        'MenuLayoutButton
        '
        Me.MenuLayoutButton.Index = 13
        Me.MenuLayoutButton.Text = "レイアウトへのリンクボタン..."
        '
        'MenuLayoutPicture
        '
        Me.MenuLayoutPicture.Index = 14
        Me.MenuLayoutPicture.Text = "画像..."
        '
        'MenuLayoutBarComWindow
        '
        Me.MenuLayoutBarComWindow.Index = 15
        Me.MenuLayoutBarComWindow.Text = "-"
        Me.MenuLayoutBarComWindow.Visible = False
        '
        'MenuLayoutDispObject
        '
        Me.MenuLayoutDispObject.Index = 16
        Me.MenuLayoutDispObject.Text = "表示可能なオブジェクト..."
        Me.MenuLayoutDispObject.Visible = False
        '
        'MenuLayoutComButton
        '
        Me.MenuLayoutComButton.Index = 17
        Me.MenuLayoutComButton.Text = "通信ボタン..."
        Me.MenuLayoutComButton.Visible = False
        '
        'MenuLayoutComWindow
        '
        Me.MenuLayoutComWindow.Index = 18
        Me.MenuLayoutComWindow.Text = "通信データウインドウ..."
        Me.MenuLayoutComWindow.Visible = False
        '
        'MenuLayoutCommandButton
        '
        Me.MenuLayoutCommandButton.Index = 19
        Me.MenuLayoutCommandButton.Text = "コマンドボタン..."
        Me.MenuLayoutCommandButton.Visible = False
        '
        'MenuLayoutMove
        '
        Me.MenuLayoutMove.Index = 9
        Me.MenuLayoutMove.Text = "レイアウトパーツのグリッド移動量"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 10
        Me.MenuItem9.Text = "-"
        '
        'MenuLayoutExplorer
        '
        Me.MenuLayoutExplorer.Index = 11
        Me.MenuLayoutExplorer.Text = "モジュールエクスプローラの表示"
        '
        'MenuLayoutToolWindow
        '
        Me.MenuLayoutToolWindow.Index = 12
        Me.MenuLayoutToolWindow.Text = "ツールウインドウの表示"
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 13
        Me.MenuItem14.Text = "-"
        '
        'MenuLayoutClear
        '
        Me.MenuLayoutClear.Index = 14
        Me.MenuLayoutClear.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuLayoutImageClear, Me.MenuLayoutMonitorClear, Me.MenuLayoutAllClear, Me.MenuItem12, Me.MenuLayoutMemberClear})
        Me.MenuLayoutClear.Text = "レイアウトのクリア"
        '
        'MenuLayoutImageClear
        '
        Me.MenuLayoutImageClear.Index = 0
        Me.MenuLayoutImageClear.Text = "背景画像をクリア"
        '
        'MenuLayoutMonitorClear
        '
        Me.MenuLayoutMonitorClear.Index = 1
        Me.MenuLayoutMonitorClear.Text = "モニター・レイアウトパーツをクリア"
        '
        'MenuLayoutAllClear
        '
        Me.MenuLayoutAllClear.Index = 2
        Me.MenuLayoutAllClear.Text = "全てをクリア"
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 3
        Me.MenuItem12.Text = "-"
        '
        'MenuLayoutMemberClear
        '
        Me.MenuLayoutMemberClear.Index = 4
        Me.MenuLayoutMemberClear.Text = "測定項目の参照設定を全てクリア..."
        '
        'MenuLayoutBarAppQuit
        '
        Me.MenuLayoutBarAppQuit.Index = 15
        Me.MenuLayoutBarAppQuit.Text = "-"
        Me.MenuLayoutBarAppQuit.Visible = False
        '
        'MenuLayoutAppQuit
        '
        Me.MenuLayoutAppQuit.Index = 16
        Me.MenuLayoutAppQuit.Tag = "1"
        Me.MenuLayoutAppQuit.Text = "Smart Site Utilityの終了"
        Me.MenuLayoutAppQuit.Visible = False
        '
        'ContextMenuPicU
        '
        Me.ContextMenuPicU.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuLayoutScreenU, Me.MenuLayoutBarAppQuitU, Me.MenuLayoutAppQuitU})
        '
        'MenuLayoutScreenU
        '
        Me.MenuLayoutScreenU.Index = 0
        Me.MenuLayoutScreenU.Tag = "1"
        Me.MenuLayoutScreenU.Text = "画面全体表示"
        '
        'MenuLayoutBarAppQuitU
        '
        Me.MenuLayoutBarAppQuitU.Index = 1
        Me.MenuLayoutBarAppQuitU.Text = "-"
        '
        'MenuLayoutAppQuitU
        '
        Me.MenuLayoutAppQuitU.Index = 2
        Me.MenuLayoutAppQuitU.Tag = "1"
        Me.MenuLayoutAppQuitU.Text = "Smart Site Utilityの終了"
        '
        'ContextMenuVCalc
        '
        Me.ContextMenuVCalc.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuVCalcAdd})
        '
        'MenuVCalcAdd
        '
        Me.MenuVCalcAdd.Index = 0
        Me.MenuVCalcAdd.Tag = "1"
        Me.MenuVCalcAdd.Text = "PC演算モジュールの追加..."
        '
        'FormModuleList
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(12, 32)
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(818, 486)
        Me.ControlBox = False
        Me.Controls.Add(Me.SplitContainer1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormModuleList"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "ModuleList"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TableLayoutPanelLayoutList.ResumeLayout(False)
        Me.TableLayoutPanelLabelAndButton.ResumeLayout(False)
        Me.TableLayoutPanelLabelAndButton.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        CType(Me.LayoutPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItemMonitor As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemSetting As System.Windows.Forms.MenuItem
    Friend WithEvents MenuBarMonitor As System.Windows.Forms.MenuItem
    Friend WithEvents MenuBarComm As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemMail As System.Windows.Forms.MenuItem
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents LayoutTreeView As System.Windows.Forms.TreeView
    Protected WithEvents LayoutMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents TopViewCheck As System.Windows.Forms.CheckBox
    Friend WithEvents LayoutImage As System.Windows.Forms.ImageList
    Friend WithEvents MenuItemComm As System.Windows.Forms.MenuItem
    Friend WithEvents MenuBarMail As System.Windows.Forms.MenuItem
    Friend WithEvents MenuBarCommEnabled As System.Windows.Forms.MenuItem
    Friend WithEvents MenuCommEnabled As System.Windows.Forms.MenuItem
    Protected WithEvents ContextMenuPic As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuLayoutSave As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuLayoutImage As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuLayoutParts As System.Windows.Forms.MenuItem
    Friend WithEvents MenuLayoutComment As System.Windows.Forms.MenuItem
    Friend WithEvents MenuLayoutMeas As System.Windows.Forms.MenuItem
    Friend WithEvents MenuLayoutButton As System.Windows.Forms.MenuItem
    Friend WithEvents MenuLayoutMove As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuLayoutClear As System.Windows.Forms.MenuItem
    Friend WithEvents MenuLayoutImageClear As System.Windows.Forms.MenuItem
    Friend WithEvents MenuLayoutMonitorClear As System.Windows.Forms.MenuItem
    Friend WithEvents MenuLayoutAllClear As System.Windows.Forms.MenuItem
    Friend WithEvents MenuBarSaveFile As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemSave As System.Windows.Forms.MenuItem
    Friend WithEvents MenuBarDemand As System.Windows.Forms.MenuItem
    Friend WithEvents MenuDemandSet As System.Windows.Forms.MenuItem
    Friend WithEvents Menu2354CfView As System.Windows.Forms.MenuItem
    Friend WithEvents MenuLayoutGraphic As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuLayoutEdit As System.Windows.Forms.MenuItem
    Friend WithEvents MenuLayoutEditEnable As System.Windows.Forms.MenuItem
    Friend WithEvents MenuLayoutEditDisable As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuLayoutScreen As System.Windows.Forms.MenuItem
    Friend WithEvents MenuLayoutBarAppQuit As System.Windows.Forms.MenuItem
    Friend WithEvents MenuLayoutAppQuit As System.Windows.Forms.MenuItem
    Friend WithEvents MenuLayoutPicture As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2354WriteConfigToCF As System.Windows.Forms.MenuItem
    Friend WithEvents MenuLayoutIoPicture As System.Windows.Forms.MenuItem
    Friend WithEvents MenuLayoutBackColor As System.Windows.Forms.MenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents MenuLayoutMemberClear As System.Windows.Forms.MenuItem
    Friend WithEvents MenuLayoutExplorer As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuLayoutBarComWindow As System.Windows.Forms.MenuItem
    Friend WithEvents MenuLayoutComWindow As System.Windows.Forms.MenuItem
    Friend WithEvents MenuLayoutToolWindow As System.Windows.Forms.MenuItem
    Friend WithEvents MenuLayoutComButton As System.Windows.Forms.MenuItem
    Friend WithEvents MenuLayoutDispObject As System.Windows.Forms.MenuItem
    Protected WithEvents ContextMenuPicU As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuLayoutScreenU As System.Windows.Forms.MenuItem
    Friend WithEvents MenuLayoutBarAppQuitU As System.Windows.Forms.MenuItem
    Friend WithEvents MenuLayoutAppQuitU As System.Windows.Forms.MenuItem
    Friend WithEvents MenuLayoutTrendGraph As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Protected WithEvents TopLayoutMenu As System.Windows.Forms.ContextMenu
    Private WithEvents ContextMenuVCalc As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuVCalcAdd As System.Windows.Forms.MenuItem
    Friend WithEvents MenuBar2354CF As System.Windows.Forms.MenuItem
    Friend WithEvents MenuLayoutCommandButton As System.Windows.Forms.MenuItem
    Friend WithEvents MenuLayoutAlarmHi As System.Windows.Forms.MenuItem
    Friend WithEvents MenuLayoutAlarmLo As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuLayoutMeasComment As System.Windows.Forms.MenuItem
    Friend WithEvents MenuLayoutAlarmOnOff As System.Windows.Forms.MenuItem
    Friend WithEvents MenuLayoutOverwrite As System.Windows.Forms.MenuItem
    Friend WithEvents MenuLayoutSaveAs As System.Windows.Forms.MenuItem
    Friend WithEvents TableLayoutPanelLayoutList As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LabelCurrentLayoutName As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanelLabelAndButton As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ButtonCreateLayout As System.Windows.Forms.Button
    Friend WithEvents LayoutPictureBox As System.Windows.Forms.PictureBox
End Class
