''' <summary>
''' Pairs an alarm member with an output member and keeps a plain copy of each for saving, since the
''' live ClassMeasMember references are skipped by both binary and XML serialization.
''' MakeDataForSaveLoad must run before a save so SaveAlarmMember and SaveOutputMember match the
''' current references.
''' </summary>
<Serializable()>
Public Class ClassAlarmOut2342

    Public Structure StructSaveMember
        Public ComID As Integer
        Public ModuleID As Integer
        Public ModuleType As Integer
        Public MaxMemberIndex As Integer
        Public MemberIndex As Integer
        Public InternalID As Long
    End Structure

    <NonSerialized(), Xml.Serialization.XmlIgnore()> _
    Public AlarmMember As ClassMeasMember
    <NonSerialized(), Xml.Serialization.XmlIgnore()> _
    Public OutputMember As ClassMeasMember

    Public SaveAlarmMember As StructSaveMember
    Public SaveOutputMember As StructSaveMember

    Public Sub MakeDataForSaveLoad()
        Make1Data(AlarmMember, SaveAlarmMember)
        Make1Data(OutputMember, SaveOutputMember)
    End Sub

    Private Sub Make1Data(ByVal m As ClassMeasMember, ByRef s As StructSaveMember)
        s.ComID = m.Parent.ComID
        s.ModuleID = m.Parent.ModuleID
        s.ModuleType = m.Parent.ModuleType
        ' Stores the upper bound, not the count: a parent with eight members gives 7.
        s.MaxMemberIndex = m.Parent.MeasMember.GetUpperBound(0)
        s.MemberIndex = m.MeasMemberIndex
        s.InternalID = m.Parent.InternalID
    End Sub

End Class
