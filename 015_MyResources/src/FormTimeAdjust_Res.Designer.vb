Option Strict On
Option Explicit On


Namespace Global.SmartSiteUtility.My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class FormTimeAdjust_Res
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.FormTimeAdjust_Res", GetType(FormTimeAdjust_Res).Assembly)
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
        
        Public Shared ReadOnly Property Res_Add1Minute() As String
            Get
                Return ResourceManager.GetString("Res_Add1Minute", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CheckError() As String
            Get
                Return ResourceManager.GetString("Res_CheckError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_InfoMsg1() As String
            Get
                Return ResourceManager.GetString("Res_InfoMsg1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_InfoMsg2() As String
            Get
                Return ResourceManager.GetString("Res_InfoMsg2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_InfoMsg3() As String
            Get
                Return ResourceManager.GetString("Res_InfoMsg3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_InfoMsg4() As String
            Get
                Return ResourceManager.GetString("Res_InfoMsg4", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_InfoMsg5() As String
            Get
                Return ResourceManager.GetString("Res_InfoMsg5", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_InfoMsg6() As String
            Get
                Return ResourceManager.GetString("Res_InfoMsg6", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_InfoMsg7() As String
            Get
                Return ResourceManager.GetString("Res_InfoMsg7", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModuleTimeAjust() As String
            Get
                Return ResourceManager.GetString("Res_ModuleTimeAjust", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Save() As String
            Get
                Return ResourceManager.GetString("Res_Save", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Time() As String
            Get
                Return ResourceManager.GetString("Res_Time", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_TimeAdjustConfirm() As String
            Get
                Return ResourceManager.GetString("Res_TimeAdjustConfirm", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_TimeAdjustError() As String
            Get
                Return ResourceManager.GetString("Res_TimeAdjustError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_TimeAdjustNotEnd() As String
            Get
                Return ResourceManager.GetString("Res_TimeAdjustNotEnd", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_TimeAjustNow() As String
            Get
                Return ResourceManager.GetString("Res_TimeAjustNow", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
