Option Strict On
Option Explicit On

Imports System

Namespace Global.SmartSiteUtility.My.Resources
    
    '''<summary>
    '''  用於查詢當地語系化之類的強型別資源類別
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Public Class Res_TreeView
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Res_TreeView", GetType(Res_TreeView).Assembly)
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
        
        Public Shared ReadOnly Property Res_AddModRecording() As String
            Get
                Return ResourceManager.GetString("Res_AddModRecording", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Close() As String
            Get
                Return ResourceManager.GetString("Res_Close", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ComModuleCountGT01() As String
            Get
                Return ResourceManager.GetString("Res_ComModuleCountGT01", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ComModuleCountGT02() As String
            Get
                Return ResourceManager.GetString("Res_ComModuleCountGT02", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ComModuleCountGT03() As String
            Get
                Return ResourceManager.GetString("Res_ComModuleCountGT03", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ComModuleCountGT04() As String
            Get
                Return ResourceManager.GetString("Res_ComModuleCountGT04", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ComSetting() As String
            Get
                Return ResourceManager.GetString("Res_ComSetting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_EditDisable() As String
            Get
                Return ResourceManager.GetString("Res_EditDisable", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_EditRemove() As String
            Get
                Return ResourceManager.GetString("Res_EditRemove", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_EditRemoveFirstNode() As String
            Get
                Return ResourceManager.GetString("Res_EditRemoveFirstNode", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FormClosing() As String
            Get
                Return ResourceManager.GetString("Res_FormClosing", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_GetDoEdit() As String
            Get
                Return ResourceManager.GetString("Res_GetDoEdit", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_HighLevelSetting() As String
            Get
                Return ResourceManager.GetString("Res_HighLevelSetting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MeasModuleList() As String
            Get
                Return ResourceManager.GetString("Res_MeasModuleList", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Recording1() As String
            Get
                Return ResourceManager.GetString("Res_Recording1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Recording2() As String
            Get
                Return ResourceManager.GetString("Res_Recording2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Recording3() As String
            Get
                Return ResourceManager.GetString("Res_Recording3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Save() As String
            Get
                Return ResourceManager.GetString("Res_Save", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SendSetting() As String
            Get
                Return ResourceManager.GetString("Res_SendSetting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Setting() As String
            Get
                Return ResourceManager.GetString("Res_Setting", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
