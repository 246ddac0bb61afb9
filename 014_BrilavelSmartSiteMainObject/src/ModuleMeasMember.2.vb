Partial Public Module ModuleMeasMember

    ''' <summary>ClassMeasMemberSetting.StructDisp.ScaleMode の値</summary>
    Public Enum DispScaleMode As Integer
        ZZMD_UNUSE = 0
        ZZMD_CONST_SCL = 1
    End Enum
    Public Enum enDispScaleMode As Integer
        None = DispScaleMode.ZZMD_UNUSE
    End Enum

End Module
