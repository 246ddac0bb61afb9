Namespace Global.SmartSiteUtility.My.Resources
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Public Class FormAbout_Res
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.FormAbout_Res", GetType(FormAbout_Res).Assembly)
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
        
        Public Shared ReadOnly Property Res_2353Mail() As String
            Get
                Return ResourceManager.GetString("Res_2353Mail", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Allrightsreserved() As String
            Get
                Return ResourceManager.GetString("Res_Allrightsreserved", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Copyright() As String
            Get
                Return ResourceManager.GetString("Res_Copyright", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CopyrightClick() As String
            Get
                Return ResourceManager.GetString("Res_CopyrightClick", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Dashboard() As String
            Get
                Return ResourceManager.GetString("Res_Dashboard", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModbusServer() As String
            Get
                Return ResourceManager.GetString("Res_ModbusServer", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Option() As String
            Get
                Return ResourceManager.GetString("Res_Option", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OptionMultiTest() As String
            Get
                Return ResourceManager.GetString("Res_OptionMultiTest", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OptionPV() As String
            Get
                Return ResourceManager.GetString("Res_OptionPV", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OptionRecord() As String
            Get
                Return ResourceManager.GetString("Res_OptionRecord", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OptionRecordLimit() As String
            Get
                Return ResourceManager.GetString("Res_OptionRecordLimit", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OptionSoftware() As String
            Get
                Return ResourceManager.GetString("Res_OptionSoftware", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ServerClient() As String
            Get
                Return ResourceManager.GetString("Res_ServerClient", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Simulation1() As String
            Get
                Return ResourceManager.GetString("Res_Simulation1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Simulation2() As String
            Get
                Return ResourceManager.GetString("Res_Simulation2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SpecialOder() As String
            Get
                Return ResourceManager.GetString("Res_SpecialOder", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Version() As String
            Get
                Return ResourceManager.GetString("Res_Version", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_VersionInfo() As String
            Get
                Return ResourceManager.GetString("Res_VersionInfo", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
