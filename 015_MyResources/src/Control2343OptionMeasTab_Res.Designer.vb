Option Strict On
Option Explicit On

Imports System

Namespace Global.Brilavel.SmartSite.LibForm.My.Resources
    
    '''<summary>
    '''  一个强类型的资源类，用于查找本地化的字符串等。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Control2343OptionMeasTab_Res
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  返回此类使用的缓存的 ResourceManager 实例。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Control2343OptionMeasTab_Res", GetType(Control2343OptionMeasTab_Res).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  重写当前线程的 CurrentUICulture 属性，对使用此强类型资源类的所有资源查找执行重写。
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
        
        Public Shared ReadOnly Property Res_ASC() As String
            Get
                Return ResourceManager.GetString("Res_ASC", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Asc1() As String
            Get
                Return ResourceManager.GetString("Res_Asc1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AscChar() As String
            Get
                Return ResourceManager.GetString("Res_AscChar", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Attention() As String
            Get
                Return ResourceManager.GetString("Res_Attention", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Binary() As String
            Get
                Return ResourceManager.GetString("Res_Binary", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_BinBig() As String
            Get
                Return ResourceManager.GetString("Res_BinBig", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_BinLittle() As String
            Get
                Return ResourceManager.GetString("Res_BinLittle", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_BitIndexError() As String
            Get
                Return ResourceManager.GetString("Res_BitIndexError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_BitPosition() As String
            Get
                Return ResourceManager.GetString("Res_BitPosition", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CheckNumError1() As String
            Get
                Return ResourceManager.GetString("Res_CheckNumError1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CheckNumError2() As String
            Get
                Return ResourceManager.GetString("Res_CheckNumError2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Clear() As String
            Get
                Return ResourceManager.GetString("Res_Clear", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ClearMsg() As String
            Get
                Return ResourceManager.GetString("Res_ClearMsg", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ClearMsg2() As String
            Get
                Return ResourceManager.GetString("Res_ClearMsg2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ComCycle() As String
            Get
                Return ResourceManager.GetString("Res_ComCycle", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CommandError1() As String
            Get
                Return ResourceManager.GetString("Res_CommandError1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CommandError2() As String
            Get
                Return ResourceManager.GetString("Res_CommandError2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Comment() As String
            Get
                Return ResourceManager.GetString("Res_Comment", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DataAdr() As String
            Get
                Return ResourceManager.GetString("Res_DataAdr", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DataType() As String
            Get
                Return ResourceManager.GetString("Res_DataType", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DataTypeError() As String
            Get
                Return ResourceManager.GetString("Res_DataTypeError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Delimiter() As String
            Get
                Return ResourceManager.GetString("Res_Delimiter", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ErrorAddress() As String
            Get
                Return ResourceManager.GetString("Res_ErrorAddress", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ErrorDataType() As String
            Get
                Return ResourceManager.GetString("Res_ErrorDataType", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Index() As String
            Get
                Return ResourceManager.GetString("Res_Index", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_IndexError1() As String
            Get
                Return ResourceManager.GetString("Res_IndexError1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_IndexError2() As String
            Get
                Return ResourceManager.GetString("Res_IndexError2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ItemPosition() As String
            Get
                Return ResourceManager.GetString("Res_ItemPosition", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MeasCommand() As String
            Get
                Return ResourceManager.GetString("Res_MeasCommand", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MeasItemSetting() As String
            Get
                Return ResourceManager.GetString("Res_MeasItemSetting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_MeasWait() As String
            Get
                Return ResourceManager.GetString("Res_MeasWait", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ModbusRTU() As String
            Get
                Return ResourceManager.GetString("Res_ModbusRTU", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_other() As String
            Get
                Return ResourceManager.GetString("Res_other", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_PauseStringError() As String
            Get
                Return ResourceManager.GetString("Res_PauseStringError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Read() As String
            Get
                Return ResourceManager.GetString("Res_Read", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ReadIndex() As String
            Get
                Return ResourceManager.GetString("Res_ReadIndex", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ReadPosition() As String
            Get
                Return ResourceManager.GetString("Res_ReadPosition", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ReceiveSttring() As String
            Get
                Return ResourceManager.GetString("Res_ReceiveSttring", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SendSetting() As String
            Get
                Return ResourceManager.GetString("Res_SendSetting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SettingError() As String
            Get
                Return ResourceManager.GetString("Res_SettingError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Settring() As String
            Get
                Return ResourceManager.GetString("Res_Settring", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_slave() As String
            Get
                Return ResourceManager.GetString("Res_slave", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Slave2() As String
            Get
                Return ResourceManager.GetString("Res_Slave2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Space() As String
            Get
                Return ResourceManager.GetString("Res_Space", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_tab() As String
            Get
                Return ResourceManager.GetString("Res_tab", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
