Namespace Global.SmartSiteUtility.My.Resources
    
    '''<summary>
    '''  ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class DialogIntAlarmSetting_Res
        
        ''' <summary>
        ''' Stays Nothing until the first ResourceManager read and is never cleared afterward.
        ''' </summary>
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        ''' <summary>
        ''' When Nothing, every lookup uses the thread's CurrentUICulture. A fixed CultureInfo here
        ''' overrides that for all threads.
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
                ' This is a plain reference test with no lock. Concurrent first calls can each
                ' create a manager, and whichever assigns last is kept.
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    ' Both the base name and the assembly matter: resources are read from the
                    ' assembly that holds this type, under exactly this name.
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.DialogIntAlarmSetting_Res", GetType(DialogIntAlarmSetting_Res).Assembly)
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
        
        Public Shared ReadOnly Property Res_AlarmJudge() As String
            Get
                ' Lookups use the default case-sensitive matching, so the key text must match the
                ' resx entry letter for letter.
                Return ResourceManager.GetString("Res_AlarmJudge", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AlarmWatch() As String
            Get
                Return ResourceManager.GetString("Res_AlarmWatch", resourceCulture)
            End Get
        End Property
        
        ''' <summary>
        ''' Res_AlarmWatch, Res_AlarmWatch2 and Res_AlarmWatch3 are separate entries, each looked up
        ''' on its own. Any one can be absent while the others exist.
        ''' </summary>
        Public Shared ReadOnly Property Res_AlarmWatch2() As String
            Get
                Return ResourceManager.GetString("Res_AlarmWatch2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AlarmWatch3() As String
            Get
                Return ResourceManager.GetString("Res_AlarmWatch3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AlarmWatchCycle() As String
            Get
                Return ResourceManager.GetString("Res_AlarmWatchCycle", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AutoStart() As String
            Get
                Return ResourceManager.GetString("Res_AutoStart", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Cancel() As String
            Get
                Return ResourceManager.GetString("Res_Cancel", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DeMerit() As String
            Get
                Return ResourceManager.GetString("Res_DeMerit", resourceCulture)
            End Get
        End Property
        
        ''' <summary>
        ''' Explanation1 to Explanation4 are independent keys and nothing here joins them. Each
        ''' resolves its culture separately, so a partly translated set can mix languages.
        ''' </summary>
        Public Shared ReadOnly Property Res_Explanation1() As String
            Get
                Return ResourceManager.GetString("Res_Explanation1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Explanation2() As String
            Get
                Return ResourceManager.GetString("Res_Explanation2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Explanation3() As String
            Get
                Return ResourceManager.GetString("Res_Explanation3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Explanation4() As String
            Get
                Return ResourceManager.GetString("Res_Explanation4", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_GeneralAlarmFunc() As String
            Get
                Return ResourceManager.GetString("Res_GeneralAlarmFunc", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_JudgeMain() As String
            Get
                Return ResourceManager.GetString("Res_JudgeMain", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_JudgeMonitoring() As String
            Get
                Return ResourceManager.GetString("Res_JudgeMonitoring", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_JudgePC() As String
            Get
                Return ResourceManager.GetString("Res_JudgePC", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MainAlarmFunc() As String
            Get
                Return ResourceManager.GetString("Res_MainAlarmFunc", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Merit() As String
            Get
                Return ResourceManager.GetString("Res_Merit", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_NoLackAlarm() As String
            Get
                Return ResourceManager.GetString("Res_NoLackAlarm", resourceCulture)
            End Get
        End Property
        
        ''' <summary>
        ''' As with every property here, Nothing comes back if neither the chosen culture nor the
        ''' neutral resources hold the key.
        ''' </summary>
        Public Shared ReadOnly Property Res_NotGetMonitorVal1() As String
            Get
                Return ResourceManager.GetString("Res_NotGetMonitorVal1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_NotGetMonitorVal2() As String
            Get
                Return ResourceManager.GetString("Res_NotGetMonitorVal2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RoundRange() As String
            Get
                Return ResourceManager.GetString("Res_RoundRange", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Sec() As String
            Get
                Return ResourceManager.GetString("Res_Sec", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SlowUpdateCycle() As String
            Get
                Return ResourceManager.GetString("Res_SlowUpdateCycle", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_TimeRange() As String
            Get
                Return ResourceManager.GetString("Res_TimeRange", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Title() As String
            Get
                Return ResourceManager.GetString("Res_Title", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
