' Lets the user pick a measurement member of one module and assign it to a free trend-graph
' channel, or open a detailed editor for all channels. The constructor reads the current channel
' assignments from the trend graph into MemberList, one MeasMemberItem per enabled channel. The
' Load handler fills ItemList with the module's enabled members and keeps the matching objects in
' ItemList.Tag. OK_Click puts the selected member on the first channel not used in MemberList,
' unless it is already listed or all 16 channels are taken, and then starts the graph. The detail
' path rewrites every channel from the edited MemberList and then starts or stops the graph.
Imports Brilavel.SmartSite
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.LibBridge
Imports Brilavel.SmartSite.MainObject


Friend Class DialogGraph
    Inherits DialogBaseSettingItem


    Dim MeasModule As ClassMeasModule
    Dim SystemManager As ClassSystemManager
    ''' <summary>
    ''' Snapshot of channel assignments taken in the constructor. SearchNotUseCH, CheckSameMember
    ''' and UsableCH all read it, and the detail dialog is given this same list.
    ''' </summary>
    Dim MemberList As New List(Of MeasMemberItem)
    Dim TrendGraph As ClassFileMapTG
    Public Sub New(ByVal MonitorModule As ClassMeasModule)
        ' この呼び出しはデザイナで必要です。
        ModuleFormTool.AutoScaleModeSetting(Me)
        InitializeComponent()
        ModuleFormTool.DefaultFontSetting(Me)

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        InitResources()
        ' TrendGraph must be set before ReadItemFromFileMap, which queries it for every channel.
        MeasModule = MonitorModule
        SystemManager = MonitorModule.GetSystemManager
        TrendGraph = SystemManager.GetFuncTrandGraph
        MemberList = ReadItemFromFileMap()

    End Sub

    Private Sub DialogGraph_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ModuleName.Text = MeasModule.ModuleComment

        Me.Init()
    End Sub

    ''' <summary>
    ''' Walks channels 0 through TG_GetMaxChNum inclusive. For each enabled channel it finds the
    ''' system member that Equals the stored one and records its module identity, member index,
    ''' member count and channel. Only the first match is used, and a channel whose member is not
    ''' found produces no item.
    ''' </summary>
    Private Function ReadItemFromFileMap() As List(Of MeasMemberItem)
        Dim Result As New List(Of MeasMemberItem)
        Dim newitem As MeasMemberItem
        Dim buf As ClassMeasMember = Nothing
        Dim Enabled As Boolean
        For i As Integer = 0 To Me.TrendGraph.TG_GetMaxChNum
            If Me.TrendGraph.TG_GetChInfo(i, Enabled, buf) Then
                If Enabled Then
                    For Each buf2 As ClassMeasMember In Me.SystemManager.GetAllMeasMember
                        If buf2.Equals(buf) Then
                            newitem = New MeasMemberItem
                            With buf2
                                newitem.ComID = .Parent.ComID
                                newitem.GraphCH = i
                                newitem.MaxMemberIndex = .Parent.MeasMember.GetUpperBound(0)
                                newitem.MemberIndex = .MeasMemberIndex
                                newitem.ModuleID = .Parent.ModuleID
                                newitem.ModuleType = .Parent.ModuleType
                                newitem.InternalID = .Parent.InternalID
                            End With
                            Result.Add(newitem)
                            Exit For
                        End If
                    Next
                End If
            End If
        Next
        Return Result
    End Function

    ''' <summary>
    ''' A negative member index returns False without touching the graph. Otherwise the channel is
    ''' marked enabled with that member, and the graph's result is returned.
    ''' </summary>
    Private Function AddItemToFileMap(ByVal chindex As Integer, ByVal MemberIndex As Integer) As Boolean
        If 0 > MemberIndex Then Return False
        Dim buf As ClassMeasMember = Me.MeasModule.MeasMember(MemberIndex)
        Return Me.TrendGraph.TG_SetChInfo(chindex, True, buf)
    End Function

    Private Function MeasMemberToMeasMemberItem(ByVal CHIndex As Integer, ByVal MemberIndex As Integer) As MeasMemberItem
        Dim newitem As New MeasMemberItem
        Dim buf As ClassMeasMember = Me.MeasModule.MeasMember(MemberIndex)
        With buf
            newitem.ComID = .Parent.ComID
            newitem.GraphCH = CHIndex
            newitem.MaxMemberIndex = .Parent.MeasMember.GetUpperBound(0)
            newitem.MemberIndex = .MeasMemberIndex
            newitem.ModuleID = .Parent.ModuleID
            newitem.ModuleType = .Parent.ModuleType
            newitem.InternalID = .Parent.InternalID
        End With
        Return newitem
    End Function



    ''' <summary>
    ''' Sets the dialog texts and fixed control positions, then fills the member combo.
    ''' </summary>
    Private Sub Init()
        Me.Text = My.Resources.DialogGraph_Res.Res_TrendSetting
        Me.Label.Text = My.Resources.DialogGraph_Res.Res_SelectItem
        Me.Label.Location = New Point(21, 29)
        Me.ItemList.Location = New Point(24, 49)
        Me.TableLayoutPanel1.Location = New Point(180, 76)
        Me.ComboInit()

    End Sub
    Private Sub ComboInit()
        Dim Enablelist As New List(Of ClassMeasMember)
        ' Only enabled members are listed, and each one is added to Enablelist in the same order.
        ' An entry's position in ItemList therefore equals its position in the Tag list read by
        ' OK_Click.
        For Each meas As ClassMeasMember In MeasModule.MeasMember
            If meas.Enabled Then
                ItemList.Items.Add(meas.Comment)
                Enablelist.Add(meas)
            End If
        Next
        If ItemList.Items.Count > 0 Then ItemList.Text = ItemList.Items(0)
        ItemList.Tag = Enablelist

    End Sub

    Private Sub DetailSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Setting.Click
        With New DialogGraphSetting(Me.MemberList, SystemManager)
            .ShowDialog()
            If .DialogResult = Windows.Forms.DialogResult.OK Then
                ' Every channel is cleared first, so channels dropped in the detail dialog end up
                ' disabled. Each remaining item is then written back to its GraphCH.
                Dim MaxIndex As Integer = Me.TrendGraph.TG_GetMaxChNum
                Dim i As Integer
                For i = 0 To MaxIndex
                    Me.TrendGraph.TG_SetChInfo(i, False, Nothing)
                Next
                Dim AnyWritten As Boolean = False
                For Each Item As MeasMemberItem In MemberList
                    Dim meas As ClassMeasMember = GetMeasMember(Item)
                    ' Items whose module or member no longer resolves are skipped rather than
                    ' written.
                    If meas Is Nothing Then Continue For
                    Me.TrendGraph.TG_SetChInfo(Item.GraphCH, True, meas)
                    AnyWritten = True
                Next
                Me.Close()
                ' The graph is started only if at least one channel was written; an empty result
                ' stops it.
                If AnyWritten Then
                    TrendGraph.StartSSGraph(True)
                Else
                    TrendGraph.StopSSGraph()
                End If
            End If
            .Dispose()
        End With
    End Sub

    Protected Overrides Sub OK_Click()
        If ItemList.SelectedIndex < 0 Then Exit Sub
        Dim tag As List(Of ClassMeasMember) = CType(ItemList.Tag, List(Of ClassMeasMember))
        ' SelectedIndex indexes the Tag list built by ComboInit, which gives the member's index
        ' within MeasModule.MeasMember.
        Dim index As Integer = tag(ItemList.SelectedIndex).MeasMemberIndex

        If 0 <= index Then
            ' CheckSameMember returns True when the member is not yet in MemberList. An
            ' already-listed member skips the channel search, but the graph is still started and
            ' the dialog closes with OK.
            If Me.CheckSameMember(Me.MeasModule.MeasMember(index)) Then
                If Not UsableCH() Then
                    Exit Sub
                End If
                ' For example, with items on channels 0, 1 and 3, the new member goes to channel
                ' 2.
                Dim Ch As Integer = SearchNotUseCH()
                Me.AddItemToFileMap(Ch, index)
            End If
            Me.TrendGraph.StartSSGraph(True)
            Me.DialogResult = System.Windows.Forms.DialogResult.OK

            Me.Close()
        End If
    End Sub

    Private Function FileMemberCheck(ByVal Item As List(Of MeasMemberItem)) As List(Of MeasMemberItem)
        Dim Result As New List(Of MeasMemberItem)
        For Each Entry As MeasMemberItem In Item
            For Each meas As ClassMeasMember In SystemManager.GetAllMeasMember
                With meas
                    If .IsLogic Or Not .Enabled Then Continue For
                    With .Parent
                        '同IDのモジュールがある
                        If (.InternalID <> 0) AndAlso (.InternalID = Entry.InternalID) _
                        OrElse (.ComID = Entry.ComID And .ModuleID = Entry.ModuleID And .ModuleType = Entry.ModuleType) Then
                            '測定数が同じじゃないよ
                            If (Not Entry.MaxMemberIndex = .MeasMember.GetUpperBound(0)) _
                             And meas.MeasMemberIndex = Entry.MemberIndex Then
                                ModuleApp.WarningMessage(.ModuleComment & My.Resources.DialogGraph_Res.Res_MemberCheckError)
                            Else
                                Result.Add(Entry)
                            End If
                        End If
                    End With
                End With
            Next
        Next
        Return Result
    End Function
    ''' <summary>
    ''' Finds the live member matching an item by ComID, ModuleID, ModuleType, member index and
    ''' module member count, skipping disabled and logic members. For example, an item saved with
    ''' MaxMemberIndex 7 no longer matches once the module has 4 members (upper bound 3), so Nothing
    ''' is returned.
    ''' </summary>
    Private Function GetMeasMember(ByVal item As MeasMemberItem) As ClassMeasMember
        For Each meas As ClassMeasMember In Me.SystemManager.GetAllMeasMember
            If Not meas.Enabled Or meas.IsLogic Then Continue For
            With meas.Parent
                If .ComID = item.ComID And .ModuleID = item.ModuleID And .ModuleType = item.ModuleType And _
                .MeasMember.GetUpperBound(0) = item.MaxMemberIndex And meas.MeasMemberIndex = item.MemberIndex Then
                    Return meas
                End If
            End With
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the lowest channel from 0 to 15 that no item in MemberList uses, or -1 when all 16
    ''' are taken.
    ''' </summary>
    Private Function SearchNotUseCH() As Integer
        Dim BreakFlag As Boolean
        For i As Integer = 0 To 15
            BreakFlag = False
            For Each item As MeasMemberItem In MemberList
                If item.GraphCH = i Then
                    BreakFlag = True
                    Exit For
                End If
            Next

            If Not BreakFlag Then
                Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' True means no item matches this member's module IDs, member count and member index.
    ''' InternalID is not compared here.
    ''' </summary>
    Private Function CheckSameMember(ByVal Item As ClassMeasMember) As Boolean
        Dim Result As Boolean = True
        For Each Entry As MeasMemberItem In MemberList

            With Item.Parent
                If (.ComID = Entry.ComID And .ModuleID = Entry.ModuleID And .ModuleType = Entry.ModuleType) And
                        .MeasMember.GetUpperBound(0) = Entry.MaxMemberIndex And
                        Item.MeasMemberIndex = Entry.MemberIndex Then
                    Result = False
                    Exit For
                End If
            End With

        Next
        Return Result
    End Function
    ''' <summary>
    ''' Shows a warning and returns False when MemberList already holds 16 items, the number of
    ''' channels SearchNotUseCH scans.
    ''' </summary>
    Private Function UsableCH() As Boolean
        Dim result As Boolean = True
        If Me.MemberList.Count = 16 Then
            MsgBox(My.Resources.DialogGraph_Res.Res_UsableCHError, MsgBoxStyle.Exclamation)
            result = False
        End If
        Return result
    End Function

    Private Sub InitResources()
        Me.Setting.Text = My.Resources.DialogGraph_Res.Res_Setting
        Me.Text = My.Resources.DialogGraph_Res.Res_TrendSetting
    End Sub
End Class
