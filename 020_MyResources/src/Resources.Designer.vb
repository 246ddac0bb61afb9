Option Strict On
Option Explicit On

Namespace Global.Brilavel.SmartSite.Lib.My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Public Class Res_ControlSetTime
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Brilavel.SmartSite.CommonResource.Res_ControlSetTime", GetType(Res_ControlSetTime).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Public Shared ReadOnly Property Res_Add() As String
            Get
                Return ResourceManager.GetString("Res_Add", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AddError() As String
            Get
                Return ResourceManager.GetString("Res_AddError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AllRemove() As String
            Get
                Return ResourceManager.GetString("Res_AllRemove", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AppointTime() As String
            Get
                Return ResourceManager.GetString("Res_AppointTime", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Hour() As String
            Get
                Return ResourceManager.GetString("Res_Hour", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_HourTimes() As String
            Get
                Return ResourceManager.GetString("Res_HourTimes", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Minute() As String
            Get
                Return ResourceManager.GetString("Res_Minute", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Remove() As String
            Get
                Return ResourceManager.GetString("Res_Remove", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_TimeList() As String
            Get
                Return ResourceManager.GetString("Res_TimeList", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_TimeMinuteSet() As String
            Get
                Return ResourceManager.GetString("Res_TimeMinuteSet", resourceCulture)
            End Get
        End Property
    End Class
End Namespace

Namespace Global.Brilavel.SmartSite.CommonResource.My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Public Class Res_FormMailSendSetting
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Brilavel.SmartSite.CommonResource.Res_FormMailSendSetting", GetType(Res_FormMailSendSetting).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Public Shared ReadOnly Property Res_Address() As String
            Get
                Return ResourceManager.GetString("Res_Address", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AddSubject() As String
            Get
                Return ResourceManager.GetString("Res_AddSubject", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AuthSMTP() As String
            Get
                Return ResourceManager.GetString("Res_AuthSMTP", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FileAttach() As String
            Get
                Return ResourceManager.GetString("Res_FileAttach", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MailBody() As String
            Get
                Return ResourceManager.GetString("Res_MailBody", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MailSendSetting() As String
            Get
                Return ResourceManager.GetString("Res_MailSendSetting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MailSendTest() As String
            Get
                Return ResourceManager.GetString("Res_MailSendTest", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MailServer() As String
            Get
                Return ResourceManager.GetString("Res_MailServer", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MailServerName() As String
            Get
                Return ResourceManager.GetString("Res_MailServerName", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Message1() As String
            Get
                Return ResourceManager.GetString("Res_Message1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Message10() As String
            Get
                Return ResourceManager.GetString("Res_Message10", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Message11() As String
            Get
                Return ResourceManager.GetString("Res_Message11", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Message12() As String
            Get
                Return ResourceManager.GetString("Res_Message12", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Message13() As String
            Get
                Return ResourceManager.GetString("Res_Message13", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Message2() As String
            Get
                Return ResourceManager.GetString("Res_Message2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Message3() As String
            Get
                Return ResourceManager.GetString("Res_Message3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Message4() As String
            Get
                Return ResourceManager.GetString("Res_Message4", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Message5() As String
            Get
                Return ResourceManager.GetString("Res_Message5", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Message6() As String
            Get
                Return ResourceManager.GetString("Res_Message6", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Message7() As String
            Get
                Return ResourceManager.GetString("Res_Message7", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Message8() As String
            Get
                Return ResourceManager.GetString("Res_Message8", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Message9() As String
            Get
                Return ResourceManager.GetString("Res_Message9", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Note() As String
            Get
                Return ResourceManager.GetString("Res_Note", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Password() As String
            Get
                Return ResourceManager.GetString("Res_Password", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_PortNo() As String
            Get
                Return ResourceManager.GetString("Res_PortNo", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SendAddress() As String
            Get
                Return ResourceManager.GetString("Res_SendAddress", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SendFile() As String
            Get
                Return ResourceManager.GetString("Res_SendFile", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Subject() As String
            Get
                Return ResourceManager.GetString("Res_Subject", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_TestMail() As String
            Get
                Return ResourceManager.GetString("Res_TestMail", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Title() As String
            Get
                Return ResourceManager.GetString("Res_Title", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_UserName() As String
            Get
                Return ResourceManager.GetString("Res_UserName", resourceCulture)
            End Get
        End Property
    End Class
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Public Class Res_ClassCompress
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Brilavel.SmartSite.CommonResource.Res_ClassCompress", GetType(Res_ClassCompress).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Public Shared ReadOnly Property Res_Message1() As String
            Get
                Return ResourceManager.GetString("Res_Message1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages1() As String
            Get
                Return ResourceManager.GetString("Res_Messages1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages10() As String
            Get
                Return ResourceManager.GetString("Res_Messages10", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages11() As String
            Get
                Return ResourceManager.GetString("Res_Messages11", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages12() As String
            Get
                Return ResourceManager.GetString("Res_Messages12", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages13() As String
            Get
                Return ResourceManager.GetString("Res_Messages13", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages14() As String
            Get
                Return ResourceManager.GetString("Res_Messages14", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages15() As String
            Get
                Return ResourceManager.GetString("Res_Messages15", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages16() As String
            Get
                Return ResourceManager.GetString("Res_Messages16", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages17() As String
            Get
                Return ResourceManager.GetString("Res_Messages17", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages18() As String
            Get
                Return ResourceManager.GetString("Res_Messages18", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages19() As String
            Get
                Return ResourceManager.GetString("Res_Messages19", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages2() As String
            Get
                Return ResourceManager.GetString("Res_Messages2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages20() As String
            Get
                Return ResourceManager.GetString("Res_Messages20", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages21() As String
            Get
                Return ResourceManager.GetString("Res_Messages21", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages22() As String
            Get
                Return ResourceManager.GetString("Res_Messages22", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages23() As String
            Get
                Return ResourceManager.GetString("Res_Messages23", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages24() As String
            Get
                Return ResourceManager.GetString("Res_Messages24", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages25() As String
            Get
                Return ResourceManager.GetString("Res_Messages25", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages26() As String
            Get
                Return ResourceManager.GetString("Res_Messages26", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages27() As String
            Get
                Return ResourceManager.GetString("Res_Messages27", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages28() As String
            Get
                Return ResourceManager.GetString("Res_Messages28", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages29() As String
            Get
                Return ResourceManager.GetString("Res_Messages29", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages3() As String
            Get
                Return ResourceManager.GetString("Res_Messages3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages30() As String
            Get
                Return ResourceManager.GetString("Res_Messages30", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages31() As String
            Get
                Return ResourceManager.GetString("Res_Messages31", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages32() As String
            Get
                Return ResourceManager.GetString("Res_Messages32", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages33() As String
            Get
                Return ResourceManager.GetString("Res_Messages33", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages34() As String
            Get
                Return ResourceManager.GetString("Res_Messages34", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages35() As String
            Get
                Return ResourceManager.GetString("Res_Messages35", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages36() As String
            Get
                Return ResourceManager.GetString("Res_Messages36", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages37() As String
            Get
                Return ResourceManager.GetString("Res_Messages37", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages38() As String
            Get
                Return ResourceManager.GetString("Res_Messages38", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages39() As String
            Get
                Return ResourceManager.GetString("Res_Messages39", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages4() As String
            Get
                Return ResourceManager.GetString("Res_Messages4", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages40() As String
            Get
                Return ResourceManager.GetString("Res_Messages40", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages41() As String
            Get
                Return ResourceManager.GetString("Res_Messages41", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages42() As String
            Get
                Return ResourceManager.GetString("Res_Messages42", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages43() As String
            Get
                Return ResourceManager.GetString("Res_Messages43", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages44() As String
            Get
                Return ResourceManager.GetString("Res_Messages44", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages45() As String
            Get
                Return ResourceManager.GetString("Res_Messages45", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages46() As String
            Get
                Return ResourceManager.GetString("Res_Messages46", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages47() As String
            Get
                Return ResourceManager.GetString("Res_Messages47", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages48() As String
            Get
                Return ResourceManager.GetString("Res_Messages48", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages49() As String
            Get
                Return ResourceManager.GetString("Res_Messages49", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages5() As String
            Get
                Return ResourceManager.GetString("Res_Messages5", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages50() As String
            Get
                Return ResourceManager.GetString("Res_Messages50", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages51() As String
            Get
                Return ResourceManager.GetString("Res_Messages51", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages52() As String
            Get
                Return ResourceManager.GetString("Res_Messages52", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages53() As String
            Get
                Return ResourceManager.GetString("Res_Messages53", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages54() As String
            Get
                Return ResourceManager.GetString("Res_Messages54", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages55() As String
            Get
                Return ResourceManager.GetString("Res_Messages55", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages56() As String
            Get
                Return ResourceManager.GetString("Res_Messages56", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages57() As String
            Get
                Return ResourceManager.GetString("Res_Messages57", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages58() As String
            Get
                Return ResourceManager.GetString("Res_Messages58", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages59() As String
            Get
                Return ResourceManager.GetString("Res_Messages59", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages6() As String
            Get
                Return ResourceManager.GetString("Res_Messages6", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages60() As String
            Get
                Return ResourceManager.GetString("Res_Messages60", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages61() As String
            Get
                Return ResourceManager.GetString("Res_Messages61", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages62() As String
            Get
                Return ResourceManager.GetString("Res_Messages62", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages63() As String
            Get
                Return ResourceManager.GetString("Res_Messages63", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages64() As String
            Get
                Return ResourceManager.GetString("Res_Messages64", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages65() As String
            Get
                Return ResourceManager.GetString("Res_Messages65", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages66() As String
            Get
                Return ResourceManager.GetString("Res_Messages66", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages67() As String
            Get
                Return ResourceManager.GetString("Res_Messages67", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages68() As String
            Get
                Return ResourceManager.GetString("Res_Messages68", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages69() As String
            Get
                Return ResourceManager.GetString("Res_Messages69", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages7() As String
            Get
                Return ResourceManager.GetString("Res_Messages7", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages70() As String
            Get
                Return ResourceManager.GetString("Res_Messages70", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages71() As String
            Get
                Return ResourceManager.GetString("Res_Messages71", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages72() As String
            Get
                Return ResourceManager.GetString("Res_Messages72", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages73() As String
            Get
                Return ResourceManager.GetString("Res_Messages73", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages74() As String
            Get
                Return ResourceManager.GetString("Res_Messages74", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages75() As String
            Get
                Return ResourceManager.GetString("Res_Messages75", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages76() As String
            Get
                Return ResourceManager.GetString("Res_Messages76", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages77() As String
            Get
                Return ResourceManager.GetString("Res_Messages77", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages78() As String
            Get
                Return ResourceManager.GetString("Res_Messages78", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages79() As String
            Get
                Return ResourceManager.GetString("Res_Messages79", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages8() As String
            Get
                Return ResourceManager.GetString("Res_Messages8", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages80() As String
            Get
                Return ResourceManager.GetString("Res_Messages80", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Messages9() As String
            Get
                Return ResourceManager.GetString("Res_Messages9", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Version() As String
            Get
                Return ResourceManager.GetString("Res_Version", resourceCulture)
            End Get
        End Property
    End Class
End Namespace

Namespace Global.Brilavel.SmartSite.Lib.My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Public Class Res_ModuleString
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Brilavel.SmartSite.CommonResource.Res_ModuleString", GetType(Res_ModuleString).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Public Shared ReadOnly Property Res_Attention1() As String
            Get
                Return ResourceManager.GetString("Res_Attention1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Attention2() As String
            Get
                Return ResourceManager.GetString("Res_Attention2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CommentStringError() As String
            Get
                Return ResourceManager.GetString("Res_CommentStringError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Day() As String
            Get
                Return ResourceManager.GetString("Res_Day", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FolderStringError1() As String
            Get
                Return ResourceManager.GetString("Res_FolderStringError1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FolderStringError2() As String
            Get
                Return ResourceManager.GetString("Res_FolderStringError2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FolderStringError3() As String
            Get
                Return ResourceManager.GetString("Res_FolderStringError3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FolderStringError4() As String
            Get
                Return ResourceManager.GetString("Res_FolderStringError4", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_IsValidError1() As String
            Get
                Return ResourceManager.GetString("Res_IsValidError1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_IsValidError2() As String
            Get
                Return ResourceManager.GetString("Res_IsValidError2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_IsValidError3() As String
            Get
                Return ResourceManager.GetString("Res_IsValidError3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Message1() As String
            Get
                Return ResourceManager.GetString("Res_Message1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Month() As String
            Get
                Return ResourceManager.GetString("Res_Month", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Year() As String
            Get
                Return ResourceManager.GetString("Res_Year", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
