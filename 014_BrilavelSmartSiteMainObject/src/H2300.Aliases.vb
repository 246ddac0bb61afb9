''' <summary>
''' 2300 プロトコルのクラスID・インスタンスID・モジュール種別の別名
''' (H2300 の CLASSID_* / SysDefine の MODULE_* と同じ値)
''' </summary>
Partial Public Module H2300

    Public Enum EnumClassID As Byte
        Record = CLASSID_RECORD
    End Enum

    ''' <summary>
    ''' These member names match the instance-ID enums ModuleSettting and MonitorTrigger below, so a
    ''' class ID and its instance ID are reached through parallel names, such as
    ''' ClassID.MonitorTrigger with MonitorTrigger.RSLink2.
    ''' </summary>
    Public Enum ClassID As Byte
        ModuleSettting = CLASSID_RSLINK_PARAMETER
        MonitorTrigger = CLASSID_RSLINK2_PARAMETER
    End Enum

    ''' <summary>インスタンスID</summary>
    Public Enum ModuleSettting As Byte
        RS_Link = 1
    End Enum
    Public Enum MonitorTrigger As Byte
        RSLink2 = 1
    End Enum

    ''' <summary>記録モード(0:瞬時値のみ)</summary>
    Public Enum EnumRecordMode As Byte
        Inst = 0
    End Enum

    ''' <summary>2306(マルチ入力)のモニタ・記録クラスID</summary>
    Public Enum In2300ClassID As Byte
        ''' <summary>
        ''' These alias four class IDs of the 8-channel family: the monitor, instantaneous, average
        ''' and instantaneous-plus-average records, in the order of the constants they take.
        ''' </summary>
        MONI_MULTI = CLASSID_MEAS_8CH_MONI
        REC_MULTI = CLASSID_MEAS_8CH_INST
        REC_MULTI_EXT = CLASSID_MEAS_8CH_AVE
        REC_MULTI_RESP = CLASSID_MEAS_8CH_INSTAVE
    End Enum

    ''' <summary>
    ''' メール設定でメンバー番号の換算に使うモニタクラスID。WATCH は 2342 のアラーム監視。
    ''' SOC/APC/FLT はこのシステムのどのモジュールも返さないクラスID。
    ''' </summary>
    Public Const MONITOR_CODE_WATCH As Byte = CLASSID_MEAS_IO8CH_INST
    Public Const MONITOR_CODE_SOC As Byte = &H81
    Public Const MONITOR_CODE_APC As Byte = &H82
    Public Const MONITOR_CODE_FLT As Byte = &H83

    ''' <summary>
    ''' 2300 系モジュール種別。Type2326/2327/2329 はこのシステムに無い機種で、どの種別とも一致しない。
    ''' </summary>
    Public Enum Module2300Type As Integer
        Type2321 = SysDefine.MODULE_2321
        Type2354 = SysDefine.MODULE_2354
        Type2326 = -26
        Type2327 = -27
        Type2329 = -29
    End Enum

    ''' <summary>
    ''' The nesting gives the qualified path H2300.__Dev.DevModule.ModuleID.PW3360, whose value
    ''' equals SysDefine.MODULE_PW3360.
    ''' </summary>
    Public Class __Dev
        Public Class DevModule
            Public Enum ModuleID As Integer
                PW3360 = SysDefine.MODULE_PW3360
            End Enum
        End Class
    End Class

End Module

''' <summary>2300 系の記録モード</summary>
Public Module Module2300Survey
    ''' <summary>
    ''' This holds the same Inst = 0 as H2300.EnumRecordMode, but it is a separate type, so values
    ''' from the two enums need a cast before they can be compared.
    ''' </summary>
    Public Enum EnumRecMode As Byte
        Inst = 0
    End Enum
End Module
