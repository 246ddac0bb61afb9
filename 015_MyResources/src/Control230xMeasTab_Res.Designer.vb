Option Strict On
Option Explicit On

Imports System

Namespace Global.Brilavel.SmartSite.LibForm.My.Resources
    
    '''<summary>
    '''  用於查詢當地語系化之類的強型別資源類別
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Public Class Control230xMeasTab_Res
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Control230xMeasTab_Res", GetType(Control230xMeasTab_Res).Assembly)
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
        
        Public Shared ReadOnly Property Res_500mV() As String
            Get
                Return ResourceManager.GetString("Res_500mV", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_50mV() As String
            Get
                Return ResourceManager.GetString("Res_50mV", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_50V() As String
            Get
                Return ResourceManager.GetString("Res_50V", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_5V() As String
            Get
                Return ResourceManager.GetString("Res_5V", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_A() As String
            Get
                Return ResourceManager.GetString("Res_A", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Filter() As String
            Get
                Return ResourceManager.GetString("Res_Filter", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Hi() As String
            Get
                Return ResourceManager.GetString("Res_Hi", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_InputTerminal() As String
            Get
                Return ResourceManager.GetString("Res_InputTerminal", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Lo() As String
            Get
                Return ResourceManager.GetString("Res_Lo", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OFF() As String
            Get
                Return ResourceManager.GetString("Res_OFF", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ON() As String
            Get
                Return ResourceManager.GetString("Res_ON", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
