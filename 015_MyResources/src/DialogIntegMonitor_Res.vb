Namespace Global.SmartSiteUtility.My.Resources
    
    '''<summary>
    '''  ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class DialogIntegMonitor_Res
        
        ''' <summary>
        ''' Shared across all callers and threads; built once and kept.
        ''' </summary>
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        ''' <summary>
        ''' When set, this applies to this class only. The other dialog resource classes keep
        ''' following CurrentUICulture unless their own Culture is set.
        ''' </summary>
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
                ' There is no synchronization. A simultaneous first access may build two managers,
                ' and one is dropped.
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    ' Construction succeeds even if this name matches no embedded resource. The
                    ' failure appears as MissingManifestResourceException on the first GetString
                    ' instead.
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.DialogIntegMonitor_Res", GetType(DialogIntegMonitor_Res).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  すべてについて、現在のスレッドの CurrentUICulture プロパティをオーバーライドします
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
        
        ''' <summary>
        ''' The property name and the key carry the same text. Renaming the key in the resx without
        ''' changing this string makes the property return Nothing.
        ''' </summary>
        Public Shared ReadOnly Property Res_1sReset() As String
            Get
                Return ResourceManager.GetString("Res_1sReset", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Cancel() As String
            Get
                Return ResourceManager.GetString("Res_Cancel", resourceCulture)
            End Get
        End Property
        
        ''' <summary>
        ''' Res_CH1MaxIntg and Res_CH2MaxIntg are separate entries, and a translation may supply one
        ''' without the other.
        ''' </summary>
        Public Shared ReadOnly Property Res_CH1MaxIntg() As String
            Get
                Return ResourceManager.GetString("Res_CH1MaxIntg", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CH2MaxIntg() As String
            Get
                Return ResourceManager.GetString("Res_CH2MaxIntg", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DayReset() As String
            Get
                Return ResourceManager.GetString("Res_DayReset", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_IntervalReset() As String
            Get
                Return ResourceManager.GetString("Res_IntervalReset", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LastTimeIntgHold() As String
            Get
                Return ResourceManager.GetString("Res_LastTimeIntgHold", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ManualReset() As String
            Get
                Return ResourceManager.GetString("Res_ManualReset", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Member() As String
            Get
                Return ResourceManager.GetString("Res_Member", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MonitorDispIntgReset() As String
            Get
                Return ResourceManager.GetString("Res_MonitorDispIntgReset", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MonthReset() As String
            Get
                Return ResourceManager.GetString("Res_MonthReset", resourceCulture)
            End Get
        End Property
        
        ''' <summary>
        ''' Res_Note1 to Res_Note5 are looked up one by one, each with its own fallback, so a partly
        ''' translated set can show mixed languages.
        ''' </summary>
        Public Shared ReadOnly Property Res_Note1() As String
            Get
                Return ResourceManager.GetString("Res_Note1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Note2() As String
            Get
                Return ResourceManager.GetString("Res_Note2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Note3() As String
            Get
                Return ResourceManager.GetString("Res_Note3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Note4() As String
            Get
                Return ResourceManager.GetString("Res_Note4", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Note5() As String
            Get
                Return ResourceManager.GetString("Res_Note5", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Reset() As String
            Get
                Return ResourceManager.GetString("Res_Reset", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Title() As String
            Get
                Return ResourceManager.GetString("Res_Title", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
