Option Strict On
Option Explicit On

Imports System

Namespace Global.Brilavel.SmartSite.LibForm.My.Resources
    
    '''<summary>
    '''  用於查詢當地語系化之類的強型別資源類別
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Public Class Control2321MeasCH_Res
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  傳回這個類別使用的快取的 ResourceManager 執行個體。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Control2321MeasCH_Res", GetType(Control2321MeasCH_Res).Assembly)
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
        
        Public Shared ReadOnly Property Res_CheckSettingError() As String
            Get
                Return ResourceManager.GetString("Res_CheckSettingError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Comp() As String
            Get
                Return ResourceManager.GetString("Res_Comp", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DataLength() As String
            Get
                Return ResourceManager.GetString("Res_DataLength", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DecimalRange() As String
            Get
                Return ResourceManager.GetString("Res_DecimalRange", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DecimalRangeFromTo() As String
            Get
                Return ResourceManager.GetString("Res_DecimalRangeFromTo", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Filter() As String
            Get
                Return ResourceManager.GetString("Res_Filter", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_GroupAnalog() As String
            Get
                Return ResourceManager.GetString("Res_GroupAnalog", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_GroupMemory() As String
            Get
                Return ResourceManager.GetString("Res_GroupMemory", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_GroupSampling() As String
            Get
                Return ResourceManager.GetString("Res_GroupSampling", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LblSampling() As String
            Get
                Return ResourceManager.GetString("Res_LblSampling", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MeasRange() As String
            Get
                Return ResourceManager.GetString("Res_MeasRange", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MemoryDiv() As String
            Get
                Return ResourceManager.GetString("Res_MemoryDiv", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MemoryDIVErrorOnCompMode() As String
            Get
                Return ResourceManager.GetString("Res_MemoryDIVErrorOnCompMode", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Mode() As String
            Get
                Return ResourceManager.GetString("Res_Mode", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Normal() As String
            Get
                Return ResourceManager.GetString("Res_Normal", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_PostTrigger() As String
            Get
                Return ResourceManager.GetString("Res_PostTrigger", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_PreTrigger() As String
            Get
                Return ResourceManager.GetString("Res_PreTrigger", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
