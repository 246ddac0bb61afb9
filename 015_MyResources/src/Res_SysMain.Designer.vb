Option Strict On
Option Explicit On

Imports System

Namespace Global.Brilavel.SmartSite.MainObject.My.Resources
    
    '''<summary>
    '''  用於查詢當地語系化之類的強型別資源類別
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Public Class Res_SysMain
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Res_SysMain", GetType(Res_SysMain).Assembly)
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
        
        Public Shared ReadOnly Property Res_ClassLog() As String
            Get
                Return ResourceManager.GetString("Res_ClassLog", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CopyConfigError() As String
            Get
                Return ResourceManager.GetString("Res_CopyConfigError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Message1() As String
            Get
                Return ResourceManager.GetString("Res_Message1", resourceCulture)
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
        
        Public Shared ReadOnly Property Res_NotFind() As String
            Get
                Return ResourceManager.GetString("Res_NotFind", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_PrevInstanceExist1() As String
            Get
                Return ResourceManager.GetString("Res_PrevInstanceExist1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_PrevInstanceExist2() As String
            Get
                Return ResourceManager.GetString("Res_PrevInstanceExist2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RemoveConfigError() As String
            Get
                Return ResourceManager.GetString("Res_RemoveConfigError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RenameConfigError() As String
            Get
                Return ResourceManager.GetString("Res_RenameConfigError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SettingFolderCheckError1() As String
            Get
                Return ResourceManager.GetString("Res_SettingFolderCheckError1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SettingFolderCheckError2() As String
            Get
                Return ResourceManager.GetString("Res_SettingFolderCheckError2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SettingFolderCheckError3() As String
            Get
                Return ResourceManager.GetString("Res_SettingFolderCheckError3", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
