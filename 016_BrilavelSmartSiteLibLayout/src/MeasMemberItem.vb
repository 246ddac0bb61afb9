''' <summary>
''' Serializable record of a member's module IDs, member index and count, and graph channel.
''' </summary>
<Serializable()> _
Public Class MeasMemberItem
    Public ComID As Integer
    Public ModuleID As Integer
    Public ModuleType As Integer
    Public MaxMemberIndex As Integer
    Public MemberIndex As Integer
    Public GraphCH As Integer
    Public InternalID As Long
End Class
