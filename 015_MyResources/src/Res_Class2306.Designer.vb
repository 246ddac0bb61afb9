Option Strict Off
Option Explicit On

Namespace Global.Brilavel.SmartSite.MainObject.My.Resources
    
    '''<summary>
    '''  一個強型別的資源類別，用於查詢當地語系化的字串等.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Public Class Res_Class2306
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  傳回這個類別使用的快取的 ResourceManager 執行個體.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Res_Class2306", GetType(Res_Class2306).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  覆寫目前執行緒的 CurrentUICulture 屬性，對象是所有
        '''  使用這個強型別資源類別的資源查閱。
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
        
        Public Shared ReadOnly Property Res_CheckRecordError1() As String
            Get
                Return ResourceManager.GetString("Res_CheckRecordError1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CheckRecordError2() As String
            Get
                Return ResourceManager.GetString("Res_CheckRecordError2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CheckRecordError3() As String
            Get
                Return ResourceManager.GetString("Res_CheckRecordError3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CheckRecordError4() As String
            Get
                Return ResourceManager.GetString("Res_CheckRecordError4", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CheckRecordError5() As String
            Get
                Return ResourceManager.GetString("Res_CheckRecordError5", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Note() As String
            Get
                Return ResourceManager.GetString("Res_Note", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SettingFileError() As String
            Get
                Return ResourceManager.GetString("Res_SettingFileError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_UnitMeasTCPT() As String
            Get
                Return ResourceManager.GetString("Res_UnitMeasTCPT", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
