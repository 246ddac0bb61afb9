Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.Lib.ModuleString
Imports Brilavel.SmartSite.Lib.ModuleValue
Imports Brilavel.SmartSite.Lib.ModuleSystem
Imports System.IO
Imports System.Windows.Forms
''' <summary>
''' ログファイルクラス
''' </summary>
''' <remarks></remarks>
Public Class ClassLogEx

#Region "変数"
#End Region

#Region "メソッド"
    ''' <summary>
    ''' ログを書く.実際は書かず、ログファイルに格納し、保管庫に追加する。
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub LogStart()
        ' Loads today's file into memory. When ObjectDeserialize gives back nothing usable as a
        ' list, the log starts empty.
        LogList = TryCast(ObjectDeserialize(GetFileName(Now.Date), GetType(List(Of ClassLogData)), 3), List(Of ClassLogData))
        If LogList Is Nothing Then LogList = New List(Of ClassLogData)
        ' LogDate records which day LogList belongs to. OutLog needs both LogList and LogDate, so
        ' LogStart must run before any record is written.
        LogDate = DateMask(Now.Date)

        OutLog(ClassLogData.Create(KindItem.KickOver, ModuleLogEx.Res_SFTStart))
    End Sub
    Public Shared Sub LogEnd()
        ' Resetting this to Date.MinValue makes the time check in OutLog pass, so the stop record
        ' is written to disk at once.
        LastFileWriteDate = Date.MinValue
        Dim l As ClassLogData = ClassLogData.Create(KindItem.KickOver, ModuleLogEx.Res_SFTStop)
        ' The stop record carries a blank user in User mode, whoever is logged in.
        l.LoginUser = String.Empty
        l.LoginMode = ClassLoginUser.EnumLoginMode.User

        OutLog(l)
    End Sub

    ''' <summary>
    ''' Holds every record of the current day in memory; each save rewrites the day's whole file
    ''' from this list.
    ''' </summary>
    Private Shared LogList As List(Of ClassLogData)
    ''' <summary>
    ''' OutLog skips the file write when the day-truncated current time is less than RefreshSecond
    ''' seconds after this value.
    ''' </summary>
    Private Shared LastFileWriteDate As Date
    Private Shared LogDate As Date

    ''' <summary>
    ''' Serializes access to LogList and LogDate between OutLog and GetLogData.
    ''' </summary>
    Private Shared SyncObj As New Object
    Public Const RefreshSecond As Integer = 5
    ''' <summary>
    ''' Appends one record and saves the day's whole list. When the day has changed, the previous
    ''' day's list is first written to its own file and cleared.
    ''' </summary>
    Public Shared Sub OutLog(ByVal l As ClassLogData)
        SyncLock SyncObj
            Dim tmpDate As Date = DateMask(Now)
            '日付変わり
            If tmpDate <> LogDate AndAlso LogList.Count > 0 Then
                ObjectSerialize(GetFileName(LogDate), LogList, False)
                LogList.Clear()
                LogDate = tmpDate
            End If
            LogList.Add(l)
            ' tmpDate is truncated to midnight, so the difference is measured from that day's
            ' start, not from the current time.
            If (tmpDate - LastFileWriteDate).TotalSeconds < RefreshSecond Then Exit Sub

            ' The write runs inside the lock, so it cannot interleave with GetLogData copying
            ' LogList.
            ObjectSerialize(GetFileName(tmpDate), LogList, False)
        End SyncLock
    End Sub
    Private Shared Function GetFileName(ByVal d As Date) As String
        ' A day maps to StartupPath\LogXml\YYYYMM\DD.xml. GetLogData relies on exactly this
        ' layout.
        Return Path.Combine(Application.StartupPath(), "LogXml\" & d.ToString("yyyyMM") & "\" & d.ToString("dd") & ".xml")
    End Function
    Private Shared Function DateMask(ByVal d As Date) As Date
        ' Drops the time part so values compare by calendar day only.
        Return d.Date
    End Function

    ''' <summary>
    ''' Returns records whose Time lies between the two bounds, both inclusive. The bounds are
    ''' swapped when given in reverse order.
    ''' </summary>
    Public Shared Function GetLogData(ByVal FromDate As Date, ByVal ToDate As Date) As List(Of ClassLogData)
        If FromDate > ToDate Then
            Dim tmp As Date = FromDate
            FromDate = ToDate
            ToDate = tmp
        End If
        Dim result As New List(Of ClassLogData)
        Dim d() As String = Directory.GetDirectories(Path.Combine(Application.StartupPath(), "LogXml"))
        If d Is Nothing OrElse d.Length = 0 Then Return result

        Dim files() As String
        Dim f As String
        Dim y As Date
        Dim DirV As Integer
        Dim Ym As Integer
        Dim D1 As Integer
        Dim v As Date
        Dim List As List(Of ClassLogData)
        Dim FileV As Integer
        For Each p As String In d
            f = Path.GetFileNameWithoutExtension(p)
            ' Folder names must be six digits: DirV \ 100 is the year and DirV Mod 100 is the
            ' month. For example, 123412 gives year 1234 and month 12.
            If Not f Like "######" Then Continue For
            DirV = CInt(f)
            If DirV <= 100 Then Continue For
            Ym = CInt(DirV \ 100)
            D1 = CInt(DirV Mod 100)
            ' Folders with a month of 0 or above 12 are ignored.
            If D1 <= 0 OrElse D1 > 12 Then Continue For

            files = Directory.GetFiles(p, "*.xml")
            If files Is Nothing OrElse files.Length = 0 Then Continue For

            For Each s As String In files
                f = Path.GetFileNameWithoutExtension(s)
                ' File names must be two digits between 01 and 31; anything else is skipped.
                If Not f Like "##" Then Continue For
                FileV = CInt(f)
                If FileV <= 0 OrElse FileV > 31 Then Continue For
                v = New Date(Ym, D1, FileV)

                ' Each file is first matched by day, so files outside the range are never read.
                If v < DateMask(FromDate) OrElse DateMask(ToDate) < v Then Continue For

                List = Nothing
                SyncLock SyncObj
                    '現状書き込みファイルと比較
                    If v = LogDate Then
                        List = New List(Of ClassLogData)
                        For Each l In LogList
                            List.Add(l.Clone())
                        Next l
                    End If
                End SyncLock
                If List Is Nothing Then
                    ' Files that cannot be read as a list are skipped, not treated as errors.
                    List = TryCast(ObjectDeserialize(s, GetType(List(Of ClassLogData)), 3), List(Of ClassLogData))
                    If List Is Nothing Then Continue For
                End If

                '時間でもう一度選択
                For Each l In List
                    ' The second filter compares each record's full time of day against the
                    ' original, untruncated bounds.
                    y = ToYMDHMS(l.Time)
                    If FromDate <= y AndAlso y <= ToDate Then result.Add(l)
                Next l
            Next s
        Next p
        Return result
    End Function
#End Region


End Class
''' <summary>
''' ログメッセージ
''' </summary>
''' <remarks></remarks>
Public Module ModuleLogEx

    ''' <summary>
    ''' Display texts used as log content and as category labels.
    ''' </summary>
    Public Res_SFTStartStop As String = "ソフト起動/終了"
    Public Res_SFTStart As String = "ソフト起動"
    Public Res_SFTStop As String = "ソフト終了"
    Public Res_LoginLogout As String = "ログイン/ログアウト"
    Public Res_SFTLogin As String = "ログイン"
    Public Res_SFTLogoff As String = "ログアウト"
    Public Res_LoginOK As String = "ログインOK"
    Public Res_LoginNG As String = "ログインNG"
    Public Res_LoginUserEntry As String = "ユーザー登録/削除"
    Public Res_LoginUserNG As String = "ユーザー名NG"
    Public Res_LoginPasswordNG As String = "パスワードNG"
    Public Res_LogModuleList As String = "モジュールリスト"
    Public Res_LogModuleListLoad As String = "ロード"
    Public Res_LogDL As String = "設定送信"
    Public Res_LogDLSettingWindow As String = "設定画面"
    Public Res_LogRecStartStop As String = "記録"
    Public Res_LogRecStart As String = "記録開始"
    Public Res_LogRecStop As String = "記録停止"
    Public Res_LogRecExMode As String = "拡張モード"
    Public Res_LogRecStopByUser As String = "ユーザ操作による"
    Public Res_LogRecStopByModule As String = "全モジュール停止による"
    Public Res_LogComCheck As String = "通信確認"
    Public Res_LogComCheckOK As String = "通信確認OK"
    Public Res_LogComCheckNG As String = "通信確認NG"
    Public Res_LogComCheckDelete As String = "削除"
    Public Res_LogComCheckAdd As String = "追加"
    Public Res_LogCollect As String = "記録データ収集"
    Public Res_LogAutoCollect As String = "定期収集"
    Public Res_LogManuCollect As String = "手動収集"
    Public Res_LogAdjustTime As String = "時刻補正"
    Public Res_LogMoniStartStop As String = "モニター開始/終了"
    Public Res_LogMoniStart As String = "モニター開始"
    Public Res_LogMoniStop As String = "モニター終了"
    Public Res_LogLayoutSave As String = "レイアウト保存"
    Public Res_LogVerUp As String = "バージョンアップ"
    Public Res_LogVerUpNG As String = "バージョンアップNG"
    Public Res_LogVerUpOK As String = "バージョンアップOK"
    Public Res_LogResult As String = "結果"
    Public Res_LogStrOK As String = "OK"
    Public Res_LogStrNG As String = "NG"

    ''' <summary>
    ''' strKind indexes this array with the KindItem's integer value, so the position of each entry
    ''' decides which kind it labels.
    ''' </summary>
    Public StrKindItem() As String = New String() _
        {ModuleLogEx.Res_SFTStartStop, _
         ModuleLogEx.Res_LoginUserEntry, _
         ModuleLogEx.Res_LoginLogout, _
         ModuleLogEx.Res_LogModuleList, _
         ModuleLogEx.Res_LogDL, _
         ModuleLogEx.Res_LogComCheck, _
         ModuleLogEx.Res_LogMoniStartStop, _
         ModuleLogEx.Res_LogRecStartStop, _
         ModuleLogEx.Res_LogCollect, _
         ModuleLogEx.Res_LogAdjustTime, _
         ModuleLogEx.Res_LogVerUp}

End Module
''' <summary>
''' ログデータ
''' </summary>
''' <remarks></remarks>
<Serializable()> _
Public Class ClassLogData

#Region "変数"
    ''' <summary>
    ''' The fields are public so the serializer can save them. The two enum values are stored as
    ''' Integer and exposed through typed properties.
    ''' </summary>
    Public Time As Date
    Public LoginUser As String = ""
    Public LoginModeForSave As Integer
    Public KindForSave As Integer
    Public ComID As Integer
    Public ModuleID As Integer
    Public Content As String
    Public ContentDetail As String = ""
    Public Result As String
    Public NGReason As String

    ''' <summary>
    ''' Built once for the class: the date pattern from getDateFormat followed by " HH:mm:ss", used
    ''' by strTime.
    ''' </summary>
    Private Shared Format As String = String.Concat(ModuleString.getDateFormat(True, True, True, True, "-", False), " HH:mm:ss")
#End Region

    Public Function Clone() As ClassLogData
        ' Deep copy through serialization, so lists returned by GetLogData share no objects with
        ' LogList.
        Return DirectCast(CloneSerializableObject(Me), ClassLogData)
    End Function
#Region "コンストラクタ"
    Public Sub New()

    End Sub
#End Region

#Region "ファクトリー関数"
    ''' <summary>
    ''' Stamps the current time and a copy of the logged-in user. A communication module fills only
    ''' ComID with its ID; a measurement module fills its ComID and its own ID as ModuleID;
    ''' otherwise both stay 0.
    ''' </summary>
    Public Shared Function Create(ByVal LogKind As KindItem, ByVal sContent As String, Optional ByVal sContentDetail As String = "", Optional ByVal ModObj As SysDefine.IModule = Nothing, Optional ByVal sResult As String = "", Optional ByVal sNGReason As String = "") As ClassLogData
        Dim l As New ClassLogData
        Dim u As ClassLoginUser = ClassLoginUser.CurrentLoginUser
        With l
            .Time = Now
            .LoginUser = u.User
            .LoginModeForSave = u.Mode
            .KindForSave = CInt(LogKind)
            If TypeOf ModObj Is ClassComModule Then
                .ComID = ModObj.ID
            ElseIf TypeOf ModObj Is ClassMeasModule Then
                .ComID = DirectCast(ModObj, ClassMeasModule).ComID
                .ModuleID = ModObj.ID
            End If
            .Content = sContent
            .ContentDetail = sContentDetail
            .Result = sResult
            .NGReason = sNGReason
        End With
        Return l
    End Function
    ''' <summary>
    ''' Same as the other factory, but the caller gives the IDs directly.
    ''' </summary>
    Public Shared Function Create(ByVal LogKind As KindItem, ByVal sContent As String, ByVal ComID As Integer, ByVal ModuleID As Integer, Optional ByVal sContentDetail As String = "", Optional ByVal sResult As String = "", Optional ByVal sNGReason As String = "") As ClassLogData
        Dim l As New ClassLogData
        Dim u As ClassLoginUser = ClassLoginUser.CurrentLoginUser
        With l
            .Time = Now
            .LoginUser = u.User
            .LoginModeForSave = u.Mode
            .KindForSave = CInt(LogKind)

            .ComID = ComID
            .ModuleID = ModuleID

            .Content = sContent
            .ContentDetail = sContentDetail
            .Result = sResult
            .NGReason = sNGReason
        End With
        Return l
    End Function
#End Region

#Region "プロパティ"
    Public Property LoginMode() As ClassLoginUser.EnumLoginMode
        Get
            Return DirectCast(LoginModeForSave, ClassLoginUser.EnumLoginMode)
        End Get
        Set(ByVal value As ClassLoginUser.EnumLoginMode)
            LoginModeForSave = value
        End Set
    End Property
    Public ReadOnly Property Kind() As KindItem
        Get
            Return DirectCast(KindForSave, KindItem)
        End Get
    End Property
#End Region

    '一覧表表示用
    Public ReadOnly Property strTime() As String
        Get
            Return Me.Time.ToString(ClassLogData.Format)
        End Get
    End Property
    Public ReadOnly Property strLogInUser() As String
        Get
            Return LoginUser
        End Get
    End Property
    Public ReadOnly Property strKind() As String
        Get
            Return StrKindItem(CInt(Kind))
        End Get
    End Property
    Public ReadOnly Property strComID() As String
        Get
            ' 0 means no ID and shows as blank; 5 shows as "05".
            If ComID = 0 Then Return ""
            Return ComID.ToString("00")
        End Get
    End Property
    Public ReadOnly Property strModule() As String
        Get
            If ModuleID = 0 Then Return ""
            Return ModuleID.ToString("00")
        End Get
    End Property
    Public ReadOnly Property strContent() As String
        Get
            Return Content
        End Get
    End Property
    Public ReadOnly Property strContentDetail() As String
        Get
            Return ContentDetail
        End Get
    End Property
    Public ReadOnly Property strResult() As String
        Get
            Return Result
        End Get
    End Property
    Public ReadOnly Property strNG() As String
        Get
            Return NGReason
        End Get
    End Property

End Class

''' <summary>
''' ログインユーザー
''' </summary>
''' <remarks></remarks>
<Serializable()> _
Public Class ClassLoginUser

#Region "定数"
    ''' <summary>
    ''' Kept in the folder given by AppPathYen.
    ''' </summary>
    Private Const USER_PASSWORD_FILE As String = "User.xml"

    ''' <summary>
    ''' ログインモード（運用モード）
    ''' </summary>
    ''' <remarks></remarks>
    Private Const Res_UserMode As String = "運用モード"
    ''' <summary>
    ''' ログインモード（管理モード）
    ''' </summary>
    ''' <remarks></remarks>
    Private Const Res_AdminMode As String = "管理モード"
    ''' <summary>
    ''' ログインモード（特権モード）
    ''' </summary>
    ''' <remarks></remarks>
    Private Const Res_SuperMode As String = "特権モード"
#End Region

#Region "変数"
    Public User As String = String.Empty
    Public Password As String = String.Empty
    ''' <summary>
    ''' Stored as an Integer; the EnumLoginMode values 0, 1 and 2 are written as numbers.
    ''' </summary>
    Public Mode As Integer = EnumLoginMode.User

    Private Shared _ReLogin As Boolean

    ''' <summary>
    ''' The current user. It is handed out only as copies through CurrentLoginUser.
    ''' </summary>
    Private Shared _LoginUser As New ClassLoginUser
#End Region

#Region "コンストラクト"
    Public Sub New()

    End Sub
#End Region

#Region "InitialLoginUser"
    ''' <summary>
    ''' デフォルトユーザー（ゲスト)
    ''' </summary>
    ''' <remarks></remarks>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overloads Shared ReadOnly Property DefaultGuestUser() As ClassLoginUser
        Get
            ' Builds a new instance on each read, so changes made by a caller do not persist.
            Dim l As New ClassLoginUser
            l.User = "default(user)"
            l.Password = ""
            l.Mode = EnumLoginMode.User
            Return l
        End Get
    End Property
    ''' <summary>
    ''' デフォルトユーザー（admin)
    ''' </summary>
    ''' <remarks></remarks>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overloads Shared ReadOnly Property DefaultAdminUser() As ClassLoginUser
        Get
            Dim l As New ClassLoginUser
            l.User = "default(admin)"
            l.Password = ""
            l.Mode = EnumLoginMode.Admin
            Return l
        End Get
    End Property
#End Region

#Region "各画面でよく使用される、ログインユーザーを設定するためのユーティリティメソッド"
    ''' <summary>
    ''' ログインユーザー設定(Base64変換済み単純バイナリファイル保存)
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function GetLoginUserSetting() As List(Of ClassLoginUser)
        ' Names and passwords are saved Base64-encoded and decoded here after loading. A missing
        ' file gives an empty list.
        Dim d As String = Path.Combine(AppPathYen, USER_PASSWORD_FILE)
        Dim l As List(Of ClassLoginUser) = Nothing
        Dim Index As Integer
        If File.Exists(d) Then l = TryCast(ObjectDeserialize(d, GetType(List(Of ClassLoginUser)), 3), List(Of ClassLoginUser))
        If l Is Nothing Then l = New List(Of ClassLoginUser)
        For Index = 0 To l.Count - 1
            l(Index).User = FromBase64(l(Index).User)
            l(Index).Password = FromBase64(l(Index).Password)
        Next Index
        Return l
    End Function
    ''' <summary>
    ''' If any user name is empty, the whole list is rejected and nothing is saved. The caller's
    ''' objects stay unchanged; only encoded copies are written.
    ''' </summary>
    Public Shared Function SetLoginUserSetting(ByVal l As List(Of ClassLoginUser)) As Boolean
        If l Is Nothing Then Return False
        Dim c As New List(Of ClassLoginUser)
        Dim s As New List(Of ClassLoginUser)
        For Index As Integer = 0 To l.Count - 1
            If IsNullOrEmpty(l(Index).User) Then Return False
            Dim u As New ClassLoginUser
            u.User = l(Index).User
            u.Password = l(Index).Password
            u.Mode = l(Index).Mode
            c.Add(u)
            Dim e As New ClassLoginUser
            e.User = ToBase64(u.User)
            e.Password = ToBase64(u.Password)
            e.Mode = u.Mode
            s.Add(e)
        Next Index
        ' Logged before the write, because OutLog reads the old file through GetLoginUserSetting
        ' to compare against.
        OutLog(c)
        Return ObjectSerialize(Path.Combine(AppPathYen, USER_PASSWORD_FILE), s, False)
    End Function
    ''' <summary>
    ''' Matches users by name. A name that exists only in the old file means deletion; the same name
    ''' with a different password or mode means modification; a name that exists only in the new
    ''' list means registration.
    ''' </summary>
    Private Shared Sub OutLog(ByVal After As List(Of ClassLoginUser))
        Dim Before As List(Of ClassLoginUser) = GetLoginUserSetting()
        'まず登録/変更検出
        Dim Insert As Boolean = False
        Dim Delete As Boolean = False
        Dim Modify As Boolean = False
        For Each bu As ClassLoginUser In Before
            For Each a As ClassLoginUser In After
                If bu.User = a.User Then
                    If Not IsSame(a, bu) Then Modify = True
                    GoTo NextUser
                End If
            Next a
            Delete = True
NextUser:
        Next bu

        For Each a As ClassLoginUser In After
            For Each bu As ClassLoginUser In Before
                If a.User = bu.User Then GoTo NextAfterUser
            Next bu
            Insert = True
            Exit For
NextAfterUser:
        Next a
        ' With one user removed and another's password changed, the text is "削除/変更". When nothing
        ' differs, str stays Nothing and is logged as the content.
        Dim str As String = Nothing
        If Insert Then str = "登録"
        If Delete Then
            If str IsNot Nothing Then str &= "/"
            str &= "削除"
        End If
        If Modify Then
            If str IsNot Nothing Then str &= "/"
            str &= "変更"
        End If

        ClassLogEx.OutLog(ClassLogData.Create(KindItem.UserEntry, str))
    End Sub
    ''' <summary>
    ''' 特権ログインユーザー取得
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function GetSuperUserSetting() As List(Of ClassLoginUser)
        ' Returns a fixed one-element list, built fresh on each call.
        Dim u As New List(Of ClassLoginUser)
        Dim l As New ClassLoginUser
        l.User = "brilavel"
        l.Password = "<SUPER_USER_PASSWORD>"
        l.Mode = EnumLoginMode.Super
        u.Add(l)
        Return u
    End Function
    Public Shared Function IsSame(ByVal a As ClassLoginUser, ByVal b As ClassLoginUser) As Boolean
        ' All three fields must be equal.
        Return a.User = b.User AndAlso a.Password = b.Password AndAlso a.Mode = b.Mode
    End Function

    ''' <summary>
    ''' Any value other than Admin or Super, including an undefined one, is shown as user mode.
    ''' </summary>
    Public Shared Function ModeString(ByVal m As EnumLoginMode) As String
        Select Case m
            Case EnumLoginMode.Admin
                Return Res_AdminMode
            Case EnumLoginMode.Super
                Return Res_SuperMode
            Case Else
                Return Res_UserMode
        End Select
    End Function
#End Region

#Region "LoginUser"
    Enum EnumLoginMode
        User
        Admin
        Super
    End Enum

    ''' <summary>
    ''' Returns a copy, so callers cannot change the current user through it.
    ''' </summary>
    Public Shared ReadOnly Property CurrentLoginUser() As ClassLoginUser
        Get
            Dim l As New ClassLoginUser
            With _LoginUser
                l.User = .User
                l.Password = .Password
                l.Mode = .Mode
            End With
            Return l
        End Get
    End Property

    ''' <summary>
    ''' Nothing means logout: it is logged before the reset, so the record names the outgoing user.
    ''' A login is logged after the copy, so the record names the new user, with OK as the result.
    ''' </summary>
    Public Shared Sub SetCurrentLoginUser(ByVal Value As ClassLoginUser)
        If Value Is Nothing Then
            ClassLogEx.OutLog(ClassLogData.Create(KindItem.LogIn, ModuleLogEx.Res_SFTLogoff))
            _LoginUser = New ClassLoginUser()

        Else
            _LoginUser = New ClassLoginUser()
            With _LoginUser
                .User = Value.User
                .Password = Value.Password
                .Mode = Value.Mode
            End With
            ClassLogEx.OutLog(ClassLogData.Create(KindItem.LogIn, ModuleLogEx.Res_SFTLogin, String.Empty, Nothing, ModuleLogEx.Res_LoginOK))
        End If
    End Sub

    Public Shared ReadOnly Property CurrentMode() As EnumLoginMode
        Get
            Return DirectCast(_LoginUser.Mode, EnumLoginMode)
        End Get
    End Property
    ''' <summary>
    ''' The flag is only stored here; nothing in this class reads it.
    ''' </summary>
    Public Shared Property ReLogin() As Boolean
        Get
            Return _ReLogin
        End Get
        Set(ByVal value As Boolean)
            _ReLogin = value
        End Set
    End Property

#End Region

End Class
