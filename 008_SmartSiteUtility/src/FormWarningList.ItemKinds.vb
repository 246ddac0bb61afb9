Imports Brilavel.SmartSite.MainObject

Partial Class FormWarningList
    ''' <summary>Alarm type indexes the lists set apart (types up to NONE_WARNING are listed by default).</summary>
    Protected Enum WarningKind As Integer
        NONE_WARNING = ClassAlarmData.AlarmTypeItem.NEAR_MEAS
        FUKUHA_WARNING = ClassAlarmData.AlarmTypeItem.LAST + 1
    End Enum

    ''' <summary>Values of ItemKindVisible: 1 listed, 2 listed as the list itself decides.</summary>
    Protected Enum ColumnVisibleType As Integer
        VisibleSet = 1
        VisibleAuto = 2
    End Enum

    Default Protected Property Item(ByVal alarmType As Integer) As Integer
        Get
            Return ItemKindVisible(alarmType)
        End Get
        Set(ByVal value As Integer)
            ItemKindVisible(alarmType) = value
        End Set
    End Property
End Class
