Namespace Global.Brilavel.SmartSite.LibForm.My.Resources
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Public Class FormBaseMeas2_Res
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.FormBaseMeas2_Res", GetType(FormBaseMeas2_Res).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Public Shared ReadOnly Property Res_AlarmAtInterval() As String
            Get
                Return ResourceManager.GetString("Res_AlarmAtInterval", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AlarmOutKeep() As String
            Get
                Return ResourceManager.GetString("Res_AlarmOutKeep", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AlarmOutNothing() As String
            Get
                Return ResourceManager.GetString("Res_AlarmOutNothing", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AlarmOutUpdate() As String
            Get
                Return ResourceManager.GetString("Res_AlarmOutUpdate", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Any() As String
            Get
                Return ResourceManager.GetString("Res_Any", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CH1() As String
            Get
                Return ResourceManager.GetString("Res_CH1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CHComment() As String
            Get
                Return ResourceManager.GetString("Res_CHComment", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Client1() As String
            Get
                Return ResourceManager.GetString("Res_Client1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Client2() As String
            Get
                Return ResourceManager.GetString("Res_Client2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ClientMsg1() As String
            Get
                Return ResourceManager.GetString("Res_ClientMsg1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ClientMsg2() As String
            Get
                Return ResourceManager.GetString("Res_ClientMsg2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ClientMsg3() As String
            Get
                Return ResourceManager.GetString("Res_ClientMsg3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Close() As String
            Get
                Return ResourceManager.GetString("Res_Close", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ComModuleIDError() As String
            Get
                Return ResourceManager.GetString("Res_ComModuleIDError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ComOK() As String
            Get
                Return ResourceManager.GetString("Res_ComOK", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Decimal() As String
            Get
                Return ResourceManager.GetString("Res_Decimal", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DispUnit() As String
            Get
                Return ResourceManager.GetString("Res_DispUnit", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DispVersion() As String
            Get
                Return ResourceManager.GetString("Res_DispVersion", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Hi() As String
            Get
                Return ResourceManager.GetString("Res_Hi", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_IntAlarm() As String
            Get
                Return ResourceManager.GetString("Res_IntAlarm", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_IntAlarm1() As String
            Get
                Return ResourceManager.GetString("Res_IntAlarm1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_IntAlarm2() As String
            Get
                Return ResourceManager.GetString("Res_IntAlarm2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_IntAlarm3() As String
            Get
                Return ResourceManager.GetString("Res_IntAlarm3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Interval() As String
            Get
                Return ResourceManager.GetString("Res_Interval", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Lo() As String
            Get
                Return ResourceManager.GetString("Res_Lo", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Measure() As String
            Get
                Return ResourceManager.GetString("Res_Measure", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_PcAlarm() As String
            Get
                Return ResourceManager.GetString("Res_PcAlarm", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_PcAlarm1() As String
            Get
                Return ResourceManager.GetString("Res_PcAlarm1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_PcAlarm2() As String
            Get
                Return ResourceManager.GetString("Res_PcAlarm2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_PcAlarm3() As String
            Get
                Return ResourceManager.GetString("Res_PcAlarm3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecIns() As String
            Get
                Return ResourceManager.GetString("Res_RecIns", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecIns_Max() As String
            Get
                Return ResourceManager.GetString("Res_RecIns_Max", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecMax() As String
            Get
                Return ResourceManager.GetString("Res_RecMax", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RecMode() As String
            Get
                Return ResourceManager.GetString("Res_RecMode", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Record() As String
            Get
                Return ResourceManager.GetString("Res_Record", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SaveSettingMsg1() As String
            Get
                Return ResourceManager.GetString("Res_SaveSettingMsg1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SaveSettingMsg2() As String
            Get
                Return ResourceManager.GetString("Res_SaveSettingMsg2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SaveSettingMsg3() As String
            Get
                Return ResourceManager.GetString("Res_SaveSettingMsg3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SaveSettingMsg4() As String
            Get
                Return ResourceManager.GetString("Res_SaveSettingMsg4", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SaveSettingMsg5() As String
            Get
                Return ResourceManager.GetString("Res_SaveSettingMsg5", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SaveSettingMsg6() As String
            Get
                Return ResourceManager.GetString("Res_SaveSettingMsg6", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Scaling() As String
            Get
                Return ResourceManager.GetString("Res_Scaling", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SettingMsg1() As String
            Get
                Return ResourceManager.GetString("Res_SettingMsg1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SettingMsg2() As String
            Get
                Return ResourceManager.GetString("Res_SettingMsg2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SettingMsg3() As String
            Get
                Return ResourceManager.GetString("Res_SettingMsg3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Version() As String
            Get
                Return ResourceManager.GetString("Res_Version", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
