Option Strict On
Option Explicit On

Imports System

Namespace Global.Brilavel.SmartSite.LibForm.My.Resources
    
    '''<summary>
    '''  一个强类型的资源类，用于查找本地化的字符串等。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Control2343Comway_Res
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Control2343Comway_Res", GetType(Control2343Comway_Res).Assembly)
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
        
        Public Shared ReadOnly Property Res_BaudRate_1200() As String
            Get
                Return ResourceManager.GetString("Res_BaudRate_1200", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_BaudRate_19200() As String
            Get
                Return ResourceManager.GetString("Res_BaudRate_19200", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_BaudRate_2400() As String
            Get
                Return ResourceManager.GetString("Res_BaudRate_2400", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_BaudRate_38400() As String
            Get
                Return ResourceManager.GetString("Res_BaudRate_38400", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_BaudRate_4800() As String
            Get
                Return ResourceManager.GetString("Res_BaudRate_4800", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_BaudRate_57600() As String
            Get
                Return ResourceManager.GetString("Res_BaudRate_57600", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_BaudRate_9600() As String
            Get
                Return ResourceManager.GetString("Res_BaudRate_9600", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ByteTimeOut() As String
            Get
                Return ResourceManager.GetString("Res_ByteTimeOut", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CheckError() As String
            Get
                Return ResourceManager.GetString("Res_CheckError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CommBaudRate() As String
            Get
                Return ResourceManager.GetString("Res_CommBaudRate", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CommLength() As String
            Get
                Return ResourceManager.GetString("Res_CommLength", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CommParity() As String
            Get
                Return ResourceManager.GetString("Res_CommParity", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CommReceiveDelimiter() As String
            Get
                Return ResourceManager.GetString("Res_CommReceiveDelimiter", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CommSendDelimiter() As String
            Get
                Return ResourceManager.GetString("Res_CommSendDelimiter", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CommSetting() As String
            Get
                Return ResourceManager.GetString("Res_CommSetting", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CommTimeOut() As String
            Get
                Return ResourceManager.GetString("Res_CommTimeOut", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_None() As String
            Get
                Return ResourceManager.GetString("Res_None", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Parity_Even() As String
            Get
                Return ResourceManager.GetString("Res_Parity_Even", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Parity_Odd() As String
            Get
                Return ResourceManager.GetString("Res_Parity_Odd", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ReceiveDelimiter_CR() As String
            Get
                Return ResourceManager.GetString("Res_ReceiveDelimiter_CR", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ReceiveDelimiter_CRLF() As String
            Get
                Return ResourceManager.GetString("Res_ReceiveDelimiter_CRLF", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ReceiveDelimiter_LF() As String
            Get
                Return ResourceManager.GetString("Res_ReceiveDelimiter_LF", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ReceiveDelimiter_TimeOut() As String
            Get
                Return ResourceManager.GetString("Res_ReceiveDelimiter_TimeOut", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SendDelimiter_CR() As String
            Get
                Return ResourceManager.GetString("Res_SendDelimiter_CR", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SendDelimiter_CRLF() As String
            Get
                Return ResourceManager.GetString("Res_SendDelimiter_CRLF", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SendDelimiter_LF() As String
            Get
                Return ResourceManager.GetString("Res_SendDelimiter_LF", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StopBit() As String
            Get
                Return ResourceManager.GetString("Res_StopBit", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StopBit_1Bit() As String
            Get
                Return ResourceManager.GetString("Res_StopBit_1Bit", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_StopBit_2Bit() As String
            Get
                Return ResourceManager.GetString("Res_StopBit_2Bit", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
