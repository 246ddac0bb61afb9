Option Strict On
Option Explicit On

Imports System

Namespace Global.Brilavel.SmartSite.LibForm.My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class FormMeas2306_Res
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.FormMeas2306_Res", GetType(FormMeas2306_Res).Assembly)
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
        
        Public Shared ReadOnly Property Res_Filter() As String
            Get
                Return ResourceManager.GetString("Res_Filter", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Filter10Hz() As String
            Get
                Return ResourceManager.GetString("Res_Filter10Hz", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Filter50Hz() As String
            Get
                Return ResourceManager.GetString("Res_Filter50Hz", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Filter60Hz() As String
            Get
                Return ResourceManager.GetString("Res_Filter60Hz", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FilterComment1() As String
            Get
                Return ResourceManager.GetString("Res_FilterComment1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FilterComment2() As String
            Get
                Return ResourceManager.GetString("Res_FilterComment2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FilterComment3() As String
            Get
                Return ResourceManager.GetString("Res_FilterComment3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FilterComment4() As String
            Get
                Return ResourceManager.GetString("Res_FilterComment4", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FilterComment5() As String
            Get
                Return ResourceManager.GetString("Res_FilterComment5", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FilterComment6() As String
            Get
                Return ResourceManager.GetString("Res_FilterComment6", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FilterComment7() As String
            Get
                Return ResourceManager.GetString("Res_FilterComment7", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FilterComment8() As String
            Get
                Return ResourceManager.GetString("Res_FilterComment8", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FilterOFF() As String
            Get
                Return ResourceManager.GetString("Res_FilterOFF", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Note() As String
            Get
                Return ResourceManager.GetString("Res_Note", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Rec1sNote() As String
            Get
                Return ResourceManager.GetString("Res_Rec1sNote", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SettingRecordError1() As String
            Get
                Return ResourceManager.GetString("Res_SettingRecordError1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SettingRecordError2() As String
            Get
                Return ResourceManager.GetString("Res_SettingRecordError2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SettingRecordError3() As String
            Get
                Return ResourceManager.GetString("Res_SettingRecordError3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SettingRecordError4() As String
            Get
                Return ResourceManager.GetString("Res_SettingRecordError4", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SettingRecordError5() As String
            Get
                Return ResourceManager.GetString("Res_SettingRecordError5", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SettingRecordError6() As String
            Get
                Return ResourceManager.GetString("Res_SettingRecordError6", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ZeroSuppress() As String
            Get
                Return ResourceManager.GetString("Res_ZeroSuppress", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
