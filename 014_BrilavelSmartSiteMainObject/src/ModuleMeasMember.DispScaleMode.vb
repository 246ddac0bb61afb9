Partial Public Module ModuleMeasMember

    ''' <summary>ClassMeasMemberSetting.StructDisp.ScaleMode の値</summary>
    Public Enum DispScaleMode As Integer
        ZZMD_UNUSE = SCALE_MODE_OFF
        ZZMD_CONST_SCL = SCALE_MODE_AB
    End Enum
    ''' <summary>
    ''' enDispScaleMode.None and DispScaleMode.ZZMD_UNUSE both equal SCALE_MODE_OFF, so either name
    ''' marks unscaled display.
    ''' </summary>
    Public Enum enDispScaleMode As Integer
        None = SCALE_MODE_OFF
    End Enum

End Module
