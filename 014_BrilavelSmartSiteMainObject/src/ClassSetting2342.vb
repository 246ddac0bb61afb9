' Keeps a serializable settings object for an eight-channel module. The object holds a comment, a
' logger flag and one StructCHSetting per channel. The constructor fills every channel with
' defaults. Clone makes a deep copy through binary serialization. It then copies back each
' channel's AlarmModule reference, which serialization skips.
Partial Module Module2342
    <Serializable()> _
           Public Class ClassSetting2342

        <Serializable()> _
        Public Class StructCHSetting
            Public LogicActiveHi As Boolean
            Public UseLockResetSW As Boolean
            Public IsWatchModule As Boolean
            Public OneShotMode As Boolean
            Public OneShotSec As Integer = 1
            Public OneShotDelay As Integer
            Public OutOneShotPowerOn As Boolean
            Public OutValue As Boolean

            '演算チャネル設定
            <NonSerialized(), Xml.Serialization.XmlIgnore()> Public AlarmModule As Class2300MeasModule
            Public AlarmModuleType As Integer
            Public AlarmModuleID As Integer
            Public AlarmMemberIndex As Integer
            Public AlarmMonitorClassID As Integer
            Public AlarmMember2341() As Boolean
            Public AlarmLoValueS As Single
            Public AlarmHiValueS As Single
            Public AlarmLoValueI As Integer
            Public AlarmHiValueI As Integer
            Public AlarmOut As Integer
            Public Alarm2341BitAND As Boolean
            Public AlarmFilterWidth As Integer
            Public AlarmRelateCH As Integer
        End Class

        Public Sub New()
            Comment = SysDefine.GetDefaultModuleName(11)
            ' Loops over every channel slot of CH, which holds CH_COUNT_2342 entries (indices 0 to
            ' 7). Each slot gets a new StructCHSetting.
            For i As Integer = 0 To CH.GetUpperBound(0)
                CH(i) = New StructCHSetting
                ' Eight flags, indices 0 to 7.
                CH(i).AlarmMember2341 = New Boolean(7) {}
                With CH(i)
                    ' -1 stands for "no module type" at construction. The float and integer
                    ' thresholds start at the full range of each type.
                    .AlarmModuleType = -1
                    .AlarmLoValueS = -FLT_MAX
                    .AlarmHiValueS = FLT_MAX
                    .AlarmLoValueI = Integer.MinValue
                    .AlarmHiValueI = Integer.MaxValue

                    .AlarmOut = 2
                    .AlarmFilterWidth = 1
                End With
            Next i

        End Sub

        Public Comment As String
        Public LogicLogger As Boolean
        Public CH(CH_COUNT_2342 - 1) As StructCHSetting

        ''' <summary>
        ''' Serializing into memory and reading back produces independent copies of all serializable
        ''' fields, including the CH array and each channel's flag array.
        ''' </summary>
        Public Function Clone() As ClassSetting2342
            Dim ms As New System.IO.MemoryStream
            Dim f As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            f.Serialize(ms, Me)
            ms.Position() = 0
            Clone = DirectCast(f.Deserialize(ms), ClassSetting2342)
            '演算モジュール設定は新インスタンスへ引き継ぐ
            For ich As Integer = 0 To Clone.CH.GetUpperBound(0)
                Clone.CH(ich).AlarmModule = Me.CH(ich).AlarmModule
            Next ich

        End Function

    End Class

End Module
