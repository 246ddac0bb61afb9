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
    Public Class Control2321Record_Res
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Control2321Record_Res", GetType(Control2321Record_Res).Assembly)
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
        
        Public Shared ReadOnly Property Res_DisabledText() As String
            Get
                Return ResourceManager.GetString("Res_DisabledText", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_GroupAnalog() As String
            Get
                Return ResourceManager.GetString("Res_GroupAnalog", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_GroupLogic() As String
            Get
                Return ResourceManager.GetString("Res_GroupLogic", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_WaveRMS() As String
            Get
                Return ResourceManager.GetString("Res_WaveRMS", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
