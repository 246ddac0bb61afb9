Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.LibBridge
Imports Brilavel.SmartSite.MainObject.My.Resources

''' <summary>
''' 2332 多回路電力測定モジュール。
''' メンバーは項目グループ順(0:U 1:I 2:P 3:Q 4:PF 5:f 6:WP)に並ぶ。
''' 結線 0(1P2W)は 6 回路、それ以外は 3 回路で、U と I は結線 0 以外で 1 回路 2 メンバー。
''' </summary>
Public Class Class2332
    Inherits Class2300MeasModule

    ''' <summary>
    ''' Holds the wiring, the circuit count and the module comment. LoadFile, the constructor
    ''' defaults or SetSetting fill it, and Wiring, Circuit and ModuleComment read from it.
    ''' </summary>
    Private PowerXch As Module2332.ClassPowerXch

    ''' <summary>
    ''' GroupName and GroupUnit are parallel arrays indexed by group number 0 to 6. The length of
    ''' GroupName sets the group loops in GetMemberGroup and CreateMeasMemberSetting, and PF has an
    ''' empty unit.
    ''' </summary>
    Private Shared GroupName() As String = {"U", "I", "P", "Q", "PF", "f", "WP"}
    Private Shared GroupUnit() As String = {"V", "A", "W", "var", "", "Hz", "Wh"}

    Public Sub New(ByVal Manager As ClassModuleManager, ByVal ModuleType As Integer, ByVal ModuleID As Integer, ByVal ComModule As ClassComModule _
                     , ByVal fNewCreate As Boolean)
        MyBase.New(Manager, ModuleType, ModuleID, ComModule, fNewCreate)

        ' A saved setting is used only for an existing module. If LoadFile fails, the defaults
        ' below are built instead.
        If Not fNewCreate AndAlso MyManager.IsExistXmlSettingFile(Me) Then
            If LoadFile() Then Return
        End If

        PowerXch = New Module2332.ClassPowerXch()
        PowerXch.Comment = SysDefine.GetDefaultModuleName(SysDefine.MODULE_2332)
        ' Circuit starts at the full count for the default wiring, so SetMemberEnabled leaves
        ' every member enabled at first.
        PowerXch.Circuit = CircuitCount(PowerXch.Wiring)
        Me.MeasMemberSetting = CreateMeasMemberSetting(PowerXch.Wiring)
        ' Must follow CreateMeasMemberSetting, which fills every slot, and must come before
        ' SetMeasMember, which receives the finished array.
        SetMemberEnabled(Me.MeasMemberSetting, PowerXch.Wiring, PowerXch.Circuit)
        Me.SetMeasMember(Me.MeasMemberSetting)
    End Sub

#Region "メンバー配置"
    Private Shared Function CircuitCount(ByVal Wiring As Integer) As Integer
        Return CInt(IIf(Wiring = 0, 6, 3))
    End Function

    Private Shared Function GroupCount(ByVal Group As Integer, ByVal Wiring As Integer) As Integer
        Dim nC As Integer = CircuitCount(Wiring)
        Select Case Group
            Case 0 : Return CInt(IIf(Wiring = 0, 1, 2))
            Case 1 : Return CInt(IIf(Wiring = 0, nC, nC * 2))
            Case 5 : Return 1
            Case Else : Return nC
        End Select
    End Function

    ''' <summary>項目グループのメンバー番号の配列</summary>
    Public Shared Function GetMemberIndex(ByVal Group As Integer, ByVal Wiring As Integer) As Integer()
        ' A group's first index is the sum of the counts of all earlier groups. With wiring 1 and
        ' group 2 (P), top is 2 + 6 = 8 and the result is {8, 9, 10}.
        Dim top As Integer = 0
        For g As Integer = 0 To Group - 1
            top += GroupCount(g, Wiring)
        Next
        Dim a(GroupCount(Group, Wiring) - 1) As Integer
        For i As Integer = 0 To a.GetUpperBound(0)
            a(i) = top + i
        Next
        Return a
    End Function

    ''' <summary>
    ''' WP is the last group, so with wiring 0 this returns 26 to 31.
    ''' </summary>
    Public Shared Function GetMemberIndex_Wh(ByVal Wiring As Integer) As Integer()
        Return GetMemberIndex(6, Wiring)
    End Function

    ''' <summary>
    ''' Searches each group's index array in turn. An index at or beyond the member total matches no
    ''' group and gives -1.
    ''' </summary>
    Public Shared Function GetMemberGroup(ByVal Wiring As Integer, ByVal MemberIndex As Integer) As Integer
        For g As Integer = 0 To GroupName.GetUpperBound(0)
            If Array.IndexOf(GetMemberIndex(g, Wiring), MemberIndex) >= 0 Then Return g
        Next
        Return -1
    End Function

    Public Shared Function GetMemberGroupName() As String()
        Return CType(GroupName.Clone(), String())
    End Function

    ''' <summary>メンバーの回路番号(0〜)。U と f は回路に属さないので -1</summary>
    Private Shared Function GetCircuitIndex(ByVal Wiring As Integer, ByVal MemberIndex As Integer) As Integer
        Dim g As Integer = GetMemberGroup(Wiring, MemberIndex)
        ' U and f return -1, which is below any Circuit of zero or more, so SetMemberEnabled never
        ' disables them.
        If g = 0 OrElse g = 5 Then Return -1
        Dim pos As Integer = Array.IndexOf(GetMemberIndex(g, Wiring), MemberIndex)
        If g = 1 AndAlso Wiring <> 0 Then pos \= 2
        Return pos
    End Function

    Public Function CreateMeasMemberSetting(ByVal Wiring As Integer) As ModuleMeasMember.ClassMeasMemberSetting()
        ' The total sizes the array, and GetMemberIndex places each member at its group offset, so
        ' every slot is filled exactly once.
        Dim total As Integer = 0
        For g As Integer = 0 To GroupName.GetUpperBound(0)
            total += GroupCount(g, Wiring)
        Next
        Dim m(total - 1) As ModuleMeasMember.ClassMeasMemberSetting
        For g As Integer = 0 To GroupName.GetUpperBound(0)
            Dim idx() As Integer = GetMemberIndex(g, Wiring)
            For i As Integer = 0 To idx.GetUpperBound(0)
                m(idx(i)) = New ModuleMeasMember.ClassMeasMemberSetting
                With m(idx(i))
                    .Enabled = True
                    ' A number is appended only in groups with several members. Wiring 1 gives U1,
                    ' U2, I1 to I6 and a plain f.
                    .Comment = GroupName(g) & CStr(IIf(idx.Length > 1, (i + 1).ToString, ""))
                    .Disp.UnitWithoutExp = GroupUnit(g)
                    .Disp.DgtNum = 2
                    .Disp.DgtExpIndex = ModuleValue.ToExpIndex(0)
                End With
            Next
        Next
        Return m
    End Function

    ''' <summary>使用する回路数(Circuit)より後ろの回路のメンバーを無効にする</summary>
    Public Sub SetMemberEnabled(ByVal m() As ModuleMeasMember.ClassMeasMemberSetting, ByVal Wiring As Integer, ByVal Circuit As Integer)
        ' Every member's Enabled is overwritten, so raising Circuit again re-enables members. The
        ' array must match Wiring. With wiring 1 and Circuit 2, I5, I6, P3, Q3, PF3 and WP3 are
        ' disabled.
        For i As Integer = 0 To m.GetUpperBound(0)
            Dim c As Integer = GetCircuitIndex(Wiring, i)
            m(i).Enabled = (c < Circuit)
        Next
    End Sub
#End Region

#Region "設定"
    Public ReadOnly Property Wiring() As Integer
        Get
            Return PowerXch.Wiring
        End Get
    End Property

    Public ReadOnly Property Circuit() As Integer
        Get
            Return PowerXch.Circuit
        End Get
    End Property

    ''' <summary>V2.3 以降(V9.0 未満)で軽量アラーム拡張</summary>
    Public ReadOnly Property AlarmExtendEnabled() As Boolean
        Get
            ' Reads Version directly, unlike the next two properties, which use VersionForCheck.
            ' The accepted range is 230 up to 899.
            Return (230 <= Version) And (Version < 900)
        End Get
    End Property

    Public ReadOnly Property AlarmEachChEnabled() As Boolean
        Get
            Return VersionForCheck() >= 240
        End Get
    End Property

    Public ReadOnly Property IsCtRatioExtend() As Boolean
        Get
            Return VersionForCheck() >= 245
        End Get
    End Property

    ''' <summary>積算上限(2)・積算リセット時刻(4)のモニタ方法では本体アラームを持たない</summary>
    Public Function IsIntAlarmDisabledOnThisMoniMode(ByVal MoniMode As Integer) As Boolean
        Return MoniMode = 2 OrElse MoniMode = 4
    End Function

    Public Sub GetSetting(ByRef r As H2300.ClassRecord, ByRef p As Module2332.ClassPowerXch, ByRef m() As ModuleMeasMember.ClassMeasMemberSetting)
        ' The record and PowerXch come back through their Clone methods. The members come back in
        ' a new array of per-member Clone results, so the caller never holds the module's own
        ' array.
        r = Record.Clone
        p = PowerXch.Clone()
        Dim ma(MeasMemberSetting.GetUpperBound(0)) As ModuleMeasMember.ClassMeasMemberSetting
        For i As Integer = 0 To ma.GetUpperBound(0)
            ma(i) = MeasMemberSetting(i).Clone
        Next
        m = ma
    End Sub

    Public Sub SetSetting(ByVal r As H2300.ClassRecord, ByVal p As Module2332.ClassPowerXch, ByVal m() As ModuleMeasMember.ClassMeasMemberSetting, ByVal ModuleID As Integer)
        ' Replaces the module ID, the record, the wiring data and the members as a whole. The
        ' member array is resized to the length of m before copying, and SetMeasMember runs last
        ' on the new array.
        SetModuleID(ModuleID)
        Record = r.Clone()
        PowerXch = p.Clone()
        ReDim MeasMemberSetting(m.GetUpperBound(0))
        For i As Integer = 0 To MeasMemberSetting.GetUpperBound(0)
            MeasMemberSetting(i) = m(i).Clone()
        Next
        Me.SetMeasMember(MeasMemberSetting)
    End Sub
#End Region

#Region "継承"
    Protected Overrides Sub DisposeFunc()
        MyBase.DisposeFunc()
    End Sub

    Protected Overrides Sub RemoveFunc()
        MyBase.RemoveFunc()
    End Sub

    Public Overrides ReadOnly Property ModuleComment() As String
        Get
            Return PowerXch.Comment
        End Get
    End Property

    Public Overrides ReadOnly Property MonitorClassID() As Integer
        Get
            ' Monitoring and recording use the same class ID, and RecordMode is ignored.
            Return H2300.CLASSID_MEAS_POW_VARIABLE
        End Get
    End Property

    Public Overrides ReadOnly Property IsRecModeInstOnly() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property RecClassID(Optional ByVal RecordMode As Integer = -1) As Integer
        Get
            Return H2300.CLASSID_MEAS_POW_VARIABLE
        End Get
    End Property

    Public Overrides Function SaveFile() As Boolean
        ' Packs the same four fields that LoadFile checks and restores.
        Dim Save As Module2332.StructSave2332
        Save.Identity = Identity
        Save.Record = Record
        Save.PowerXch = PowerXch
        Save.MemberSetting = MeasMemberSetting
        Return MyManager.SerializeSetting(Me, Save)
    End Function

    Public Overrides Function LoadFile() As Boolean
        Dim o As Object = MyManager.DeserializeSetting(Me, GetType(Module2332.StructSave2332))
        If o IsNot Nothing Then
            Try
                Dim LocalSave As Module2332.StructSave2332 = DirectCast(o, Module2332.StructSave2332)
                ' A missing field rejects the whole file before any field is assigned. A failed
                ' cast is caught the same way, so the module keeps its state and the constructor
                ' builds defaults.
                If LocalSave.Identity Is Nothing OrElse LocalSave.Record Is Nothing OrElse _
                   LocalSave.PowerXch Is Nothing OrElse LocalSave.MemberSetting Is Nothing Then
                    Return False
                End If
                Identity = LocalSave.Identity
                Record = LocalSave.Record
                PowerXch = LocalSave.PowerXch
                MeasMemberSetting = LocalSave.MemberSetting
            Catch ex As Exception
                Return False
            End Try
            ' Runs only after all four fields have been restored.
            Me.SetMeasMember(MeasMemberSetting)
            Return True
        End If
        Return False
    End Function

    Protected Overrides Function ShowSettingFormFunc() As DialogResult
        Return ClassBridge.ShowSettingFormFunc(Me, SystemManager.InMapEditor, 0)
    End Function

    ''' <summary>
    ''' Reports no module settings, and the command variant below adds no IDs to either list.
    ''' </summary>
    Protected Overrides Function _GetListOfModuleSettings() As List(Of H2300.I2300ClassData)
        Return New List(Of H2300.I2300ClassData)
    End Function

    Protected Overrides Sub _GetListOfModuleSettingsCommand(ByVal ClassIDList As List(Of Byte), ByVal InstIDList As List(Of Byte))
    End Sub
#End Region

End Class
