' Manages the monitoring screen's layouts. It keeps a tree of layout names saved as one XML list
' in the layout setting folder, a table binding F1–F8 to layout names, and one XML file per layout
' holding a serialized ClassLayoutSave with the background picture, monitor windows and placed
' parts. The constructor rebuilds the tree from that list; when the list is absent and no marker
' file exists, it first converts legacy INI layouts into XML. LoadLayout and SaveLayout move data
' between screen and files through FromClassLayoutSave and ToClassLayoutSave, and a serialized
' snapshot lets LoadLayout detect unsaved edits. A refresh timer runs only between the system
' manager's monitor-started and monitor-stopped events, and Close must be called to stop it and
' detach those handlers.
Imports System.IO
Imports System.Xml.Serialization

Imports Brilavel.SmartSite.Lib.ModuleSystem
Imports Brilavel.SmartSite.Lib.Module9768Option
Imports Brilavel.SmartSite.Lib.ModuleFormTool

Imports Brilavel.SmartSite.MainObject.ModuleAppSetting
Imports Brilavel.SmartSite.MainObject

Imports Brilavel.SmartSite.LibBridge

''' <summary>
''' Owns one layout tree, the function-key table and the list of placed parts. The controls
''' themselves live on the owner control and picture box that the system manager provides, which
''' this class only reads and writes.
''' </summary>
Public Class ClassLayoutManager

    'レイアウトツリー定義
    Private Const TYPE_FOLDER As Integer = 0
    ''' <summary>
    ''' These type values are stored as boxed Integers in TreeNode.Tag and in
    ''' LayoutNode.MyType/ParentType. SearchTreeNode and SaveTreeNode DirectCast every Tag to
    ''' Integer, so each node added to the tree must carry one of them.
    ''' </summary>
    Private Const TYPE_FILE As Integer = 1
    ''' <summary>
    ''' The root gets its own type so that a search for a file or folder never matches the root
    ''' itself, even when a layout shares the root's text.
    ''' </summary>
    Private Const TYPE_ROOT As Integer = 2

    'トップレイアウト名
    Public Shared TOP_LAYOUT_VIEW As String = My.Resources.Res_ClassLayout.Res_FileTopView

    'ツリービュー最上位値
    Private Shared TREEVIEW_TOP_NAME As String = My.Resources.Res_ClassLayout.Res_FileLayout

    'レイアウトファイル拡張子
    Private Shared LAYOUT_XML As String = TREEVIEW_TOP_NAME & ".xml"

    'メイン画面名
    Public Const DEFAULT_LAYOUT_TEMPLATE As String = "DEFAULT_LAYOUT_TEMPLATE"    '5.16以降

    ''' <summary>
    ''' The presence of this file in the setting folder means the one-time INI conversion has
    ''' already run. InitLayoutTreeNode checks it only when the tree XML is missing.
    ''' </summary>
    Private Const UPDATE_MARK_FILE As String = "UpdateCompleted"

    ''' <summary>
    ''' Serialized snapshot of the screen as last loaded or saved. LoadLayout compares it with a
    ''' fresh snapshot to decide whether to ask about unsaved changes.
    ''' </summary>
    Private PrevMemStream As New MemoryStream()
    ''' <summary>
    ''' Holds the most recent snapshot taken by LoadLayout for that comparison.
    ''' </summary>
    Private CurrentMemStream As New MemoryStream()

    'ツリービュー
    Private LayoutTreeNode As New TreeNode
    'レイアウト名(タグ検索用)
    Private LayoutNameList As New List(Of String)

    'ファンクションキー配置
    Private ShortCutKey As New List(Of String)

    'システムマネージャー
    Private SysManager As ClassSystemManager

    '現在開いているレイアウトファイル名
    Public Property CurrentLayout As ClassCurrentLayout = Nothing

    '背景名
    Private Picture As String = ""
    '表示ｸﾞﾘｯﾄﾞ
    Private _Grid As Integer = 1

    ''' <summary>
    ''' Created in the constructor with the same system manager and exposed read-only through
    ''' GraphManager.
    ''' </summary>
    Private GManager As ClassGraphDataManager

#Region " Event "

    ''' <summary>
    ''' Raised only at the end of a successful file load, carrying the name that has just become
    ''' current.
    ''' </summary>
    Public Event LoadLayoutEvent(LaoutNameEventArgs As LayoutNameEventArgs)

#End Region

    ''' <summary>
    ''' The order matters here. The eight shortcut slots must exist and the root node must be set up
    ''' before InitLayoutTreeNode, because it writes into slots by index and adds children under the
    ''' root. Event handlers are attached last.
    ''' </summary>
    Public Sub New(a_SysManager As ClassSystemManager)
        SysManager = a_SysManager
        GManager = New ClassGraphDataManager(SysManager)

        ' Slot index 0 stands for F1 and index 7 for F8. Assigning through Item(KeyNumber - 1)
        ' needs all eight slots to exist, with Nothing meaning the key is unassigned.
        For i As Integer = 1 To 8
            ShortCutKey.Add(Nothing)
        Next

        With LayoutTreeNode
            .Text = TREEVIEW_TOP_NAME
            ' The root uses image index 0, while AddTreeNode gives the top view index 1 and every
            ' other layout index 2.
            .Tag = TYPE_ROOT
            .ImageIndex = TYPE_FOLDER
            .SelectedImageIndex = .ImageIndex
        End With

        ' Reads the saved tree or builds one. The INI conversion may run here and show message
        ' boxes during construction.
        InitLayoutTreeNode()

        ' The timer follows the monitoring state. It is created when monitoring starts and
        ' destroyed when it stops.
        AddHandler SysManager.MonitorStarted, AddressOf MonitorStarted
        AddHandler SysManager.MonitorStopped, AddressOf MonitorStopped

    End Sub

    ''' <summary>
    ''' Shuts down the timer, disposes every monitor window and layout part, and detaches from the
    ''' system manager. Without the RemoveHandler calls the system manager would keep this instance
    ''' reachable and keep calling MonitorStarted on it.
    ''' </summary>
    Public Sub Close()

        DisposeRefreshTimer()
        LayoutClear()
        RemoveHandler SysManager.MonitorStarted, AddressOf MonitorStarted
        RemoveHandler SysManager.MonitorStopped, AddressOf MonitorStopped

    End Sub

    ''' <summary>
    ''' Stored value only; nothing in this class reads it.
    ''' </summary>
    Public Property Grid As Integer
        Get
            Return _Grid
        End Get
        Set(value As Integer)
            _Grid = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the names in the order they were added to the tree, including the top view. Dialogs
    ''' receive this array to offer link and save targets.
    ''' </summary>
    Public Function GetAllLayoutName() As String()
        Return LayoutNameList.ToArray()
    End Function

    Public Function IsTopViewSaved() As Boolean
        ' Only checks that the file exists. As with every path built here, the setting path is
        ' concatenated directly with the name, so GetLayoutSettingPath(True) has to end with a
        ' separator.
        Return File.Exists(SysManager.GetLayoutSettingPath(True) & TOP_LAYOUT_VIEW & ".xml")
    End Function

#Region " RefreshTimer関連 "

    ''' <summary>
    ''' Non-Nothing only while monitoring runs; CreateRefreshTimer and DisposeRefreshTimer keep it
    ''' that way.
    ''' </summary>
    Private RefreshTimer As Timer
    Private Const MAX_FORM_MONI_NUM As Int16 = 50 'ドット入力/2331の最大データ数
    ''' <summary>
    ''' Cutoff used by ReadOldSetting for legacy files of version 5 or lower. Slots 20 to 49 of
    ''' those files are zero-filled instead of read.
    ''' </summary>
    Private Const MAX_FORM_MONI_NUM_5 As Int16 = 20

    Public Function GetSystemManager() As ClassSystemManager
        Return SysManager
    End Function

    ''' <summary>
    ''' Returns early when a timer already exists, so a repeated MonitorStarted does not attach a
    ''' second Tick handler.
    ''' </summary>
    Private Sub CreateRefreshTimer()
        If RefreshTimer IsNot Nothing Then Return

        RefreshTimer = New Timer
        With RefreshTimer
            AddHandler .Tick, AddressOf RefreshTimer_Tick
            ' Fires once a second; each tick asks every placed part to refresh itself.
            .Interval = 1000
            .Enabled = True
        End With
    End Sub

    ''' <summary>
    ''' Safe to call when no timer exists, which Close relies on when monitoring was never started.
    ''' </summary>
    Private Sub DisposeRefreshTimer()

        If RefreshTimer Is Nothing Then Return

        With RefreshTimer
            .Enabled = False
            RemoveHandler .Tick, AddressOf RefreshTimer_Tick
            ' The handler is removed and the timer disabled before disposal, and the field is
            ' cleared so that CreateRefreshTimer can build a new timer later.
            .Dispose()
            RefreshTimer = Nothing
        End With

    End Sub

    ''' <summary>
    ''' Walks LayoutPartsList in insertion order and calls each part's RefreshTimerFunc. Derived
    ''' classes may override it to change what happens each second.
    ''' </summary>
    Protected Overridable Sub RefreshTimer_Tick(sender As Object, e As EventArgs)

        Dim p As ClassFormControl
        For Each p In LayoutPartsList
            p.RefreshTimerFunc()
        Next

    End Sub

    Private Sub MonitorStarted(sender As ClassSystemManager)
        CreateRefreshTimer()
    End Sub

    Private Sub MonitorStopped(sender As ClassSystemManager)
        DisposeRefreshTimer()
    End Sub

#End Region


    Public Function GetLayoutTreeNode() As TreeNode
        Return LayoutTreeNode
    End Function

    ''' <summary>
    ''' Builds the tree in three passes. The top view is added first, then the saved entries in file
    ''' order under their saved parents, then any layout XML files in the folder that the list does
    ''' not mention. Function keys are restored from the saved entries as they are read.
    ''' </summary>
    Private Sub InitLayoutTreeNode()
        Dim r As List(Of LayoutNode) = Nothing

        If File.Exists(SysManager.GetLayoutSettingPath(True) & LAYOUT_XML) Then
            'XMLが存在する場合、レイアウトツリーをXMLから再生する
            Try
                ' A corrupt or unreadable tree file is logged and treated as empty, so
                ' construction continues with the top view and the folder scan only.
                r = DirectCast(ObjectDeserialize(SysManager.GetLayoutSettingPath(True) & LAYOUT_XML, GetType(List(Of LayoutNode)), 3), List(Of LayoutNode))
            Catch ex As Exception
                ClassLog.OutLog("ClassLayoutManager.ReadLayoutXml: " & ex.Message, 900)
                r = Nothing
            End Try

        Else
            'XMLが存在しない場合
            If Not File.Exists(SysManager.GetLayoutSettingPath(True) & UPDATE_MARK_FILE) Then
                'アップデート完了していない場合
                UpdateVB6Setting()
                ' The marker is written even if some layouts failed to convert. Write errors are
                ' ignored, which means the conversion runs again at the next start.
                Try
                    File.WriteAllText(SysManager.GetLayoutSettingPath(True) & UPDATE_MARK_FILE, Now.ToString() & " Update Completed!")
                Catch ex As Exception
                End Try
            End If

        End If

        ' Both a missing and an unreadable tree file end up here, and the folder scan below still
        ' recovers every layout file by name.
        If r Is Nothing Then
            'レイアウトが存在しなかった場合
            r = New List(Of LayoutNode)
        End If

        'ツリービュー作成
        AddTreeNode(LayoutTreeNode, TYPE_FILE, TOP_LAYOUT_VIEW)

        ' Parents must come before their children in the list, because SearchTreeNode looks for
        ' the parent among nodes already added. SaveTreeNode writes in depth-first pre-order, so
        ' files it produced meet this rule.
        For i As Integer = 0 To r.Count - 1
            ' Reserved names get no tree node but can still keep their function key, so a hidden
            ' template or folder-named entry still answers its F key.
            If IsNeedlessOnTreeNode(r(i).MyName) Then

                'ファンクションキー作成
                AddShortCutKey(r(i).MyName, r(i).FunctionKey)
            Else

                ' The search is by saved parent type and name, case-insensitive, and recurses into
                ' folders starting from the root.
                Dim pn As TreeNode = SearchTreeNode(LayoutTreeNode, r(i).ParentType, r(i).ParentName)

                AddTreeNode(pn, r(i).MyType, r(i).MyName)
                'ファンクションキー作成
                AddShortCutKey(r(i).MyName, r(i).FunctionKey)
            End If
        Next

        ''Treeviewをレイアウトフォルダ内のxmlファイルと整合
        SearchRegistrableTreeNode(r)


    End Sub

    ''' <summary>
    ''' Case-insensitive check against the template name and the two language variants each of the
    ''' layout-folder name and the top-view name. Those files stay out of the tree and out of the
    ''' folder scan.
    ''' </summary>
    Private Function IsNeedlessOnTreeNode(ByVal Name As String) As Boolean
        'ノード表示を必要としない場合TRUEを返す
        If String.Compare(Name, DEFAULT_LAYOUT_TEMPLATE, True) = 0 Then Return True
        If String.Compare(Name, My.Resources.Res_ClassLayout.Res_FileLayoutE, True) = 0 Then Return True
        If String.Compare(Name, My.Resources.Res_ClassLayout.Res_FileLayoutJ, True) = 0 Then Return True
        If String.Compare(Name, My.Resources.Res_ClassLayout.Res_FileTopViewE, True) = 0 Then Return True
        If String.Compare(Name, My.Resources.Res_ClassLayout.Res_FileTopViewJ, True) = 0 Then Return True

        Return False
    End Function

    'Treeviewをレイアウトフォルダ内のxmlファイルと整合
    Private Sub SearchRegistrableTreeNode(ByRef Data As List(Of LayoutNode))

        ' Adds root-level file nodes for XML files in the setting folder that the saved list does
        ' not name. For example, Plant2.xml with no "Plant2" entry becomes a new child of the
        ' root. Matching ignores case.
        Dim retXml() As String
        ' The same folder holds the tree XML and every layout XML, so the scan sees all of them.
        Dim SettingPath As String = SysManager.GetLayoutSettingPath(True)
        Dim NeedToadd As New ArrayList 'traverse ノードに加えるレイアウト名
        '-----------------------------------------------------
        'フォルダから拡張子の「.xml」のついたファイルの一覧を取得
        retXml = Directory.GetFiles(SettingPath, "*.xml")
        'フルパスをファイル名に変更
        For i As Integer = 0 To retXml.GetUpperBound(0)
            ' Only the bare name is compared from here on, for example C:\x\Plant2.xml becomes
            ' Plant2.
            retXml(i) = Path.GetFileNameWithoutExtension(retXml(i))


            '除外ノードに含まれていなかったら登録
            If IsNeedlessOnTreeNode(retXml(i)) = False Then
                Dim IsExist As Boolean = False
                For j As Integer = 0 To Data.Count - 1
                    ' Names are compared only with entries of the saved list, not with nodes
                    ' already in the tree. AddTreeNode discards any remaining duplicates, such as
                    ' the top view.
                    If String.Compare(retXml(i), Data.Item(j).MyName, True) = 0 Then
                        IsExist = True
                        Exit For
                    End If
                Next

                If IsExist = False Then NeedToadd.Add(retXml(i))

            End If
        Next

        'ノードに追加
        For i As Integer = 0 To NeedToadd.Count - 1
            ' AddTreeNode returns Nothing and adds nothing when the name already exists anywhere
            ' under the root.
            AddTreeNode(LayoutTreeNode, TYPE_FILE, NeedToadd.Item(i).ToString)
        Next

    End Sub

    ''' <summary>
    ''' A node counts as invalid only when it is Nothing; any node of any type passes.
    ''' </summary>
    Private Function IsInvalidNode(n As TreeNode) As Boolean
        Return n Is Nothing
    End Function

    ''' <summary>
    ''' Refuses a duplicate by searching DestNode and its folders with the same type and a
    ''' case-insensitive name, and returns Nothing in that case. Otherwise it adds a child whose key
    ''' and text are Name, tags it with Typ, picks its icon, and records the name in LayoutNameList.
    ''' The returned node lets callers select it.
    ''' </summary>
    Private Function AddTreeNode(DestNode As TreeNode, Typ As Integer, Name As String) As TreeNode

        ' Because of this check, LayoutNameList receives each type and name pair only once per
        ' tree.
        If SearchTreeNode(DestNode, Typ, Name) IsNot Nothing Then Return Nothing

        Dim r As TreeNode
        r = DestNode.Nodes.Add(Name, Name)
        With r
            .Tag = Typ
            ' Exact, case-sensitive comparison; only the top view gets icon 1.
            If Name = TOP_LAYOUT_VIEW Then
                .ImageIndex = 1
            Else
                .ImageIndex = 2
            End If
            .SelectedImageIndex = .ImageIndex
        End With

        ' The name list is what dialogs receive as link targets and existing names.
        LayoutNameList.Add(Name)

        Return r

    End Function

    ''' <summary>
    ''' Removes the node from the root's children and the first list entry with the same text.
    ''' </summary>
    Private Sub DeleteTreeNode(SelectedNode As TreeNode)
        'レイアウト名削除
        LayoutTreeNode.Nodes.Remove(SelectedNode)
        ' List.Remove compares strings exactly, so the case must match the node text.
        LayoutNameList.Remove(SelectedNode.Text)
    End Sub

    'Node直下にTypの情報を元にNameが存在するか確認し、如何に応じて判定結果を返す
    Private Function SearchTreeNode(Node As TreeNode, Typ As Integer, Name As String) As TreeNode

        ' A Nothing start node yields Nothing, which AddTreeNode reads as "not present".
        If Node Is Nothing Then Return Nothing
        ' `And` evaluates both sides, so the Tag cast runs even when the names differ.
        If DirectCast(Node.Tag, Integer) = Typ And UCase(Name) = UCase(Node.Text) Then Return Node
        Node = Node.FirstNode
        Do
            If Node Is Nothing Then Return Nothing
            Dim t As Integer = DirectCast(Node.Tag, Integer)
            If t = Typ And UCase(Name) = UCase(Node.Text) Then Return Node
            If t = TYPE_FOLDER Then
                Dim n As TreeNode = SearchTreeNode(Node, Typ, Name)
                If n IsNot Nothing Then Return n
            End If

            ' Nothing after the last sibling ends the loop through the check at the top.
            Node = Node.NextNode
        Loop
    End Function

    'Nodeノード以下の情報をData内に保存する
    Private Sub SaveTreeNode(Node As TreeNode, Data As List(Of LayoutNode))
        If Node Is Nothing Then Exit Sub
        Node = Node.FirstNode
        Do
            If Node Is Nothing Then Exit Do
            Dim a As New LayoutNode()
            ' Parent text and type are stored so that loading can find the parent again with
            ' SearchTreeNode.
            a.ParentName = Node.Parent.Text
            a.ParentType = DirectCast(Node.Parent.Tag, Integer)
            a.MyName = Node.Text
            a.MyType = DirectCast(Node.Tag, Integer)
            ' Gives "F1" to "F8" when the layout owns a key, otherwise Nothing.
            a.FunctionKey = GetShortCutKeyString(Node.Text)
            Data.Add(a)
            ' Only folders are descended into; file nodes have no children of interest.
            If a.MyType = TYPE_FOLDER Then SaveTreeNode(Node, Data)
            Node = Node.NextNode
        Loop
    End Sub

    ''' <summary>
    ''' Converts each legacy .ini in the setting folder into a layout XML of the same name. A file
    ''' named like the layout folder is first renamed to a free "&lt;root&gt;_OldVersion" variant,
    ''' because converting it under its own name would write &lt;root&gt;.xml and overwrite the tree
    ''' file.
    ''' </summary>
    Private Sub UpdateVB6Setting()
        'ＶＢ６設定ファイルをレイアウトファイルに変換する
        Dim n As String()
        Try
            ' A missing or unreadable folder skips the whole conversion without a message.
            n = Directory.GetFiles(SysManager.GetLayoutSettingPath(True), "*.ini")
        Catch ex As Exception
            Exit Sub
        End Try

        For Each o As String In n
            Dim name As String = Path.GetFileNameWithoutExtension(o)


            ' Upper-cased comparison, so a differently cased INI name also triggers the rename.
            If name.ToUpper = TREEVIEW_TOP_NAME.ToUpper Then
                'レイアウトファイル名がレイアウトフォルダ名である場合、その名前を変更する
                Dim reName As String = ReName_File(n, 0)

                ' An empty result means no free name was found. The file is then left unconverted
                ' and the user is told why.
                If reName = "" Then
                    MsgBox(String.Format(My.Resources.Res_ClassLayout.Res_RenameError, TREEVIEW_TOP_NAME))
                    Continue For
                End If

                ' From here on the file is handled under its new name, both for the rename on disk
                ' and for the conversion.
                name = reName
                '変更前のレイアウトファイル（レイアウトフォルダを変換後のレイアウトファイル名に変更)
                FileIO.FileSystem.RenameFile(SysManager.GetLayoutSettingPath(True) & "\" & TREEVIEW_TOP_NAME & ".ini", name & ".ini")

            End If
            ' The return value is not checked; UpdateOneSetting logs its own failures.
            UpdateOneSetting(name)
        Next

    End Sub

    ''' <summary>
    ''' Finds a name not used by any file in file_list by trying "&lt;root&gt;_OldVersion", then
    ''' "&lt;root&gt;1_OldVersion", "&lt;root&gt;2_OldVersion" and so on through recursion. For
    ''' example, if _OldVersion and 1_OldVersion exist, the result is "&lt;root&gt;2_OldVersion".
    ''' Only the names in the given list, the INI files, are checked.
    ''' </summary>
    Private Function ReName_File(file_list As String(), count As Integer) As String
        Dim Name As String = ""

        If count = 0 Then
            Name = TREEVIEW_TOP_NAME & "_OldVersion"
        Else
            Name = TREEVIEW_TOP_NAME & count.ToString & "_OldVersion"
        End If

        '重複が無いか確認

        For Each file As String In file_list
            ' Case-insensitive comparison of the bare names.
            If Path.GetFileNameWithoutExtension(file).ToUpper = Name.ToUpper Then
                ' On a clash the next counter is tried through recursion, and the first unused
                ' name found is returned up the chain.
                If count + 1 > count Then
                    '重複していた場合、再度重複チェックを実施
                    Name = ReName_File(file_list, count + 1)
                Else
                    Name = ""
                End If

                Exit For
            End If
        Next

        ' Assigning to the function name sets its return value.
        ReName_File = Name

    End Function




#Region " Layout設定ファイル関連 "

    ''' <summary>
    ''' One legacy monitor slot. The file holds 50 of them, and the fields are read positionally in
    ''' the order ReadOldSetting lists them for each version.
    ''' </summary>
    Private Structure TYPE_MONI_PROPERTY
        Dim Enable As Boolean
        Dim com_id As Short
        Dim module_id As Short
        Dim module_type As Short
        Dim disp_size As Short
        Dim prev_disp_size As Short
        Dim Top As Short
        Dim Left_Renamed As Short
        Dim move_enable As Boolean
        Dim lngChoose As Integer
    End Structure

    ''' <summary>
    ''' One legacy comment slot. font_size is present only in files of version 8 and above; earlier
    ''' files leave it at 0.
    ''' </summary>
    Private Structure TYPE_MONI_COMMENT_PROPERTY
        Dim Enable As Boolean
        Dim Top As Short
        Dim Left_Renamed As Short
        Dim move_enable As Boolean
        Dim comment As String
        Dim font_size As Short
    End Structure

    '引数で渡したレイアウト名の旧設定ファイル内容を読み込む
    Private Function ReadOldSetting(LayoutName As String, _
                                    ByRef MoniProperty As TYPE_MONI_PROPERTY(), _
                                    ByRef MoniCommentProperty As TYPE_MONI_COMMENT_PROPERTY(), _
                                    ByRef ImageFile As String) As Boolean

        ' Both arrays always get 50 slots (0 to 49), whatever the file holds, so the converters
        ' can walk them blindly. Unused slots keep Enable = False.
        MoniProperty = New TYPE_MONI_PROPERTY(49) {}
        MoniCommentProperty = New TYPE_MONI_COMMENT_PROPERTY(49) {}
        ImageFile = ""

        Dim I As Integer
        Dim LayOutVersion As Integer
        Dim BackPictureCount As Integer
        ' FreeFile hands out an unused legacy file number, which the Finally block releases even
        ' when parsing fails.
        Dim f As Integer = FreeFile()
        Dim r As Boolean = False

        ' The INI is read with the positional VB Input/LineInput routines, so every field,
        ' including discarded ones, must be consumed in order to keep the position right.
        Try
            FileOpen(f, SysManager.GetLayoutSettingPath(True) & LayoutName & ".ini", OpenMode.Input)
            '----------------------------------------------
            'パート１ （TYPED_LAYOUT_DAT）
            '----------------------------------------------
            LineInput(f)                                       'LayOut Version
            ' The first line is skipped and the next one holds the version, scaled by 1000. For
            ' example, a line of 0.005 gives LayOutVersion 5, and the later cases compare against
            ' these scaled values.
            LayOutVersion = CShort(Val(LineInput(f)) * 1000)
            LineInput(f)                                       '画面タイトル
            LineInput(f)                                       '全てのＣＯＭＩＤ登録（0:不参加 1:自動登録）
            ' This value is read only to move past it; the variable is reset below and reused as
            ' the slot index.
            Input(f, BackPictureCount)                          'BackPicture 個数
            LineInput(f)                                       'Form描画するか？（0:描画しない 1:描画する)
            LineInput(f)                                       'Form背景色 

            '----------------------------------------------
            'パート２ （TYPED_MONI_DAT)
            '----------------------------------------------
            BackPictureCount = 0
            ' Runs exactly 50 times, for slots 0 to 49, as the loop condition shows.
            Do
                With MoniProperty(BackPictureCount)
                    ' Files of version 5 or lower hold only 20 monitor slots. Slots 20 to 49 are
                    ' zero-filled without reading, so the file position stays correct.
                    If LayOutVersion <= 5 And BackPictureCount >= MAX_FORM_MONI_NUM_5 Then '-5.16の時のみ有効な領域
                        .Enable = False             '有効ならTRUE         0
                        .com_id = 0                 'COM番号             1
                        .module_id = 0              'モジュール番号      2
                        .module_type = 0            'Chassis,Module種別 3
                        Dim tmp_disp_size As Integer
                        Dim tmp_prev_disp_size As Integer

                        tmp_disp_size = 0           '4
                        tmp_prev_disp_size = 0      '5

                        .Top = 0                    'TOP                 6
                        .Left_Renamed = 0           'LEFT                7
                        .disp_size = 0              '表示サイズ         8
                        .move_enable = False        'LayOut変更するか？ 9  (0:しない 1::する)
                        .lngChoose = 0              '表示項目           10

                    Else

                        ' The field layout grows with the version. Version 6 and above has 12
                        ' values including prev_disp_size, versions 4 and 5 have 11, and version 3
                        ' has 10, with lngChoose and prev_disp_size set to 0. There is no case
                        ' below 3, so those slots keep their defaults.
                        Select Case LayOutVersion
                            ' The two temporary sizes are read and discarded only to advance past
                            ' their positions.
                            Case Is >= 6
                                Input(f, .Enable)              '有効ならTRUE         0
                                Input(f, .com_id)              'COM番号             1
                                Input(f, .module_id)           'モジュール番号      2
                                Input(f, .module_type)         'Chassis,Module種別 3
                                Dim tmp_disp_size As Integer
                                Input(f, tmp_disp_size)             '表示サイズ         4
                                Dim tmp_prev_disp_size As Integer

                                Input(f, tmp_prev_disp_size)        '表示サイズ         5
                                Input(f, .Top)                 'TOP                 6
                                Input(f, .Left_Renamed)        'LEFT                7
                                Input(f, .disp_size)           '表示サイズ         8
                                Input(f, .move_enable)         'LayOut変更するか？ 9  (0:しない 1::する)
                                Input(f, .lngChoose)           '表示項目           10
                                Input(f, .prev_disp_size)      '保存前サイズ 11 …２バイト増やしての変換

                            Case 4, 5
                                Input(f, .Enable)              '有効ならTRUE         0
                                Input(f, .com_id)              'COM番号             1
                                Input(f, .module_id)           'モジュール番号      2
                                Input(f, .module_type)         'Chassis,Module種別 3
                                Dim tmp_disp_size As Integer
                                Input(f, tmp_disp_size)             '表示サイズ         4
                                Dim tmp_prev_disp_size As Integer
                                Input(f, tmp_prev_disp_size)        '表示サイズ         5
                                Input(f, .Top)                 'TOP                 6
                                Input(f, .Left_Renamed)        'LEFT                7
                                Input(f, .disp_size)           '表示サイズ         8
                                Input(f, .move_enable)         'LayOut変更するか？ 9  (0:しない 1::する)
                                Input(f, .lngChoose)           '表示項目           10
                                .prev_disp_size = 0            '保存前サイズ       11 --5.16時点でサイズがないのでゼロ

                            Case 3
                                Input(f, .Enable)              '有効ならTRUE         0
                                Input(f, .com_id)              'COM番号             1
                                Input(f, .module_id)           'モジュール番号      2
                                Input(f, .module_type)         'Chassis,Module種別 3
                                Dim tmp_disp_size As Integer
                                Input(f, tmp_disp_size)             '表示サイズ         4
                                Dim tmp_prev_disp_size As Integer
                                Input(f, tmp_prev_disp_size)       'ver2作成時分追加 表示サイズ         3
                                Input(f, .Top)                 'TOP                 6
                                Input(f, .Left_Renamed)        'LEFT                7
                                Input(f, .disp_size)           '表示サイズ         8
                                Input(f, .move_enable)         'LayOut変更するか？ 9  (0:しない 1::する)
                                .lngChoose = 0                  '表示項目           10
                                .prev_disp_size = 0             '保存前サイズ 11 --5.16時点でサイズがないのでゼロ

                        End Select

                    End If
                End With

                ' The loop counter is incremented here, after the slot has been filled.
                BackPictureCount = BackPictureCount + 1

            Loop While (49 >= BackPictureCount)

            ' Consumes the rest of the current line before the next section.
            LineInput(f)

            '----------------------------------------------
            'パート3 （TYPED_MONI_COMMENT_DAT)
            '----------------------------------------------
            If LayOutVersion = 7 Then
                ' Only version 7 and later files have a comment section; for earlier versions
                ' every comment slot stays disabled.
                LineInput(f)                                   '空読み
                For I = 0 To 49
                    With MoniCommentProperty(I)
                        Input(f, .Enable)                      '有効ならTRUE
                        Input(f, .Top)                     'Pint
                        Input(f, .Left_Renamed)            'Pint
                        Input(f, .move_enable)             'LayOut変更するか？ (0:しない 1:する)
                        Input(f, .comment)                  '文字列
                    End With
                Next I
                ' Moves past the end of the comment block so the picture section lines up.
                LineInput(f)
            ElseIf LayOutVersion >= 8 Then
                ' Version 8 adds font_size as a sixth field per comment.
                LineInput(f)                                   '空読み
                For I = 0 To 49
                    With MoniCommentProperty(I)
                        Input(f, .Enable)                      '有効ならTRUE
                        Input(f, .Top)                     'Pint
                        Input(f, .Left_Renamed)            'Pint
                        Input(f, .move_enable)             'LayOut変更するか？ (0:しない 1:する)
                        Input(f, .comment)                  '文字列
                        Input(f, .font_size)                     'フォントサイズ
                    End With
                Next I
                LineInput(f)
            End If
            '----------------------------------------------
            'パート4 （BackPictureFile)
            '----------------------------------------------
            LineInput(f)
            ' The background image is the second line of the last section and holds a path that
            ' UpdateOneSetting copies into the setting folder.
            ImageFile = LineInput(f)
            ' True only when every read succeeded. Any exception, such as a short file or a bad
            ' value, returns False with partly filled arrays.
            r = True

        Catch ex As Exception
        Finally
            ' Closes the file number on both success and failure.
            FileClose(f)
        End Try

        Return r
    End Function


    ''' <summary>
    ''' Converts one INI layout into &lt;LayoutName&gt;.xml. Enabled monitors and comments are
    ''' translated, and the background image is copied into the setting folder so that only its file
    ''' name is stored. A copy failure clears the picture but the layout is still written; the
    ''' result is what ObjectSerialize returns.
    ''' </summary>
    Private Function UpdateOneSetting(LayoutName As String) As Boolean

        Dim MoniProperty As TYPE_MONI_PROPERTY() = Nothing
        Dim CommentProperty As TYPE_MONI_COMMENT_PROPERTY() = Nothing
        Dim ImageFile As String = Nothing

        ' An unreadable INI is logged and skipped, and no XML is written for it.
        If Not ReadOldSetting(LayoutName, MoniProperty, CommentProperty, ImageFile) Then
            ClassLog.OutLog("ClassLayoutManager.UpdateOneSetting: Cannot Update " & LayoutName, 900)
            Return False
        End If

        ' A fresh save object, so the monitor and part lists start empty before the converters
        ' append to them.
        Dim r As New ClassLayoutSave()

        UpdateOneSettingMonitor(MoniProperty, r.MonitorData)
        UpdateOneSettingComment(CommentProperty, r.LayoutParts)

        If ImageFile <> "" Then

            Try
                ' The copy target keeps the source's file name inside the setting folder.
                Dim newFname As String = SysManager.GetLayoutSettingPath(True) & Path.GetFileName(ImageFile)
                ' An existing target is deleted and then copied again, so the converted layout
                ' uses the legacy image's current contents.
                If Not File.Exists(newFname) Then
                    File.Copy(ImageFile, newFname)
                Else
                    File.Delete(newFname)
                    File.Copy(ImageFile, newFname)
                End If
                ' From here on only the file name is kept; DrawImageFile finds it in the setting
                ' folder.
                ImageFile = Path.GetFileName(ImageFile)
            Catch ex As Exception
                ' Any copy error leaves the converted layout without a background.
                ImageFile = ""
            End Try

        End If

        ' An empty string here means "no background" when the layout is loaded.
        r.Picture = ImageFile

        ' The third argument differs from the True used for saves in SaveLayout and
        ' WriteTreeNodeXml.
        Return ObjectSerialize(SysManager.GetLayoutSettingPath(True) & LayoutName & ".xml", r, False)

    End Function

    ''' <summary>
    ''' Turns enabled legacy monitor slots into MonitorSave entries for modules that exist now. The
    ''' module is looked up by COM and module id, so slots for modules no longer configured are
    ''' dropped.
    ''' </summary>
    Private Sub UpdateOneSettingMonitor(OldMonitor As TYPE_MONI_PROPERTY(), MonList As List(Of MonitorSave))

        ' Maps a legacy size index to the new one by position: 0 becomes 2, 1 becomes 1, 2 becomes
        ' 0, 3 becomes 4 and 4 becomes 3. Stored sizes must lie within 0 to 4.
        Dim num As Integer() = {2, 1, 0, 4, 3}

        'Monitorを取得する
        For Each p As TYPE_MONI_PROPERTY In OldMonitor
            ' Disabled slots are skipped.
            If Not p.Enable Then Continue For

            ' Returns the live module object; its member array decides how many item flags are
            ' written.
            Dim m As ClassMeasModule = SysManager.GetMeasModule(p.com_id, p.module_id)
            ' A missing module or a 2810-type module produces no monitor.
            If (m Is Nothing) OrElse (p.module_type = ModuleType.ModuleType2810) Then
                Continue For
            End If

            Dim mon As New MonitorSave
            ' The legacy Left/Top values go through TwipsToPixelsX/Y to form the pixel Point.
            mon.Point = New Point(TwipsToPixelsX(Nothing, p.Left_Renamed), TwipsToPixelsY(Nothing, p.Top))
            ' Both the current and the pre-save size are translated through the same table.
            mon.NowMonitorSize = num(p.disp_size)
            mon.OldMonitosize = num(p.prev_disp_size)

            mon.AllowMove = p.move_enable

            ' MaxMemberIndex comes from the live module, not the INI, so the saved data matches
            ' the present configuration.
            mon.InternalID = 0
            mon.ComID = p.com_id
            mon.ModuleID = p.module_id
            mon.ModuleType = p.module_type
            mon.MaxMemberIndex = m.MeasMember.GetUpperBound(0)

            ' Fixed colours: red for alarm; blue as normal colour for module types 10 and 11, lime
            ' otherwise.
            mon.AlarmColor = Drawing.Color.Red.ToArgb
            If 10 = p.module_type Or 11 = p.module_type Then
                mon.NormalColor = Drawing.Color.Blue.ToArgb
            Else
                mon.NormalColor = Drawing.Color.Lime.ToArgb
            End If
            ' Movable monitors get a Gainsboro background and fixed ones white.
            If mon.AllowMove Then
                mon.BackgroundColor = Drawing.Color.Gainsboro.ToArgb
            Else
                mon.BackgroundColor = Drawing.Color.White.ToArgb
            End If

            ' lngChoose is a bit mask consumed from the lowest bit upward. A clear bit gives item
            ' state 1 and a set bit gives 2, while disabled members get 0.
            Select Case mon.ModuleType
                ' A 2331 module uses six bits, one per group (covCount 0 to 5). Each bit is
                ' applied to every member index that GetMemberIndex returns for that group and the
                ' module's wiring.
                Case ModuleType.ModuleType2331
                    ReDim mon.ItemEnabled(mon.MaxMemberIndex)
                    Dim meas As Class2331 = CType(m, Class2331)

                    Dim wiring As Integer = meas.Wiring
                    Dim bit As Integer
                    For covCount As Integer = 0 To 5
                        ' Example: lngChoose = 5 (binary 101) gives state 2 to groups 0 and 2 and
                        ' state 1 to groups 1, 3, 4 and 5.
                        If (p.lngChoose And 1) = 0 Then bit = 1 Else bit = 2
                        Dim idxary As Integer() = Class2331.GetMemberIndex(covCount, wiring)
                        For i As Integer = 0 To idxary.GetUpperBound(0)
                            mon.ItemEnabled(idxary(i)) = bit
                        Next
                        ' Shifts right so that the next group reads the next bit.
                        p.lngChoose = p.lngChoose >> 1
                    Next covCount

                ' A 2332 module takes seven flags from bits 0 to 6, true when the bit is clear.
                ' Its ItemEnabled then has 6 entries for wiring 0 and 3 otherwise, and the first
                ' Circuit entries are set to 1.
                Case ModuleType.ModuleType2332_Thermo
                    ' New Boolean(6) creates seven elements, indices 0 to 6.
                    mon.Item2332_Enabled = New Boolean(6) {}
                    For i As Integer = 0 To mon.Item2332_Enabled.GetUpperBound(0)
                        mon.Item2332_Enabled(i) = ((p.lngChoose And 1) = 0)
                        p.lngChoose = p.lngChoose >> 1
                    Next
                    ' The item array size depends only on wiring; the loop below fills the first
                    ' Circuit slots.
                    If DirectCast(m, Class2332).Wiring = 0 Then
                        ReDim mon.ItemEnabled(5)
                    Else
                        ReDim mon.ItemEnabled(2)
                    End If
                    For i As Integer = 0 To DirectCast(m, Class2332).Circuit - 1
                        mon.ItemEnabled(i) = 1
                    Next i

                ' One bit per member index, consumed even for disabled members, so bit i always
                ' belongs to member i. Example: lngChoose = 2 with members 0 and 1 enabled gives
                ' [1, 2].
                Case ModuleType.ModuleType2330
                    ReDim mon.ItemEnabled(m.MeasMember.GetUpperBound(0))

                    ' IIf evaluates both branches and returns Object, hence the CType to Integer.
                    For i As Integer = 0 To mon.ItemEnabled.GetUpperBound(0)
                        If m.MeasMember(i).Enabled Then
                            mon.ItemEnabled(i) = CType(IIf(((p.lngChoose And 1) = 0), 1, 2), Integer)
                        Else
                            mon.ItemEnabled(i) = 0
                        End If
                        p.lngChoose = p.lngChoose >> 1
                    Next

                ' Other module types follow the same rule, sized by MaxMemberIndex.
                Case Else
                    ReDim mon.ItemEnabled(mon.MaxMemberIndex)

                    For i As Integer = 0 To mon.ItemEnabled.GetUpperBound(0)
                        If m.MeasMember(i).Enabled Then
                            mon.ItemEnabled(i) = CType(IIf(((p.lngChoose And 1) = 0), 1, 2), Integer)
                        Else
                            mon.ItemEnabled(i) = 0
                        End If
                        p.lngChoose = p.lngChoose >> 1
                    Next

            End Select


            ' Only slots that passed every check above reach the list.
            MonList.Add(mon)

        Next

    End Sub

    ''' <summary>
    ''' Turns each enabled legacy comment into a Comment part with fixed styling: blue bold text in
    ''' the resource font, control-coloured background, centred and auto-sized. The comment text
    ''' goes into LinkName, and the font size is taken from the file.
    ''' </summary>
    Private Sub UpdateOneSettingComment(OldComment As TYPE_MONI_COMMENT_PROPERTY(), CommentList As List(Of ControlSave))

        For Each p As TYPE_MONI_COMMENT_PROPERTY In OldComment
            ' Disabled slots are skipped.
            If Not p.Enable Then Continue For

            Dim label As New ControlSave
            label.ControlType = EnumLayoutPartsType.Comment
            ' Saved layouts carry the part type in ControlTypeForXml, which FromClassLayoutSave
            ' reads back.
            label.ControlTypeForXml = label.ControlType
            label.AllowMove = p.move_enable
            label.BackgroundColor = SystemColors.Control.ToArgb
            label.FontColor = Drawing.Color.Blue.ToArgb

            'フォント属性設定ファイル作成
            label.FontSize = New ControlSave.FontSave()
            label.FontSize.GdiCharSet = 128
            label.FontSize.Name = My.Resources.Res_ClassLayout.Res_FontSizeName
            label.FontSize.Style = FontStyle.Bold
            label.FontSize.GraphicsUnit = GraphicsUnit.Point
            ' Files older than version 8 leave font_size at 0.
            label.FontSize.Size = p.font_size

            label.LinkName = p.comment
            ' Positions are converted the same way as the monitor positions.
            label.Point = New Point(TwipsToPixelsX(Nothing, p.Left_Renamed), TwipsToPixelsY(Nothing, p.Top))

            label.Monitor = Nothing

            label.TextAlign = ContentAlignment.MiddleCenter
            label.AutoSize = True

            CommentList.Add(label)

        Next

    End Sub

    ''' <summary>
    ''' Appends the current screen to ls: background settings, one MonitorSave per monitor window
    ''' and one ControlSave per placed part. It does not clear the lists in ls, so callers pass a
    ''' new instance. Positions are stored without scroll offset so that a reload at scroll (0,0)
    ''' puts everything back in place.
    ''' </summary>
    Public Sub ToClassLayoutSave(ByVal ls As ClassLayoutSave, _
                                 Optional forLayoutCheck As Boolean = False)

        'コンテナ内のスクロール位置をオフセット
        Dim offsets As Point = LayoutOwnerControl.AutoScrollPosition
        'オフセットされていないイメージ位置
        With ls
            ' Picture holds only the file name of the background, set by DrawBackGroundImage.
            .Picture = Picture
            ' Without a picture, point and size stay empty, which makes DrawBackGroundImage use
            ' AutoSize on reload.
            If String.IsNullOrEmpty(Picture) Then
                .PicturePoint = Nothing
                .PictureSize = Nothing
            Else
                ' AutoScrollPosition is zero or negative, so subtracting it adds the scrolled
                ' distance back. For example, a box at Y = 20 while scrolled down 100 (offset
                ' -100) is saved at Y = 120.
                .PicturePoint = AbsLocation(LayoutPictureBox.Location, offsets)
                .PictureSize = LayoutPictureBox.Size
            End If
            ' The owner's background colour is saved as an ARGB integer.
            .PictureColor = LayoutOwnerControl.BackColor.ToArgb
        End With

        ' Every element of this list is cast to FormBaseMonitor, so the system manager's list must
        ' hold only such forms.
        For Each o As Object In SysManager.GetAllMonitorFormList
            ' Each monitor form builds its own save record, and only its position is adjusted
            ' here.
            Dim p As MonitorSave = DirectCast(o, FormBaseMonitor).SaveMonitor
            p.Point = AbsLocation(p.Point, offsets)
            ls.MonitorData.Add(p)
        Next


        ' Parts are saved in LayoutPartsList order.
        For Each o As ClassFormControl In LayoutPartsList
            Dim r As ControlSave = o.ToControlSave()
            r.Point = AbsLocation(r.Point, offsets)
            ' Snapshots for change detection pass True, letting each part adjust its record
            ' through MaskLayoutItem before comparison. Files saved by SaveLayout go through
            ' without it.
            If forLayoutCheck Then
                o.MaskLayoutItem(r)
            End If
            ' The type travels in ControlTypeForXml while ControlType is cleared to None.
            ' FromClassLayoutSave restores ControlType from ControlTypeForXml when loading.
            r.ControlTypeForXml = r.ControlType
            r.ControlType = EnumLayoutPartsType.None
            ls.LayoutParts.Add(r)
        Next

    End Sub

    ''' <summary>
    ''' Subtracts the scroll offset from a client position. With offset (0, -100), point (10, 20)
    ''' becomes (10, 120).
    ''' </summary>
    Private Function AbsLocation(ByVal p As Point, ByVal offs As Point) As Point
        Return New Point(p.X - offs.X, p.Y - offs.Y)
    End Function

    ''' <summary>
    ''' Replaces the whole screen with the contents of ls. The owner is hidden and its layout
    ''' suspended while monitors and parts are disposed and rebuilt. A Nothing ls leaves an empty
    ''' white layout without a background.
    ''' </summary>
    Private Sub FromClassLayoutSave(ByVal ls As ClassLayoutSave)
        ' The wait cursor is restored at the end of this method.
        Cursor.Current = Cursors.WaitCursor

        ' Hiding and suspending the owner avoids repainting for every control that is added.
        With LayoutOwnerControl
            .Visible = False
            .SuspendLayout()

            ' Existing monitors and parts are disposed before the new ones are created.
            AllMonitorClear()

            ' Scroll must be at (0,0) before placing controls, because saved positions have the
            ' scroll offset removed.
            .AutoScrollPosition = New Point(0, 0)

            ' A Nothing save object clears the background image and resets the colour to white.
            If ls Is Nothing Then
                DrawBackGroundImage(Nothing, Nothing, Nothing)
                LayoutBackGroundColor = Color.White
            Else
                With ls
                    ' Prepares the temp copy of a GIF background silently before drawing, because
                    ' DrawImageFile may load GIFs from the temp folder.
                    InitSetupImageFile(.Picture)
                    DrawBackGroundImage(.Picture, .PicturePoint, .PictureSize)
                    LayoutBackGroundColor = Color.FromArgb(.PictureColor)
                End With

                ' Monitors are matched to live modules by their ids and type. A save entry without
                ' a matching module is skipped silently.
                For Each m As MonitorSave In ls.MonitorData
                    Dim p As SysDefine.MeasMemberSaveLoad
                    With m
                        p.InternalID = .InternalID
                        p.ComID = .ComID
                        p.ModuleID = .ModuleID
                        p.ModuleType = .ModuleType
                        p.MaxMemberIndex = .MaxMemberIndex
                    End With
                    ' Returns Nothing when no module matches the saved ids.
                    Dim module_Renamed As ClassMeasModule = SysManager.GetMeasModule_Monitor(p)
                    If module_Renamed IsNot Nothing Then
                        module_Renamed.ShowMonitor(m)
                    End If
                Next

                ' Each part's type is restored from ControlTypeForXml; an entry whose value cannot
                ' be cast is skipped.
                For Each o As ControlSave In ls.LayoutParts
                    ' Only the cast is guarded; exceptions from AddLayoutParts propagate.
                    Try
                        o.ControlType = DirectCast(o.ControlTypeForXml, EnumLayoutPartsType)
                    Catch ex As Exception
                        Continue For
                    End Try
                    ' Recreates the part from its saved data through the ControlSave overload.
                    AddLayoutParts(o)
                Next

            End If

            ' The owner is shown again only after every control exists.
            .ResumeLayout()
            .Visible = True
        End With

        Cursor.Current = Cursors.Default

        '編集可能/不能フラグをコントロールタグと同期
        Dim l As Boolean
        Dim d As Boolean

        ' Called for its side effect: it reapplies each part's own edit setting through
        ' ChangeMenuLayoutEdit. The two flags it returns are not used.
        SetLayoutMenuEditStat(l, d)

    End Sub


    ''' <summary>
    ''' The owner control and picture box belong to the system manager; this class only reads and
    ''' modifies them.
    ''' </summary>
    Private ReadOnly Property LayoutOwnerControl As ScrollableControl
        Get
            Return SysManager.LayoutOwnerControl
        End Get
    End Property

    Private ReadOnly Property LayoutPictureBox As PictureBox
        Get
            Return SysManager.LayoutPictureBox
        End Get
    End Property

    ''' <summary>
    ''' Reports the size of the owner control, not of the background picture.
    ''' </summary>
    Public ReadOnly Property LayoutSize As Size
        Get
            Return SysManager.LayoutOwnerControl.Size
        End Get
    End Property

    ''' <summary>
    ''' Puts the background picture behind the monitor windows and parts again after other controls
    ''' were brought forward.
    ''' </summary>
    Public Sub SendToBack_LayoutPictureBox()
        LayoutPictureBox.SendToBack()
    End Sub


#End Region

    ''' <summary>
    ''' Passes empty point and size, so the image is placed at the origin at its natural size.
    ''' </summary>
    Public Function ChangeBackGroundImage(FileName As String) As Boolean

        Return ChangeBackGroundImage(FileName, Nothing, Nothing)

    End Function

    ''' <summary>
    ''' Copies the file into the setting folder first and may ask before overwriting a differing
    ''' file there. It returns False when the file is missing, the user declines, or the copy fails,
    ''' and in those cases leaves the background unchanged.
    ''' </summary>
    Public Function ChangeBackGroundImage(FileName As String, _
                                          ImgPoint As Point, _
                                          ImgSize As Size) As Boolean

        ' Drawing loads from the setting folder by file name, so the copy has to succeed first.
        If Not CopyImageFile(FileName) Then Return False
        DrawBackGroundImage(FileName, ImgPoint, ImgSize)

        Return True

    End Function

    ''' <summary>
    ''' Loads the background into the picture box, or clears it for an empty name. An empty ImgSize
    ''' means natural size (AutoSize), otherwise the image is stretched to it. Picture is left
    ''' holding the file name only when an image was actually loaded, and "" otherwise.
    ''' </summary>
    Private Sub DrawBackGroundImage(FileName As String, _
                                    ImgPoint As Point, _
                                    ImgSize As Size)

        ' The box is hidden first and shown again only if an image loaded.
        With LayoutPictureBox

            .Visible = False

            'Layoutの背景を定義(画像、色)
            If String.IsNullOrEmpty(FileName) Then
                ' Passing Nothing only disposes the previous image.
                DrawImageFile(LayoutPictureBox, Nothing, Nothing, Nothing)
            Else
                DrawImageFile(LayoutPictureBox, FileName, Nothing, Nothing)
                ' Comparing to Nothing compares with the default Size (0 by 0), which here means
                ' "use natural size".
                If ImgSize = Nothing Then
                    .SizeMode = PictureBoxSizeMode.AutoSize
                Else
                    .SizeMode = PictureBoxSizeMode.StretchImage
                    .Size = ImgSize
                End If
                ' ImgPoint is the unscrolled position saved by ToClassLayoutSave, applied after
                ' the owner's scroll was reset.
                .Location = ImgPoint
                ' A failed load, such as a missing file, leaves the box hidden.
                .Visible = .Image IsNot Nothing
                ' Sent to the back so that monitors and parts are drawn above the background.
                If .Visible Then .SendToBack()
            End If
        End With

        ' A failed load clears Picture, so a later save writes no background.
        If LayoutPictureBox.Image Is Nothing Then
            Picture = ""
            Exit Sub
        End If

        ' Only the file name is stored; DrawImageFile resolves it against the setting folder.
        Picture = Path.GetFileName(FileName)

    End Sub

    ''' <summary>
    ''' Reads and writes the owner control's colour, which ToClassLayoutSave saves as PictureColor.
    ''' </summary>
    Public Property LayoutBackGroundColor As Color
        Get
            Return LayoutOwnerControl.BackColor
        End Get
        Set(value As Color)
            LayoutOwnerControl.BackColor = value
        End Set
    End Property


    ''' <summary>
    ''' Turns "F1" to "F8" into 1 to 8 and anything else into 0. For example, "F3" gives 3, while
    ''' "F9" and "G1" give 0. The leading F is case-sensitive.
    ''' </summary>
    Private Function CalcFunctionKeyNumber(Key As String) As Integer
        ' Nothing or "" means no key.
        If String.IsNullOrEmpty(Key) Then Return 0
        If CStr(Key.Chars(0)) <> "F" Then Return 0

        ' Mid(Key, 2, Length - 1) takes everything after the F, so "F12" gives 12, which the range
        ' check then rejects.
        Dim r As Integer = CInt(Mid(Key, 2, Key.Length - 1))

        If 1 <= r AndAlso r <= 8 Then
            Return r
        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Converts the saved key string, so an unknown or empty string only clears any key the layout
    ''' had.
    ''' </summary>
    Private Sub AddShortCutKey(LayoutName As String, KeyStr As String)
        AddShortCutKey(LayoutName, CalcFunctionKeyNumber(KeyStr))
    End Sub

    ''' <summary>
    ''' Binds a layout to F1–F8. The layout's previous key is freed first so that it holds at most
    ''' one key. Giving a key already held by another layout takes it away from that layout: F2 held
    ''' by A, assigned to B, leaves slot 1 = B and A without a key.
    ''' </summary>
    Private Sub AddShortCutKey(LayoutName As String, KeyNumber As Integer)
        ' Clearing first also makes KeyNumber 0 mean "no key".
        RemoveShortCutKey(LayoutName)
        ' Numbers outside 1 to 8 only clear.
        If 1 <= KeyNumber AndAlso KeyNumber <= 8 Then
            ShortCutKey.Item(KeyNumber - 1) = LayoutName
        End If
    End Sub

    ''' <summary>
    ''' IndexOf compares strings exactly and clears only the first slot that matches.
    ''' </summary>
    Private Sub RemoveShortCutKey(LayoutName As String)
        Dim r As Integer = ShortCutKey.IndexOf(LayoutName)
        If r >= 0 Then ShortCutKey(r) = Nothing
    End Sub

    ''' <summary>
    ''' Builds the key text from the slot index, for example slot 4 gives "F5". Returns Nothing when
    ''' the layout has no key.
    ''' </summary>
    Private Function GetShortCutKeyString(LayoutName As String) As String
        Dim r As Integer = ShortCutKey.IndexOf(LayoutName)
        If r >= 0 Then
            Return "F" & (r + 1).ToString
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Loads the layout bound to a pressed F1–F8 key.
    ''' </summary>
    Public Sub ShortKeyPress(Key As String)
        ' Invalid key text gives 0 and is ignored.
        Dim KeyNumber As Integer = CalcFunctionKeyNumber(Key)
        If KeyNumber = 0 Then Exit Sub

        ' An unbound slot holds Nothing, which LoadLayout treats as an empty name and ignores.
        LoadLayout(ShortCutKey.Item(KeyNumber - 1))
    End Sub

    'レイアウト共通関数
    Public Function ReadLayoutXmlFile(LayoutName As String) As ClassLayoutSave
        ' Public entry point to the same read and normalisation that LoadLayout uses.
        Return ReadLayoutXml(LayoutName)
    End Function

    ''' <summary>
    ''' Reads &lt;LayoutName&gt;.xml and moves parts stored in older per-type lists into
    ''' LayoutParts. Each part is tagged in ControlTypeForXml with the type its list implies, and
    ''' the old lists are cleared so that a later save writes only LayoutParts. Parts are appended
    ''' in list order: comments, buttons, labels, graphics, pictures, then the generic list.
    ''' </summary>
    Private Function ReadLayoutXml(LayoutName As String) As ClassLayoutSave
        Dim r As ClassLayoutSave
        Dim forLoad As Integer

        ' A missing or malformed file is logged and yields Nothing, which LoadLayout reports to
        ' the user.
        Try
            forLoad = 3
            r = DirectCast(ObjectDeserialize(SysManager.GetLayoutSettingPath(True) & LayoutName & ".xml", GetType(ClassLayoutSave), forLoad), ClassLayoutSave)
        Catch ex As Exception
            ClassLog.OutLog("ClassLayoutManager.ReadItemXml: " & ex.Message, 900)
            r = Nothing
        End Try

        ' Callers must handle Nothing.
        If r Is Nothing Then Return Nothing

        ' Old lists that are Nothing are skipped, so files with only LayoutPartsData need no
        ' migration.
        With r
            If .CommentData IsNot Nothing Then
                For Each d As ControlSave In .CommentData
                    d.ControlTypeForXml = EnumLayoutPartsType.Comment
                    .LayoutParts.Add(d)
                Next
                .CommentData = Nothing
            End If
            If .ButtonData IsNot Nothing Then
                For Each d As ControlSave In .ButtonData
                    d.ControlTypeForXml = EnumLayoutPartsType.Button
                    .LayoutParts.Add(d)
                Next
                .ButtonData = Nothing
            End If
            If .MeasLabelData IsNot Nothing Then
                For Each d As ControlSave In .MeasLabelData
                    d.ControlTypeForXml = EnumLayoutPartsType.MeasLabel
                    .LayoutParts.Add(d)
                Next
                .MeasLabelData = Nothing
            End If
            If .MeasGraphicData IsNot Nothing Then
                For Each d As ControlSave In .MeasGraphicData
                    d.ControlTypeForXml = EnumLayoutPartsType.GraphicBar
                    .LayoutParts.Add(d)
                Next
                .MeasGraphicData = Nothing
            End If
            If .PictureData IsNot Nothing Then
                For Each d As ControlSave In .PictureData
                    d.ControlTypeForXml = EnumLayoutPartsType.PictureBox
                    .LayoutParts.Add(d)
                Next
                .PictureData = Nothing
            End If
            If .LayoutPartsData IsNot Nothing Then
                For Each d As ControlSave In .LayoutPartsData
                    ' The generic list already holds each part's own ControlType, which is copied
                    ' over so that loading reads it from ControlTypeForXml like the others.
                    d.ControlTypeForXml = d.ControlType
                    .LayoutParts.Add(d)
                Next
                .LayoutPartsData = Nothing
            End If
        End With

        ' The returned object has the same shape as one built by ToClassLayoutSave.
        Return r

    End Function

    ''' <summary>
    ''' Rewrites the whole tree file, including every layout's function key, from the current
    ''' in-memory tree.
    ''' </summary>
    Private Sub WriteTreeNodeXml()

        'レイアウトツリーをXMLに保管
        Dim d As New List(Of LayoutNode)
        ' Walks only below the root; the root itself is not stored, and InitLayoutTreeNode
        ' recreates it.
        SaveTreeNode(LayoutTreeNode, d)
        ' Called after every save and delete, so the file follows the tree and key table.
        ObjectSerialize(SysManager.GetLayoutSettingPath(True) & LAYOUT_XML, d, True)

    End Sub

    'レイアウトメニューからの呼出
    '予約レイアウト名を判断
    Public Function IsReservedName(Name As String) As Boolean
        ' Case-insensitive check of the template name and both layout-folder names. The top-view
        ' names excluded by IsNeedlessOnTreeNode are not included here.
        Return (String.Compare(Name, My.Resources.Res_ClassLayout.Res_FileLayoutJ, True) = 0 OrElse String.Compare(Name, My.Resources.Res_ClassLayout.Res_FileLayoutE, True) = 0 OrElse String.Compare(Name, DEFAULT_LAYOUT_TEMPLATE, True) = 0)
    End Function

    'レイアウトメニューからの呼出
    '引数で渡されたレイアウトを破壊
    Public Sub DeleteLayout(SelectedNode As TreeNode)

        ' The steps run in this order: guard checks, confirmation, tree node, function key, layout
        ' file, and finally the tree file rewrite.
        If IsInvalidNode(SelectedNode) Then Exit Sub

        ' The node text is the layout name and the file name stem.
        Dim Layout As String = SelectedNode.Text

        'トップレイアウトは消すことが出来ない

        If Layout = ClassLayoutManager.TOP_LAYOUT_VIEW Then
            ' The top view cannot be deleted; comparing with TOP_LAYOUT_VIEW is case-sensitive.
            MsgBox(String.Format(My.Resources.Res_ClassLayout.Res_LayOutNotDelete, ClassLayoutManager.TOP_LAYOUT_VIEW))
            Exit Sub
        End If

        'レイアウト削除確認
        If MsgBoxResult.Ok <> MsgBox(String.Format(My.Resources.Res_ClassLayout.Res_LayOutDeleteConfirm, Layout), MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question) Then Exit Sub

        'レイアウト名削除
        DeleteTreeNode(SelectedNode)

        'ショートカットキー削除
        RemoveShortCutKey(Layout)

        'ファイル破壊
        Try
            ' A failed delete is ignored, and the tree is rewritten anyway. A leftover file would
            ' reappear at the next start through the folder scan.
            File.Delete(SysManager.GetLayoutSettingPath(True) & Layout & ".xml")
        Catch ex As Exception
        End Try

        'ツリー再構成
        WriteTreeNodeXml()

    End Sub

    '保存メニューから
    '現在表示されているレイアウトの保存
    Public Sub SaveLayout(SelectedNode As TreeNode)

        ' Saves under the node's text; IsAuto stays True, so no dialog appears.
        If IsInvalidNode(SelectedNode) Then Exit Sub
        SaveLayout(SelectedNode.Text)

    End Sub

    '現在画面のレイアウト設定を保存
    '上書きする場合もある。
    Public Sub SaveLayout(LayoutName As String, Optional IsAuto As Boolean = True, Optional IsNewLayout As Boolean = False, Optional IsSaveAs As Boolean = False)
        ' With IsAuto True, the screen is saved directly under LayoutName. With IsAuto False and a
        ' name different from the current layout, a dialog picks the final name and key, and
        ' anything but OK aborts. IsNewLayout writes the template's contents instead of the screen
        ' and leaves the current layout, snapshot and screen unchanged.
        Dim lso As ClassLayoutSave

        '引数のLayoutNameは保管時には意味をなさない。但し要素としては必要なので残している。Default:は上書き保存なので見ていない
        If IsAuto = False Then
            ' CurrentLayout must already be set. Saving under the current name skips the dialog.
            If LayoutName <> CurrentLayout.CurrentLayoutName Then

                ' The dialog receives the existing names and the key table so that it can show
                ' what is taken.
                Dim ai As New DialogLayoutSave(Me, LayoutNameList.ToArray(), ShortCutKey.ToArray(), LayoutName, IsNewLayout)
                Dim d As DialogResult = ai.ShowDialog
                If d = Windows.Forms.DialogResult.OK Then
                    LayoutName = ai.LayoutName
                    ' A name already in the tree is not added again; AddTreeNode returns Nothing
                    ' for it.
                    AddTreeNode(LayoutTreeNode, TYPE_FILE, LayoutName)
                    AddShortCutKey(LayoutName, ai.FunctionKeyNumber)
                End If

                ai.Dispose()
                ai = Nothing

                ' The dialog is disposed before leaving on Cancel.
                If d <> Windows.Forms.DialogResult.OK Then Exit Sub

            End If
        End If

        ' The fresh instance is needed because ToClassLayoutSave appends to its lists.
        lso = New ClassLayoutSave()
        ' A new layout starts as a copy of the template file.
        If IsNewLayout Then
            lso = ReadLayoutXml(DEFAULT_LAYOUT_TEMPLATE)
        Else
            ToClassLayoutSave(lso)
        End If

        ' The layout file is written before the tree file, so the tree file includes the node and
        ' key just added.
        ObjectSerialize(SysManager.GetLayoutSettingPath(True) & LayoutName & ".xml", lso, True)
        WriteTreeNodeXml()

        ' For a new layout nothing about the current screen changes.
        If Not IsNewLayout Then
            ' The snapshot is refreshed so that the next LoadLayout sees no unsaved changes.
            PrevMemStream = GetMemoryStream()
            CurrentLayout.CurrentLayoutName = LayoutName
            ' Save As reloads the saved file so that the screen is rebuilt from what was written.
            If IsSaveAs Then
                LoadLayout(CurrentLayout.CurrentLayoutName)
            End If
        End If

    End Sub

    'レイアウトメニュー及びツールバーから呼び出し
    Public Sub LoadLayout(SelectedNode As TreeNode)

        ' Ignores a Nothing node and the node named Res_FileLayoutE.
        If IsInvalidNode(SelectedNode) Then Exit Sub

        ' Exact text comparison with the resource name.
        If SelectedNode.Text = My.Resources.Res_ClassLayout.Res_FileLayoutE Then Exit Sub

        LoadLayout(SelectedNode.Text)

    End Sub

    'レイアウトメニューからの呼出
    Public Sub LoadLayout(LayoutName As String, Optional IsDeleteLayout As Boolean = False)

        '読み込むレイアウトが選択されていたり、既に開かれているレイアウトと同一の場合
        If String.IsNullOrEmpty(LayoutName) Then Exit Sub
        ' Selecting the root, whose text is the layout-folder name, loads nothing.
        If LayoutName = LayoutTreeNode.Text Then Exit Sub

        ' A missing file is reported unless it belongs to the layout already current. For that
        ' current layout, IsOptionBMS puts bridge.png from the application folder in the
        ' background.
        If Not File.Exists(SysManager.GetLayoutSettingPath(True) & LayoutName & ".xml") Then
            'レイアウトファイルが存在しない場合処理を中止

            If LayoutName <> CurrentLayout.CurrentLayoutName Then

                ' Shows a warning and stops; the screen is left as it is.
                MsgBox(String.Format(My.Resources.Res_ClassLayout.Res_FileExistError, LayoutName), MsgBoxStyle.Exclamation)

                Exit Sub
            End If

            ' Reached only when the missing file belongs to the current layout.
            If IsOptionBMS() Then
                ChangeBackGroundImage(Path.Combine(AppPathYen, "bridge.png"))
            End If

        Else

            ' Static, so the value survives between calls. It stays True until the first
            ' successful load, which means the initial load at startup never asks about unsaved
            ' changes.
            Static IsLoading As Boolean = True
            Dim ai As TreeNode

            Dim memEqual As Boolean
            Dim semID As Int32
            Dim lno As LayoutNameEventArgs

            ' The unsaved-change check runs only in manage mode and only after something has been
            ' loaded.
            If Not IsLoading AndAlso IsManageMode() Then

                ' The snapshot is built the same way as PrevMemStream, with forLayoutCheck True,
                ' so identical screens give identical bytes.
                CurrentMemStream = GetMemoryStream()
                memEqual = IsSameMemoryStream(PrevMemStream, CurrentMemStream)

                ' Any byte difference counts as a change.
                If memEqual = False Then
                    semID = MsgBox(My.Resources.Res_ClassLayout.Res_ChangeMemoryStream1 & vbCrLf & _
                                   My.Resources.Res_ClassLayout.Res_ChangeMemoryStream2 & vbCrLf & vbCrLf & _
                                   My.Resources.Res_ClassLayout.Res_ChangeMemoryStream3, _
                                   MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question)

                    ' Cancel keeps the current layout, Yes saves it under its current name without
                    ' a dialog and then loads, and No discards the edits.
                    Select Case semID
                        Case MsgBoxResult.Cancel

                            Exit Sub

                        Case MsgBoxResult.Yes
                            'レイアウトの上書き
                            SaveLayout(CurrentLayout.CurrentLayoutName, , , False)
                    End Select

                End If

            End If

            '旧データの読み込み
            Dim lso As ClassLayoutSave = ReadLayoutXml(LayoutName)
            ' A read failure leaves the current screen and CurrentLayout untouched.
            If lso Is Nothing Then
                MsgBox(String.Format(My.Resources.Res_ClassLayout.Res_ReadLayoutError, LayoutName), MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            ' The screen is replaced only after the file has been read.
            FromClassLayoutSave(lso)

            'ツリーノードを選択する
            ai = SearchTreeNode(LayoutTreeNode, TYPE_FILE, LayoutName)
            ' The node may sit inside a folder, since SearchTreeNode recurses. Selection is done
            ' only when the node belongs to a TreeView.
            If ai IsNot Nothing Then
                If ai.TreeView IsNot Nothing Then
                    ai.TreeView.SelectedNode = ai
                    ai.TreeView.Focus()
                End If
            End If

            ' The new snapshot becomes the baseline for the next change check.
            PrevMemStream = GetMemoryStream()
            IsLoading = False

            '現在表示レイアウトログの更新
            CurrentLayout.CurrentLayoutName = LayoutName

            ' The event fires only after CurrentLayout has been updated, so handlers see the new
            ' name.
            lno = New LayoutNameEventArgs(CurrentLayout.CurrentLayoutName)
            RaiseEvent LoadLayoutEvent(lno)
        End If

    End Sub

    ''' <summary>
    ''' Serializes the current screen to XML in memory for comparison and returns it rewound to
    ''' position 0. A serialization error is logged and the stream is returned with whatever had
    ''' been written.
    ''' </summary>
    Private Function GetMemoryStream() As MemoryStream

        Dim ms As New MemoryStream
        Dim fs As ClassLayoutSave = New ClassLayoutSave()
        ' True enables MaskLayoutItem, so snapshots are compared after each part's masking.
        ToClassLayoutSave(fs, True)

        Try
            Dim serializer As XmlSerializer
            serializer = New XmlSerializer(fs.GetType)
            serializer.Serialize(ms, fs)
            ' Rewound so that the caller can read from the start.
            ms.Position = 0
        Catch ex As Exception
            ClassLog.OutLog("ObjectSerialize: " & fs.ToString() & ": " & ex.Message, 900)
        End Try

        ' The caller owns the returned stream; the previous snapshot fields are simply replaced.
        Return ms

    End Function


    ''' <summary>
    ''' Compares two streams byte by byte, with a length check first. Any exception, such as a
    ''' Nothing argument, counts as "different".
    ''' </summary>
    Public Shared Function IsSameMemoryStream(ByVal a As MemoryStream, ByVal b As MemoryStream) As Boolean
        Try
            ' Different lengths return False before any reading.
            If a.Length <> b.Length Then Return False

            ' Both streams are rewound to 0 before reading. The call moves both positions
            ' forward. The loop reads Length + 1 times, and the last read returns -1 on each
            ' stream, so equal streams still compare equal.
            a.Position = 0
            b.Position = 0
            For i As Long = 0 To a.Length
                If a.ReadByte <> b.ReadByte Then Return False
            Next

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


    '全レイアウト部品を破棄
    Private Sub LayoutClear()

        ' Disposes every monitor and part, clears the background image and resets the colour to
        ' white.
        AllMonitorClear()
        DrawBackGroundImage(Nothing, Nothing, Nothing)
        LayoutBackGroundColor = Color.White

    End Sub

    ''' <summary>
    ''' Disposes all monitor windows and all placed parts.
    ''' </summary>
    Private Sub AllMonitorClear()

        ' The forms are disposed while this list is enumerated; the list is the system manager's.
        For Each o As Object In SysManager.GetAllMonitorFormList
            DirectCast(o, FormBaseMonitor).Dispose()
        Next

        ' ToArray takes a copy because each Dispose raises Disposing, and Control_Disposing then
        ' removes that part from LayoutPartsList.
        For Each f As ClassFormControl In LayoutPartsList.ToArray
            f.Dispose()
        Next

    End Sub

    ''' <summary>
    ''' Asks first, with Cancel as the default button. Note that this also removes placed parts, not
    ''' only monitors.
    ''' </summary>
    Public Sub MonitorClear()
        If AppMsgBox(My.Resources.Res_ClassLayout.Res_MonitorClear, MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton2) <> MsgBoxResult.Ok Then Exit Sub

        AllMonitorClear()
    End Sub


    Public Sub LayoutClearMenu()

        ' Clears everything, background included, after confirmation.
        If AppMsgBox(My.Resources.Res_ClassLayout.Res_LayoutClear, MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton2) <> MsgBoxResult.Ok Then Exit Sub

        LayoutClear()
    End Sub

    Public Sub ImageClear()
        ' Clears only the background image after confirmation; the background colour stays.
        If AppMsgBox(My.Resources.Res_ClassLayout.Res_ImageClear, MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton2) <> MsgBoxResult.Ok Then Exit Sub

        DrawBackGroundImage(Nothing, Nothing, Nothing)
    End Sub

#Region " レイアウト上部品追加 "

    ''' <summary>
    ''' An empty entry, including the one InputBox returns on Cancel, adds nothing.
    ''' </summary>
    Public Sub AddParts_Comment(PicMouseDownPoint As Point)

        Dim msg As String = InputBox(My.Resources.Res_ClassLayout.Res_InputComment, My.Resources.Res_ClassLayout.Res_Comment)
        ' The text becomes the comment's content through CreateData.
        If msg = "" Then Exit Sub
        AddLayoutParts(EnumLayoutPartsType.Comment, msg, Nothing, PicMouseDownPoint)

    End Sub

    Public Sub AddParts_Monitor(PicMouseDownPoint As Point)
        AddParts_MeasModule(PicMouseDownPoint)
    End Sub

    Public Sub AddParts_LinkButton(PicMouseDownPoint As Point)

        ' The dialog receives the layout names, and the chosen one becomes the button's target.
        Dim ai As New DialogLayoutButton(LayoutNameList.ToArray(), Nothing, Nothing)
        ai.ShowDialog()
        If ai.DialogResult = Windows.Forms.DialogResult.OK Then
            AddLayoutParts(EnumLayoutPartsType.Button, ai.ItemList.Text, Nothing, PicMouseDownPoint)
        End If

        ai.Dispose()

    End Sub


    Public Sub AddParts_MeasLabel(PicMouseDownPoint As Point, Optional member As List(Of ClassMeasMember) = Nothing)
        ' Label, graphic, I/O picture and alarm parts all go through the same member-selection
        ' path.
        AddParts_ReferedMeasMember(EnumLayoutPartsType.MeasLabel, PicMouseDownPoint, member)
    End Sub

    Public Sub AddParts_Graphic(PicMouseDownPoint As Point, Optional member As List(Of ClassMeasMember) = Nothing)
        AddParts_ReferedMeasMember(EnumLayoutPartsType.GraphicBar, PicMouseDownPoint, member)
    End Sub

    Public Sub AddParts_IoPicture(PicMouseDownPoint As Point, Optional member As List(Of ClassMeasMember) = Nothing)
        AddParts_ReferedMeasMember(EnumLayoutPartsType.IoPicture, PicMouseDownPoint, member)
    End Sub

    Public Sub AddParts_TrendGraph(PicMouseDownPoint As Point, Optional MeasMemberList As List(Of ClassMeasMember) = Nothing)

    End Sub

    Public Sub AddParts_AlarmHiLabel(PicMouseDownPoint As Point, Optional member As List(Of ClassMeasMember) = Nothing)
        AddParts_ReferedMeasMember(EnumLayoutPartsType.AlarmHiLabel, PicMouseDownPoint, member)
    End Sub

    Public Sub AddParts_AlarmLoLabel(PicMouseDownPoint As Point, Optional member As List(Of ClassMeasMember) = Nothing)
        AddParts_ReferedMeasMember(EnumLayoutPartsType.AlarmLoLabel, PicMouseDownPoint, member)
    End Sub

    Public Sub AddParts_AlarmOnOff(PicMouseDownPoint As Point, Optional member As List(Of ClassMeasMember) = Nothing)
        AddParts_ReferedMeasMember(EnumLayoutPartsType.AlarmOnOff, PicMouseDownPoint, member)
    End Sub

    Public Sub AddParts_MeasMemberComment(PicMouseDownPoint As Point, Optional member As List(Of ClassMeasMember) = Nothing)
        ' Creates the same MeasLabel part as AddParts_MeasLabel.
        AddParts_ReferedMeasMember(EnumLayoutPartsType.MeasLabel, PicMouseDownPoint, member)
    End Sub

    ''' <summary>
    ''' Lets the user pick a measurement member and places a part of the given type bound to it.
    ''' When member is Nothing, every enabled member is offered. An empty list shows a message and
    ''' adds nothing.
    ''' </summary>
    Private Sub AddParts_ReferedMeasMember(Parts As EnumLayoutPartsType, PicMouseDownPoint As Point, Optional member As List(Of ClassMeasMember) = Nothing)

        Dim GetAllEnabledMeasMember As List(Of ClassMeasMember)

        ' Me. selects the property, because the local variable has the same name.
        If member Is Nothing Then
            GetAllEnabledMeasMember = Me.GetAllEnabledMeasMember
        Else
            GetAllEnabledMeasMember = member
        End If

        ' Nothing can be bound, so nothing is placed.
        If GetAllEnabledMeasMember.Count = 0 Then
            MsgBox(My.Resources.Res_ClassLayout.Res_itemCount0)
            Exit Sub
        End If

        Dim am As New DialogLayoutButton(Nothing, GetAllEnabledMeasMember, Nothing)
        am.ShowDialog()
        If am.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim m As New List(Of ClassMeasMember)
            ' OK without a selection still creates the part, with an empty member list, so it is
            ' placed unbound.
            If am.GetSelectMember IsNot Nothing Then
                m.Add(am.GetSelectMember)
            End If
            AddLayoutParts(Parts, m, Nothing, PicMouseDownPoint)
        End If

        am.Dispose()

    End Sub

    Private Sub AddParts_MeasModule(PicMouseDownPoint As Point)
        ' Copies the system manager's modules into a new list for the dialog.
        Dim al As New List(Of ClassMeasModule)(SysManager.GetAllMeasModule)
        If al.Count = 0 Then
            MsgBox(My.Resources.Res_ClassLayout.Res_itemCount0)
            Exit Sub
        End If

        Dim am As New DialogMeasModuleItem(al)
        am.ShowDialog()
        ' The chosen module shows its own monitor with no save data. Monitors are tracked by the
        ' system manager's form list, not by LayoutPartsList.
        If am.DialogResult = Windows.Forms.DialogResult.OK AndAlso _
           am.GetSelectModule() IsNot Nothing Then am.GetSelectModule().ShowMonitor(Nothing)
        am.Dispose()
    End Sub

    ''' <summary>
    ''' Returns the chosen path, or "" when the dialog is cancelled.
    ''' </summary>
    Public Shared Function OpenPictureFileDialog() As String
        Dim d As New OpenFileDialog()
        Dim r As String = ""
        With d
            .Filter = My.Resources.Res_ClassLayout.Res_Filter
            .ShowHelp = False
            .Title = My.Resources.Res_ClassLayout.Res_Title1
            .Multiselect = False

            ' Only OK fills the result.
            If .ShowDialog() = DialogResult.OK Then r = .FileName
        End With

        d.Dispose()

        Return r
    End Function


    Public Sub AddParts_Picture(PicMouseDownPoint As Point)

        Dim FileName As String = OpenPictureFileDialog()
        ' Cancel adds nothing.
        If FileName = "" Then Return

        ' The image is copied into the setting folder, and GIFs also into temp, before the part
        ' uses it. A declined overwrite cancels the part.
        If Not CopyImageFile(FileName) Then Exit Sub

        ' The original path is passed; DrawImageFile resolves it by file name in the setting
        ' folder.
        AddLayoutParts(EnumLayoutPartsType.PictureBox, FileName, Nothing, PicMouseDownPoint)

    End Sub

    Public Sub AddParts_ComWindow(PicMouseDownPoint As Point)
        ' These parts need no creation data.
        AddLayoutParts(EnumLayoutPartsType.ComWindow, "", Nothing, PicMouseDownPoint)
    End Sub

    Public Sub AddParts_ComButton(PicMouseDownPoint As Point)
        AddLayoutParts(EnumLayoutPartsType.ComButton, "", Nothing, PicMouseDownPoint)
    End Sub

    Public Sub AddParts_CommandButton(PicMouseDownPoint As Point)

        ' The values start empty, so Cancel leaves A empty and the early exit below applies.
        Dim A As String = ""
        Dim B As String = ""
        Dim c As String = ""
        Dim d As Boolean = False

        Dim p As New DialogLayoutCommandButton(A, B, c, d)
        p.ShowDialog()
        If p.DialogResult = Windows.Forms.DialogResult.OK Then
            A = CStr(IIf(p.TextName.Text Is Nothing, "", p.TextName.Text))
            B = CStr(IIf(p.TextFile.Text Is Nothing, "", p.TextFile.Text))
            c = CStr(IIf(p.txtOption.Text Is Nothing, "", p.txtOption.Text))
            d = p.ChkDisp.Checked
        End If
        p.Dispose()

        ' A button name is required; without one nothing is placed.
        If A = "" Then Exit Sub

        Dim item As New CommandButtonItem
        item.ButtonName = A
        item.CommandFileFullPath = B
        item.CommandOption = c
        AddLayoutParts(EnumLayoutPartsType.CommandButton, item, Nothing, PicMouseDownPoint)

    End Sub

    Public Sub AddParts_DispObject(PicMouseDownPoint As Point)

        ' The dialog's settings object becomes the creation data on OK.
        Dim p As New DialogLayoutDispObject(SysManager, Nothing)

        p.ShowDialog()
        If p.DialogResult = Windows.Forms.DialogResult.OK Then
            AddLayoutParts(EnumLayoutPartsType.DispObject, p.GetSetting, Nothing, PicMouseDownPoint)
        End If

        p.Dispose()

    End Sub

    ''' <summary>
    ''' Builds a new list of enabled members on every read.
    ''' </summary>
    Public ReadOnly Property GetAllEnabledMeasMember As List(Of ClassMeasMember)
        Get


            Dim result As New List(Of ClassMeasMember)
            Dim m As ClassMeasMember

            ' Filters the system manager's members by their Enabled flag.
            For Each m In SysManager.GetAllMeasMember
                If m.Enabled Then result.Add(m)
            Next

            Return result

        End Get
    End Property

#End Region

    ''' <summary>
    ''' Applies the same edit setting to every placed part and every monitor window.
    ''' </summary>
    Public Sub AllMonitorLayoutMenuEditChange(c As Boolean)

        Dim lp As ClassFormControl
        For Each lp In LayoutPartsList
            lp.ChangeMenuLayoutEdit(c)
        Next

        Dim obj As Object
        For Each obj In SysManager.GetAllMonitorFormList

            DirectCast(obj, FormBaseMonitor).ChangeMenuMove(c)

        Next

    End Sub

    ''' <summary>
    ''' Reports whether every part and monitor is editable (isAllTrue) or none is (isAllFalse), and
    ''' reapplies each part's own setting along the way. Example: two editable parts and one fixed
    ''' monitor give False for both. With nothing on screen both are False, so an empty layout
    ''' counts as neither.
    ''' </summary>
    Private Sub SetLayoutMenuEditStat(ByRef isAllTrue As Boolean, ByRef isAllFalse As Boolean)

        Dim b As Boolean
        ' Both flags start True and each item can only clear them.
        isAllTrue = True
        isAllFalse = True
        Dim i As Integer = 0
        Dim lp As ClassFormControl
        For Each lp In LayoutPartsList
            b = lp.GetMenuLayoutEditStat
            lp.ChangeMenuLayoutEdit(b)
            If b = False Then isAllTrue = False
            If b = True Then isAllFalse = False
            i += 1
        Next

        For Each o As Object In SysManager.GetAllMonitorFormList()
            b = DirectCast(o, FormBaseMonitor).GetMenuMoveStat()
            If b = False Then isAllTrue = False
            If b = True Then isAllFalse = False
            i += 1
        Next

        ' i counts parts and monitors together.
        If 0 = i Then
            isAllTrue = False
            isAllFalse = False
        End If

    End Sub


    ''' <summary>
    ''' Each read walks every part and monitor again and reapplies the parts' settings.
    ''' </summary>
    Public ReadOnly Property IsAllEditEnabled As Boolean
        Get

            Dim c, d As Boolean
            SetLayoutMenuEditStat(c, d)
            Return c
        End Get
    End Property

    ''' <summary>
    ''' Same walk; returns the "none editable" flag.
    ''' </summary>
    Public ReadOnly Property IsAllEditDisabled As Boolean
        Get

            Dim c, d As Boolean
            SetLayoutMenuEditStat(c, d)
            Return d
        End Get
    End Property

#Region " LayoutPartsList "

    ''' <summary>
    ''' Every placed part, in creation order. Entries are removed automatically when a part is
    ''' disposed, through the Disposing handler added in AddLayoutParts.
    ''' </summary>
    Private LayoutPartsList As New List(Of ClassFormControl)

    ''' <summary>
    ''' Gives parts access to the graph manager created in the constructor.
    ''' </summary>
    Public ReadOnly Property GraphManager As ClassGraphDataManager
        Get
            Return GManager
        End Get
    End Property

    Public Sub LineUp_Graph(GraphSize As Size)
    End Sub

    ''' <summary>
    ''' Keeps LayoutPartsList in step with disposal; the handler is detached first so the part holds
    ''' no reference back to this manager.
    ''' </summary>
    Private Sub Control_Disposing(sender As ClassFormControl)
        RemoveHandler sender.Disposing, AddressOf Control_Disposing
        LayoutPartsList.Remove(sender)
    End Sub

    ''' <summary>
    ''' Recreates a saved part. CreateData is Nothing, so its constructor takes everything from
    ''' SaveData, including the saved Point.
    ''' </summary>
    Public Sub AddLayoutParts(SaveData As ControlSave)

        With SaveData
            ' The type comes from ControlType, which FromClassLayoutSave restored from
            ' ControlTypeForXml.
            AddLayoutParts(.ControlType, Nothing, SaveData, .Point)
        End With

    End Sub

    ''' <summary>
    ''' Builds the part class for PartsType and registers it. Every constructor receives the owner
    ''' control and this manager. CreateData is TryCast to what each type expects, so a wrong type
    ''' arrives as Nothing. An unknown type returns without adding anything.
    ''' </summary>
    Public Sub AddLayoutParts(PartsType As EnumLayoutPartsType, _
                              CreateData As Object, _
                              SaveData As ControlSave, _
                              controlPoint As Point)

        Dim o As ClassFormControl
        ' New parts are placed on the system manager's owner control.
        Dim owner As Control = LayoutOwnerControl

        o = Nothing

        With owner
            Select Case PartsType
                Case EnumLayoutPartsType.Comment
                    o = New ClassComment(TryCast(CreateData, String), SaveData, controlPoint, owner, Me)
                Case EnumLayoutPartsType.Button
                    o = New ClassButton(TryCast(CreateData, String), SaveData, controlPoint, owner, Me)
                Case EnumLayoutPartsType.PictureBox
                    o = New ClassPicture(TryCast(CreateData, String), SaveData, controlPoint, owner, Me)
                Case EnumLayoutPartsType.ComWindow
                    o = New Class2300ComWindow(TryCast(CreateData, String), SaveData, controlPoint, owner, Me)
                Case EnumLayoutPartsType.ComButton
                    o = New Class2300ComButton(TryCast(CreateData, String), SaveData, controlPoint, owner, Me)
                Case EnumLayoutPartsType.DispObject
                    o = New ClassDispObject(TryCast(CreateData, DispObjectItem), SaveData, controlPoint, owner, Me)
                Case EnumLayoutPartsType.CommandButton
                    o = New ClassCommandButton(TryCast(CreateData, CommandButtonItem), SaveData, controlPoint, owner, Me)
                Case Else

                    ' Member-based parts expect a list of members. Most use only the first
                    ' element, and a missing or empty list gives Nothing.
                    Dim lm As List(Of ClassMeasMember) = TryCast(CreateData, List(Of ClassMeasMember))
                    Dim m As ClassMeasMember = Nothing
                    ' Example: a list with two members gives m = the first one.
                    If lm IsNot Nothing AndAlso lm.Count > 0 Then
                        m = lm(0)
                    End If

                    Select Case PartsType
                        Case EnumLayoutPartsType.MeasLabel
                            o = New ClassMeasLabel(m, SaveData, controlPoint, owner, Me)
                        Case EnumLayoutPartsType.GraphicBar
                            o = New ClassMeasGraphic(m, SaveData, controlPoint, owner, Me)
                        Case EnumLayoutPartsType.IoPicture
                            ' The I/O picture receives the whole list rather than only the first
                            ' member.
                            o = New ClassIoPicture(lm, SaveData, controlPoint, owner, Me)
                        Case EnumLayoutPartsType.AlarmHiLabel, _
                             EnumLayoutPartsType.AlarmLoLabel
                            ' Both alarm label kinds share one class, told apart by PartsType.
                            o = New ClassAlarmLabel(PartsType, m, SaveData, controlPoint, owner, Me)
                        Case EnumLayoutPartsType.AlarmOnOff
                            o = New ClassAlarmOnOffButton(m, SaveData, controlPoint, owner, Me)
                        ' An unrecognised type returns before o is registered.
                        Case Else
                            Exit Sub
                    End Select

            End Select
        End With

        ' Every created part is tracked and unregisters itself when disposed.
        With o
            AddHandler .Disposing, AddressOf Control_Disposing
            LayoutPartsList.Add(o)
        End With

    End Sub


    ''' <summary>
    ''' After confirmation, every placed part clears its measurement member binding.
    ''' </summary>
    Public Sub ClearAllMeasMember()

        If MsgBox(My.Resources.Res_ClassLayout.Res_AllMemberClear, MsgBoxStyle.Question Or MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton2) _
            <> MsgBoxResult.Ok Then Exit Sub

        ' Monitors are not affected; only parts in LayoutPartsList are.
        Dim p As ClassFormControl
        For Each p In LayoutPartsList
            p.ClearMeasMember()
        Next

    End Sub

    ''' <summary>
    ''' Returns a copy, so callers may dispose parts while iterating it.
    ''' </summary>
    Public Function GetAllLayoutParts() As ClassFormControl()
        Return LayoutPartsList.ToArray()
    End Function

#End Region

#Region " GIFアニメ用一時ディレクトリへのコピー "

    ''' <summary>
    ''' For images the user has just chosen: copies into the setting folder, asking before
    ''' overwriting a different file, and copies GIFs into temp.
    ''' </summary>
    Friend Function CopyImageFile(FileName As String) As Boolean
        Return _CopyImageFile(FileName, False)
    End Function

    ''' <summary>
    ''' For loading a saved layout: skips the setting-folder copy and only prepares the temp copy of
    ''' a GIF, without messages.
    ''' </summary>
    Friend Function InitSetupImageFile(FileName As String) As Boolean
        Return _CopyImageFile(FileName, True)
    End Function

    ''' <summary>
    ''' Returns False for an empty name, a missing file, a declined overwrite or a failed settings
    ''' copy. A failed temp copy returns False only in init mode.
    ''' </summary>
    Private Function _CopyImageFile(FileName As String, fInitSetup As Boolean) As Boolean
        ' Nothing or "" fails straight away.
        If String.IsNullOrEmpty(FileName) Then Return False

        ' A bare file name, as stored in saved layouts, is resolved against the setting folder.
        If String.IsNullOrEmpty(Path.GetDirectoryName(FileName)) Then
            FileName = SysManager.GetLayoutSettingPath(True) & FileName
        End If

        ' Both modes need the source file to exist.
        If Not File.Exists(FileName) Then Return False

        ' Only the user-choice path writes into the setting folder.
        If Not fInitSetup Then

            '設定フォルダへのコピー
            Try
                ' The target keeps the source file name, so two images with the same name in
                ' different folders share one target.
                Dim copyToFile As String = SysManager.GetLayoutSettingPath(True) & Path.GetFileName(FileName)

                ' Three outcomes: no target, so copy; a target that differs by timestamp or
                ' length, so ask, then clear attributes and overwrite; an identical target, so do
                ' nothing.
                If Not File.Exists(copyToFile) Then
                    File.Copy(FileName, copyToFile)
                ElseIf Not IsSameFile(copyToFile, FileName) Then
                    ' Declining keeps the existing file and cancels the caller's action.
                    If Not CheckOverwrite(copyToFile) Then
                        Return False
                    End If
                    'ファイルを書き込み可能にする
                    File.SetAttributes(copyToFile, FileAttributes.Normal)
                    '変更があった場合上書きする
                    File.Copy(FileName, copyToFile, True)
                    '書き込み禁止を外す
                    File.SetAttributes(copyToFile, FileAttributes.Normal)
                Else
                    '同一の場合はメッセージの表示なし
                End If
            Catch ex As Exception
                ' Any copy error is shown and reported as failure.
                MsgBox(My.Resources.Res_ClassLayout.Res_CopyImageError & vbCrLf & vbCrLf & _
                       ex.Message, MsgBoxStyle.Exclamation)
                Return False
            End Try
        End If

        ' GIFs are also copied to the temp folder, where DrawImageFile loads them for display
        ' without a point or size.
        If IsGifFile(FileName) Then

            'アニメーション用テンポラリディレクトリへのコピー
            Try

                ' Same naming rule as above, inside the user's temp folder.
                Dim copyToFile As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), Path.GetFileName(FileName))

                ' The temp copy is overwritten without asking when it differs from the source.
                If Not File.Exists(copyToFile) Then
                    File.Copy(FileName, copyToFile)
                ElseIf Not IsSameFile(copyToFile, FileName) Then
                    '上書きの場合は確認なしでコピーする
                    'ファイルを書き込み可能にする
                    File.SetAttributes(copyToFile, FileAttributes.Normal)
                    '変更があった場合上書きする
                    File.Copy(FileName, copyToFile, True)
                    '書き込み禁止を外す
                    File.SetAttributes(copyToFile, FileAttributes.Normal)
                Else
                    '同一の場合はメッセージの表示なし
                End If
            Catch ex As Exception
                ' In user-choice mode the failure is only reported and the method still returns
                ' True below.
                If fInitSetup Then Return False 'モジュール選択メニューからの呼出ではエラー時はCopyImageFileで回収

                MsgBox(String.Format(My.Resources.Res_ClassLayout.Res_GIFFileCopyError1, Path.GetFileName(FileName)) & vbCrLf & _
                       My.Resources.Res_ClassLayout.Res_GIFFileCopyError2, MsgBoxStyle.Information)

            End Try
        End If

        ' Reached when the copies succeeded or were not needed.
        Return True

    End Function

    ''' <summary>
    ''' Replaces the image in Pic. The old image is disposed first, and an empty name leaves the box
    ''' empty. DirectDraw loads the given path as it is. Otherwise a GIF with no point and no size
    ''' is loaded straight from its temp copy, and every other image is loaded from the setting
    ''' folder by file name. Any error is swallowed, leaving the box empty.
    ''' </summary>
    Friend Sub DrawImageFile(Pic As PictureBox, ImageFile As String, _
                             ImagePoint As Point, ImageSize As Size, Optional DirectDraw As Boolean = False)

        ' Disposing the old image releases its memory and any file it holds open.
        If Pic.Image IsNot Nothing Then
            Pic.Image.Dispose()
            Pic.Image = Nothing
        End If

        ' An empty name acts as "clear only".
        If String.IsNullOrEmpty(ImageFile) Then Exit Sub

        'GIF画像の描画は表示テンポラリディレクトリ内のファイルに限定する
        '起動時のテンポラリ上の表示ならば ImagePoint は null である可能性がある
        ' GDI+ opens the image file itself, so each path below gets this platform's separator.

        Try

            ' DirectDraw uses the caller's path without looking into the setting or temp folder.
            If DirectDraw Then
                If Not File.Exists(ImageFile) Then
                    Exit Sub
                End If
                ' Backslashes are replaced with the platform separator before GDI+ opens the file.
                Dim p As Image = New Bitmap(ImageFile.Replace("\"c, Path.DirectorySeparatorChar))
                ' An empty size means the image's own size.
                If ImageSize = Nothing Then
                    ImageSize = p.Size
                End If
                Pic.Image = Redraw(p, ImagePoint, ImageSize)
                p.Dispose()
            Else

                ' Only GIFs with neither point nor size take the temp-folder path; a placed or
                ' resized GIF goes through Redraw like other images.
                If IsGifFile(ImageFile) Then

                    'ANIMATE
                    If ImagePoint = Nothing Then
                        If ImageSize = Nothing Then
                            'テンポラリフォルダにコピーされた画像を直接読み込む
                            ImageFile = Path.GetTempPath() & Path.GetFileName(ImageFile)
                            ' A missing temp copy leaves the box empty.
                            If Not File.Exists(ImageFile) Then
                                Exit Sub
                            End If
                            ' Assigned as loaded, without Redraw, so the GIF keeps all its frames.
                            ' Because the Bitmap stays in use, the temp file stays open.
                            Pic.Image = New Bitmap(ImageFile.Replace("\"c, Path.DirectorySeparatorChar))
                            Exit Sub
                        End If
                    End If

                End If

                ' Any path the caller gave is reduced to its file name and looked up in the
                ' setting folder.
                ImageFile = SysManager.GetLayoutSettingPath(True) & Path.GetFileName(ImageFile)

                If Not File.Exists(ImageFile) Then
                    Exit Sub
                End If

                ' The source bitmap is used only to draw a copy.
                Dim p As Image = New Bitmap(ImageFile.Replace("\"c, Path.DirectorySeparatorChar))
                If ImageSize = Nothing Then
                    ImageSize = p.Size
                End If
                ' Redraw returns a new bitmap with the image placed at the point. Example: point
                ' (10,20) and size 100×50 give a 110×70 bitmap.
                Pic.Image = Redraw(p, ImagePoint, ImageSize)
                ' Disposing the source releases the file; only the redrawn copy stays in the box.
                p.Dispose()

            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Case-insensitive extension check; ".gif" and ".GIF" both count.
    ''' </summary>
    Private Shared Function IsGifFile(s As String) As Boolean
        Return (Path.GetExtension(s).ToUpper = ".GIF")
    End Function

    ''' <summary>
    ''' Treats two files as the same when their last-write time and length match; contents are not
    ''' compared. A mismatch falls through and returns False, and so does any exception, such as a
    ''' missing file.
    ''' </summary>
    Private Shared Function IsSameFile(a As String, b As String) As Boolean
        Try
            Dim afi As New FileInfo(a)
            Dim bfi As New FileInfo(b)
            ' `AndAlso` skips the length check when the times already differ.
            If (afi.LastWriteTime = bfi.LastWriteTime) AndAlso _
               (afi.Length = bfi.Length) Then
                Return True
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True only when the user answers Yes; No is the default button.
    ''' </summary>
    Private Shared Function CheckOverwrite(a As String) As Boolean
        Return MsgBox( _
            String.Format(My.Resources.Res_ClassLayout.Res_CheckOverwrite1, Path.GetFileName(a)) & vbNewLine & _
            My.Resources.Res_ClassLayout.Res_CheckOverwrite2 & vbNewLine & vbNewLine & _
            My.Resources.Res_ClassLayout.Res_CheckOverwrite3, _
            MsgBoxStyle.YesNo Or MsgBoxStyle.Information Or MsgBoxStyle.DefaultButton2) _
            = MsgBoxResult.Yes
    End Function

    ''' <summary>
    ''' Draws Source scaled to Size at offset Point onto a new bitmap of Size + Point, leaving blank
    ''' space above and left of the image. Example: point (10,20) and size 100×50 give a 110×70
    ''' canvas with the image filling 10–110 × 20–70. A Nothing source or a non-positive size
    ''' throws, and DrawImageFile catches it.
    ''' </summary>
    Private Shared Function Redraw(ByVal Source As Image, ByVal Point As Point, ByVal Size As Size, Optional ByVal Quality As Drawing2D.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic) As Image
        '引数の検証 
        If IsNothing(Source) Then
            Throw New _
               NullReferenceException(My.Resources.Res_ClassLayout.Res_NullReferenceException)
        End If
        ' Zero or negative width or height is rejected before any bitmap is created.
        If Size.Width <= 0 OrElse Size.Height <= 0 Then
            Throw New _
               ArgumentException(My.Resources.Res_ClassLayout.Res_ArgumentException)
        End If
        '描画先とするImageオブジェクトを作成する
        Dim Dest As New Bitmap(Size.Width + Point.X, Size.Height + Point.Y)

        '各オブジェクト参照を更新
        Dim Graphics As Graphics = Graphics.FromImage(Dest)
        '⇒Graphics.FromImageの注1ｴﾗｰが発生した場合混みあったときに発生する。

        '高品質な描画となるように設定する 
        Graphics.InterpolationMode = Quality

        '画像を縮小して描画する 
        Graphics.DrawImage(Source, Point.X, Point.Y, Size.Width, Size.Height)
        ' The Graphics object is disposed as soon as drawing is done; the caller owns the returned
        ' bitmap.
        Graphics.Dispose()

        ' The caller assigns the bitmap to the picture box, and DrawImageFile disposes it later
        ' when it replaces the image.
        Return Dest
    End Function

#End Region

End Class
