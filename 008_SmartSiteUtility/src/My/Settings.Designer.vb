Option Strict On
Option Explicit On

' The user settings behind My.Settings: the UI language (SysMain.InitializeLanguage).
<Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
Partial Friend NotInheritable Class Settings
    Inherits Global.System.Configuration.ApplicationSettingsBase

    Private Shared defaultInstance As Settings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New Settings()), Settings)

    Public Shared ReadOnly Property [Default]() As Settings
        Get
            Return defaultInstance
        End Get
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("EN")> _
    Public Property Language() As String
        Get
            Return CType(Me("Language"), String)
        End Get
        Set(value As String)
            Me("Language") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("en-US")> _
    Public Property DefaultLanguage() As String
        Get
            Return CType(Me("DefaultLanguage"), String)
        End Get
        Set(value As String)
            Me("DefaultLanguage") = value
        End Set
    End Property
End Class
