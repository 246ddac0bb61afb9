Namespace Global.Brilavel.SmartSite.LibForm.My.Resources
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Public Class Form235x_Res
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.Form235x_Res", GetType(Form235x_Res).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Public Shared ReadOnly Property Res_2354Record() As String
            Get
                Return ResourceManager.GetString("Res_2354Record", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_A() As String
            Get
                Return ResourceManager.GetString("Res_A", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_AB() As String
            Get
                Return ResourceManager.GetString("Res_AB", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ActiveMode() As String
            Get
                Return ResourceManager.GetString("Res_ActiveMode", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Advanced() As String
            Get
                Return ResourceManager.GetString("Res_Advanced", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Antenna() As String
            Get
                Return ResourceManager.GetString("Res_Antenna", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Band() As String
            Get
                Return ResourceManager.GetString("Res_Band", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_BandItem() As String
            Get
                Return ResourceManager.GetString("Res_BandItem", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Basic() As String
            Get
                Return ResourceManager.GetString("Res_Basic", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ButtonFTPTest() As String
            Get
                Return ResourceManager.GetString("Res_ButtonFTPTest", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CH() As String
            Get
                Return ResourceManager.GetString("Res_CH", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ChangeTD() As String
            Get
                Return ResourceManager.GetString("Res_ChangeTD", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CheckPing() As String
            Get
                Return ResourceManager.GetString("Res_CheckPing", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ComIDError1() As String
            Get
                Return ResourceManager.GetString("Res_ComIDError1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ComIDError2() As String
            Get
                Return ResourceManager.GetString("Res_ComIDError2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ComPort() As String
            Get
                Return ResourceManager.GetString("Res_ComPort", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ComRetry() As String
            Get
                Return ResourceManager.GetString("Res_ComRetry", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_CorrectTime() As String
            Get
                Return ResourceManager.GetString("Res_CorrectTime", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_DNS() As String
            Get
                Return ResourceManager.GetString("Res_DNS", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ErrorDNS() As String
            Get
                Return ResourceManager.GetString("Res_ErrorDNS", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ErrorPassword() As String
            Get
                Return ResourceManager.GetString("Res_ErrorPassword", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ErrorServerName() As String
            Get
                Return ResourceManager.GetString("Res_ErrorServerName", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ErrorUserName() As String
            Get
                Return ResourceManager.GetString("Res_ErrorUserName", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FormTitle() As String
            Get
                Return ResourceManager.GetString("Res_FormTitle", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Ftp() As String
            Get
                Return ResourceManager.GetString("Res_Ftp", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FtpClient() As String
            Get
                Return ResourceManager.GetString("Res_FtpClient", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FtpPort() As String
            Get
                Return ResourceManager.GetString("Res_FtpPort", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FtpServer() As String
            Get
                Return ResourceManager.GetString("Res_FtpServer", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FTPTestInfo1() As String
            Get
                Return ResourceManager.GetString("Res_FTPTestInfo1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FTPTestInfo2() As String
            Get
                Return ResourceManager.GetString("Res_FTPTestInfo2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_FTPTestInfo3() As String
            Get
                Return ResourceManager.GetString("Res_FTPTestInfo3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Gateway() As String
            Get
                Return ResourceManager.GetString("Res_Gateway", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_IDCode() As String
            Get
                Return ResourceManager.GetString("Res_IDCode", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_IpAddress() As String
            Get
                Return ResourceManager.GetString("Res_IpAddress", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_IpAddress1() As String
            Get
                Return ResourceManager.GetString("Res_IpAddress1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_IpAddressOrName() As String
            Get
                Return ResourceManager.GetString("Res_IpAddressOrName", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_IpAddressWAN1() As String
            Get
                Return ResourceManager.GetString("Res_IpAddressWAN1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_IpAddressWAN2() As String
            Get
                Return ResourceManager.GetString("Res_IpAddressWAN2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LAN() As String
            Get
                Return ResourceManager.GetString("Res_LAN", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LanPort() As String
            Get
                Return ResourceManager.GetString("Res_LanPort", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LanRetry() As String
            Get
                Return ResourceManager.GetString("Res_LanRetry", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_LanTimeout() As String
            Get
                Return ResourceManager.GetString("Res_LanTimeout", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Musen() As String
            Get
                Return ResourceManager.GetString("Res_Musen", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_NtpServer() As String
            Get
                Return ResourceManager.GetString("Res_NtpServer", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_PassiveMode() As String
            Get
                Return ResourceManager.GetString("Res_PassiveMode", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Password() As String
            Get
                Return ResourceManager.GetString("Res_Password", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Ping() As String
            Get
                Return ResourceManager.GetString("Res_Ping", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_PingInterval() As String
            Get
                Return ResourceManager.GetString("Res_PingInterval", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_PortNo() As String
            Get
                Return ResourceManager.GetString("Res_PortNo", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_RS() As String
            Get
                Return ResourceManager.GetString("Res_RS", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Send() As String
            Get
                Return ResourceManager.GetString("Res_Send", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ServerPath() As String
            Get
                Return ResourceManager.GetString("Res_ServerPath", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ServerPathStringError1() As String
            Get
                Return ResourceManager.GetString("Res_ServerPathStringError1", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ServerPathStringError2() As String
            Get
                Return ResourceManager.GetString("Res_ServerPathStringError2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ServerPathStringError3() As String
            Get
                Return ResourceManager.GetString("Res_ServerPathStringError3", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_ServerPathStringError4() As String
            Get
                Return ResourceManager.GetString("Res_ServerPathStringError4", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_SntpClient() As String
            Get
                Return ResourceManager.GetString("Res_SntpClient", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Std123() As String
            Get
                Return ResourceManager.GetString("Res_Std123", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Std21() As String
            Get
                Return ResourceManager.GetString("Res_Std21", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Subnet() As String
            Get
                Return ResourceManager.GetString("Res_Subnet", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_TimeDifference() As String
            Get
                Return ResourceManager.GetString("Res_TimeDifference", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_TransferInterval() As String
            Get
                Return ResourceManager.GetString("Res_TransferInterval", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_TransferTime() As String
            Get
                Return ResourceManager.GetString("Res_TransferTime", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Use() As String
            Get
                Return ResourceManager.GetString("Res_Use", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_UserName() As String
            Get
                Return ResourceManager.GetString("Res_UserName", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_UtcLag() As String
            Get
                Return ResourceManager.GetString("Res_UtcLag", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_UtcLead() As String
            Get
                Return ResourceManager.GetString("Res_UtcLead", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Version() As String
            Get
                Return ResourceManager.GetString("Res_Version", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_Version2() As String
            Get
                Return ResourceManager.GetString("Res_Version2", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_WAN() As String
            Get
                Return ResourceManager.GetString("Res_WAN", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Res_WanPort() As String
            Get
                Return ResourceManager.GetString("Res_WanPort", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
