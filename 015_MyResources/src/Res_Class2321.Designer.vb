Option Strict Off
Option Explicit On

Namespace Global.Brilavel.SmartSite.MainObject.My.Resources
    
    '''<summary>
    '''  一個強型別的資源類別，用於查詢當地語系化的字串等.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Public Class Res_Class2321
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  傳回這個類別使用的快取的 ResourceManager 執行個體.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Res_Class2321", GetType(Res_Class2321).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  覆寫目前執行緒的 CurrentUICulture 屬性，對象是所有
        '''  使用這個強型別資源類別的資源查閱。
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
        
        Public Shared ReadOnly Property Res_100kS() As String
            Get
                Return ResourceManager.GetString("Res_100kS", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_100S() As String
            Get
                Return ResourceManager.GetString("Res_100S", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_10kS() As String
            Get
                Return ResourceManager.GetString("Res_10kS", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_10m() As String
            Get
                Return ResourceManager.GetString("Res_10m", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_10S() As String
            Get
                Return ResourceManager.GetString("Res_10S", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_15m() As String
            Get
                Return ResourceManager.GetString("Res_15m", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_1d() As String
            Get
                Return ResourceManager.GetString("Res_1d", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_1h() As String
            Get
                Return ResourceManager.GetString("Res_1h", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_1kS() As String
            Get
                Return ResourceManager.GetString("Res_1kS", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_1m() As String
            Get
                Return ResourceManager.GetString("Res_1m", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_200kS() As String
            Get
                Return ResourceManager.GetString("Res_200kS", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_200S() As String
            Get
                Return ResourceManager.GetString("Res_200S", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_20kS() As String
            Get
                Return ResourceManager.GetString("Res_20kS", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_20m() As String
            Get
                Return ResourceManager.GetString("Res_20m", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_20S() As String
            Get
                Return ResourceManager.GetString("Res_20S", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_2321Recording1() As String
            Get
                Return ResourceManager.GetString("Res_2321Recording1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_2321Recording2() As String
            Get
                Return ResourceManager.GetString("Res_2321Recording2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_2354Recording1() As String
            Get
                Return ResourceManager.GetString("Res_2354Recording1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_2354Recording2() As String
            Get
                Return ResourceManager.GetString("Res_2354Recording2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_2354Recording3() As String
            Get
                Return ResourceManager.GetString("Res_2354Recording3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_2kS() As String
            Get
                Return ResourceManager.GetString("Res_2kS", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_2m() As String
            Get
                Return ResourceManager.GetString("Res_2m", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_30m() As String
            Get
                Return ResourceManager.GetString("Res_30m", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_400kS() As String
            Get
                Return ResourceManager.GetString("Res_400kS", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_400S() As String
            Get
                Return ResourceManager.GetString("Res_400S", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_40kS() As String
            Get
                Return ResourceManager.GetString("Res_40kS", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_40S() As String
            Get
                Return ResourceManager.GetString("Res_40S", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_4kS() As String
            Get
                Return ResourceManager.GetString("Res_4kS", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_500S() As String
            Get
                Return ResourceManager.GetString("Res_500S", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_50kS() As String
            Get
                Return ResourceManager.GetString("Res_50kS", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_50S() As String
            Get
                Return ResourceManager.GetString("Res_50S", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_5kS() As String
            Get
                Return ResourceManager.GetString("Res_5kS", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_5m() As String
            Get
                Return ResourceManager.GetString("Res_5m", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Area() As String
            Get
                Return ResourceManager.GetString("Res_Area", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AreaHiValComment() As String
            Get
                Return ResourceManager.GetString("Res_AreaHiValComment", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AreaLoValComment() As String
            Get
                Return ResourceManager.GetString("Res_AreaLoValComment", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AreaNG() As String
            Get
                Return ResourceManager.GetString("Res_AreaNG", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AreaOK() As String
            Get
                Return ResourceManager.GetString("Res_AreaOK", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Calc() As String
            Get
                Return ResourceManager.GetString("Res_Calc", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CancelSendData() As String
            Get
                Return ResourceManager.GetString("Res_CancelSendData", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CHSync() As String
            Get
                Return ResourceManager.GetString("Res_CHSync", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Constant() As String
            Get
                Return ResourceManager.GetString("Res_Constant", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Continue() As String
            Get
                Return ResourceManager.GetString("Res_Continue", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Down() As String
            Get
                Return ResourceManager.GetString("Res_Down", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FirmwareVersion1() As String
            Get
                Return ResourceManager.GetString("Res_FirmwareVersion1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FirmwareVersion2() As String
            Get
                Return ResourceManager.GetString("Res_FirmwareVersion2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FirmwareVersion3() As String
            Get
                Return ResourceManager.GetString("Res_FirmwareVersion3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Level() As String
            Get
                Return ResourceManager.GetString("Res_Level", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OptionLevel() As String
            Get
                Return ResourceManager.GetString("Res_OptionLevel", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OptionWindow() As String
            Get
                Return ResourceManager.GetString("Res_OptionWindow", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Out() As String
            Get
                Return ResourceManager.GetString("Res_Out", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_p_p() As String
            Get
                Return ResourceManager.GetString("Res_p_p", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Peak() As String
            Get
                Return ResourceManager.GetString("Res_Peak", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_QueryContinue() As String
            Get
                Return ResourceManager.GetString("Res_QueryContinue", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RMS() As String
            Get
                Return ResourceManager.GetString("Res_RMS", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SendAreaOK() As String
            Get
                Return ResourceManager.GetString("Res_SendAreaOK", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SettingFileError() As String
            Get
                Return ResourceManager.GetString("Res_SettingFileError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Soft() As String
            Get
                Return ResourceManager.GetString("Res_Soft", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Timer() As String
            Get
                Return ResourceManager.GetString("Res_Timer", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_TriggerFactor() As String
            Get
                Return ResourceManager.GetString("Res_TriggerFactor", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_UntilMax() As String
            Get
                Return ResourceManager.GetString("Res_UntilMax", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_UntilMin() As String
            Get
                Return ResourceManager.GetString("Res_UntilMin", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Up() As String
            Get
                Return ResourceManager.GetString("Res_Up", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ValueIn() As String
            Get
                Return ResourceManager.GetString("Res_ValueIn", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ValueNG() As String
            Get
                Return ResourceManager.GetString("Res_ValueNG", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ValueOK() As String
            Get
                Return ResourceManager.GetString("Res_ValueOK", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ValueOut() As String
            Get
                Return ResourceManager.GetString("Res_ValueOut", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ValueOver() As String
            Get
                Return ResourceManager.GetString("Res_ValueOver", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ValueUnder() As String
            Get
                Return ResourceManager.GetString("Res_ValueUnder", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_WaveRMS() As String
            Get
                Return ResourceManager.GetString("Res_WaveRMS", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_WaveSaving() As String
            Get
                Return ResourceManager.GetString("Res_WaveSaving", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Window() As String
            Get
                Return ResourceManager.GetString("Res_Window", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_WindowIN() As String
            Get
                Return ResourceManager.GetString("Res_WindowIN", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_WindowOUT() As String
            Get
                Return ResourceManager.GetString("Res_WindowOUT", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_WriteAreaFileError() As String
            Get
                Return ResourceManager.GetString("Res_WriteAreaFileError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_WriteAreaFileStr1() As String
            Get
                Return ResourceManager.GetString("Res_WriteAreaFileStr1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_WriteAreaFileStr2() As String
            Get
                Return ResourceManager.GetString("Res_WriteAreaFileStr2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_WriteAreaFileStr3() As String
            Get
                Return ResourceManager.GetString("Res_WriteAreaFileStr3", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
