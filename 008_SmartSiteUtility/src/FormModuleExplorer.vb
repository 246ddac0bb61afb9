Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject

''' <summary>
''' モジュールエクスプローラ(レイアウト編集用のツールウインドウ)
''' 通信モジュール・計測モジュール・計測メンバのツリーから、レイアウト上の部品へドラッグ＆ドロップする
''' (ドロップ先は List(Of ISaveLoadObject) を受け取る)
''' </summary>
Public Class FormModuleExplorer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the one explorer window that may exist at a time. ShowForm sets it and
    ''' Instance_Disposed clears it, so a ShowForm call after the window is closed builds a new one.
    ''' </summary>
    Shared Instance As FormModuleExplorer
    Private WithEvents TreeModule As New TreeView

    ''' <summary>
    ''' 1つだけ表示する。幅・高さが0なら既定の大きさ、位置が0なら所有フォームの右上に出す
    ''' </summary>
    Public Shared Sub ShowForm(ByVal Owner As Form, ByVal SysM As ClassSystemManager, ByVal Left As Integer, ByVal Top As Integer, ByVal Width As Integer, ByVal Height As Integer)
        ' When the window is already open, only its owner changes. The position and size arguments
        ' are ignored and Show is not called again.
        If Instance IsNot Nothing Then
            Instance.Owner = Owner
            Exit Sub
        End If
        Instance = New FormModuleExplorer(SysM)
        With Instance
            ' This runs before the position is worked out, so the right-top placement below uses
            ' the requested width when one is given.
            If Width > 0 AndAlso Height > 0 Then .Size = New Size(Width, Height)
            If Left = 0 AndAlso Top = 0 AndAlso Owner IsNot Nothing Then
                ' Example: with the default width of 260 and an owner whose Right is 1200 and Top
                ' is 100, the window is placed at (920, 180).
                .Location = New Point(Owner.Right - .Width - 20, Owner.Top + 80)
            Else
                .Location = New Point(Left, Top)
            End If
            ' Closing a form opened with Show disposes it, so this handler is what lets a later
            ' ShowForm create the window again.
            AddHandler .Disposed, AddressOf Instance_Disposed
            .Show(Owner)
        End With
    End Sub

    Private Shared Sub Instance_Disposed(ByVal sender As Object, ByVal e As EventArgs)
        ' The handler is removed before the shared reference is cleared, while Instance still
        ' points at the disposed form.
        RemoveHandler Instance.Disposed, AddressOf Instance_Disposed
        Instance = Nothing
    End Sub

    Public Shared Function IsInstance() As Boolean
        Return (Instance IsNot Nothing)
    End Function

    Public Shared Sub CloseForm()
        If Instance IsNot Nothing Then
            Instance.Close()
        End If
    End Sub

    Private Sub New(ByVal SysM As ClassSystemManager)
        ModuleFormTool.AutoScaleModeSetting(Me)
        Me.Text = My.Resources.Res_FormModuleExplorer.Res_Title
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.StartPosition = FormStartPosition.Manual
        Me.ShowInTaskbar = False
        Me.Size = New Size(260, 400)
        TreeModule.Dock = DockStyle.Fill
        Me.Controls.Add(TreeModule)
        ModuleFormTool.DefaultFontSetting(Me)

        ' The tree is filled only once, here. It has communication modules at the root, their
        ' measurement modules below them, and their members below those. Each node's Tag holds its
        ' object for ItemDrag, and later changes in SysM do not show in the tree.
        For Each cm As ClassComModule In SysM.GetAllComModule
            Dim cn As TreeNode = TreeModule.Nodes.Add(cm.FullName)
            cn.Tag = cm
            For Each mm As ClassMeasModule In cm.GetAllMeasModule
                Dim mn As TreeNode = cn.Nodes.Add(mm.FullName)
                mn.Tag = mm
                For Each member As ClassMeasMember In mm.MeasMember
                    mn.Nodes.Add(member.FullName).Tag = member
                Next
            Next
        Next
        TreeModule.ExpandAll()
    End Sub

    ''' <summary>
    ''' ドラッグ開始: ノードのモジュール・メンバを List(Of ISaveLoadObject) で渡す
    ''' </summary>
    Private Sub TreeModule_ItemDrag(ByVal sender As Object, ByVal e As ItemDragEventArgs) Handles TreeModule.ItemDrag
        ' Nodes whose Tag does not implement ISaveLoadObject cannot be dragged.
        Dim o As SysDefine.ISaveLoadObject = TryCast(CType(e.Item, TreeNode).Tag, SysDefine.ISaveLoadObject)
        If o Is Nothing Then Exit Sub
        ' Even a single node is wrapped in a one-element list, because drop targets expect List(Of
        ' ISaveLoadObject).
        TreeModule.DoDragDrop(New List(Of SysDefine.ISaveLoadObject) From {o}, DragDropEffects.Move)
    End Sub

End Class
