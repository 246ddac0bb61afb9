Option Strict On
Option Explicit On

Imports System

Namespace Global.Brilavel.SmartSite.LibForm.My.Resources
    
    '''<summary>
    '''  用於查詢當地語系化之類的強型別資源類別
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Public Class Control2321TriggerTab_Res
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  傳回這個類別使用的快取的 ResourceManager 執行個體。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Control2321TriggerTab_Res", GetType(Control2321TriggerTab_Res).Assembly)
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
        
        Public Shared ReadOnly Property Rec_TriggerOut() As String
            Get
                Return ResourceManager.GetString("Rec_TriggerOut", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Analog() As String
            Get
                Return ResourceManager.GetString("Res_Analog", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Calc() As String
            Get
                Return ResourceManager.GetString("Res_Calc", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CheckStartAnalogEx() As String
            Get
                Return ResourceManager.GetString("Res_CheckStartAnalogEx", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CheckStartSync1() As String
            Get
                Return ResourceManager.GetString("Res_CheckStartSync1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CheckStartSync2() As String
            Get
                Return ResourceManager.GetString("Res_CheckStartSync2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DecimalRange() As String
            Get
                Return ResourceManager.GetString("Res_DecimalRange", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DecimalRangeFromTo() As String
            Get
                Return ResourceManager.GetString("Res_DecimalRangeFromTo", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DisabledText() As String
            Get
                Return ResourceManager.GetString("Res_DisabledText", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Ext() As String
            Get
                Return ResourceManager.GetString("Res_Ext", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_GroupOther() As String
            Get
                Return ResourceManager.GetString("Res_GroupOther", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_GroupStart() As String
            Get
                Return ResourceManager.GetString("Res_GroupStart", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_GroupStop() As String
            Get
                Return ResourceManager.GetString("Res_GroupStop", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Hour() As String
            Get
                Return ResourceManager.GetString("Res_Hour", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_NotOut() As String
            Get
                Return ResourceManager.GetString("Res_NotOut", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_NotSave() As String
            Get
                Return ResourceManager.GetString("Res_NotSave", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Out() As String
            Get
                Return ResourceManager.GetString("Res_Out", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OutAll() As String
            Get
                Return ResourceManager.GetString("Res_OutAll", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OutNg() As String
            Get
                Return ResourceManager.GetString("Res_OutNg", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OutOk() As String
            Get
                Return ResourceManager.GetString("Res_OutOk", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ReduceWave() As String
            Get
                Return ResourceManager.GetString("Res_ReduceWave", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ReduceWave_Save() As String
            Get
                Return ResourceManager.GetString("Res_ReduceWave_Save", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Save() As String
            Get
                Return ResourceManager.GetString("Res_Save", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SaveAll() As String
            Get
                Return ResourceManager.GetString("Res_SaveAll", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SaveNg() As String
            Get
                Return ResourceManager.GetString("Res_SaveNg", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SaveOk() As String
            Get
                Return ResourceManager.GetString("Res_SaveOk", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Sec() As String
            Get
                Return ResourceManager.GetString("Res_Sec", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Sync() As String
            Get
                Return ResourceManager.GetString("Res_Sync", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Timer() As String
            Get
                Return ResourceManager.GetString("Res_Timer", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Trigger() As String
            Get
                Return ResourceManager.GetString("Res_Trigger", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_TriggerFilterData() As String
            Get
                Return ResourceManager.GetString("Res_TriggerFilterData", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_TriggerMultiplication1() As String
            Get
                Return ResourceManager.GetString("Res_TriggerMultiplication1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_TriggerMultiplication2() As String
            Get
                Return ResourceManager.GetString("Res_TriggerMultiplication2", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
