' A form that browses the card behind drive "A:\" on a device reached through Class2354, showing
' its folders and files in a tree so a file can be opened locally or a file or folder deleted.
' Device work runs on worker threads: Button1 starts GetCfList, a double-click starts GetFile, and
' the Delete key starts DeleteFoldeOrFile. Each worker opens a comm resource, uses it, closes it,
' then passes its result back to the UI thread through ExecMainThread. FileInfo and SelectedNode
' are set on the UI thread before a worker starts, and the worker reads them. Listing and deleting
' disable the controls until their callback re-enables them.
Partial Friend Class Form2354CfExplorer

    ''' <summary>
    ''' Stored in each tree node's Tag; FullName is the full card path built with Path.Combine, and
    ''' IsFile separates file nodes from folder nodes.
    ''' </summary>
    Public Class ClassInfo
        Public FullName As String
        Public IsFile As Boolean

        Public Sub New(ByVal _FullName As String, ByVal _IsFile As Boolean)
            FullName = _FullName
            IsFile = _IsFile
        End Sub
    End Class

    Dim c2354 As Brilavel.SmartSite.MainObject.Class2354
    ''' <summary>
    ''' Detached root filled on the worker thread; its first child (the "A:\" node) is later moved
    ''' into TreeViewFolder.
    ''' </summary>
    Dim NodeCF As TreeNode
    ''' <summary>
    ''' Set on the UI thread by the double-click or Delete handler before a worker starts; GetFile
    ''' reads FullName from it.
    ''' </summary>
    Dim FileInfo As ClassInfo
    ''' <summary>
    ''' Recorded by GetFileInfo; the delete worker walks this node's subtree and DeleteComplete
    ''' removes it from the tree.
    ''' </summary>
    Dim SelectedNode As TreeNode

    Public Sub New(ByVal c As Brilavel.SmartSite.MainObject.Class2354)
        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        InitResource()

        c2354 = c

        Me.LabelMsg.Text = ""
    End Sub

    Private Sub Form2354CfExplorer_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Without a device object, or when it reports this version as unsupported, the list button
        ' stays disabled, so the workers are never started from here.
        If (c2354 Is Nothing) OrElse (Not (c2354.IsEnabledVersion2354Demand())) Then
            Me.Button1.Enabled = False
            MsgBox(My.Resources.Form2354CfExplorer_Res.Res_ErrMsg1, MsgBoxStyle.Information)
        End If
    End Sub


    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub ControlEnabled(ByVal b As Boolean)
        Me.Button1.Enabled = b
        Me.Button2.Enabled = b
        Me.TreeViewFolder.Enabled = b
    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim th As New System.Threading.Thread(AddressOf GetCfList)
        th.Start()

        ControlEnabled(False)
    End Sub

    ''' <summary>
    ''' Runs on a worker thread, so the tree is built in the detached NodeCF rather than in the
    ''' control. The False result of AddFolder is ignored, so whatever was listed before a failure
    ''' is still displayed.
    ''' </summary>
    Private Sub GetCfList()

        Dim CommRes As Object = c2354.OpenComm(Nothing)

        NodeCF = New TreeNode

        ' CFカード直下の情報を取得します。
        AddFolder(CommRes, NodeCF, "A:\", "A:\")

        c2354.CloseComm(CommRes)
        CommRes = Nothing

        Brilavel.SmartSite.Lib.ModuleSystem.ExecMainThread(New Brilavel.SmartSite.Lib.ModuleSystem.Delegate_ArgumentIsNothing(AddressOf DispCfList), False)
    End Sub

    ''' <summary>
    ''' Adds the folder node before asking the device for its contents, so a folder whose listing
    ''' fails still appears (empty). Recurses depth-first and returns False on the first failed
    ''' listing, which also stops the remaining siblings. Example: root "A:\" with subfolder "SET"
    ''' gives "A:\SET", and a file "X" in it gives "A:\SET\X".
    ''' </summary>
    Private Function AddFolder(ByVal CommRes As Object, ByVal ParentNode As TreeNode, ByVal FolderName As String, ByVal FullFolderName As String) As Boolean
        Dim CurrentNode As TreeNode

        ' フォルダを追加
        CurrentNode = ParentNode.Nodes.Add(FolderName)
        CurrentNode.ImageIndex = 0
        CurrentNode.SelectedImageIndex = 1
        CurrentNode.Tag = New ClassInfo(FullFolderName, False)

        Dim DirList As New List(Of String)
        Dim FileList As New List(Of String)

        ' A return value of 1 counts as success; any other value aborts this branch.
        If (c2354.RecvFrom2300_List(CommRes, FullFolderName, DirList, FileList) <> 1) Then
            Return False
        End If

        ' フォルダを追加
        For Each cs In DirList
            If Not (AddFolder(CommRes, CurrentNode, cs, System.IO.Path.Combine(FullFolderName, cs))) Then
                Return False
            End If
        Next cs

        ' ファイルを追加
        For Each cs In FileList
            Dim FileNode As TreeNode

            FileNode = CurrentNode.Nodes.Add(cs)
            FileNode.ImageIndex = 2
            FileNode.SelectedImageIndex = 2
            FileNode.Tag = New ClassInfo(System.IO.Path.Combine(FullFolderName, cs), True)
        Next cs

        Return True
    End Function

    Private Sub DispCfList()
        ' The worker may finish after the form has been closed, so nothing is touched then.
        If Me.IsDisposed Then
            Exit Sub
        End If

        With TreeViewFolder

            .BeginUpdate()

            .ImageList = TreeNodeImageList

            ' ノードを消去して、新しいノードを追加
            .Nodes.Clear()

            ' これがAダライブ
            If (NodeCF.FirstNode IsNot Nothing) Then
                .Nodes.Add(NodeCF.FirstNode)
            End If

            .SelectedNode = .Nodes.Item(0)

            .ExpandAll()

            .EndUpdate()

        End With

        ControlEnabled(True)
    End Sub


    ''' <summary>
    ''' Returns the selected node's ClassInfo. When fCheckMousePos is set, it returns Nothing unless
    ''' the pointer lies inside that node's bounds, so a double-click on empty space does not act on
    ''' the previous selection. As a side effect it stores the node in SelectedNode.
    ''' </summary>
    Private Function GetFileInfo(Optional ByVal fCheckMousePos As Boolean = True) As ClassInfo
        Dim InfoTreeNode As TreeNode = Nothing
        Dim MousePos As New Point

        InfoTreeNode = TreeViewFolder.SelectedNode

        ' マウス座標にマッピングされるノードがない場合、または
        ' フォーカスがアクティブなノードとマウス座標にマッピングされるノードと異なる場合はキャンセルする。
        MousePos = TreeViewFolder.PointToClient(New Point(MousePosition.X, MousePosition.Y))
        If InfoTreeNode Is Nothing Then
            GetFileInfo = Nothing
            Exit Function
        End If
        If fCheckMousePos Then
            If InfoTreeNode.Bounds.Contains(MousePos.X, MousePos.Y) = False Then
                GetFileInfo = Nothing
                Exit Function
            End If
        End If

        SelectedNode = InfoTreeNode

        GetFileInfo = CType(InfoTreeNode.Tag, ClassInfo)

    End Function

    Private Sub TreeView1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TreeViewFolder.DoubleClick

        FileInfo = GetFileInfo(True)
        ' Only file nodes are downloaded; double-clicking a folder does nothing here.
        If (Me.FileInfo IsNot Nothing) AndAlso (Me.FileInfo.IsFile) Then

            Dim th As New System.Threading.Thread(AddressOf GetFile)
            th.Start()
        End If

    End Sub

    Private Sub TreeViewFolder_KeyDown(sender As Object, e As KeyEventArgs) Handles TreeViewFolder.KeyDown

        If (e.KeyCode = Keys.Delete) Then

            ' The pointer check is skipped because a key press has no relation to the mouse
            ' position.
            FileInfo = GetFileInfo(False)

            If (FileInfo IsNot Nothing) Then

                ' Protects everything inside "A:\SET\", the SET folder itself, and every folder
                ' above it; InStr with Text comparison ignores case. Example: "A:\" trims to "A:"
                ' and becomes "A:\", a prefix of "A:\SET\", so the root is blocked; "A:\LOG"
                ' becomes "A:\LOG\", which is not a prefix, so it may be deleted.
                If (InStr(FileInfo.FullName, "A:\SET\", CompareMethod.Text) <> 0) OrElse (String.Compare(FileInfo.FullName, "A:\SET", True) = 0) OrElse
                    ((Not FileInfo.IsFile) AndAlso "A:\SET\".StartsWith(FileInfo.FullName.TrimEnd("\"c) & "\", StringComparison.OrdinalIgnoreCase)) Then
                    ' 削除禁止ファイルの場合は、その旨を表示して処理を終了
                    MsgBox(My.Resources.Form2354CfExplorer_Res.Res_ErrMsg2, MsgBoxStyle.Exclamation)
                    Exit Sub
                End If

                ' 削除します。よろしいですか？
                If (MsgBox(FileInfo.FullName & vbCrLf & My.Resources.Form2354CfExplorer_Res.Res_DelMsg1, MsgBoxStyle.Information Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) <> MsgBoxResult.Yes) Then
                    Exit Sub
                End If

                ' フォルダなら、さらに！ 余分な文字列をつけて確認
                If Not (FileInfo.IsFile) Then
                    If (MsgBox(FileInfo.FullName & My.Resources.Form2354CfExplorer_Res.Res_DelMsg2, MsgBoxStyle.Information Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) <> MsgBoxResult.Yes) Then
                        Exit Sub
                    End If
                End If


                Dim th As New System.Threading.Thread(AddressOf DeleteFoldeOrFile)
                th.Start()

                ControlEnabled(False)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Closes the comm resource before checking the result, so it is released on failure too. The
    ''' file is written to the temp folder under its card name, and an existing file of that name is
    ''' overwritten. It is then opened on the UI thread because ShellExecute uses the form's handle.
    ''' </summary>
    Private Sub GetFile()
        Dim FullName As String = FileInfo.FullName
        Dim CommRes As Object = c2354.OpenComm(Nothing)

        Dim bytIn() As Byte = Nothing
        Dim ret As Integer = c2354.RecvFrom2300_File(CommRes, FullName, bytIn)

        c2354.CloseComm(CommRes)
        CommRes = Nothing

        If (ret <> 1) Then
            Brilavel.SmartSite.Lib.ModuleSystem.MsgBoxMain(My.Resources.Form2354CfExplorer_Res.Res_ErrMsg3, MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Dim TempFile As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), System.IO.Path.GetFileName(FullName))

        Try
            My.Computer.FileSystem.WriteAllBytes(TempFile, bytIn, False)
        Catch ex As Exception
            Brilavel.SmartSite.Lib.ModuleSystem.MsgBoxMain(My.Resources.Form2354CfExplorer_Res.Res_InfoMsg1 & vbCrLf & vbCrLf & TempFile, MsgBoxStyle.Exclamation)
            Exit Sub
        End Try

        Brilavel.SmartSite.Lib.ModuleSystem.ExecMainThread(New Brilavel.SmartSite.Lib.ModuleSystem.Delegate_ArgumentIsString(AddressOf OpenFile), TempFile, False)
    End Sub

    Private Sub OpenFile(ByVal TempFile As String)
        Dim ret As Integer
        Try
            ' テキストファイルを関連付けされたテキストエディタで開く
            ret = Brilavel.SmartSite.MainObject.DLLDeclare.ShellExecute(Me.Handle.ToInt32, "OPEN", TempFile, vbNullString, vbNullString, 1)
        Catch ex As Exception
            ' An exception is mapped to 31 so that it shows the same message as that ShellExecute
            ' return code.
            ret = 31
        End Try

        If (ret = 31) Then
            Brilavel.SmartSite.Lib.ModuleSystem.MsgBoxMain(My.Resources.Form2354CfExplorer_Res.Res_InfoMsg2 & vbCrLf & vbCrLf & TempFile, MsgBoxStyle.Exclamation)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Deletes the node recorded by GetFileInfo; the Boolean result is handed to DeleteComplete on
    ''' the UI thread.
    ''' </summary>
    Private Sub DeleteFoldeOrFile()
        Dim CommRes As Object = c2354.OpenComm(Nothing)

        Dim ret As Boolean = DeleteFolderOrFile(CommRes, SelectedNode)

        c2354.CloseComm(CommRes)
        CommRes = Nothing

        Brilavel.SmartSite.Lib.ModuleSystem.ExecMainThread(New Brilavel.SmartSite.Lib.ModuleSystem.Delegate_ArgumentIsBoolean(AddressOf DeleteComplete), ret, False)
    End Sub

    ' 本体内で連鎖的にファイルを削除します。
    Private Function DeleteFolderOrFile(ByVal CommRes As Object, ByVal Node As TreeNode) As Boolean
        Dim tmp As ClassInfo = CType(Node.Tag, ClassInfo)

        If (tmp.IsFile) Then
            RemovingNode(Node)
            Return (c2354.SendTo2300_DeleteFile(CommRes, tmp.FullName) = 1)
        Else
            ' フォルダの場合

            ' すべての子-ノードに対して再帰的に呼び出しを行います。
            Dim n As TreeNode = Node.FirstNode
            Do Until (n Is Nothing)
                If Not (DeleteFolderOrFile(CommRes, n)) Then
                    Return False
                End If
                n = n.NextNode
            Loop
            n = Nothing

            RemovingNode(Node)
            Return (c2354.SendTo2300_DeleteFolder(CommRes, tmp.FullName) = 1)
        End If
    End Function

    ''' <summary>
    ''' Despite its name, this only posts a progress message to the UI thread; the node itself
    ''' remains in the tree.
    ''' </summary>
    Private Sub RemovingNode(ByVal n As TreeNode)
        Brilavel.SmartSite.Lib.ModuleSystem.ExecMainThread(New Brilavel.SmartSite.Lib.ModuleSystem.Delegate_ArgumentIsObject(AddressOf _RemoveNode), n, True)
    End Sub

    Private Sub _RemoveNode(ByVal o As Object)
        Dim tmp As ClassInfo = CType(CType(o, TreeNode).Tag, ClassInfo)
        Me.LabelMsg.Text = tmp.FullName & My.Resources.Form2354CfExplorer_Res.Res_DelMsg3
    End Sub

    ''' <summary>
    ''' Removes SelectedNode and its subtree from the tree only when the whole deletion succeeded;
    ''' the controls are re-enabled in either case.
    ''' </summary>
    Private Sub DeleteComplete(ByVal b As Boolean)
        Me.LabelMsg.Text = ""

        If (b) Then
            ' ノードを本体から削除し、Treeviewからも削除する。
            SelectedNode.Remove()
        End If

        ' ボタンの制御を解除する。
        ControlEnabled(True)

    End Sub

    ''' <summary>
    ''' Fills the form caption, labels and buttons with text from the resource file.
    ''' </summary>
    Private Sub InitResource()

        Me.Text = My.Resources.Form2354CfExplorer_Res.Res_CfExplorer
        Me.Label1.Text = My.Resources.Form2354CfExplorer_Res.Res_Info1
        Me.Label2.Text = My.Resources.Form2354CfExplorer_Res.Res_Info2
        Me.Button1.Text = My.Resources.Form2354CfExplorer_Res.Res_ButtGetInfo
        Me.Button2.Text = My.Resources.Form2354CfExplorer_Res.Res_ButtClose

    End Sub

End Class
