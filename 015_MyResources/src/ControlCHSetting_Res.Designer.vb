Option Explicit On
Option Strict On

Imports System

Namespace Global.SmartSiteUtility.My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Public Class ControlCHSetting_Res
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.ControlCHSetting_Res", GetType(ControlCHSetting_Res).Assembly)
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
        
        Public Shared ReadOnly Property Res_2P() As String
            Get
                Return ResourceManager.GetString("Res_2P", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_2P2() As String
            Get
                Return ResourceManager.GetString("Res_2P2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AB() As String
            Get
                Return ResourceManager.GetString("Res_AB", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ABUnit1() As String
            Get
                Return ResourceManager.GetString("Res_ABUnit1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ABUnit2() As String
            Get
                Return ResourceManager.GetString("Res_ABUnit2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Centigrade() As String
            Get
                Return ResourceManager.GetString("Res_Centigrade", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CHComment() As String
            Get
                Return ResourceManager.GetString("Res_CHComment", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Comment() As String
            Get
                Return ResourceManager.GetString("Res_Comment", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Decimal() As String
            Get
                Return ResourceManager.GetString("Res_Decimal", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Digit() As String
            Get
                Return ResourceManager.GetString("Res_Digit", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DigitOFF() As String
            Get
                Return ResourceManager.GetString("Res_DigitOFF", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DigitON() As String
            Get
                Return ResourceManager.GetString("Res_DigitON", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DigitPoint0() As String
            Get
                Return ResourceManager.GetString("Res_DigitPoint0", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DigitPoint1() As String
            Get
                Return ResourceManager.GetString("Res_DigitPoint1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DigitPoint2() As String
            Get
                Return ResourceManager.GetString("Res_DigitPoint2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DigitPoint3() As String
            Get
                Return ResourceManager.GetString("Res_DigitPoint3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DigitPoint4() As String
            Get
                Return ResourceManager.GetString("Res_DigitPoint4", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DigitPoint5() As String
            Get
                Return ResourceManager.GetString("Res_DigitPoint5", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DigitSet() As String
            Get
                Return ResourceManager.GetString("Res_DigitSet", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Exmple() As String
            Get
                Return ResourceManager.GetString("Res_Exmple", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Indicate() As String
            Get
                Return ResourceManager.GetString("Res_Indicate", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MeasValue() As String
            Get
                Return ResourceManager.GetString("Res_MeasValue", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Scale() As String
            Get
                Return ResourceManager.GetString("Res_Scale", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Scaling2P() As String
            Get
                Return ResourceManager.GetString("Res_Scaling2P", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ScalingAB() As String
            Get
                Return ResourceManager.GetString("Res_ScalingAB", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ScalingOFF() As String
            Get
                Return ResourceManager.GetString("Res_ScalingOFF", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Semi() As String
            Get
                Return ResourceManager.GetString("Res_Semi", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SetDisableDispSettingFor2321() As String
            Get
                Return ResourceManager.GetString("Res_SetDisableDispSettingFor2321", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SettingError() As String
            Get
                Return ResourceManager.GetString("Res_SettingError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Show() As String
            Get
                Return ResourceManager.GetString("Res_Show", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Str() As String
            Get
                Return ResourceManager.GetString("Res_Str", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Tilde() As String
            Get
                Return ResourceManager.GetString("Res_Tilde", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
