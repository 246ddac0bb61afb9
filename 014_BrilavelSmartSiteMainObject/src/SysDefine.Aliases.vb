Partial Public Module SysDefine

    ''' <summary>通信・計測の戻り値で成功を表す値(CommDriver.COMM_OK と同じ)</summary>
    Public Const SYS_SUCCEED As Integer = 1

    ''' <summary>2351+2353(LAN)の種別と、その表示名に使う2351の種別</summary>
    Public Const TYPE_MODULE235X_LAN As Integer = MODULE_2351LAN
    ''' <summary>
    ''' This is paired with TYPE_MODULE235X_LAN: the LAN combination keeps its own type value, and
    ''' this constant supplies the 2351 type used for its display name.
    ''' </summary>
    Public Const TYPE_MODULE2351 As Integer = MODULE_2351

    ''' <summary>モジュール種別の別名</summary>
    Public Enum EnumModuleType As Integer
        Mod2331 = MODULE_2331
        mLogic = -45
        mLogicComp = -46
    End Enum

    ''' <summary>
    ''' 設定画面が比較に使うモジュール種別の別名。HiStation_LAN, Recorder と 235M31X は
    ''' このシステムに無い種別で、どの種別とも一致しない値にしている。
    ''' </summary>
    Public Enum ModuleType As Integer
        ''' <summary>
        ''' Several names share one value: TYPE_TA and UI_FC are both MODULE_2321,
        ''' TYPE_MULTI_CHANNEL and _2353NW2 are both MODULE_2353, and _2354 and ModuleModel2354 are
        ''' both MODULE_2354. Comparisons work with any of them, but ToString or Enum.GetName on
        ''' such a value may return any one of the names that share it.
        ''' </summary>
        AC230xxx = MODULE_2304
        AC2305xx = MODULE_2305
        HiStation_LAN = -40
        Recorder = -41
        ModuleType2331 = MODULE_2331
        ModuleType2332_Thermo = MODULE_2332
        ModuleType2330 = -43
        ModuleType2810 = -44
        ' 008 (SmartSiteUtility) の名前。TYPE_DI_2311, GP1, 2354NP, 7001 はこのシステムに無い種別
        TYPE_TA = MODULE_2321
        UI_FC = MODULE_2321
        TYPE_ALARM_LAN2342 = MODULE_2342
        TYPE_MULTI_CHANNEL = MODULE_2353
        TYPE_MULTI_CHANNEL_2 = MODULE_2351LAN
        _2353NW2 = MODULE_2353
        _2354 = MODULE_2354
        ModuleModel2351 = MODULE_2351
        ModuleModel2354 = MODULE_2354
        TYPE_DI_2311 = -48
        GP1 = -49
        ModuleModel2354NP = -50
        ModuleModel7001 = -51
    End Enum

    Public Enum ModuleTypeBase As Integer
        SubModuleType235M31X = -42
    End Enum

    ''' <summary>ComSetting.CommDevice の値</summary>
    Public Enum CommDeviceType As Integer
        ''' <summary>
        ''' This is stored as the integer in ComSetting.CommDevice: 0 selects RS-232C and 1 selects
        ''' LAN.
        ''' </summary>
        RS232C = 0
        LAN = 1
    End Enum

    ''' <summary>Disp.ScaleMode の値(auto:スケーリングなし、単位は既定単位)</summary>
    Public Enum eScaleMode As Integer
        ''' <summary>
        ''' It is tied to ScaleModeEnum.SCALE_OFF rather than a literal, so both always hold the
        ''' same number.
        ''' </summary>
        auto = ModuleMeasMember.ClassMeasMemberSetting.StructDisp.ScaleModeEnum.SCALE_OFF
    End Enum

    Public Enum eLMSystem As Integer
        COMHUB = MODULE_HUB
    End Enum

    ''' <summary>
    ''' 他社系列機の種別。GL900 は 2343 として扱われる(Class235x の CheckCollectionIsOK)。
    ''' 他はこのシステムに種別番号がないため、どのモジュール種別とも一致しない値にしている。
    ''' </summary>
    Public Enum E_ModuleType As Integer
        ''' <summary>
        ''' GL900 shares MODULE_2343, so a module of type 2343 is equal to E_ModuleType.GL900 in any
        ''' comparison.
        ''' </summary>
        GL900 = MODULE_2343
        GL840 = -10
        GL_NODE = -11
        GL820 = -12
        GL850 = -13
        Type_968830_autoNumber = -14
    End Enum

    ''' <summary>モジュール種別の別名(各クラスが比較に使う名前)</summary>
    Public Const Module2301 As Integer = MODULE_2301
    Public Const Module2302 As Integer = MODULE_2302
    Public Const Module2303 As Integer = MODULE_2303
    ''' <summary>
    ''' Module2304 and Module2305 equal ModuleType.AC230xxx and AC2305xx, so each constant and its
    ''' enum member can be swapped in comparisons.
    ''' </summary>
    Public Const Module2304 As Integer = MODULE_2304
    Public Const Module2305 As Integer = MODULE_2305
    Public Const KIND_CALCULATION As Integer = MODULE_CALC

    ''' <summary>PW3151_LR8400 はこのシステムに無い種別で、どの種別とも一致しない</summary>
    Public Enum enmModuleType As Integer
        PW3360 = MODULE_PW3360
        PW3151_LR8400 = -30
    End Enum

    Public Enum ModuleTypeEnum As Integer
        M2342 = MODULE_2342
    End Enum

    Public Enum MODULE_TYPE As Integer
        C7_235x = MODULE_2351       '無線(2351)通信モジュール
        PW_2342 = MODULE_2342
    End Enum

    ''' <summary>LR8400 のモニタ/記録クラスID(瞬時・積算・抵抗)</summary>
    Public Enum enmMonitorClass As Integer
        ''' <summary>
        ''' The three LR8400 names reuse the 2-channel class IDs from H2300: instantaneous, average
        ''' and instantaneous-plus-average, in that order.
        ''' </summary>
        LR8400 = H2300.CLASSID_MEAS_2CH_INST
        LR8400Integrate = H2300.CLASSID_MEAS_2CH_AVE
        LR8400Resistance = H2300.CLASSID_MEAS_2CH_INSTAVE
    End Enum

    ''' <summary>ClassConstTimer の動作モード(2:指定時刻リスト)</summary>
    Public Enum TIMER_ID As Integer
        RADIO_LOG = 2
    End Enum

    ''' <summary>
    ''' モジュールツリー上で保存・読み込みの対象となるオブジェクト
    ''' (ClassComModule, ClassMeasModule, ClassMeasMember)
    ''' </summary>
    Public Interface ISaveLoadObject
        ''' <summary>
        ''' FullName identifies the object within the module tree; SaveFile writes the object out
        ''' and reports the outcome as a Boolean.
        ''' </summary>
        ReadOnly Property FullName() As String
        Function SaveFile() As Boolean
    End Interface

End Module
