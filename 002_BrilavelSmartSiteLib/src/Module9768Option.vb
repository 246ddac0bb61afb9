Option Strict On

''' <summary>
''' Customer and purchase options (licence checks). The licence that switches an option on is not
''' part of this build, so no option is licensed: every check answers False and the feature behind
''' it stays off.
''' </summary>
Public Module Module9768Option

    ''' <summary>
    ''' The result is a constant and reads no state, so no setup call is needed and repeated calls
    ''' always agree.
    ''' </summary>
    Public Function Is2343MewtocolEnabled() As Boolean
        Return False
    End Function

    Public Function Is2353MailEnabled() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' This check is answered the same way as the feature checks, with a constant False.
    ''' </summary>
    Public Function IsAppForLR5000() As Boolean
        Return False
    End Function

    Public Function IsDemandFuncEnabled() As Boolean
        Return False
    End Function

    Public Function IsModbusServerEnabled() As Boolean
        Return False
    End Function

    Public Function IsOption2306DigitalFilterEnabled() As Boolean
        Return False
    End Function

    Public Function IsOptionAdvancedCalc() As Boolean
        Return False
    End Function

    Public Function IsOptionBMS() As Boolean
        Return False
    End Function

    Public Function IsOptionBranoViaEnabled() As Boolean
        Return False
    End Function

    Public Function IsOptionBravirexMultiTestEnabled() As Boolean
        Return False
    End Function

    Public Function IsOptionClientManageModeEnabled() As Boolean
        Return False
    End Function

    Public Function IsOptionDalleria() As Boolean
        Return False
    End Function

    Public Function IsOptionDravoNorEnabled() As Boolean
        Return False
    End Function

    Public Function IsOptionHQEnabled() As Boolean
        Return False
    End Function

    Public Function IsOptionLockedLinkButton() As Boolean
        Return False
    End Function

    Public Function IsOptionMaruhan() As Boolean
        Return False
    End Function

    Public Function IsOptionMatsushitaMultiTestEnabled() As Boolean
        Return False
    End Function

    Public Function IsOptionMultiTestEnabled() As Boolean
        Return False
    End Function

    Public Function IsOptionPVEnabled() As Boolean
        Return False
    End Function

    Public Function IsOptionRalviNoEnabled() As Boolean
        Return False
    End Function

    Public Function IsOptionRecordEnabled() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' This check is independent of IsOptionRecordEnabled; both return False on their own.
    ''' </summary>
    Public Function IsOptionRecordLimit() As Boolean
        Return False
    End Function

    Public Function IsOptionShowAlarmSetting() As Boolean
        Return False
    End Function

    Public Function IsOptionSoltetiaCityEnabled() As Boolean
        Return False
    End Function

    Public Function IsOptionToolBarEmphasis() As Boolean
        Return False
    End Function

    Public Function IsOptionZenlenixWaterWorksEnabled() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' This check is separate from IsModbusServerEnabled, and each answers False without consulting
    ''' the other.
    ''' </summary>
    Public Function IsServerEnabled() As Boolean
        Return False
    End Function

End Module
