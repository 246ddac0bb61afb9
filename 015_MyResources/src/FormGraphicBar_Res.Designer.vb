Option Strict On
Option Explicit On


Namespace Global.Brilavel.SmartSite.LibLayout.My.Resources
    
    '''<summary>
    '''  厳密に型指定されたリソース クラスなどを検索するためのメソッドを含みます。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class FormGraphicBar_Res
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  このクラスで使用されているキャッシュされた ResourceManager インスタンスを返します。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.FormGraphicBar_Res", GetType(FormGraphicBar_Res).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  厳密に型指定されたこのリソース クラスを使用して、すべての検索リソースに対し、
        '''  現在のスレッドの CurrentUICulture プロパティをオーバーライドします。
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
        
        Public Shared ReadOnly Property Res_AlarmColor() As String
            Get
                Return ResourceManager.GetString("Res_AlarmColor", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AssistScale() As String
            Get
                Return ResourceManager.GetString("Res_AssistScale", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AssistScaleError() As String
            Get
                Return ResourceManager.GetString("Res_AssistScaleError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_BackColor() As String
            Get
                Return ResourceManager.GetString("Res_BackColor", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_BarSet() As String
            Get
                Return ResourceManager.GetString("Res_BarSet", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Close() As String
            Get
                Return ResourceManager.GetString("Res_Close", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Direction() As String
            Get
                Return ResourceManager.GetString("Res_Direction", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Direction1() As String
            Get
                Return ResourceManager.GetString("Res_Direction1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Direction2() As String
            Get
                Return ResourceManager.GetString("Res_Direction2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Direction3() As String
            Get
                Return ResourceManager.GetString("Res_Direction3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Direction4() As String
            Get
                Return ResourceManager.GetString("Res_Direction4", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DispRangeSet() As String
            Get
                Return ResourceManager.GetString("Res_DispRangeSet", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Gauge() As String
            Get
                Return ResourceManager.GetString("Res_Gauge", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_GaugeBackColor() As String
            Get
                Return ResourceManager.GetString("Res_GaugeBackColor", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_GaugeHeightError() As String
            Get
                Return ResourceManager.GetString("Res_GaugeHeightError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_GaugeLineColor() As String
            Get
                Return ResourceManager.GetString("Res_GaugeLineColor", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_GaugeSet() As String
            Get
                Return ResourceManager.GetString("Res_GaugeSet", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_GaugeWidthError() As String
            Get
                Return ResourceManager.GetString("Res_GaugeWidthError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_GraphicBarHeightError() As String
            Get
                Return ResourceManager.GetString("Res_GraphicBarHeightError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_GraphicBarHeightRangeError() As String
            Get
                Return ResourceManager.GetString("Res_GraphicBarHeightRangeError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_GraphicBarHeightSetError() As String
            Get
                Return ResourceManager.GetString("Res_GraphicBarHeightSetError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_GraphicBarWidthError() As String
            Get
                Return ResourceManager.GetString("Res_GraphicBarWidthError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_GraphicBarWidthRangeError() As String
            Get
                Return ResourceManager.GetString("Res_GraphicBarWidthRangeError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_GraphicBarWidthSetError() As String
            Get
                Return ResourceManager.GetString("Res_GraphicBarWidthSetError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Height() As String
            Get
                Return ResourceManager.GetString("Res_Height", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Hi() As String
            Get
                Return ResourceManager.GetString("Res_Hi", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Limit() As String
            Get
                Return ResourceManager.GetString("Res_Limit", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LimitColor() As String
            Get
                Return ResourceManager.GetString("Res_LimitColor", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LimitLineSet() As String
            Get
                Return ResourceManager.GetString("Res_LimitLineSet", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Lo() As String
            Get
                Return ResourceManager.GetString("Res_Lo", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Max() As String
            Get
                Return ResourceManager.GetString("Res_Max", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Min() As String
            Get
                Return ResourceManager.GetString("Res_Min", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_NormColor() As String
            Get
                Return ResourceManager.GetString("Res_NormColor", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Scale() As String
            Get
                Return ResourceManager.GetString("Res_Scale", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ScaleError() As String
            Get
                Return ResourceManager.GetString("Res_ScaleError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SettingHiError() As String
            Get
                Return ResourceManager.GetString("Res_SettingHiError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SettingLoError() As String
            Get
                Return ResourceManager.GetString("Res_SettingLoError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Title() As String
            Get
                Return ResourceManager.GetString("Res_Title", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Update() As String
            Get
                Return ResourceManager.GetString("Res_Update", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ValueError() As String
            Get
                Return ResourceManager.GetString("Res_ValueError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Width() As String
            Get
                Return ResourceManager.GetString("Res_Width", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
