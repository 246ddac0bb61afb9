Imports Brilavel.SmartSite.MainObject

' The tests (tests/SmartSiteUtility.Tests) start the program's parts as SysMain does.
<Assembly: Runtime.CompilerServices.InternalsVisibleTo("SmartSiteUtility.Tests")>

''' <summary>
''' Module type numbers under the names SysMain's creators use (the MODULE_ constants of SysDefine).
''' 2300 to 2304 stand for the five 230x types MODULE_2301 to MODULE_2305.
''' </summary>
Friend Enum enumMODULE As Integer
    CLASS_2300 = MODULE_2305
    CLASS_2301 = MODULE_2301
    CLASS_2302 = MODULE_2302
    CLASS_2303 = MODULE_2303
    CLASS_2304 = MODULE_2304
    Class_2306 = MODULE_2306
    CLASS_2321 = MODULE_2321
    CLASS_2331 = MODULE_2331
    CLASS_2332 = MODULE_2332
    CLASS_2341 = MODULE_2341
    CLASS_2342 = MODULE_2342
    CLASS_2343 = MODULE_2343
    CLASS_2351 = MODULE_2351
    CLASS_2352 = MODULE_2352
    CLASS_2353 = MODULE_2353
    CLASS_2354 = MODULE_2354
    CLASS_SSU_HUB = MODULE_HUB
    CLASS_SSU_GENERIC = MODULE_2351LAN
    CLASS_SSU_VIRTUAL_CALC_MODULE = MODULE_CALC
End Enum

Namespace Global.Brilavel.SmartSite.MainObject
    ''' <summary>Error numbers a module answers to the mail server access test (FormMail.ThreadMailTest).</summary>
    Public Enum IDs As Integer
        ERR_POP_SOCKET = 1
        ERR_POP_IP
        ERR_POP_CONNECT
        ERR_POP_TMOUT
        ERR_POP_SEND
        ERR_POP_USER
        ERR_POP_PASSW
        ERR_POP_QUIT
        ERR_SMTP_SOCKET
        ERR_SMTP_IP
        ERR_SMTP_CONNECT
        ERR_SMTP_TMOUT
        ERR_SMTP_SEND
        ERR_SMTP_HELO
        ERR_SMTP_MAIL
        ERR_SMTP_RCPTTO
        ERR_SMTP_DATA
        ERR_SMTP_QUIT
    End Enum
End Namespace

Friend Module ModuleProcess
    ''' <summary>
    ''' 2重起動チェック用: プロセスがこのプログラムか。Mono では全プログラムのプロセス名が "mono" なので、
    ''' コマンドライン(/proc/[pid]/cmdline)にこの exe の名前があるものだけを数える(/proc の無い環境は名前だけで判断)
    ''' </summary>
    Friend Function IsThisProgram(ByVal p As System.Diagnostics.Process) As Boolean
        Dim CmdLine As String = "/proc/" & p.Id & "/cmdline"
        If Not IO.File.Exists(CmdLine) Then Return True
        Try
            Return IO.File.ReadAllText(CmdLine).Contains(IO.Path.GetFileName(Application.ExecutablePath))
        Catch ex As Exception
            Return False
        End Try
    End Function
End Module
