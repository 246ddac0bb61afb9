' Central table of module type codes, icon indexes and bit masks, with helpers that classify a
' type, map it to a display name, model string or icon, and build tree text. The private arrays
' ModuleList, ResString and ModuleNumber are parallel by index, so a type's position in ModuleList
' selects its name and model string. Shared state is one ClassPC object and a hidden form created
' on first use: SetPC puts the PC object on a tree node, and SearchTreeNode finds nodes by
' reference on Tag. MakeMeasMemberSaveLoad flattens a com module, meas module or member into a
' serializable locator.
Partial Public Module SysDefine

    Public Const MAX_MODULE_COUNT As Integer = 63
    Public Const MAX_COM_MODULE_COUNT As Integer = 89
    Public Const MODULE_VCOM_COMID As Integer = 90

    ''' <summary>
    ''' Same value as the -1 that GetModelModuleType returns when no model string matches.
    ''' </summary>
    Public Const MODULE_NONE As Integer = -1
    ''' <summary>
    ''' Type codes are only ever compared for equality and are not contiguous (HUB is 17, PC and
    ''' later types start at 100, 2351LAN is 207), so iterate ModuleList rather than a numeric
    ''' range.
    ''' </summary>
    Public Const MODULE_2301 As Integer = 0
    Public Const MODULE_2302 As Integer = 1
    Public Const MODULE_2303 As Integer = 2
    Public Const MODULE_2304 As Integer = 3
    Public Const MODULE_2305 As Integer = 4
    Public Const MODULE_2331 As Integer = 5
    Public Const MODULE_xxxx As Integer = 6
    Public Const MODULE_2351 As Integer = 7
    Public Const MODULE_2352 As Integer = 8
    Public Const MODULE_2353 As Integer = 9
    Public Const MODULE_2341 As Integer = 10
    Public Const MODULE_2342 As Integer = 11
    Public Const MODULE_2343 As Integer = 12
    Public Const MODULE_2332 As Integer = 13
    Public Const MODULE_2321 As Integer = 14
    Public Const MODULE_2306 As Integer = 15
    Public Const MODULE_2354 As Integer = 16
    Public Const MODULE_PC As Integer = 100
    Public Const MODULE_FAS As Integer = 101
    Public Const MODULE_CALC As Integer = 102
    Public Const MODULE_VCOM As Integer = 103
    Public Const MODULE_2352EZL As Integer = 108
    Public Const MODULE_2351LAN As Integer = 207
    Public Const MODULE_LR8400 As Integer = 110
    Public Const MODULE_LR8410 As Integer = 111
    Public Const MODULE_PQ3100 As Integer = 112
    Public Const MODULE_PW3360 As Integer = 113
    Public Const MODULE_PW3365 As Integer = 114
    Public Const MODULE_PW3390 As Integer = 115
    Public Const MODULE_3390 As Integer = 116
    Public Const MODULE_PW6001 As Integer = 117
    Public Const MODULE_PQ3198 As Integer = 118
    Public Const MODULE_MR6000 As Integer = 119
    Public Const MODULE_MR8875 As Integer = 120
    Public Const MODULE_LR8401 As Integer = 121
    Public Const MODULE_LR8402 As Integer = 122
    Public Const MODULE_LR8416 As Integer = 123
    Public Const MODULE_LR8450 As Integer = 124
    Public Const MODULE_HUB As Integer = 17

    ''' <summary>
    ''' Each BITn is 2 to the power n, for example BIT3 = 8 and BIT15 = 32768, for masking flags
    ''' with And.
    ''' </summary>
    Public Const BIT0 As Integer = 1
    Public Const BIT1 As Integer = 2
    Public Const BIT2 As Integer = 4
    Public Const BIT3 As Integer = 8
    Public Const BIT4 As Integer = 16
    Public Const BIT5 As Integer = 32
    Public Const BIT6 As Integer = 64
    Public Const BIT7 As Integer = 128
    Public Const BIT8 As Integer = 256
    Public Const BIT9 As Integer = 512
    Public Const BIT10 As Integer = 1024
    Public Const BIT11 As Integer = 2048
    Public Const BIT12 As Integer = 4096
    Public Const BIT13 As Integer = 8192
    Public Const BIT14 As Integer = 16384
    Public Const BIT15 As Integer = 32768

    ''' <summary>
    ''' Icon indexes returned by GetImageIndex; several types share one, for example 2301 to 2305
    ''' all use 1, and VCOM, CALC and BLANK all use 15.
    ''' </summary>
    Public Const ICO_PC As Integer = 0
    Public Const ICO_2301 As Integer = 1
    Public Const ICO_2302 As Integer = 1
    Public Const ICO_2303 As Integer = 1
    Public Const ICO_2304 As Integer = 1
    Public Const ICO_2305 As Integer = 1
    Public Const ICO_2331 As Integer = 2
    Public Const ICO_2332 As Integer = 3
    Public Const ICO_2341 As Integer = 4
    Public Const ICO_2342 As Integer = 4
    Public Const ICO_2343 As Integer = 5
    Public Const ICO_2351 As Integer = 6
    Public Const ICO_2352 As Integer = 7
    Public Const ICO_2353 As Integer = 8
    Public Const ICO_2351LAN As Integer = 9
    Public Const ICO_2352EZL As Integer = 10
    Public Const ICO_FAS As Integer = 11
    Public Const ICO_2321 As Integer = 12
    Public Const ICO_2306 As Integer = 13
    Public Const ICO_2354 As Integer = 14
    Public Const ICO_BLANK As Integer = 15
    Public Const ICO_MEASMEMBER As Integer = 16
    Public Const ICO_VCOM As Integer = 15
    Public Const ICO_CALC As Integer = 15
    Public Const ICO_LR8400 As Integer = 19
    Public Const ICO_LR8410 As Integer = 20
    Public Const ICO_PQ3100 As Integer = 21
    Public Const ICO_PW3360 As Integer = 22
    Public Const ICO_HUB As Integer = 23
    Public Const ICO_PW3365 As Integer = 24
    Public Const ICO_PW3390 As Integer = 25
    Public Const ICO_3390 As Integer = 26
    Public Const ICO_PW6001 As Integer = 27
    Public Const ICO_PQ3198 As Integer = 28
    Public Const ICO_MR6000 As Integer = 29
    Public Const ICO_MR8875 As Integer = 30
    Public Const ICO_LR8450 As Integer = 31

    ''' <summary>
    ''' Created on the first call to either GetImageList function and then reused, so both image
    ''' lists come from the same form instance.
    ''' </summary>
    Private HideForm As FormShared

    ''' <summary>
    ''' Entry i here, in ResString and in ModuleNumber describe the same module, and every lookup
    ''' uses the index found here for the other two, so adding or reordering a module means editing
    ''' all three at the same position. Types not listed here, such as MODULE_PC and MODULE_NONE,
    ''' get "" from the name lookups and -1 from GetModuleListIndex.
    ''' </summary>
    Private ModuleList() As Integer = {MODULE_2301, MODULE_2302, MODULE_2303, MODULE_2304, MODULE_2305, MODULE_2331, MODULE_2332, MODULE_2341, MODULE_2342, MODULE_2343, MODULE_2321, MODULE_2306, MODULE_2351, MODULE_2352, MODULE_2353, MODULE_2354, MODULE_2351LAN, MODULE_2352EZL, MODULE_VCOM, MODULE_CALC, MODULE_FAS, MODULE_LR8400, MODULE_LR8401, MODULE_LR8402, MODULE_LR8410, MODULE_LR8416, MODULE_LR8450, MODULE_PQ3100, MODULE_PW3360, MODULE_HUB, MODULE_PW3365, MODULE_PW3390, MODULE_3390, MODULE_PW6001, MODULE_PQ3198, MODULE_MR6000, MODULE_MR8875}

    ''' <summary>
    ''' Read once when the module initializes, so these names stay in the resource culture in effect
    ''' at that moment.
    ''' </summary>
    Private ResString() As String = {My.Resources.Res_Common.Res_Module2301, My.Resources.Res_Common.Res_Module2302, My.Resources.Res_Common.Res_Module2303, My.Resources.Res_Common.Res_Module2304, My.Resources.Res_Common.Res_Module2305, My.Resources.Res_Common.Res_Module2331, My.Resources.Res_Common.Res_Module2332, My.Resources.Res_Common.Res_Module2341, My.Resources.Res_Common.Res_Module2342, My.Resources.Res_Common.Res_Module2343, My.Resources.Res_Common.Res_Module2321, My.Resources.Res_Common.Res_Module2306, My.Resources.Res_Common.Res_Module2351, My.Resources.Res_Common.Res_Module2352, My.Resources.Res_Common.Res_Module2353, My.Resources.Res_Common.Res_Module2354, My.Resources.Res_Common.Res_Module2351LAN, My.Resources.Res_Common.Res_Module2352EZL, My.Resources.Res_Common.Res_ModuleVCOM, My.Resources.Res_Common.Res_ModuleCALC, My.Resources.Res_Common.Res_ModuleFAS, My.Resources.Res_Common.Res_ModuleLR8400, My.Resources.Res_Common.Res_ModuleLR8401, My.Resources.Res_Common.Res_ModuleLR8402, My.Resources.Res_Common.Res_ModuleLR8410, My.Resources.Res_Common.Res_ModuleLR8416, My.Resources.Res_Common.Res_ModuleLR8450, My.Resources.Res_Common.Res_ModulePQ3100, My.Resources.Res_Common.Res_ModulePW3360, My.Resources.Res_Common.Res_ModuleHUB, My.Resources.Res_Common.Res_ModulePW3365, My.Resources.Res_Common.Res_ModulePW3390, My.Resources.Res_Common.Res_Module3390, My.Resources.Res_Common.Res_ModulePW6001, My.Resources.Res_Common.Res_ModulePQ3198, My.Resources.Res_Common.Res_ModuleMR6000, My.Resources.Res_Common.Res_ModuleMR8875}

    ''' <summary>
    ''' GetModelModuleType returns the longest entry that is a substring of the model text, and
    ''' order here decides ties of equal length. For example, "PW3390" also contains "3390", and it
    ''' maps to MODULE_PW3390 because that entry is longer than "3390".
    ''' </summary>
    Private ModuleNumber() As String = {"2301", "2302", "2303", "2304", "2305", "2331", "2332", "2341", "2342", "2343", "2321", "2306", "2351", "2352", "2353", "2354", "2351+2353", "2352EZL", "VCom", "VCalc", "2371", "LR8400", "LR8401", "LR8402", "LR8410", "LR8416", "LR8450", "PQ3100", "PW3360", "HUB", "PW3365", "PW3390", "3390", "PW6001", "PQ3198", "MR6000", "MR8875"}

    ''' <summary>
    ''' The only PC object: GetPC returns it and SetPC stores it in a node Tag, so
    ''' SearchTreeNode(root, GetPC()) finds that node by reference.
    ''' </summary>
    Private ObjPC As New ClassPC()

    ''' <summary>
    ''' Linear search of ModuleList, returning the resource name at the same index, or "" for an
    ''' unlisted type.
    ''' </summary>
    Public ReadOnly Property GetDefaultModuleName(ByVal ModuleType As Integer) As String
        Get
            For i As Integer = 0 To ModuleList.GetUpperBound(0)
                If ModuleType = ModuleList(i) Then
                    Return ResString(i)
                End If
            Next
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Same search, returning the model string, for example "2371" for MODULE_FAS and "2351+2353"
    ''' for MODULE_2351LAN; "" for an unlisted type.
    ''' </summary>
    Public ReadOnly Property GetModuleModelNumber(ByVal ModuleType As Integer) As String
        Get
            For i As Integer = 0 To ModuleList.GetUpperBound(0)
                If ModuleType = ModuleList(i) Then
                    Return ModuleNumber(i)
                End If
            Next
            Return ""
        End Get
    End Property

    Public Function IsModuleTypePC(ByVal ModuleType As Integer) As Boolean
        Return ModuleType = MODULE_PC
    End Function

    Public Function IsModuleTypeServer(ByVal ModuleType As Integer) As Boolean
        Return ModuleType = MODULE_FAS
    End Function

    Public Function IsModuleTypeCom(ByVal ModuleType As Integer) As Boolean
        ' The com types are 2351, 2352, 2353, 2354, 2351LAN, 2352EZL, VCOM and HUB; the array is
        ' rebuilt on each call.
        Dim ComTypes() As Integer = {MODULE_2351, MODULE_2352, MODULE_2353, MODULE_2354, MODULE_2351LAN, MODULE_2352EZL, MODULE_VCOM, MODULE_HUB}
        For i As Integer = 0 To UBound(ComTypes)
            If ModuleType = ComTypes(i) Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Function IsModuleTypeAir(ByVal ModuleType As Integer) As Boolean
        Return ModuleType = MODULE_2351 Or ModuleType = MODULE_2351LAN
    End Function

    ''' <summary>
    ''' Every com type except 2351 and 2351LAN, so VCOM and HUB also count here.
    ''' </summary>
    Public Function IsModuleTypeWir(ByVal ModuleType As Integer) As Boolean
        Return IsModuleTypeCom(ModuleType) And Not IsModuleTypeAir(ModuleType)
    End Function

    Public Function IsModuleTypePowerAnalyzer(ByVal ModuleType As Integer) As Boolean
        Return ModuleType = MODULE_PW3390 Or ModuleType = MODULE_3390 Or ModuleType = MODULE_PW6001
    End Function

    Public Function IsModuleTypePowerLogger(ByVal ModuleType As Integer) As Boolean
        Return ModuleType = MODULE_PW3360 Or ModuleType = MODULE_PW3365
    End Function

    Public Function IsModuleTypeLogger(ByVal ModuleType As Integer) As Boolean
        Return ModuleType = MODULE_LR8400 Or ModuleType = MODULE_LR8401 Or ModuleType = MODULE_LR8402 Or ModuleType = MODULE_LR8410 Or ModuleType = MODULE_LR8416 Or ModuleType = MODULE_LR8450
    End Function

    Public Function IsModuleTypePowerMeter(ByVal ModuleType As Integer) As Boolean
        Return ModuleType = MODULE_PQ3100 Or ModuleType = MODULE_PQ3198
    End Function

    Public Function IsModuleTypeRecorder(ByVal ModuleType As Integer) As Boolean
        Return ModuleType = MODULE_MR6000
    End Function

    ''' <summary>
    ''' True for PQ3100, PQ3198, the LR84xx loggers, PW3360, PW3365, PW3390, 3390, PW6001 and
    ''' MR6000.
    ''' </summary>
    Public Function IsModuleTypeLogging(ByVal ModuleType As Integer) As Boolean
        Return IsModuleTypePowerMeter(ModuleType) Or IsModuleTypeLogger(ModuleType) Or IsModuleTypePowerLogger(ModuleType) Or IsModuleTypePowerAnalyzer(ModuleType) Or IsModuleTypeRecorder(ModuleType)
    End Function

    ''' <summary>
    ''' Defined by exclusion: any type that is not PC, FAS or a com type counts, including CALC, the
    ''' loggers and unlisted values, so MODULE_NONE (-1) returns True.
    ''' </summary>
    Public Function IsModuleTypeMeas(ByVal ModuleType As Integer) As Boolean
        If IsModuleTypePC(ModuleType) Then
            Return False
        ElseIf IsModuleTypeServer(ModuleType) Then
            Return False
        ElseIf IsModuleTypeCom(ModuleType) Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Narrows IsModuleTypeMeas by also excluding CALC, HUB and every logging group; MODULE_2301
    ''' gives True, while MODULE_LR8400 and MODULE_CALC give False.
    ''' </summary>
    Public Function Is2300MeasModule(ByVal ModuleType As Integer) As Boolean
        Return IsModuleTypeMeas(ModuleType) AndAlso Not IsModuleTypeVirtualCalc(ModuleType) AndAlso Not IsModuleTypePowerLogger(ModuleType) AndAlso Not IsModuleTypeLogger(ModuleType) AndAlso Not IsModuleTypePowerMeter(ModuleType) AndAlso Not IsModuleTypeVirtualComHUB(ModuleType) AndAlso Not IsModuleTypePowerAnalyzer(ModuleType) AndAlso Not IsModuleTypeRecorder(ModuleType)
    End Function

    ''' <summary>
    ''' Leaves the com types 2351, 2352, 2353, 2354, 2351LAN and 2352EZL.
    ''' </summary>
    Public Function Is2300ComModule(ByVal ModuleType As Integer) As Boolean
        Return IsModuleTypeCom(ModuleType) AndAlso Not IsModuleTypeVirtualCom(ModuleType) AndAlso Not IsModuleTypeVirtualComHUB(ModuleType)
    End Function

    Public Function IsModuleTypeVirtualCom(ByVal ModuleType As Integer) As Boolean
        Return ModuleType = MODULE_VCOM
    End Function

    Public Function IsModuleTypeVirtualCalc(ByVal ModuleType As Integer) As Boolean
        Return ModuleType = MODULE_CALC
    End Function

    Public Function IsModuleTypeVirtualComHUB(ByVal ModuleType As Integer) As Boolean
        Return ModuleType = MODULE_HUB
    End Function

    ''' <summary>
    ''' The result is a structure, so Nothing or an unmatched type returns every field as 0, with
    ''' MemberIndex 0 rather than -1. The first TypeOf branch that matches decides which fields are
    ''' filled.
    ''' </summary>
    Public Function MakeMeasMemberSaveLoad(ByVal o As ISaveLoadObject) As MeasMemberSaveLoad
        Dim ret As MeasMemberSaveLoad
        If o Is Nothing Then
            Return ret
        End If

        If TypeOf o Is ClassComModule Then
            Dim ComModule As ClassComModule = DirectCast(o, ClassComModule)
            ' For a com module only ComID and ModuleType are set; InternalID, ModuleID and both
            ' member indexes stay 0.
            ret.ComID = ComModule.ComID
            ret.ModuleType = ComModule.ModuleType
        ElseIf TypeOf o Is ClassMeasModule Then
            Dim MeasModule As ClassMeasModule = DirectCast(o, ClassMeasModule)
            ret.InternalID = MeasModule.InternalID
            ret.ComID = MeasModule.ComID
            ret.ModuleID = MeasModule.ModuleID
            ret.ModuleType = MeasModule.ModuleType
            ' The upper bound of the MeasMember array, so 8 members give 7; MemberIndex -1 marks
            ' the module itself rather than one of its members.
            ret.MaxMemberIndex = MeasModule.MeasMember.GetUpperBound(0)
            ret.MemberIndex = -1
        ElseIf TypeOf o Is ClassMeasMember Then
            Dim MeasMember As ClassMeasMember = DirectCast(o, ClassMeasMember)
            ' A member takes its identifying fields from Parent and only MemberIndex from itself,
            ' so Parent must be set.
            ret.InternalID = MeasMember.Parent.InternalID
            ret.ComID = MeasMember.Parent.ComID
            ret.ModuleID = MeasMember.Parent.ModuleID
            ret.ModuleType = MeasMember.Parent.ModuleType
            ret.MaxMemberIndex = MeasMember.Parent.MeasMember.GetUpperBound(0)
            ret.MemberIndex = MeasMember.MeasMemberIndex
        End If
        Return ret
    End Function

    Public Function GetPC() As ClassPC
        Return ObjPC
    End Function

    ''' <summary>
    ''' Node must not be Nothing; SelectedImageIndex copies ImageIndex so the icon stays the same
    ''' when the node is selected.
    ''' </summary>
    Public Sub SetPC(ByVal Node As TreeNode)
        Node.Tag = ObjPC
        Node.Text = ObjPC.ModuleComment
        Node.ImageIndex = GetImageIndex(MODULE_PC)
        Node.SelectedImageIndex = Node.ImageIndex
    End Sub

    ''' <summary>
    ''' Pre-order depth-first search: the node itself, then each child subtree in order. Tag is
    ''' matched by reference, so an equal but distinct object is not found, and the first match in
    ''' that order wins; recursion depth follows tree depth.
    ''' </summary>
    Public Function SearchTreeNode(ByVal Node As TreeNode, ByVal Obj As Object) As TreeNode
        If Node Is Nothing Then
            Return Nothing
        End If
        If Node.Tag Is Obj Then
            Return Node
        End If

        ' The parameter becomes the child cursor, because the starting node is no longer needed
        ' after its own Tag check.
        Node = Node.FirstNode
        Do While Node IsNot Nothing
            Dim FoundNode As TreeNode = SearchTreeNode(Node, Obj)
            If FoundNode IsNot Nothing Then
                Return FoundNode
            End If
            Node = Node.NextNode
        Loop
        Return Nothing
    End Function

    ''' <summary>
    ''' Obj must implement IModule or the first DirectCast throws InvalidCastException. Server and
    ''' com types go to their own overloads; every other type is cast to ClassMeasModule, so it must
    ''' be that class or the cast throws.
    ''' </summary>
    Public Function MakeViewText(ByVal Obj As Object) As String
        Dim ModuleType As Integer = DirectCast(Obj, IModule).ModuleType
        If IsModuleTypeServer(ModuleType) Then
            ' Resolved at compile time to the typed private overloads below, not back to this
            ' Object overload.
            Return MakeViewText(DirectCast(Obj, ClassComServer))
        ElseIf IsModuleTypeCom(ModuleType) Then
            Return MakeViewText(DirectCast(Obj, ClassComModule))
        Else
            Return MakeViewText(DirectCast(Obj, ClassMeasModule))
        End If
    End Function

    Private Function MakeViewText(ByVal ComServer As ClassComServer) As String
        ' "00" pads to two digits: ServerID 5 with comment "A" gives "ID: 05 (A)".
        Return "ID: " & ComServer.ServerID.ToString("00") & " (" & ComServer.ModuleComment & ")"
    End Function

    Private Function MakeViewText(ByVal ComModule As ClassComModule) As String
        ' ComID 12 with comment "B" gives "COM ID: 12 (B)".
        Return "COM ID: " & ComModule.ComID.ToString("00") & " (" & ComModule.ModuleComment & ")"
    End Function

    Private Function MakeViewText(ByVal MeasModule As ClassMeasModule) As String
        Return GetMakeViewText(MeasModule)
    End Function

    Private Function GetMakeViewText(ByVal _MeasModule As ClassMeasModule) As String
        Return ModuleHelper.GetFullName(_MeasModule)
    End Function

    ''' <summary>
    ''' Unknown types get ICO_BLANK; LR8401 and LR8402 reuse the LR8400 icon, and LR8416 reuses the
    ''' LR8410 icon.
    ''' </summary>
    Public Function GetImageIndex(ByVal ModuleType As Integer) As Integer
        Dim ImageIndex As Integer
        Select Case ModuleType
            Case MODULE_2301
                ImageIndex = ICO_2301
            Case MODULE_2302
                ImageIndex = ICO_2302
            Case MODULE_2303
                ImageIndex = ICO_2303
            Case MODULE_2304
                ImageIndex = ICO_2304
            Case MODULE_2305
                ImageIndex = ICO_2305
            Case MODULE_2306
                ImageIndex = ICO_2306
            Case MODULE_2321
                ImageIndex = ICO_2321
            Case MODULE_2331
                ImageIndex = ICO_2331
            Case MODULE_2332
                ImageIndex = ICO_2332
            Case MODULE_2341
                ImageIndex = ICO_2341
            Case MODULE_2342
                ImageIndex = ICO_2342
            Case MODULE_2343
                ImageIndex = ICO_2343
            Case MODULE_2351
                ImageIndex = ICO_2351
            Case MODULE_2352
                ImageIndex = ICO_2352
            Case MODULE_2353
                ImageIndex = ICO_2353
            Case MODULE_2354
                ImageIndex = ICO_2354
            Case MODULE_2351LAN
                ImageIndex = ICO_2351LAN
            Case MODULE_2352EZL
                ImageIndex = ICO_2352EZL
            Case MODULE_FAS
                ImageIndex = ICO_FAS
            Case MODULE_PC
                ImageIndex = ICO_PC
            Case MODULE_VCOM
                ImageIndex = ICO_VCOM
            Case MODULE_CALC
                ImageIndex = ICO_CALC
            Case MODULE_LR8400
                ImageIndex = ICO_LR8400
            Case MODULE_LR8410
                ImageIndex = ICO_LR8410
            Case MODULE_PQ3100
                ImageIndex = ICO_PQ3100
            Case MODULE_PW3360
                ImageIndex = ICO_PW3360
            Case MODULE_HUB
                ImageIndex = ICO_HUB
            Case MODULE_PW3390
                ImageIndex = ICO_PW3390
            Case MODULE_3390
                ImageIndex = ICO_3390
            Case MODULE_PW6001
                ImageIndex = ICO_PW6001
            Case MODULE_PQ3198
                ImageIndex = ICO_PQ3198
            Case MODULE_MR6000
                ImageIndex = ICO_MR6000
            Case MODULE_MR8875
                ImageIndex = ICO_MR8875
            Case MODULE_LR8401
                ImageIndex = ICO_LR8400
            Case MODULE_LR8402
                ImageIndex = ICO_LR8400
            Case MODULE_LR8416
                ImageIndex = ICO_LR8410
            Case MODULE_LR8450
                ImageIndex = ICO_LR8450
            Case Else
                ImageIndex = ICO_BLANK
        End Select
        Return ImageIndex
    End Function

    ''' <summary>
    ''' Returns a list held by the shared hidden form, which is created here if neither function has
    ''' run yet.
    ''' </summary>
    Public Function GetImageList_16x16Module() As ImageList
        If HideForm Is Nothing Then
            HideForm = New FormShared()
        End If
        Return HideForm.ImageList16x16Module
    End Function

    Public Function GetImageList_32x32Module() As ImageList
        If HideForm Is Nothing Then
            HideForm = New FormShared()
        End If
        Return HideForm.ImageList32x32Module
    End Function

    ''' <summary>
    ''' Returns the ModuleList type of the longest ModuleNumber string found inside model, and a tie
    ''' keeps the earlier entry because the test is strictly greater. For "2352EZL-01", both "2352"
    ''' (4 characters) and "2352EZL" (7) match, so the longer one wins and the result is
    ''' MODULE_2352EZL (108). Contains is ordinal and case-sensitive, so "vcom" does not match
    ''' "VCom". Nothing or no match gives -1.
    ''' </summary>
    Public Function GetModelModuleType(ByVal model As String) As Integer
        If ModuleNumber Is Nothing Then
            Return -1
        End If
        If model Is Nothing Then
            Return -1
        End If
        Dim found As Integer = -1
        For i As Integer = 0 To ModuleNumber.Length - 1
            If model.Contains(ModuleNumber(i)) AndAlso (found < 0 OrElse ModuleNumber(i).Length > ModuleNumber(found).Length) Then
                found = i
            End If
        Next
        If found >= 0 Then
            Return ModuleList(found)
        End If
        Return -1
    End Function

    ''' <summary>
    ''' Valid indexes into the parallel tables run from 0 to this value minus 1.
    ''' </summary>
    Public Function GetModuleListLength() As Integer
        Return ModuleList.Length
    End Function

    ''' <summary>
    ''' Position of the type in the parallel tables, or -1 when it is not listed.
    ''' </summary>
    Public Function GetModuleListIndex(ByVal ModuleType As Integer) As Integer
        For i As Integer = 0 To ModuleList.Length - 1
            If ModuleList(i) = ModuleType Then
                Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Pairs a module with an error message text.
    ''' </summary>
    Public Class ClassErrorMsg
        Public Obj As IModule
        Public ErrMsg As String

        Public Sub New(ByVal a_Obj As IModule, ByVal a_ErrMsg As String)
            Obj = a_Obj
            ErrMsg = a_ErrMsg
        End Sub
    End Class

    ''' <summary>
    ''' Fixed PC entry: ID 0, type MODULE_PC and a comment from resources. It has no settings form,
    ''' so ShowSettingForm always returns Cancel, and nothing to save, so SaveFile always returns
    ''' True.
    ''' </summary>
    Public Class ClassPC
        Implements IModule

        Public ReadOnly Property ID() As Integer Implements IModule.ID
            Get
                Return 0
            End Get
        End Property

        Public ReadOnly Property ModuleType() As Integer Implements IModule.ModuleType
            Get
                Return MODULE_PC
            End Get
        End Property

        Public ReadOnly Property ModuleComment() As String Implements IModule.ModuleComment
            Get
                Return My.Resources.Res_Common.Res_PC
            End Get
        End Property

        Public ReadOnly Property FullName() As String Implements IModule.FullName
            Get
                Return ModuleComment
            End Get
        End Property

        Public Function ShowSettingForm() As DialogResult Implements IModule.ShowSettingForm
            Return DialogResult.Cancel
        End Function

        Public Function SaveFile() As Boolean Implements IModule.SaveFile
            Return True
        End Function
    End Class

    ''' <summary>
    ''' Members shared by the tree objects; MakeViewText reads ModuleType through this interface to
    ''' choose its overload.
    ''' </summary>
    Public Interface IModule
        ReadOnly Property ID() As Integer
        ReadOnly Property FullName() As String
        ReadOnly Property ModuleComment() As String
        ReadOnly Property ModuleType() As Integer
        Function ShowSettingForm() As DialogResult
        Function SaveFile() As Boolean
    End Interface

    ''' <summary>
    ''' Locator built by MakeMeasMemberSaveLoad; as a serializable value type, each copy is
    ''' independent.
    ''' </summary>
    <Serializable()>
    Public Structure MeasMemberSaveLoad
        Public InternalID As Long
        Public ComID As Integer
        Public ModuleID As Integer
        Public ModuleType As Integer
        Public MaxMemberIndex As Integer
        Public MemberIndex As Integer
    End Structure

End Module
