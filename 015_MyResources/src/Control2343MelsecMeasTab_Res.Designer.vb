Option Strict On
Option Explicit On

Imports System

Namespace Global.Brilavel.SmartSite.LibForm.My.Resources
    
    '''<summary>
    '''  一个强类型的资源类，用于查找本地化的字符串等。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Control2343MelsecMeasTab_Res
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Control2343MelsecMeasTab_Res", GetType(Control2343MelsecMeasTab_Res).Assembly)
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
        
        Public Shared ReadOnly Property Res_AgencyCode() As String
            Get
                Return ResourceManager.GetString("Res_AgencyCode", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AgencyCodeError() As String
            Get
                Return ResourceManager.GetString("Res_AgencyCodeError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Char() As String
            Get
                Return ResourceManager.GetString("Res_Char", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CharLengthError() As String
            Get
                Return ResourceManager.GetString("Res_CharLengthError", resourceCulture)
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
        
        Public Shared ReadOnly Property Res_ComCycle() As String
            Get
                Return ResourceManager.GetString("Res_ComCycle", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CommandR1() As String
            Get
                Return ResourceManager.GetString("Res_CommandR1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CommandR2() As String
            Get
                Return ResourceManager.GetString("Res_CommandR2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Comment() As String
            Get
                Return ResourceManager.GetString("Res_Comment", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DataType() As String
            Get
                Return ResourceManager.GetString("Res_DataType", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Device() As String
            Get
                Return ResourceManager.GetString("Res_Device", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DeviceCode() As String
            Get
                Return ResourceManager.GetString("Res_DeviceCode", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DeviceCodeError() As String
            Get
                Return ResourceManager.GetString("Res_DeviceCodeError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DeviceError() As String
            Get
                Return ResourceManager.GetString("Res_DeviceError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DeviceNodigit() As String
            Get
                Return ResourceManager.GetString("Res_DeviceNodigit", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_digit() As String
            Get
                Return ResourceManager.GetString("Res_digit", resourceCulture)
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
        
        Public Shared ReadOnly Property Res_LabCommandR() As String
            Get
                Return ResourceManager.GetString("Res_LabCommandR", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LabCommandW() As String
            Get
                Return ResourceManager.GetString("Res_LabCommandW", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_OverlapError() As String
            Get
                Return ResourceManager.GetString("Res_OverlapError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_PCCode() As String
            Get
                Return ResourceManager.GetString("Res_PCCode", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_PCCodeError() As String
            Get
                Return ResourceManager.GetString("Res_PCCodeError", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SettingMELSEC() As String
            Get
                Return ResourceManager.GetString("Res_SettingMELSEC", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Wait() As String
            Get
                Return ResourceManager.GetString("Res_Wait", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_WriteData() As String
            Get
                Return ResourceManager.GetString("Res_WriteData", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_WriteDataError() As String
            Get
                Return ResourceManager.GetString("Res_WriteDataError", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
