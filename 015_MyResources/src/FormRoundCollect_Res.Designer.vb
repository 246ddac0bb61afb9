Option Strict On
Option Explicit On

Namespace Global.SmartSiteUtility.My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class FormRoundCollect_Res
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.FormRoundCollect_Res", GetType(FormRoundCollect_Res).Assembly)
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
        
        Public Shared ReadOnly Property Res_AutoInterval() As String
            Get
                Return ResourceManager.GetString("Res_AutoInterval", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AutoTime() As String
            Get
                Return ResourceManager.GetString("Res_AutoTime", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Block() As String
            Get
                Return ResourceManager.GetString("Res_Block", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CheckBlock1() As String
            Get
                Return ResourceManager.GetString("Res_CheckBlock1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CheckBlock2() As String
            Get
                Return ResourceManager.GetString("Res_CheckBlock2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Collect() As String
            Get
                Return ResourceManager.GetString("Res_Collect", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Dates0() As String
            Get
                Return ResourceManager.GetString("Res_Dates0", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Do() As String
            Get
                Return ResourceManager.GetString("Res_Do", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DoNot() As String
            Get
                Return ResourceManager.GetString("Res_DoNot", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_End() As String
            Get
                Return ResourceManager.GetString("Res_End", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Header1() As String
            Get
                Return ResourceManager.GetString("Res_Header1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Header2() As String
            Get
                Return ResourceManager.GetString("Res_Header2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Hour() As String
            Get
                Return ResourceManager.GetString("Res_Hour", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Interval0() As String
            Get
                Return ResourceManager.GetString("Res_Interval0", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Manual() As String
            Get
                Return ResourceManager.GetString("Res_Manual", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Minute() As String
            Get
                Return ResourceManager.GetString("Res_Minute", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_NextDate() As String
            Get
                Return ResourceManager.GetString("Res_NextDate", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Nothing() As String
            Get
                Return ResourceManager.GetString("Res_Nothing", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Start() As String
            Get
                Return ResourceManager.GetString("Res_Start", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Stop() As String
            Get
                Return ResourceManager.GetString("Res_Stop", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Time() As String
            Get
                Return ResourceManager.GetString("Res_Time", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Title() As String
            Get
                Return ResourceManager.GetString("Res_Title", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
