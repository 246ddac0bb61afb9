Option Strict On
Option Explicit On

Imports System

Namespace Global.SmartSiteUtility.My.Resources
    
    '''<summary>
    '''  用於查詢當地語系化之類的強型別資源類別
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Public Class Control2306MeasTab_Res
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Control2306MeasTab_Res", GetType(Control2306MeasTab_Res).Assembly)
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
        
        Public Shared ReadOnly Property Res_Cutoff() As String
            Get
                Return ResourceManager.GetString("Res_Cutoff", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Point() As String
            Get
                Return ResourceManager.GetString("Res_Point", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RANGE_30mA() As String
            Get
                Return ResourceManager.GetString("Res_RANGE_30mA", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RANGE_500mV() As String
            Get
                Return ResourceManager.GetString("Res_RANGE_500mV", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RANGE_50mV() As String
            Get
                Return ResourceManager.GetString("Res_RANGE_50mV", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RANGE_50V() As String
            Get
                Return ResourceManager.GetString("Res_RANGE_50V", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RANGE_5V() As String
            Get
                Return ResourceManager.GetString("Res_RANGE_5V", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
