Option Strict On
Option Explicit On

Imports System

Namespace Global.Brilavel.SmartSite.LibForm.My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Public Class Res_Control2321CompValue
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Res_Control2321CompValue", GetType(Res_Control2321CompValue).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  オーバーライドされた現在のスレッドの CurrentUICulture プロパティを、すべて
        '''  の解決に使用されるこのリソース クラスを使用してバインディングします。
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
        
        Public Shared ReadOnly Property Res_All() As String
            Get
                Return ResourceManager.GetString("Res_All", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AreaFileAlreadyExist() As String
            Get
                Return ResourceManager.GetString("Res_AreaFileAlreadyExist", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AreaSetting() As String
            Get
                Return ResourceManager.GetString("Res_AreaSetting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Button1File() As String
            Get
                Return ResourceManager.GetString("Res_Button1File", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ButtonAllFile() As String
            Get
                Return ResourceManager.GetString("Res_ButtonAllFile", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Calc() As String
            Get
                Return ResourceManager.GetString("Res_Calc", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Calc2() As String
            Get
                Return ResourceManager.GetString("Res_Calc2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CheckLogic() As String
            Get
                Return ResourceManager.GetString("Res_CheckLogic", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CheckUse() As String
            Get
                Return ResourceManager.GetString("Res_CheckUse", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ColumnFileName() As String
            Get
                Return ResourceManager.GetString("Res_ColumnFileName", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ColumnNew() As String
            Get
                Return ResourceManager.GetString("Res_ColumnNew", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Delete() As String
            Get
                Return ResourceManager.GetString("Res_Delete", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Edit() As String
            Get
                Return ResourceManager.GetString("Res_Edit", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_InputCsvAreaFileName() As String
            Get
                Return ResourceManager.GetString("Res_InputCsvAreaFileName", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LabelAreaFilter() As String
            Get
                Return ResourceManager.GetString("Res_LabelAreaFilter", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MulSec() As String
            Get
                Return ResourceManager.GetString("Res_MulSec", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Ng() As String
            Get
                Return ResourceManager.GetString("Res_Ng", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_NoFile() As String
            Get
                Return ResourceManager.GetString("Res_NoFile", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SaveSetting() As String
            Get
                Return ResourceManager.GetString("Res_SaveSetting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_UseAreaNo() As String
            Get
                Return ResourceManager.GetString("Res_UseAreaNo", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ValueSetting() As String
            Get
                Return ResourceManager.GetString("Res_ValueSetting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_YesNo() As String
            Get
                Return ResourceManager.GetString("Res_YesNo", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
