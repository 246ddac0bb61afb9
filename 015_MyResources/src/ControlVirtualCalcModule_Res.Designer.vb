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
    Public Class ControlVirtualCalcModule_Res
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.ControlVirtualCalcModule_Res", GetType(ControlVirtualCalcModule_Res).Assembly)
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
        
        Public Shared ReadOnly Property Res_CalcFomula() As String
            Get
                Return ResourceManager.GetString("Res_CalcFomula", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CalcSet() As String
            Get
                Return ResourceManager.GetString("Res_CalcSet", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Centigrade() As String
            Get
                Return ResourceManager.GetString("Res_Centigrade", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DewPoint() As String
            Get
                Return ResourceManager.GetString("Res_DewPoint", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ErrorHum() As String
            Get
                Return ResourceManager.GetString("Res_ErrorHum", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ErrorTemp() As String
            Get
                Return ResourceManager.GetString("Res_ErrorTemp", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ExpressionError1() As String
            Get
                Return ResourceManager.GetString("Res_ExpressionError1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ExpressionError2() As String
            Get
                Return ResourceManager.GetString("Res_ExpressionError2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Hum() As String
            Get
                Return ResourceManager.GetString("Res_Hum", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ItemSimpleName() As String
            Get
                Return ResourceManager.GetString("Res_ItemSimpleName", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MeasMember() As String
            Get
                Return ResourceManager.GetString("Res_MeasMember", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MeasMemberSet() As String
            Get
                Return ResourceManager.GetString("Res_MeasMemberSet", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModeCalc() As String
            Get
                Return ResourceManager.GetString("Res_ModeCalc", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModeDewPoint() As String
            Get
                Return ResourceManager.GetString("Res_ModeDewPoint", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SettingError1() As String
            Get
                Return ResourceManager.GetString("Res_SettingError1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SettingError2() As String
            Get
                Return ResourceManager.GetString("Res_SettingError2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SumAll() As String
            Get
                Return ResourceManager.GetString("Res_SumAll", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Temp() As String
            Get
                Return ResourceManager.GetString("Res_Temp", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
