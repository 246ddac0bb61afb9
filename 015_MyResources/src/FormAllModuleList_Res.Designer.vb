Namespace Global.SmartSiteUtility.My.Resources
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Public Class FormAllModuleList_Res
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.FormAllModuleList_Res", GetType(FormAllModuleList_Res).Assembly)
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
        
        Public Shared ReadOnly Property Res_ComID() As String
            Get
                Return ResourceManager.GetString("Res_ComID", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ComListCount() As String
            Get
                Return ResourceManager.GetString("Res_ComListCount", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ComModule() As String
            Get
                Return ResourceManager.GetString("Res_ComModule", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DispModelSerial() As String
            Get
                Return ResourceManager.GetString("Res_DispModelSerial", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DispModule() As String
            Get
                Return ResourceManager.GetString("Res_DispModule", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MeasListCount() As String
            Get
                Return ResourceManager.GetString("Res_MeasListCount", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MeasModuleCount() As String
            Get
                Return ResourceManager.GetString("Res_MeasModuleCount", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModelSerialInfoList() As String
            Get
                Return ResourceManager.GetString("Res_ModelSerialInfoList", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Module() As String
            Get
                Return ResourceManager.GetString("Res_Module", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleID() As String
            Get
                Return ResourceManager.GetString("Res_ModuleID", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleInfoList() As String
            Get
                Return ResourceManager.GetString("Res_ModuleInfoList", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleType() As String
            Get
                Return ResourceManager.GetString("Res_ModuleType", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OutCSV_Com() As String
            Get
                Return ResourceManager.GetString("Res_OutCSV_Com", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OutCSV_Meas() As String
            Get
                Return ResourceManager.GetString("Res_OutCSV_Meas", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OutCSV_ModelSerial() As String
            Get
                Return ResourceManager.GetString("Res_OutCSV_ModelSerial", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OutExcel() As String
            Get
                Return ResourceManager.GetString("Res_OutExcel", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OutExcelConfirm1() As String
            Get
                Return ResourceManager.GetString("Res_OutExcelConfirm1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OutExcelConfirm2() As String
            Get
                Return ResourceManager.GetString("Res_OutExcelConfirm2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OutExcelError1() As String
            Get
                Return ResourceManager.GetString("Res_OutExcelError1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OutExcelError2() As String
            Get
                Return ResourceManager.GetString("Res_OutExcelError2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OutExcelError3() As String
            Get
                Return ResourceManager.GetString("Res_OutExcelError3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OutExcelError4() As String
            Get
                Return ResourceManager.GetString("Res_OutExcelError4", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Unknown() As String
            Get
                Return ResourceManager.GetString("Res_Unknown", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Version() As String
            Get
                Return ResourceManager.GetString("Res_Version", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
