' Keeps the in-memory module tree: a root TreeNode that stands for the PC, with server nodes and
' communication-module nodes beneath it. Each node's Tag holds its module object, and flat lists
' of the servers and communication modules are kept alongside the tree. Construction rebuilds the
' tree from tree.xml, or from the older tree.ini when there is no tree.xml, clears internal IDs
' that measurement modules share, and runs a one-time settings upgrade; Create then hooks
' setting-change events so node captions follow module changes. The Add and Remove methods keep
' the tree and both lists in step. SaveMapSetting writes the tree back as tree.xml plus one XML
' file per module, named by GetSettingFileName from the module's place in the tree; the check
' methods report duplicate IDs and other map errors, and ModuleListCombine merges several saved
' settings folders into the current one.
Imports System.IO
Imports System.Drawing
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.LibBridge
Imports Brilavel.SmartSite.LibRPN
Imports Microsoft.VisualBasic.FileIO
Imports System.Windows.Forms
Imports Brilavel.SmartSite.Comment
Imports SmartSiteUtility


''' <summary>
''' The constructor is private, so an instance can only be made through Create, which also wires the
''' setting-change handlers and raises InitializeCompleted.
''' </summary>
Public Class ClassModuleManager
    Implements IDisposable

    ''' <summary>記録・アラーム保存の判定に使うモジュール種別(2321 のバイナリ/アンプ形はどちらも 2321)</summary>
    Public Const MODULE_TYPE_2321_BIN As Integer = SysDefine.MODULE_2321
    Public Const MODULE_TYPE_2321_AMP As Integer = SysDefine.MODULE_2321
    Public Const MODULE_TYPE_2354 As Integer = SysDefine.MODULE_2354

    ''' <summary>
    ''' Legacy comma-separated tree file, read only when tree.xml is absent; saving always writes
    ''' tree.xml, so once a save has run the INI is no longer read.
    ''' </summary>
    Const TREE_INI As String = "tree.ini"
    Const TREE_XML As String = "tree.xml"
    ''' <summary>
    ''' Marker file written after the one-time settings backup; while it exists
    ''' VersionUpSettingFiles does nothing.
    ''' </summary>
    Const UPDATE_MARK_FILE As String = "UpdateCompleted"

    Public Event InitializeCompleted(ByVal sender As ClassModuleManager)
    Private Manager As ClassSystemManager

    ''' <summary>
    ''' Every communication module created through AddModuleCom, in creation order; SaveMapSetting
    ''' and the duplicate-ID checks iterate this list.
    ''' </summary>
    Private ComModuleList As List(Of ClassComModule)
    ''' <summary>
    ''' Untyped list; only ClassComServer instances are added to it, and readers cast each item back
    ''' to that type.
    ''' </summary>
    Private ComServerList As ArrayList
    ''' <summary>
    ''' Root of the module tree, registered as the PC by SysDefine.SetPC; every lookup, save and
    ''' file-name derivation walks down from here.
    ''' </summary>
    Private RouteTreeNode As TreeNode
    Private ConfigPath As String

    '重複する番号があると赤くなるのが多くない？
    '全体まとめてやってもいいかもよ。
    '切り替わるときにまとめて？

    Public Function GetSystemManager() As ClassSystemManager
        Return Manager
    End Function

    ''' <summary>
    ''' ByRef assigns the new manager before the loop, so the handlers below bind to the new
    ''' instance. The handlers are attached for the communication modules the system manager
    ''' reports, which covers modules loaded from file, because AddModuleCom hooks only the modules
    ''' it numbers itself.
    ''' </summary>
    Public Shared Sub Create(ByVal SystemManager As ClassSystemManager, ByRef ModuleManager As ClassModuleManager)
        ModuleManager = New ClassModuleManager(SystemManager)

        For Each comModule As ClassComModule In SystemManager.GetAllComModule()
            AddHandler comModule.UpdateSetting, AddressOf ModuleManager.UpdateComSetting
        Next

        ModuleManager.RaiseEventInitializeCompleted()
    End Sub


    ''' <summary>
    ''' Builds the tree and lists from the saved settings. It runs in a fixed order: load tree rows,
    ''' create nodes, fix up internal IDs, then run the version upgrade, which saves everything in
    ''' its current state.
    ''' </summary>
    Private Sub New(ByVal a_SystemManager As ClassSystemManager)

        Me.Manager = a_SystemManager

        Me.ComModuleList = New List(Of ClassComModule)
        Me.ComServerList = New ArrayList

        Me.RouteTreeNode = New TreeNode
        ' The root gets its PC identity before any rows are added, because the parent checks in
        ' AddModuleServer and AddModuleCom read the root's module type.
        SysDefine.SetPC(RouteTreeNode)

        Dim DataX As StructTree()
        ' tree.xml takes priority; tree.ini is only a fallback for settings that were never saved
        ' in XML form. Either reader returns Nothing on failure, and then the tree stays empty.
        If System.IO.File.Exists(Me.Manager.GetModuleSettingPath(True) & Me.TREE_XML) = True Then
            DataX = ReadTreeXml(Me.Manager.GetModuleSettingPath(True) & Me.TREE_XML)
        Else
            DataX = ReadTreeIni()
        End If

        '初期化
        If DataX Is Nothing = False Then
            ' Rows must list a parent before its children, because GetTreeNode only finds nodes
            ' already created. SaveTreeXml and ModuleListCombine both write rows in that
            ' parent-first order.
            For i As Integer = 0 To DataX.GetUpperBound(0)
                With DataX(i)
                    If SysDefine.IsModuleTypeServer(.ModuleType) = True Then
                        Me.AddModuleServer(.ModuleType, .MyID, Me.RouteTreeNode)
                    ElseIf SysDefine.IsModuleTypeCom(.ModuleType) = True Then

                        '3つのカテゴリがある。
                        'PCやサーバーの下にい居るもの、COM0の下に居るもの、COMのしたに居るもの。
                        Dim nod As TreeNode
                        ' The ParentType picks where the node goes: the root itself for a PC
                        ' parent, otherwise a search for the parent by ParentID limited to server
                        ' nodes or to communication nodes, so a server and a communication module
                        ' that share an ID are told apart.
                        If SysDefine.IsModuleTypePC(.ParentType) = True Then
                            '新規ではここにFAサーバーが含まれる。
                            nod = RouteTreeNode
                        ElseIf SysDefine.IsModuleTypeServer(.ParentType) = True Then
                            nod = GetTreeNode(Me.RouteTreeNode, .ParentID, False)
                        Else
                            nod = GetTreeNode(Me.RouteTreeNode, .ParentID, True)
                        End If

                        Me.AddModuleCom(.ModuleType, .MyID, nod)
                    End If
                End With
            Next
        End If


        '内部IDの非保有状態へつなげる
        Dim MeasList As New List(Of ClassMeasModule)
        ' Gathers the measurement modules of every communication module into one list so that
        ' internal IDs can be compared across the whole tree.
        For Each com0 As ClassComModule In GetAllComModule()
            MeasList.AddRange(com0.GetAllMeasModule)
        Next

        ' A non-zero InternalID held by more than one module is cleared on every holder, not just
        ' on the later ones. Example: IDs 5, 5, 7 become 0, 0, 7. Zero means no ID, so it is
        ' skipped and never counted as a duplicate.
        For I As Integer = 0 To MeasList.Count - 1
            Dim InternalID As Long = MeasList(I).InternalID
            If InternalID = 0 Then Continue For
            Dim flg As Boolean = False
            For K As Integer = I + 1 To MeasList.Count - 1
                If MeasList(K).InternalID = InternalID Then
                    MeasList(K).SetInternalID(0)
                    flg = True
                End If
            Next
            If flg Then
                MeasList(I).SetInternalID(0)
            End If
        Next

        ' Runs last so that, when the upgrade fires, SaveMapSetting sees the fully built tree and
        ' the corrected internal IDs.
        Call Me.VersionUpSettingFiles()

    End Sub

    Private Sub RaiseEventInitializeCompleted()
        RaiseEvent InitializeCompleted(Me)
    End Sub

    ''' <summary>
    ''' Raised by a communication module when its settings change. The node is found by ComID among
    ''' communication nodes only, and its caption is rebuilt; a module that has no node is ignored.
    ''' </summary>
    Private Sub UpdateComSetting(ByVal sender As ClassComModule)
        Dim nod As TreeNode = GetTreeNode(Me.RouteTreeNode, sender.ComID, True)
        If nod Is Nothing Then Return
        nod.Text = SysDefine.MakeViewText(sender)
    End Sub


#Region " Dispose "

    Private disposedValue As Boolean = False        ' 重複する呼び出しを検出するには

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Teardown happens once; a second call skips it. Handlers are detached from the modules
        ' the manager reports before Manager is released, then each owned communication module is
        ' disposed and the tree is emptied.
        If Not Me.disposedValue Then
            For Each comModule As ClassComModule In Me.Manager.GetAllComModule()
                RemoveHandler comModule.UpdateSetting, AddressOf Me.UpdateComSetting
            Next

            Me.Manager = Nothing
            For Each comModule As ClassComModule In Me.ComModuleList
                comModule.Dispose()
            Next
            Me.ComModuleList = Nothing
            Me.ComServerList.Clear()
            Me.ComServerList = Nothing

            Me.RouteTreeNode.Nodes.Clear()
            Me.RouteTreeNode = Nothing
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' このコードは、破棄可能なパターンを正しく実装できるように Visual Basic によって追加されました。
    Public Sub Dispose() Implements IDisposable.Dispose
        ' このコードを変更しないでください。クリーンアップ コードを上の Dispose(ByVal disposing As Boolean) に記述します。
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#End Region

    'TreeNodeからID番号を検索
    Private Function GetTreeNode(ByVal NodeX As TreeNode, ByVal ID As Integer, ByVal fComModule As Boolean) As TreeNode
        ' A node with no children ends the search at once. Otherwise direct children are tested
        ' first, and only then is each child's subtree searched in order, so a match nearer the
        ' top wins over a deeper one.
        If NodeX.FirstNode Is Nothing Then
            Return Nothing
        Else
            For Each nod As TreeNode In NodeX.Nodes
                ' Every node's Tag is expected to be an IModule, since its type and ID are read
                ' without a check.
                Dim child As SysDefine.IModule = nod.Tag
                ' fComModule limits matches to communication types; otherwise only server types
                ' match, because IDs are only unique within one kind.
                If fComModule = True Then
                    If SysDefine.IsModuleTypeCom(child.ModuleType) = True And child.ID = ID Then
                        Return nod
                    End If
                Else
                    If SysDefine.IsModuleTypeServer(child.ModuleType) = True And child.ID = ID Then
                        Return nod
                    End If
                End If
            Next
            For Each nod As TreeNode In NodeX.Nodes
                Dim nod2 As TreeNode = GetTreeNode(nod, ID, fComModule)
                If nod2 Is Nothing = False Then
                    Return nod2
                End If
            Next
            Return Nothing
        End If
    End Function


    '初期値を読み込む
    Private Function ReadTreeIni() As StructTree()
        ' Starts as an empty array whose upper bound is -1, so the first ReDim Preserve below
        ' creates element 0. An empty file therefore yields an empty array, not Nothing.
        Dim DataX As StructTree() = New StructTree() {}
        Dim CommaX As String() = {","}
        Dim MyFile As TextFieldParser

        Try
            Dim fileName = Me.Manager.GetModuleSettingPath(True) & Me.TREE_INI
            ' A missing file or an open failure returns Nothing, which the constructor treats as
            ' an empty tree.
            If File.Exists(fileName) = False Then Return Nothing
            MyFile = New TextFieldParser(fileName)
            MyFile.TextFieldType = FieldType.Delimited
            MyFile.SetDelimiters(CommaX)
        Catch ex As Exception
            Return Nothing
        End Try

        While MyFile.EndOfData = False
            Dim strArray As String()
            Dim ParentID As Integer
            Dim ParentType As Integer
            Dim MyID As Integer
            Dim MyType As Integer
            Try
                ' Read in the fields for the current line
                strArray = MyFile.ReadFields()
                ' Check to make sure the expected number of fields exist.
                Select Case strArray.GetLength(0)
                    ' A two-field row holds parent and child key strings decoded by GetKeyInfo. A
                    ' four-field row holds ParentID, ParentType, MyID and ModuleType as integers.
                    Case 2
                        Call GetKeyInfo(strArray(0), ParentType, ParentID)
                        Call GetKeyInfo(strArray(1), MyType, MyID)
                    Case 4
                        ParentID = CType(strArray(0), Integer)
                        ParentType = CType(strArray(1), Integer)
                        MyID = CType(strArray(2), Integer)
                        MyType = CType(strArray(3), Integer)
                    ' Any other field count rejects the whole file, not just the row, and the
                    ' parser is disposed before returning.
                    Case Else
                        MyFile.Dispose()
                        Return Nothing
                End Select
            Catch ex As Exception
                ' Show the exception's message.
                MessageBox.Show(ex.Message)
                ' A parse failure, such as a non-numeric field, shows the message and likewise
                ' discards every row read so far.
                MyFile.Dispose()
                Return Nothing
            End Try

            Dim n1 As Integer
            ' The array grows by one slot for each row read, so rows keep their file order, which
            ' the constructor relies on for parents before children.
            n1 = DataX.GetUpperBound(0) + 1
            ReDim Preserve DataX(n1)

            With DataX(n1)
                .ParentID = ParentID
                .ParentType = ParentType
                .MyID = MyID
                .ModuleType = MyType
            End With

        End While
        MyFile.Dispose()
        Return DataX
    End Function

    '文字列をつうじてモ９－ルタイプ/ID を設定する
    Private Sub GetKeyInfo(ByVal KeyStr As String, ByRef ModuleType As Integer, ByRef ComID As Integer)
        ' Keys starting with "pc_" name the PC itself, with ID 0.
        If Left(KeyStr, 3) = "pc_" Then
            ModuleType = SysDefine.MODULE_PC
            ComID = 0
        Else
            ' Otherwise characters 4 and 5 pick the module type, and unknown codes map to
            ' MODULE_NONE. Example: a key whose characters 4 to 5 are "07" and whose last two
            ' characters are "05" gives MODULE_2351 with ID 5 + 1 = 6.
            Select Case CInt(Mid(KeyStr, 4, 2))
                Case 7
                    ModuleType = SysDefine.MODULE_2351
                Case 8
                    ModuleType = SysDefine.MODULE_2352
                Case 11
                    ModuleType = SysDefine.MODULE_2353
                Case 9
                    ModuleType = SysDefine.MODULE_2352EZL
                Case 10
                    ModuleType = SysDefine.MODULE_2351LAN
                Case 16
                    ModuleType = SysDefine.MODULE_FAS
                Case Else
                    ModuleType = SysDefine.MODULE_NONE '存在しないモジュール
            End Select
            ' The trailing two digits are one less than the ID stored in the tree, hence the + 1.
            ' A non-numeric tail makes CInt throw, and ReadTreeIni turns that into a rejected
            ' file.
            ComID = CInt(Right(KeyStr, 2)) + 1
        End If
    End Sub

    '初期値を読み込む
    Private Function ReadTreeXml(ByVal FileName As String) As StructTree()
        Dim SaveData As StructSaveTree = New StructSaveTree

        Try
            ' Any deserialization failure shows the message and returns Nothing; on success the
            ' caller gets the saved row array as it was stored.
            SaveData = CType(ModuleSystem.ObjectDeserialize(FileName, SaveData.GetType), StructSaveTree)
        Catch ex As Exception
            ' Show the exception's message.
            MessageBox.Show(ex.Message)
            Return Nothing
        End Try

        Return SaveData.TreeData
    End Function

    '初期値を保存する
    Private Sub SaveTreeXml()
        Dim SaveData As StructSaveTree
        ' Starts from an empty array so SetTreeData can grow it from upper bound -1.
        ReDim SaveData.TreeData(-1)
        Call Me.SetTreeData(RouteTreeNode, SaveData.TreeData)
        ' tree.xml is overwritten on every save, and from then on it takes priority over tree.ini
        ' at load.
        ModuleSystem.ObjectSerialize(Me.Manager.GetModuleSettingPath(True) & TREE_XML, SaveData, True)

    End Sub

    Private Sub SetTreeData(ByVal Node As TreeNode, ByRef TreeData As StructTree())
        ' Walks the children of the given node, not the node itself, so the root PC never gets a
        ' row; its direct children record the PC as their parent.
        Node = Node.FirstNode
        Do While Node Is Nothing = False
            Dim p As SysDefine.IModule = CType(Node.Parent.Tag, SysDefine.IModule)
            Dim m As SysDefine.IModule = CType(Node.Tag, SysDefine.IModule)

            Dim i As Integer
            i = TreeData.GetUpperBound(0) + 1
            ReDim Preserve TreeData(i)

            With TreeData(i)
                .ParentID = p.ID
                .ParentType = p.ModuleType
                .MyID = m.ID
                .ModuleType = m.ModuleType
            End With
            ' Each node's row is appended before its subtree is written, which puts every parent
            ' ahead of its descendants, as the constructor needs.
            SetTreeData(Node, TreeData)
            Node = Node.NextNode
        Loop

    End Sub

    'アップデート
    Private Sub VersionUpSettingFiles()
        ' The upgrade runs at most once: only when the completion marker is missing and the
        ' "ver002.ver" file is present in the module settings folder.
        If System.IO.File.Exists(Me.Manager.GetModuleSettingPath(True) & Me.UPDATE_MARK_FILE) = True Then
            Exit Sub
        ElseIf System.IO.File.Exists(Me.Manager.GetModuleSettingPath(True) & "ver002.ver") = False Then
            Exit Sub
        End If

        Dim SrsPath As String
        Dim DstPath As String
        SrsPath = Me.Manager.GetConfigurationPath(True)
        DstPath = Me.Manager.GetConfigurationName()

        Try
            Dim curTime As Date

            curTime = Now
            ' The backup folder name joins the configuration name with a date string and HHmmss
            ' time, so repeated upgrades on different runs do not collide.
            DstPath = ModuleSystem.AppPathYen & "Old Version Settings\" & DstPath _
                & "__" & ModuleString.getCEDateString(curTime, True, True, True, True, "") & curTime.ToString("HHmmss") & "backup"
            System.IO.Directory.CreateDirectory(DstPath)
            My.Computer.FileSystem.CopyDirectory(SrsPath, DstPath)
            ' The marker is written only when the backup copy succeeded; on failure the message is
            ' shown and the upgrade is tried again on the next start.
            File.WriteAllText(Me.Manager.GetModuleSettingPath(True) & Me.UPDATE_MARK_FILE, Now.ToString & " Update Completed!")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        ' Runs even when the backup failed, rewriting every setting file from the tree as loaded.
        SaveMapSetting()
    End Sub

    '完了時には各モジュールを保存します。
    Public Function SaveMapSetting() As Boolean

        ' Inside the map editor, old files are deleted first so that files of modules removed
        ' since the last save do not remain; only modules still in the tree are written again
        ' below. Errors during deletion, such as no matching file, are ignored.
        If Me.Manager.InMapEditor = True Then
            On Error Resume Next
            ' The wildcard patterns match the names GetSettingFileName builds: S plus three digits
            ' for servers, C with two three-digit groups for communication modules, M with three
            ' groups for measurement modules.
            Kill(Me.Manager.GetModuleSettingPath(True) & "S???.xml")   'モジュールセッティングパス全削除
            Kill(Me.Manager.GetModuleSettingPath(True) & "C???_???.xml")   'モジュールセッティングパス全削除
            Kill(Me.Manager.GetModuleSettingPath(True) & "M???_???_???.xml")   'モジュールセッティングパス全削除
            Kill(Me.Manager.GetRecordSettingPath(True) & "*.xml")   '記録パス全削除
            ' The record manager rewrites its files right after the record folder is cleared, and
            ' before the alarm folder is cleared.
            Manager.GetRecordManager().SaveSettingToFile()
            Kill(Me.Manager.GetAlarmSettingsPath(True) & "*.xml")   'アラームパス全削除(方法変更)
            On Error GoTo 0
        End If
        ' The tree is written before the module files, then each communication module, each of its
        ' measurement modules, and finally each server.
        Me.SaveTreeXml()
        Dim I As Integer
        Dim K As Integer
        For I = 0 To ComModuleList.Count - 1
            Dim Com As ClassComModule = ComModuleList.Item(I)
            Com.SaveFile()
            Dim MeasModList() As ClassMeasModule = Com.GetAllMeasModule()
            For K = 0 To MeasModList.GetUpperBound(0)
                '第2世代メモリーの場合は使用中のメモリーをセーブする

                MeasModList(K).SaveFile()
                MeasModList(K).SaveCollectionSetting()
                ' Each type test is checked on its own, so a module matching several families has
                ' each matching family's alarm-collection save called, through a cast to that
                ' family's base class.
                If SysDefine.Is2300MeasModule(MeasModList(K).ModuleType) Then
                    DirectCast(MeasModList(K), Class2300MeasModule).SaveAlarmCollectSetting()
                End If
                If SysDefine.IsModuleTypePowerLogger(MeasModList(K).ModuleType) Then
                    CType(MeasModList(K), Class_PowerLoggerBase).SaveAlarmCollectSetting()
                End If
                If SysDefine.IsModuleTypeLogger(MeasModList(K).ModuleType) Then
                    CType(MeasModList(K), SmartSite.MainObject.Class_LoggerBase).SaveAlarmCollectSetting()
                End If
                If SysDefine.IsModuleTypePowerMeter(MeasModList(K).ModuleType) Then
                    CType(MeasModList(K), Class_PowerMeterBase).SaveAlarmCollectSetting()
                End If
                If SysDefine.IsModuleTypePowerAnalyzer(MeasModList(K).ModuleType) Then
                    CType(MeasModList(K), Class_PowerAnalyzerBase).SaveAlarmCollectSetting()
                End If

                If SysDefine.IsModuleTypeRecorder(MeasModList(K).ModuleType) Then
                    CType(MeasModList(K), Class_RecorderBase).SaveAlarmCollectSetting()
                End If

            Next

        Next
        For I = 0 To ComServerList.Count - 1
            DirectCast(ComServerList.Item(I), ClassComServer).SaveFile()
        Next
        ' Returns True on every path; failures inside the individual saves are not reported here.
        Return True
    End Function

    'すべての設定をチェックする
    Public Function CheckMapSetting() As List(Of SysDefine.ClassErrorMsg)

        ' Errors accumulate in this list in a fixed order: duplicate communication IDs, port
        ' checks, then the Class235x frequency check, then per-module duplicate IDs and IP address
        ' checks.
        Dim ErrList As New List(Of SysDefine.ClassErrorMsg)
        Dim ComList() As ClassComModule = Me.Manager.GetAllComModule

        CheckDuplicateComID(ErrList)

        Class235x.MapCheckComPort(ComList, ErrList)

        Class235x.MapCheckFrh(ComList, ErrList)

        For I As Integer = 0 To Me.ComModuleList.Count - 1
            Dim CurCom As ClassComModule = Me.ComModuleList.Item(I)
            CheckDuplicateModuleID(CurCom, ErrList)
            ' The IP address check is applied only to communication modules of the 2300 family,
            ' via a cast to Class235x.
            If SysDefine.Is2300ComModule(CurCom.ModuleType) = True Then
                CType(CurCom, Class235x).MapCheckIpAddress(ErrList)
            End If
        Next
        Return ErrList
    End Function

    'モジュール番号の重複チェック
    Public Function CheckDuplicateComID(ByVal ErrList As List(Of SysDefine.ClassErrorMsg)) As Boolean
        Dim ComList() As ClassComModule = Me.GetAllComModule

        Dim OK As Boolean = True
        ' Compares every pair, so each module that shares an ID is marked, not just the second.
        ' Example: IDs 1, 2, 1 mark the first and third modules red, add two errors and return
        ' False.
        For n1x As Integer = 0 To ComList.GetUpperBound(0)
            Dim Complete As Boolean = True
            For n2x As Integer = 0 To ComList.GetUpperBound(0)
                If n1x = n2x Then Continue For
                If ComList(n1x).ID = ComList(n2x).ID Then
                    OK = False
                    Complete = False
                    Exit For
                End If
            Next
            Try
                If Complete = True Then
                    ' Node colours are reset on every run, so a module whose duplicate was fixed
                    ' goes back to black.
                    SysDefine.SearchTreeNode(RouteTreeNode, ComList(n1x)).ForeColor = Color.Black
                Else
                    SysDefine.SearchTreeNode(RouteTreeNode, ComList(n1x)).ForeColor = Color.Red
                    ' ErrList may be Nothing; the nodes are still recoloured and the result is
                    ' still returned, but no messages are collected.
                    If ErrList IsNot Nothing Then
                        ErrList.Add(New SysDefine.ClassErrorMsg(ComList(n1x), My.Resources.Res_Module2300Object.Res_DuplicateComIDError))
                    End If
                End If
            Catch ex As Exception
                '例外　TreeNodを認識せず。
            End Try
        Next
        Return OK
    End Function

    'モジュール番号の重複チェック
    Private Function CheckDuplicateModuleID(ByVal ComModule As ClassComModule, ByVal ErrList As List(Of SysDefine.ClassErrorMsg)) As Boolean
        Dim MeasMod() As ClassMeasModule = ComModule.GetAllMeasModule
        Dim OK As Boolean = True
        ' Measurement IDs only have to be unique within one communication module, so only that
        ' module's children are compared. Each duplicated module gets one error, because the inner
        ' loop stops at its first match.
        For n1x As Integer = 0 To MeasMod.GetUpperBound(0)
            For n2x As Integer = 0 To MeasMod.GetUpperBound(0)
                If n1x = n2x Then Continue For
                If MeasMod(n1x).ID = MeasMod(n2x).ID Then
                    OK = False
                    If ErrList IsNot Nothing Then
                        ErrList.Add(New SysDefine.ClassErrorMsg(MeasMod(n1x), My.Resources.Res_Module2300Object.Res_DuplicateModIDError))
                        Exit For
                    Else
                        Exit For
                    End If
                End If
            Next
        Next
        Return OK
    End Function


    'XMLモジュールの保存
    Public Function SerializeSetting(ByVal ModuleObj As SysDefine.IModule, ByVal SaveObj As Object) As Boolean
        ' The file path comes from the module's position in the tree, so a module must already be
        ' in the tree before its settings can be written or read.
        Return ModuleSystem.ObjectSerialize(Me.GetSettingFileName(ModuleObj), SaveObj, True)
    End Function

    'XMLモジュールの復元
    Public Function DeserializeSetting(ByVal ModuleObj As SysDefine.IModule, ByVal SaveObjType As Type) As Object
        Return ModuleSystem.ObjectDeserialize(Me.GetSettingFileName(ModuleObj), SaveObjType)
    End Function

    '設定ファイルが存在するかどうか。
    Public Function IsExistXmlSettingFile(ByVal Obj As SysDefine.IModule) As Boolean
        Dim fileName As String = Me.GetSettingFileName(Obj)
        Return File.Exists(fileName)
    End Function

    '設定ファイルを削除する。
    Public Sub DeleteXmlSettingFile(ByVal Obj As SysDefine.IModule)
        Dim fileName As String = Me.GetSettingFileName(Obj)
        Try
            File.Delete(fileName)
        Catch ex As Exception
            ModuleSystem.ClassLog.OutLog(fileName & ": " & ex.Message, 900)
        End Try
    End Sub

    'メモリーがもつ設定の名前
    Private Function GetSettingFileName(ByVal Obj As SysDefine.IModule) As String
        Dim ObjName As String
        ' Server files are "S" plus the server ID in three digits; for example, ID 5 gives
        ' S005.xml.
        If SysDefine.IsModuleTypeServer(Obj.ModuleType) = True Then
            'ComServer
            ObjName = "S" & Obj.ID.ToString("000")
        Else
            Dim ParentObj As SysDefine.IModule
            ' A measurement module is named after the top-level ancestor of its communication
            ' module, while a communication module is looked up directly.
            If SysDefine.IsModuleTypeMeas(Obj.ModuleType) Then
                ParentObj = SearchParent(DirectCast(Obj, ClassMeasModule).Parent)
            Else
                ParentObj = SearchParent(Obj)
            End If
            If ParentObj Is Nothing Then
                'マッピング(間違い？)
                '2300消されたり、接続されていない場合
                ModuleApp.BugMsgBox(String.Format(My.Resources.Res_Module2300Object.Res_GetSettingFileNameError, Obj.ModuleComment))
                ' When no top-level ancestor is found, for example because the module is not
                ' connected in the tree, a warning is shown and a shared bug.xml path is returned.
                Return Me.Manager.GetModuleSettingPath(True) & "bug.xml"
            Else
                If SysDefine.IsModuleTypeCom(Obj.ModuleType) = True Then
                    ' The "_000" format writes an underscore followed by three digits. Example: a
                    ' communication module with ID 7 under server 2 gives C002_007.xml; under the
                    ' PC it uses the PC's ID instead.
                    ObjName = "C" & ParentObj.ID.ToString("000") & Obj.ID.ToString("_000")
                Else
                    ' Example: measurement module 3 on communication module 7 under server 2 gives
                    ' M002_007_003.xml.
                    ObjName = "M" & ParentObj.ID.ToString("000") & DirectCast(Obj, ClassMeasModule).Parent.ID.ToString("_000") & Obj.ID.ToString("_000")
                End If
            End If

        End If
        Return Me.Manager.GetModuleSettingPath(True) & ObjName & ".xml"
    End Function

    '最初のComへのポインタ取得
    Public Function SearchParent(ByVal ComObj As SysDefine.IModule) As SysDefine.IModule
        ' Returns the server when the top-level ancestor is a server, and the PC object when the
        ' ancestor is itself a communication module sitting directly under the PC.
        Dim ModuleObj As SysDefine.IModule = Me.SearchTopLevelComObject(ComObj)
        If ModuleObj Is Nothing Then Return Nothing
        If SysDefine.IsModuleTypeCom(ModuleObj.ModuleType) = True Then
            Return SysDefine.GetPC()
        Else
            Return ModuleObj
        End If
    End Function

    '対象のコンポーネントのすぐ上のコンポーネントを求める
    Private Function SearchTopLevelComObject(ByVal ComObj As SysDefine.IModule) As SysDefine.IModule

        'ノードを検索する。見つからなければnothingが返される。
        Dim nod As TreeNode = SysDefine.SearchTreeNode(RouteTreeNode, ComObj)
        If nod Is Nothing Then Return Nothing

        Dim parent As SysDefine.IModule
        ' Climbs until the node's parent is the PC and returns that node's module, which may be
        ' the starting module itself when it hangs directly under the PC.
        Do
            parent = nod.Parent.Tag
            If SysDefine.IsModuleTypePC(parent.ModuleType) = True Then
                Return CType(nod.Tag, SysDefine.IModule)
            Else
                nod = nod.Parent
            End If
        Loop
    End Function


    ''' <summary>
    ''' An ID of -1 asks the private overload to pick the next free communication ID.
    ''' </summary>
    Public Function AddModuleCom(ByVal ModuleType As Integer, ByVal nod As TreeNode) As ClassComModule
        Dim Mymod As ClassComModule = Me.AddModuleCom(ModuleType, -1, nod)
        Return Mymod
    End Function

    Private Function AddModuleCom(ByVal ModuleType As Integer, ByVal ID As Integer, ByVal nod As TreeNode) As ClassComModule
        ' A negative ID means automatic numbering and a brand-new module. Loading from file passes
        ' the saved ID, so fAuto is False.
        Dim fAuto As Boolean = ID < 0
        If SysDefine.IsModuleTypeCom(ModuleType) = False Then
            Return Nothing
        End If
        Dim ParentType As Integer = GetModuleType(nod)
        ' Under anything other than the PC or a server, only a 2351 module under an Air-type
        ' parent is allowed, and then only if CanAddChildren agrees; every other combination shows
        ' the connection error at NONE.
        If SysDefine.IsModuleTypePC(ParentType) = False AndAlso SysDefine.IsModuleTypeServer(ParentType) = False Then
            If SysDefine.IsModuleTypeAir(ParentType) = False Then
                GoTo NONE
            ElseIf Not ModuleType = SysDefine.MODULE_2351 Then
                GoTo NONE
            End If
            If Not Me.CanAddChildren(nod) Then Return Nothing
        End If
        If SysDefine.IsModuleTypeVirtualCom(ModuleType) = False Then
            'まずはないようにする。
            If fAuto = True Then
                ' Picks the lowest ComID from 1 upward that is not in use, restarting the scan
                ' after each hit. Example: existing IDs 1, 2 and 4 give 3.
                Dim n As Integer = 1
Start1:
                For i As Integer = 0 To ComModuleList.Count - 1
                    Dim com As ClassComModule = ComModuleList.Item(i)
                    If com.ComID = n Then
                        n = n + 1
                        GoTo Start1
                    End If
                Next
                ID = n
            End If
        Else
            ' At most one virtual communication module is created automatically; if one already
            ' exists, Nothing is returned without a message.
            If fAuto = True Then
                For M0 As Integer = 0 To Me.ComModuleList.Count - 1
                    If SysDefine.IsModuleTypeVirtualCom(Me.ComModuleList(M0).ModuleType) = True Then
                        Return Nothing
                    End If
                Next

            End If
        End If

        Dim newmod As ClassComModule = LibBridge.ClassBridge.CreateComModule(Me, ModuleType, ID, fAuto)
        Me.ComModuleList.Add(newmod)
        ' Only automatically numbered modules are hooked here; modules loaded at construction are
        ' hooked by Create.
        If fAuto = True Then
            AddHandler newmod.UpdateSetting, AddressOf Me.UpdateComSetting
        End If
        Dim newnod As TreeNode = nod.Nodes.Add("")
        ' The Tag is set before Load, because Load receives the node and the module may need to
        ' find itself in the tree.
        newnod.Tag = newmod
        newmod.Load(newnod, fAuto)

        With newnod
            .Text = SysDefine.MakeViewText(newmod)
            .ImageIndex = SysDefine.GetImageIndex(ModuleType)
            .SelectedImageIndex = .ImageIndex
            ' A tree not yet shown in a TreeView has no TreeView, so selection is skipped.
            If .TreeView Is Nothing = False Then
                .TreeView.SelectedNode = newnod
                newnod.EnsureVisible()
            End If
        End With

        Return newmod
NONE:
        ModuleSystem.AppMsgBox(String.Format(My.Resources.Res_Module2300Object.Res_ConnectError, nod.Text, SysDefine.GetDefaultModuleName(ModuleType)), MsgBoxStyle.OkOnly)
        Return Nothing
    End Function

    Public Function AddModuleVirtualCom() As ClassComModule
        ' The virtual module always sits under the root. The tree is saved straight away, so the
        ' new module survives even without a full SaveMapSetting.
        Dim mod0 As ClassComModule = Me.AddModuleCom(SysDefine.MODULE_VCOM, -1, Me.RouteTreeNode)
        If mod0 Is Nothing Then
            Return Nothing
        End If
        Call Me.SaveTreeXml()
        Return mod0
    End Function

    '2005.10.12 追記
    'COMの場合いくつかのFAサーバーをもっています。
    '初期チェック後は機能しない。
    '1個のサーバーあたり、子供の数が19個以上はチェックします。
    Private Function CanAddChildren(ByVal nod As TreeNode) As Boolean
        ' The node's Tag is expected to be a Class235x. Under a PC-master node there is no limit
        ' on children.
        If CType(nod.Tag, Class235x).IsPcMaster = True Then
            Return True
        End If
        ' A non-master node accepts at most two children.
        If nod.Nodes.Count = 2 Then
            ModuleSystem.AppMsgBox(String.Format(My.Resources.Res_Module2300Object.Res_NodesCount2, nod.Text), MsgBoxStyle.OkOnly)
            Return False
        End If
        If CType(nod.Parent.Tag, Class235x).IsPcMaster = True Then
            Return True
        End If
        ' Climbs to the ancestor whose parent is the PC-master node; the child limit applies to
        ' that ancestor's whole subtree.
        Do
            If CType(nod.Parent.Parent.Tag, Class235x).IsPcMaster = True Then
                Exit Do
            Else
                nod = nod.Parent
            End If
        Loop
        ' The limit counts every descendant of that ancestor. Example: 19 descendants already
        ' present refuses the addition, while 18 allows it.
        If Me.CountChildren(nod) > 18 Then
            'エラー    
            ModuleSystem.AppMsgBox(String.Format(My.Resources.Res_Module2300Object.Res_MaxComChildCount, nod.Parent.Text, nod.Text, CInt(20).ToString), MsgBoxStyle.OkOnly)
            Return False
        End If
        Return True

    End Function

    ''' <summary>
    ''' Returns the total number of descendants: the direct children plus each child's own count.
    ''' Example: two children with one child each give 2 + 1 + 1 = 4.
    ''' </summary>
    Private Function CountChildren(ByVal nod As TreeNode) As Integer
        Dim n As Integer = nod.Nodes.Count
        Dim nxt As TreeNode = nod.FirstNode
        Do
            If nxt Is Nothing Then
                Return n
            Else
                n += CountChildren(nxt)
                nxt = nxt.NextNode
            End If
        Loop

    End Function

    Public Function AddModuleServer(ByVal ModuleType As Integer, ByVal nod As TreeNode) As ClassComServer
        ' An ID of 0 asks the private overload to number the server automatically.
        Dim Mymod As ClassComServer = Me.AddModuleServer(ModuleType, 0, nod)
        Return Mymod
    End Function

    Private Function AddModuleServer(ByVal ModuleType As Integer, ByVal ID As Integer, ByVal nod As TreeNode) As ClassComServer

        ' Any ID below 1 triggers automatic numbering, so 0 and negative values behave the same.
        Dim fAuto As Boolean = ID < 1
        If SysDefine.IsModuleTypeServer(ModuleType) = False Then
            Return Nothing
        End If
        ' Servers may only hang directly under the PC; any other parent shows a message and
        ' returns Nothing.
        If SysDefine.IsModuleTypePC(GetModuleType(nod)) = False Then
            ModuleSystem.AppMsgBox(My.Resources.Res_Module2300Object.Res_AddModuleServerError, MsgBoxStyle.OkOnly)
            Return Nothing
        Else
            If fAuto = True Then
                ID = 1
Start1:
                Dim server As ClassComServer
                Dim i As Integer
                ' The For loop ends with i equal to Count only when no server holds this ID, and
                ' then that ID is used; otherwise the next ID is tried. Example: servers 1 and 2
                ' give ID 3.
                For i = 0 To ComServerList.Count - 1
                    server = CType(ComServerList.Item(i), ClassComServer)
                    If server.ServerID = ID Then
                        Exit For
                    End If
                Next
                If i = ComServerList.Count Then GoTo NoSame
                ID = ID + 1
                GoTo Start1
NoSame:
            End If

            '新しいモジュールを作成
            Dim newmod As ClassComServer = Nothing
            ' Every server type is created as a ClassFaServer.
            newmod = New ClassFaServer(ModuleType, ID)
            Me.ComServerList.Add(newmod)
            Dim newnod As TreeNode = nod.Nodes.Add("")
            newnod.Tag = newmod
            newmod.Load(fAuto)

            With newnod
                .Text = SysDefine.MakeViewText(newmod)
                .ImageIndex = SysDefine.GetImageIndex(ModuleType)
                .SelectedImageIndex = .ImageIndex
                If .TreeView Is Nothing = False Then
                    .TreeView.SelectedNode = newnod
                    newnod.EnsureVisible()
                End If
            End With

            Return newmod
        End If

    End Function

    '2004.01.26　通信ランゲージタイプでガード
    Public Function AddModuleMeas(ByVal ModuleType As Integer, ByVal nod As TreeNode) As ClassMeasModule
        ' A non-measurement type is refused silently; a parent that is not a communication module
        ' shows the connection error.
        If SysDefine.IsModuleTypeMeas(ModuleType) = False Then
            Return Nothing
        ElseIf SysDefine.IsModuleTypeCom(Me.GetModuleType(nod)) = False Then
            ModuleSystem.AppMsgBox(String.Format(My.Resources.Res_Module2300Object.Res_ConnectError, nod.Text, SysDefine.GetDefaultModuleName(ModuleType)), MsgBoxStyle.OkOnly)
            Return Nothing
        End If
        Dim com As ClassComModule = CType(nod.Tag, ClassComModule)
        ' The communication module decides its own capacity and creates the child, so the tree
        ' node for it is not added here.
        If com.IsMeasModuleCountMax Then
            ModuleSystem.AppMsgBox(My.Resources.Res_Module2300Object.Res_MeasModuleCountMax, MsgBoxStyle.OkOnly)
            Return Nothing
        End If
        Return com.AddMeasModule(ModuleType)
    End Function

    'ComServerの削除
    Public Sub RemoveComServer(ByVal Obj As Object)
        If SysDefine.IsModuleTypeServer(CType(Obj, SysDefine.IModule).ModuleType) = True Then
            Dim nod As TreeNode
            nod = SysDefine.SearchTreeNode(Me.RouteTreeNode, Obj)
            If nod Is Nothing Then
                Exit Sub
            End If
            ' The next sibling is read before a child is removed, because removing the child
            ' changes the sibling links.
            Dim child As TreeNode = nod.FirstNode
            Dim temp As TreeNode
            Do
                If child Is Nothing Then Exit Do
                temp = child.NextNode

                ' Child servers and communication modules are removed depth-first, so their own
                ' children and list entries go before this server's node is detached.
                If SysDefine.IsModuleTypeServer(CType(child.Tag, SysDefine.IModule).ModuleType) = True Then
                    Me.RemoveComServer(child.Tag)
                Else
                    Me.RemoveComModule(child.Tag)
                End If
                child = temp
            Loop
            CType(Obj, ClassComServer).Remove()
            nod.Remove()
            Me.ComServerList.Remove(Obj)
        End If
    End Sub

    'ComModuleの削除
    Public Sub RemoveComModule(ByVal Obj As Object)
        If SysDefine.IsModuleTypeCom(CType(Obj, SysDefine.IModule).ModuleType) = True Then
            Dim nod As TreeNode
            nod = SysDefine.SearchTreeNode(Me.RouteTreeNode, Obj)
            If nod Is Nothing Then
                Exit Sub
            End If
            Dim child As TreeNode = nod.FirstNode
            Dim temp As TreeNode
            Do
                If child Is Nothing Then Exit Do
                temp = child.NextNode

                ' Each child goes through the communication-type check; a child that is not a
                ' communication module is left alone here and goes away when this node is removed.
                Me.RemoveComModule(child.Tag)
                child = temp
            Loop
            CType(Obj, ClassComModule).Remove()
            nod.Remove()
            ' The module's own cleanup runs before its node and list entry are removed.
            Me.ComModuleList.Remove(CType(Obj, ClassComModule))
        End If
    End Sub

    Public Sub RemoveMeasModule(ByVal Obj As Object)
        If SysDefine.IsModuleTypeMeas(CType(Obj, SysDefine.IModule).ModuleType) = True Then
            Dim obj0 As ClassMeasModule = CType(Obj, ClassMeasModule)
            ' Measurement modules are not held in this manager's lists; their parent communication
            ' module removes them itself.
            obj0.Parent.RemoveMeasModule(obj0)
        End If
    End Sub

    '通常モジュールタイプを求める
    Private Function GetModuleType(ByVal nod As TreeNode) As Integer
        ' Expects every node's Tag to be an IModule, including the root.
        Return CType(nod.Tag, SysDefine.IModule).ModuleType
    End Function

    Public Function GetRouteTreeNode() As TreeNode
        Return Me.RouteTreeNode
    End Function

    Public Function GetAllComServer() As ClassComServer()
        Dim i As Integer
        ' Returns a new array copied from the list; adding or removing servers later does not
        ' change it. An empty list gives a zero-length array.
        Dim res(-1 + Me.ComServerList.Count) As ClassComServer

        For i = 0 To ComServerList.Count - 1
            res(i) = CType(Me.ComServerList.Item(i), ClassComServer)
        Next
        Return res
    End Function

    Public Function GetAllComModule() As ClassComModule()
        Dim i As Integer
        ' Returns a snapshot array, like GetAllComServer, so callers can remove modules while
        ' looping over it.
        Dim res(-1 + Me.ComModuleList.Count) As ClassComModule

        For i = 0 To ComModuleList.Count - 1

            res(i) = Me.ComModuleList.Item(i)
        Next
        Return res
    End Function

#Region "ModuleList Utility"
    Private Function MakeModuleSettingPath(ByVal Name As String) As String
        ' No trailing separator is added, so callers join file names with Path.Combine.
        Return ModuleSystem.AppPathYen & "Settings\" & Name & "\ModuleSettings"
    End Function
    Private Function MakeSettingPath(ByVal Name As String) As String
        Return ModuleSystem.AppPathYen & "Settings\" & Name
    End Function

    Public Function ModuleListCombine(ByVal NowName As String, ByVal ModList As System.Collections.Generic.List(Of String)) As Boolean
        Dim DataX As List(Of StructTree) = New List(Of StructTree)
        ' Work is done in a temporary "Combine_" folder named with the current ticks, so the
        ' current settings stay untouched until the final swap.
        Dim TmpName As String = "Combine_" & Now.Ticks.ToString
        Dim TmpPath As String = Me.MakeModuleSettingPath(TmpName)
        Try
            ' The temporary folder starts as a full copy of the current settings, and then its
            ' module-settings folder is emptied, so only the merged module files end up there.
            My.Computer.FileSystem.CopyDirectory(MakeSettingPath(NowName), MakeSettingPath(TmpName))
            My.Computer.FileSystem.DeleteDirectory(TmpPath, FileIO.DeleteDirectoryOption.DeleteAllContents)
            My.Computer.FileSystem.CreateDirectory(TmpPath)
        Catch ex As Exception
            Return False
        End Try
        ' The current settings name is appended to the caller's list, so the list is changed, and
        ' the current tree rows are added after those of the other sources.
        ModList.Add(NowName)
        For I As Integer = 0 To ModList.Count - 1
            Dim fileName As String = System.IO.Path.Combine(MakeModuleSettingPath(ModList.Item(I)), TREE_XML)
            ' A source without tree.xml is skipped. An unreadable tree shows a message and its
            ' module files are not copied either.
            If File.Exists(fileName) = True Then

                Dim list() As StructTree = Me.ReadTreeXml(fileName)
                If list Is Nothing Then
                    ModuleSystem.AppMsgBox("tree is nothing", MsgBoxStyle.OkOnly)
                Else
                    For J As Integer = 0 To list.GetUpperBound(0)

                        For K As Integer = 0 To DataX.Count - 1
                            ' Any row whose MyID is already collected, whatever its module type,
                            ' aborts the whole merge and deletes the temporary folder.
                            If list(J).MyID = DataX(K).MyID Then
                                ModuleSystem.AppMsgBox(ModList.Item(I) & vbCrLf & String.Format(My.Resources.Res_Module2300Object.Res_ModuleListCombineError, list(J).MyID.ToString), MsgBoxStyle.OkOnly)
                                GoTo StartError
                            End If
                        Next
                        DataX.Add(list(J))
                    Next

                    Dim files() As String = Directory.GetFiles(MakeModuleSettingPath(ModList.Item(I)), "*.xml")
                    If files Is Nothing = False Then
                        For J As Integer = 0 To files.GetUpperBound(0)
                            Dim name As String = System.IO.Path.GetFileName(files(J))
                            ' Every other XML file is copied with overwrite, so a file of the same
                            ' name from a later source replaces one from an earlier source.
                            If name.ToUpper <> TREE_XML.ToUpper AndAlso name.ToUpper <> "TGMEMBER.XML" Then
                                Try
                                    System.IO.File.Copy(files(J), System.IO.Path.Combine(TmpPath, name), True)
                                Catch ex As Exception
                                    GoTo StartError
                                End Try
                            End If
                        Next
                    End If

                End If

            End If

        Next
        ' Rows are first sorted by MyID; OrderBy then sorts stably by depth, so parents come
        ' before children and IDs stay ascending within each depth. Example: MyID 2 under row 5,
        ' and row 5 under the PC, have depths 1 and 0, so 5 is written first.
        DataX.Sort(AddressOf SortFunc)
        Dim rows As List(Of StructTree) = DataX
        DataX = rows.OrderBy(Function(t) TreeDepth(rows, t)).ToList()
        Dim TmpX As StructSaveTree
        TmpX.TreeData = DataX.ToArray
        ModuleSystem.ObjectSerialize(System.IO.Path.Combine(TmpPath, TREE_XML), TmpX, True)
        Dim settingPath As String = Me.MakeSettingPath(NowName)
        Try
            ' The current settings folder is deleted and the temporary folder is moved into its
            ' place; a failure after the delete shows a critical message and returns False.
            My.Computer.FileSystem.DeleteDirectory(settingPath, FileIO.DeleteDirectoryOption.DeleteAllContents)
            My.Computer.FileSystem.MoveDirectory(Me.MakeSettingPath(TmpName), Me.MakeSettingPath(NowName))
        Catch ex As Exception
            ModuleSystem.AppMsgBox("Combine Critical Error!", vbCritical)
            Return False
        End Try

        Return True
StartError:
        Try
            System.IO.Directory.Delete(MakeSettingPath(TmpName), True)
        Catch ex As Exception
        End Try
        Return False
    End Function

    Private Function SortFunc(ByVal a As StructTree, ByVal b As StructTree) As Integer
        ' Compares by subtraction, giving ascending MyID order.
        Return a.MyID - b.MyID
    End Function

    ''' <summary>
    ''' Number of ancestors of a row below the PC, so parents order before their children.
    ''' </summary>
    Private Function TreeDepth(ByVal rows As List(Of StructTree), ByVal row As StructTree) As Integer
        Dim depth As Integer = 0
        ' Follows ParentID to the row whose MyID matches, counting the steps until the parent is
        ' the PC or cannot be found. Stopping at the row count keeps a cycle of IDs from looping
        ' forever.
        Do While SysDefine.IsModuleTypePC(row.ParentType) = False AndAlso depth < rows.Count
            Dim parentID As Integer = row.ParentID
            Dim idx As Integer = rows.FindIndex(Function(r) r.MyID = parentID)
            If idx < 0 Then Exit Do
            row = rows(idx)
            depth += 1
        Loop
        Return depth
    End Function
#End Region

End Class
