Option Strict On
Option Explicit On

Namespace Global.SmartSiteUtility.My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class FormOut2342Setting_Res
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.FormOut2342Setting_Res", GetType(FormOut2342Setting_Res).Assembly)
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
        
        Public Shared ReadOnly Property Res_2342() As String
            Get
                Return ResourceManager.GetString("Res_2342", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AddRow() As String
            Get
                Return ResourceManager.GetString("Res_AddRow", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AlarmItem() As String
            Get
                Return ResourceManager.GetString("Res_AlarmItem", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Cell2342Error() As String
            Get
                Return ResourceManager.GetString("Res_Cell2342Error", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CellMemberError() As String
            Get
                Return ResourceManager.GetString("Res_CellMemberError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Comment() As String
            Get
                Return ResourceManager.GetString("Res_Comment", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DeleteRow() As String
            Get
                Return ResourceManager.GetString("Res_DeleteRow", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Explain1() As String
            Get
                Return ResourceManager.GetString("Res_Explain1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Explain2() As String
            Get
                Return ResourceManager.GetString("Res_Explain2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Explain3() As String
            Get
                Return ResourceManager.GetString("Res_Explain3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Explain4() As String
            Get
                Return ResourceManager.GetString("Res_Explain4", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RowNoToolTip() As String
            Get
                Return ResourceManager.GetString("Res_RowNoToolTip", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SelectRowDelete() As String
            Get
                Return ResourceManager.GetString("Res_SelectRowDelete", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Title() As String
            Get
                Return ResourceManager.GetString("Res_Title", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
