<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormTreeView
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormTreeView))
        Me.ListViewDrag = New System.Windows.Forms.ListView()
        Me.ListViewModule = New System.Windows.Forms.ListView()
        Me.ListViewModule_ContextMenu = New System.Windows.Forms.ContextMenu()
        Me.ListViewModule_Setting = New System.Windows.Forms.MenuItem()
        Me.MenuItem13 = New System.Windows.Forms.MenuItem()
        Me.ListViewModule_add = New System.Windows.Forms.MenuItem()
        Me.MenuItem9 = New System.Windows.Forms.MenuItem()
        Me.ListViewModule_remove = New System.Windows.Forms.MenuItem()
        Me.PictureDragIcon = New System.Windows.Forms.PictureBox()
        Me.MainMenu = New System.Windows.Forms.MainMenu(Me.components)
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuSave = New System.Windows.Forms.MenuItem()
        Me.MenuItem26 = New System.Windows.Forms.MenuItem()
        Me.MenuHighLevelSetting = New System.Windows.Forms.MenuItem()
        Me.MenuItem6 = New System.Windows.Forms.MenuItem()
        Me.MenuClose = New System.Windows.Forms.MenuItem()
        Me.MenuEdit = New System.Windows.Forms.MenuItem()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.TreeView1_ContextMenu = New System.Windows.Forms.ContextMenu()
        Me.ModuleMeas = New System.Windows.Forms.Label()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        CType(Me.PictureDragIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListViewDrag
        '
        Me.ListViewDrag.AllowDrop = True
        Me.ListViewDrag.BackColor = System.Drawing.SystemColors.Control
        Me.ListViewDrag.Cursor = System.Windows.Forms.Cursors.Default
        Me.ListViewDrag.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewDrag.HideSelection = False
        Me.ListViewDrag.Location = New System.Drawing.Point(0, 0)
        Me.ListViewDrag.MultiSelect = False
        Me.ListViewDrag.Name = "ListViewDrag"
        Me.ListViewDrag.Size = New System.Drawing.Size(215, 750)
        Me.ListViewDrag.TabIndex = 0
        Me.ListViewDrag.UseCompatibleStateImageBehavior = False
        '
        'ListViewModule
        '
        Me.ListViewModule.AllowDrop = True
        Me.ListViewModule.ContextMenu = Me.ListViewModule_ContextMenu
        Me.ListViewModule.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewModule.HideSelection = False
        Me.ListViewModule.Location = New System.Drawing.Point(0, 16)
        Me.ListViewModule.MultiSelect = False
        Me.ListViewModule.Name = "ListViewModule"
        Me.ListViewModule.Size = New System.Drawing.Size(633, 734)
        Me.ListViewModule.TabIndex = 2
        Me.ListViewModule.TabStop = False
        Me.ListViewModule.UseCompatibleStateImageBehavior = False
        '
        'ListViewModule_ContextMenu
        '
        Me.ListViewModule_ContextMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ListViewModule_Setting, Me.MenuItem13, Me.ListViewModule_add, Me.MenuItem9, Me.ListViewModule_remove})
        '
        'ListViewModule_Setting
        '
        Me.ListViewModule_Setting.Index = 0
        Me.ListViewModule_Setting.Text = "計測モジュールの設定..."
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 1
        Me.MenuItem13.Text = "-"
        '
        'ListViewModule_add
        '
        Me.ListViewModule_add.Index = 2
        Me.ListViewModule_add.Text = "追加"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 3
        Me.MenuItem9.Text = "-"
        '
        'ListViewModule_remove
        '
        Me.ListViewModule_remove.Index = 4
        Me.ListViewModule_remove.Text = "削除"
        '
        'PictureDragIcon
        '
        Me.PictureDragIcon.Location = New System.Drawing.Point(17, 16)
        Me.PictureDragIcon.Name = "PictureDragIcon"
        Me.PictureDragIcon.Size = New System.Drawing.Size(32, 32)
        Me.PictureDragIcon.TabIndex = 6
        Me.PictureDragIcon.TabStop = False
        Me.PictureDragIcon.Visible = False
        '
        'MainMenu
        '
        Me.MainMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuEdit})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuSave, Me.MenuItem26, Me.MenuHighLevelSetting, Me.MenuItem6, Me.MenuClose})
        Me.MenuItem1.Text = "MAPエディター"
        '
        'MenuSave
        '
        Me.MenuSave.Index = 0
        Me.MenuSave.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        Me.MenuSave.Text = "設定を保存"
        '
        'MenuItem26
        '
        Me.MenuItem26.Index = 1
        Me.MenuItem26.Text = "-"
        '
        'MenuHighLevelSetting
        '
        Me.MenuHighLevelSetting.Index = 2
        Me.MenuHighLevelSetting.Text = "高度な設定..."
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 3
        Me.MenuItem6.Text = "-"
        '
        'MenuClose
        '
        Me.MenuClose.Index = 4
        Me.MenuClose.Text = "MAPエディターの終了"
        '
        'MenuEdit
        '
        Me.MenuEdit.Index = 1
        Me.MenuEdit.Text = "編集"
        '
        'TreeView1
        '
        Me.TreeView1.AllowDrop = True
        Me.TreeView1.ContextMenu = Me.TreeView1_ContextMenu
        Me.TreeView1.Cursor = System.Windows.Forms.Cursors.Default
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.FullRowSelect = True
        Me.TreeView1.HideSelection = False
        Me.TreeView1.Indent = 35
        Me.TreeView1.ItemHeight = 32
        Me.TreeView1.Location = New System.Drawing.Point(0, 0)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(392, 750)
        Me.TreeView1.TabIndex = 1
        '
        'ModuleMeas
        '
        Me.ModuleMeas.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ModuleMeas.Cursor = System.Windows.Forms.Cursors.Default
        Me.ModuleMeas.Dock = System.Windows.Forms.DockStyle.Top
        Me.ModuleMeas.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ModuleMeas.Location = New System.Drawing.Point(0, 0)
        Me.ModuleMeas.Name = "ModuleMeas"
        Me.ModuleMeas.Size = New System.Drawing.Size(633, 16)
        Me.ModuleMeas.TabIndex = 3
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.ListViewDrag)
        Me.SplitContainer1.Panel1MinSize = 0
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(1248, 750)
        Me.SplitContainer1.SplitterDistance = 215
        Me.SplitContainer1.TabIndex = 0
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.PictureDragIcon)
        Me.SplitContainer2.Panel1.Controls.Add(Me.TreeView1)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.ListViewModule)
        Me.SplitContainer2.Panel2.Controls.Add(Me.ModuleMeas)
        Me.SplitContainer2.Size = New System.Drawing.Size(1029, 750)
        Me.SplitContainer2.SplitterDistance = 392
        Me.SplitContainer2.TabIndex = 4
        '
        'FormTreeView
        '
        Me.AllowDrop = True
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1248, 750)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu
        Me.MinimumSize = New System.Drawing.Size(700, 300)
        Me.Name = "FormTreeView"
        Me.Text = "MAPエディター"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.PictureDragIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ListViewDrag As System.Windows.Forms.ListView
    Friend WithEvents ListViewModule As System.Windows.Forms.ListView
    Friend WithEvents PictureDragIcon As System.Windows.Forms.PictureBox
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuEdit As System.Windows.Forms.MenuItem
    Friend WithEvents MenuSave As System.Windows.Forms.MenuItem
    Friend WithEvents MenuClose As System.Windows.Forms.MenuItem
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents ModuleMeas As System.Windows.Forms.Label
    Friend WithEvents MenuItem26 As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu As System.Windows.Forms.MainMenu
    Friend WithEvents TreeView1_ContextMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents ListViewModule_ContextMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents ListViewModule_Setting As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents ListViewModule_add As System.Windows.Forms.MenuItem
    Friend WithEvents MenuHighLevelSetting As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents ListViewModule_remove As System.Windows.Forms.MenuItem
End Class
