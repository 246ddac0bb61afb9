''' <summary>
''' Serializable record settings: the module to record, the recording interval in seconds and the
''' list of members to record.
''' </summary>
<Serializable()> Public Class ClassPrevRecordConfig

    Public MeasModule As SysDefine.MeasMemberSaveLoad                 '記録するモジュール
    Public RecIntervalSec As Integer                    '記録間隔秒数
    Public RecMemberList As List(Of SysDefine.MeasMemberSaveLoad)   '記録するメンバ

    Public Sub New()
    End Sub

End Class
