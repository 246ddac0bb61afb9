Option Strict On
Option Explicit On

Namespace Global.SmartSiteUtility.My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class FormMail_Res
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.FormMail_Res", GetType(FormMail_Res).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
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
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_10Minute() As String
            Get
                Return ResourceManager.GetString("Res_10Minute", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_12Hour() As String
            Get
                Return ResourceManager.GetString("Res_12Hour", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_15Minute() As String
            Get
                Return ResourceManager.GetString("Res_15Minute", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_1day() As String
            Get
                Return ResourceManager.GetString("Res_1day", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_1Hour() As String
            Get
                Return ResourceManager.GetString("Res_1Hour", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_1Minute() As String
            Get
                Return ResourceManager.GetString("Res_1Minute", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_20Minute() As String
            Get
                Return ResourceManager.GetString("Res_20Minute", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_2Hour() As String
            Get
                Return ResourceManager.GetString("Res_2Hour", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_30Minute() As String
            Get
                Return ResourceManager.GetString("Res_30Minute", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_4Hour() As String
            Get
                Return ResourceManager.GetString("Res_4Hour", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_5Minute() As String
            Get
                Return ResourceManager.GetString("Res_5Minute", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_6Hour() As String
            Get
                Return ResourceManager.GetString("Res_6Hour", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_AddMailAdr() As String
            Get
                Return ResourceManager.GetString("Res_AddMailAdr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_AddMailAdrError() As String
            Get
                Return ResourceManager.GetString("Res_AddMailAdrError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_AddMemberList() As String
            Get
                Return ResourceManager.GetString("Res_AddMemberList", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_AdrDragDropError() As String
            Get
                Return ResourceManager.GetString("Res_AdrDragDropError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_AdrDragDropError1() As String
            Get
                Return ResourceManager.GetString("Res_AdrDragDropError1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_AdrDragDropError2() As String
            Get
                Return ResourceManager.GetString("Res_AdrDragDropError2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_AdrListForSendError1() As String
            Get
                Return ResourceManager.GetString("Res_AdrListForSendError1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_AdrListForSendError2() As String
            Get
                Return ResourceManager.GetString("Res_AdrListForSendError2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_AlarmKind() As String
            Get
                Return ResourceManager.GetString("Res_AlarmKind", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_AlarmNotice() As String
            Get
                Return ResourceManager.GetString("Res_AlarmNotice", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_AuthOff() As String
            Get
                Return ResourceManager.GetString("Res_AuthOff", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_AuthPopBefore() As String
            Get
                Return ResourceManager.GetString("Res_AuthPopBefore", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_AuthSetting() As String
            Get
                Return ResourceManager.GetString("Res_AuthSetting", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_AuthSmtp() As String
            Get
                Return ResourceManager.GetString("Res_AuthSmtp", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_Cancel() As String
            Get
                Return ResourceManager.GetString("Res_Cancel", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_Change() As String
            Get
                Return ResourceManager.GetString("Res_Change", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_COMM_ERROR() As String
            Get
                Return ResourceManager.GetString("Res_COMM_ERROR", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_Comment() As String
            Get
                Return ResourceManager.GetString("Res_Comment", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_ComModuleMailAddr() As String
            Get
                Return ResourceManager.GetString("Res_ComModuleMailAddr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_DafaultGateWay() As String
            Get
                Return ResourceManager.GetString("Res_DafaultGateWay", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_DataMail() As String
            Get
                Return ResourceManager.GetString("Res_DataMail", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_DataMailNote() As String
            Get
                Return ResourceManager.GetString("Res_DataMailNote", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_Delete() As String
            Get
                Return ResourceManager.GetString("Res_Delete", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_DeleteMailAdr() As String
            Get
                Return ResourceManager.GetString("Res_DeleteMailAdr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_Detail() As String
            Get
                Return ResourceManager.GetString("Res_Detail", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_DetailSet() As String
            Get
                Return ResourceManager.GetString("Res_DetailSet", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_DetailSet2() As String
            Get
                Return ResourceManager.GetString("Res_DetailSet2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_DNSAddr() As String
            Get
                Return ResourceManager.GetString("Res_DNSAddr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_DNSAddrRemark1() As String
            Get
                Return ResourceManager.GetString("Res_DNSAddrRemark1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_DNSAddrRemark2() As String
            Get
                Return ResourceManager.GetString("Res_DNSAddrRemark2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_DragDrop() As String
            Get
                Return ResourceManager.GetString("Res_DragDrop", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_DragDropFromList() As String
            Get
                Return ResourceManager.GetString("Res_DragDropFromList", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_DragDropToList() As String
            Get
                Return ResourceManager.GetString("Res_DragDropToList", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_ERR_POP_CONNECT() As String
            Get
                Return ResourceManager.GetString("Res_ERR_POP_CONNECT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_ERR_POP_IP() As String
            Get
                Return ResourceManager.GetString("Res_ERR_POP_IP", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_ERR_POP_PASSW() As String
            Get
                Return ResourceManager.GetString("Res_ERR_POP_PASSW", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_ERR_POP_QUIT() As String
            Get
                Return ResourceManager.GetString("Res_ERR_POP_QUIT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_ERR_POP_SEND() As String
            Get
                Return ResourceManager.GetString("Res_ERR_POP_SEND", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_ERR_POP_SOCKET() As String
            Get
                Return ResourceManager.GetString("Res_ERR_POP_SOCKET", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_ERR_POP_TMOUT() As String
            Get
                Return ResourceManager.GetString("Res_ERR_POP_TMOUT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_ERR_POP_USER() As String
            Get
                Return ResourceManager.GetString("Res_ERR_POP_USER", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_ERR_SMTP_CONNECT() As String
            Get
                Return ResourceManager.GetString("Res_ERR_SMTP_CONNECT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_ERR_SMTP_DATA() As String
            Get
                Return ResourceManager.GetString("Res_ERR_SMTP_DATA", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_ERR_SMTP_HELO() As String
            Get
                Return ResourceManager.GetString("Res_ERR_SMTP_HELO", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_ERR_SMTP_IP() As String
            Get
                Return ResourceManager.GetString("Res_ERR_SMTP_IP", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_ERR_SMTP_MAIL() As String
            Get
                Return ResourceManager.GetString("Res_ERR_SMTP_MAIL", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_ERR_SMTP_QUIT() As String
            Get
                Return ResourceManager.GetString("Res_ERR_SMTP_QUIT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_ERR_SMTP_RCPTTO() As String
            Get
                Return ResourceManager.GetString("Res_ERR_SMTP_RCPTTO", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_ERR_SMTP_SEND() As String
            Get
                Return ResourceManager.GetString("Res_ERR_SMTP_SEND", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_ERR_SMTP_SOCKET() As String
            Get
                Return ResourceManager.GetString("Res_ERR_SMTP_SOCKET", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_ERR_SMTP_TMOUT() As String
            Get
                Return ResourceManager.GetString("Res_ERR_SMTP_TMOUT", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_GateWayDNSSet() As String
            Get
                Return ResourceManager.GetString("Res_GateWayDNSSet", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_ID() As String
            Get
                Return ResourceManager.GetString("Res_ID", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_InputMailAdr() As String
            Get
                Return ResourceManager.GetString("Res_InputMailAdr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_InputRshComMsg1() As String
            Get
                Return ResourceManager.GetString("Res_InputRshComMsg1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_InputRshComMsg2() As String
            Get
                Return ResourceManager.GetString("Res_InputRshComMsg2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_Light() As String
            Get
                Return ResourceManager.GetString("Res_Light", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_LightIpAddress() As String
            Get
                Return ResourceManager.GetString("Res_LightIpAddress", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_MailAddr() As String
            Get
                Return ResourceManager.GetString("Res_MailAddr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_MailAdrList() As String
            Get
                Return ResourceManager.GetString("Res_MailAdrList", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_MailBasicSet() As String
            Get
                Return ResourceManager.GetString("Res_MailBasicSet", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_MailComment() As String
            Get
                Return ResourceManager.GetString("Res_MailComment", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_MailStandardError1() As String
            Get
                Return ResourceManager.GetString("Res_MailStandardError1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_MailStandardError10() As String
            Get
                Return ResourceManager.GetString("Res_MailStandardError10", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_MailStandardError2() As String
            Get
                Return ResourceManager.GetString("Res_MailStandardError2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_MailStandardError3() As String
            Get
                Return ResourceManager.GetString("Res_MailStandardError3", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_MailStandardError4() As String
            Get
                Return ResourceManager.GetString("Res_MailStandardError4", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_MailStandardError5() As String
            Get
                Return ResourceManager.GetString("Res_MailStandardError5", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_MailStandardError6() As String
            Get
                Return ResourceManager.GetString("Res_MailStandardError6", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_MailStandardError7() As String
            Get
                Return ResourceManager.GetString("Res_MailStandardError7", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_MailStandardError8() As String
            Get
                Return ResourceManager.GetString("Res_MailStandardError8", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_MailStandardError9() As String
            Get
                Return ResourceManager.GetString("Res_MailStandardError9", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_MailSVName() As String
            Get
                Return ResourceManager.GetString("Res_MailSVName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_MailTest1() As String
            Get
                Return ResourceManager.GetString("Res_MailTest1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_MailTest2() As String
            Get
                Return ResourceManager.GetString("Res_MailTest2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_MailTest3() As String
            Get
                Return ResourceManager.GetString("Res_MailTest3", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_MailTestAdrMsg() As String
            Get
                Return ResourceManager.GetString("Res_MailTestAdrMsg", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_MailTestAdrTitle() As String
            Get
                Return ResourceManager.GetString("Res_MailTestAdrTitle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_MailTestError() As String
            Get
                Return ResourceManager.GetString("Res_MailTestError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_MailTitle() As String
            Get
                Return ResourceManager.GetString("Res_MailTitle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_MeasItem() As String
            Get
                Return ResourceManager.GetString("Res_MeasItem", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_Member() As String
            Get
                Return ResourceManager.GetString("Res_Member", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_MemberError1() As String
            Get
                Return ResourceManager.GetString("Res_MemberError1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_MemberError2() As String
            Get
                Return ResourceManager.GetString("Res_MemberError2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_Message1() As String
            Get
                Return ResourceManager.GetString("Res_Message1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_Message2() As String
            Get
                Return ResourceManager.GetString("Res_Message2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_ModChangeMailAddr() As String
            Get
                Return ResourceManager.GetString("Res_ModChangeMailAddr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_Module() As String
            Get
                Return ResourceManager.GetString("Res_Module", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_Occur() As String
            Get
                Return ResourceManager.GetString("Res_Occur", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_OffSet() As String
            Get
                Return ResourceManager.GetString("Res_OffSet", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_Ok() As String
            Get
                Return ResourceManager.GetString("Res_Ok", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_Password() As String
            Get
                Return ResourceManager.GetString("Res_Password", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_Pop() As String
            Get
                Return ResourceManager.GetString("Res_Pop", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_POPBeforeSMTP() As String
            Get
                Return ResourceManager.GetString("Res_POPBeforeSMTP", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_PopPortNo() As String
            Get
                Return ResourceManager.GetString("Res_PopPortNo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_PopServerNote() As String
            Get
                Return ResourceManager.GetString("Res_PopServerNote", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_Recovery() As String
            Get
                Return ResourceManager.GetString("Res_Recovery", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_RshOccur() As String
            Get
                Return ResourceManager.GetString("Res_RshOccur", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_RshRecovery() As String
            Get
                Return ResourceManager.GetString("Res_RshRecovery", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_SendCycle() As String
            Get
                Return ResourceManager.GetString("Res_SendCycle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_SendMailAdr() As String
            Get
                Return ResourceManager.GetString("Res_SendMailAdr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_SendSetting() As String
            Get
                Return ResourceManager.GetString("Res_SendSetting", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_SERVER_ACCESS_OK() As String
            Get
                Return ResourceManager.GetString("Res_SERVER_ACCESS_OK", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_SMTP() As String
            Get
                Return ResourceManager.GetString("Res_SMTP", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_SmtpPortNo() As String
            Get
                Return ResourceManager.GetString("Res_SmtpPortNo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_SMTPSV() As String
            Get
                Return ResourceManager.GetString("Res_SMTPSV", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_Test() As String
            Get
                Return ResourceManager.GetString("Res_Test", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_Title() As String
            Get
                Return ResourceManager.GetString("Res_Title", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_TriggerOccur2321() As String
            Get
                Return ResourceManager.GetString("Res_TriggerOccur2321", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_UserName() As String
            Get
                Return ResourceManager.GetString("Res_UserName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_VerUpError() As String
            Get
                Return ResourceManager.GetString("Res_VerUpError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_VerUpMsg1() As String
            Get
                Return ResourceManager.GetString("Res_VerUpMsg1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_VerUpMsg2() As String
            Get
                Return ResourceManager.GetString("Res_VerUpMsg2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_VerUpMsg3() As String
            Get
                Return ResourceManager.GetString("Res_VerUpMsg3", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_VerUpMsg4() As String
            Get
                Return ResourceManager.GetString("Res_VerUpMsg4", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_VerUpMsg5() As String
            Get
                Return ResourceManager.GetString("Res_VerUpMsg5", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_VerUpMsg6() As String
            Get
                Return ResourceManager.GetString("Res_VerUpMsg6", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_VerUpMsg7() As String
            Get
                Return ResourceManager.GetString("Res_VerUpMsg7", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_VerUpSuccess1() As String
            Get
                Return ResourceManager.GetString("Res_VerUpSuccess1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_VerUpSuccess2() As String
            Get
                Return ResourceManager.GetString("Res_VerUpSuccess2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_VerUpSuccess3() As String
            Get
                Return ResourceManager.GetString("Res_VerUpSuccess3", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_VerUpSuccess4() As String
            Get
                Return ResourceManager.GetString("Res_VerUpSuccess4", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_VerUpWait() As String
            Get
                Return ResourceManager.GetString("Res_VerUpWait", resourceCulture)
            End Get
        End Property
    End Class
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class FormMapMsg_Res
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SmartSiteUtility.FormMapMsg_Res", GetType(FormMapMsg_Res).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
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
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_Close() As String
            Get
                Return ResourceManager.GetString("Res_Close", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_DispSetDialog() As String
            Get
                Return ResourceManager.GetString("Res_DispSetDialog", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_Error() As String
            Get
                Return ResourceManager.GetString("Res_Error", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_Module() As String
            Get
                Return ResourceManager.GetString("Res_Module", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  定数文字列を検索します。
        '''</summary>
        Public Shared ReadOnly Property Res_Title() As String
            Get
                Return ResourceManager.GetString("Res_Title", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
