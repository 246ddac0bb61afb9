Option Strict Off
Option Explicit On

Namespace Global.SmartSiteUtility.My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Res_ClassExport
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Res_ClassExport", GetType(Res_ClassExport).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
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
        
        Public Shared ReadOnly Property Res_FileAlreadyExist1() As String
            Get
                Return ResourceManager.GetString("Res_FileAlreadyExist1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FileAlreadyExist2() As String
            Get
                Return ResourceManager.GetString("Res_FileAlreadyExist2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModInfoFileOutError() As String
            Get
                Return ResourceManager.GetString("Res_ModInfoFileOutError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleComment() As String
            Get
                Return ResourceManager.GetString("Res_ModuleComment", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OutPut() As String
            Get
                Return ResourceManager.GetString("Res_OutPut", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
