''' <summary>
''' Lists item kinds numbered 0 to 10 in order, with Debug fixed at 100; the serializable structures
''' hold an array of tree entries, each linking its own ID and module type to a parent ID and parent
''' type.
''' </summary>
Public Enum KindItem
    KickOver
    UserEntry
    LogIn
    ModuleList
    DownloadSetting
    ComCheck
    Monitor
    RecStartStop
    DataCollect
    AdjustTime
    VersionUp
    Debug = 100
End Enum

<Serializable()> _
Public Structure StructSaveTree
    Dim TreeData() As StructTree
End Structure
<Serializable()> _
Public Structure StructTree
    Dim ParentID As Integer
    Dim ParentType As Integer
    Dim MyID As Integer
    Dim ModuleType As Integer
End Structure
