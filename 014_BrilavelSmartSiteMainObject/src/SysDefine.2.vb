Partial Public Module SysDefine

    ''' <summary>通信・計測の戻り値で成功を表す値(CommDriver.COMM_OK と同じ)</summary>
    Public Const SYS_SUCCEED As Integer = 1

    ''' <summary>2351+2353(LAN)の種別と、その表示名に使う2351の種別</summary>
    Public Const TYPE_MODULE235X_LAN As Integer = MODULE_2351LAN
    Public Const TYPE_MODULE2351 As Integer = MODULE_2351

    ''' <summary>モジュール種別の別名</summary>
    Public Enum EnumModuleType As Integer
        Mod2331 = MODULE_2331
    End Enum

    Public Enum eLMSystem As Integer
        COMHUB = MODULE_HUB
    End Enum

    ''' <summary>
    ''' 他社系列機の種別。GL900 は 2343 として扱われる(Class235x.5 の CheckCollectionIsOK)。
    ''' 他はこのシステムに種別番号がないため、どのモジュール種別とも一致しない値にしている。
    ''' </summary>
    Public Enum E_ModuleType As Integer
        GL900 = MODULE_2343
        GL840 = -10
        GL_NODE = -11
        GL820 = -12
        GL850 = -13
    End Enum

    ''' <summary>
    ''' モジュールツリー上で保存・読み込みの対象となるオブジェクト
    ''' (ClassComModule, ClassMeasModule, ClassMeasMember)
    ''' </summary>
    Public Interface ISaveLoadObject
        ReadOnly Property FullName() As String
        Function SaveFile() As Boolean
    End Interface

End Module
