' Backs one editable row of mail notification settings: each bindable property reads or writes a
' field of the ClassMailMemberSetting given to the constructor, and a matching Error function
' returns Nothing when the value is acceptable or a message otherwise. Two index properties
' translate between list positions and the setting's stored member references, so MemberList and
' Member2342List must stay in the order the user is shown. Most checks are skipped while
' MemberList exists but no member is chosen. The constructor pads the address list to 20 entries,
' because MailAdr1 to MailAdr20 index it directly by position.
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.MainObject.Module235x

Friend Class ClassMailSettingForBind
    Inherits Brilavel.SmartSite.Lib.ClassGridViewData

    Public Sub New(aSys As ClassSystemManager, aMemberList As List(Of ClassMeasMember), ByVal aMember2342List As List(Of ClassMeasMember), ByVal aSetting As ClassMailMemberSetting)
        Sys = aSys
        '対象部分選択メンバーリスト
        MemberList = aMemberList
        '設定
        Setting = aSetting
        '2342設定メンバーリスト
        Member2342List = aMember2342List

        '宛先メールアドレスを20件まで空文字で補う
        Dim i As Integer = Setting.MailAdrList.Count
        ' Pads by 20 minus the current count, so 3 addresses gain 17 empty strings and 0 gains 20.
        ' A list already at 20 or more is left unchanged, which keeps every MailAdr property from
        ' indexing past the end.
        If i < 20 Then
            For i = i + 1 To 20
                Setting.MailAdrList.Add("")
            Next
        End If
    End Sub

    Property MemberIndex As Integer
        Get

            ' Without a member list there is nothing to select, so -1 is returned. Otherwise the
            ' current member's position is returned, which is also -1 when it is unset or absent
            ' from the list.
            If MemberList Is Nothing Then
                Return -1
            Else
                Return MemberList.IndexOf(Setting.MeasMemberTemp)
            End If
        End Get
        Set(ByVal value As Integer)
            ' Any out-of-range value, including -1, clears the chosen member. When MemberList is
            ' Nothing the write is ignored entirely.
            If Not MemberList Is Nothing Then
                If 0 <= value AndAlso value <= MemberList.Count - 1 Then
                    Setting.MeasMemberTemp = MemberList(value)
                Else
                    Setting.MeasMemberTemp = Nothing
                End If
            End If

        End Set
    End Property

    Public Function ErrorMemberIndex() As String
        Return Nothing
    End Function

    Property Member2342Index As Integer
        Get
            ' Out2342 is not stored as a member object, so the getter resolves it through
            ' Sys.GetMeasMember and then searches Member2342List. Either step failing yields -1.
            If Member2342List Is Nothing Then
                Return -1
            Else
                Dim m As ClassMeasMember = Sys.GetMeasMember(Setting.Out2342)
                If m Is Nothing Then
                    Return -1
                Else
                    Return Member2342List.IndexOf(m)
                End If
            End If
        End Get
        Set(ByVal value As Integer)
            ' Writes the value produced by SysDefine.MakeMeasMemberSaveLoad, which the getter
            ' turns back into a member. Out-of-range values clear Out2342, and a missing list
            ' ignores the write.
            If Not Member2342List Is Nothing Then
                If 0 <= value AndAlso value <= Member2342List.Count - 1 Then
                    Setting.Out2342 = SysDefine.MakeMeasMemberSaveLoad(Member2342List(value))
                Else
                    Setting.Out2342 = Nothing
                End If
            End If

        End Set
    End Property

    Public Function ErrorMember2342Index() As String
        ' Shares the duplicate check with ErrorLightIpAdr, so the conflict is reported on both the
        ' 2342 and the light IP columns.
        Return CheckDuplicateLightAnd2342()
    End Function

    'ライト制御と2342出力の重複チェック
    Private Function CheckDuplicateLightAnd2342() As String
        ' Fails only when both are set: a 2342 member is selected and the light IP address is
        ' non-empty. Either one alone passes.
        If Not Member2342Index = -1 Then
            If Not Brilavel.SmartSite.Lib.ModuleString.IsNullOrEmpty(Me.LightIpAdr) Then
                Return "警告灯制御と2342への出力は、どちらか一方しか選択できません"
            End If
        End If
        Return Nothing
    End Function


    Property MailOccur As Boolean
        Get
            Return Setting.fMailOccur
        End Get
        Set(ByVal value As Boolean)
            Setting.fMailOccur = value
        End Set
    End Property

    Public Function ErrorMailOccur() As String
        Return Nothing
    End Function

    Const Res_2321Error As String = "チェックをはずしてください。2321はトリガ発生時にのみメール送信可能です。"

    Property MailRecovery As Boolean
        Get
            Return Setting.fMailRecovery
        End Get
        Set(ByVal value As Boolean)
            Setting.fMailRecovery = value
        End Set
    End Property

    Public Function ErrorMailRecovery() As String
        ' The recovery and data flags both go through the same module-type rule, so each column
        ' reports its own flag independently.
        Return CheckRecoveryAndDataMail(Setting.fMailRecovery)
    End Function
    Property DataMail As Boolean
        Get
            Return Setting.fDataMail
        End Get
        Set(ByVal value As Boolean)
            Setting.fDataMail = value
        End Set
    End Property

    Public Function ErrorDataMail() As String
        Return CheckRecoveryAndDataMail(Setting.fDataMail)
    End Function

    '2321はトリガ発生時のみメール送信可能
    Private Function CheckRecoveryAndDataMail(ByVal Flag As Boolean) As String
        ' Applies only when a member is chosen and its parent's ModuleType is 14. For such a
        ' member, a set flag yields Res_2321Error, while a cleared flag or any other module type
        ' passes.
        If Not Setting.MeasMemberTemp Is Nothing AndAlso Setting.MeasMemberTemp.Parent.ModuleType = 14 Then
            If Flag Then
                Return Res_2321Error
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function

    Property MailText As String
        Get
            Return Setting.MailText
        End Get
        Set(ByVal value As String)
            Setting.MailText = value
        End Set
    End Property

    Public Function ErrorMailText() As String
        ' A row that has a member list but no member chosen is left unchecked. A row with no
        ' member list at all is always checked.
        If Not MemberList Is Nothing AndAlso Setting.MeasMemberTemp Is Nothing Then
            Return Nothing
        Else
            ' The length is measured by StrLenB against 43. Going by the message, 20 full-width
            ' plus 3 half-width characters make 43 bytes and pass, while 22 full-width characters
            ' make 44 and fail.
            If Brilavel.SmartSite.Lib.ModuleString.StrLenB(Setting.MailText) > MAX_MAILTEXT_LEN Then
                Return String.Format(Res_MaxMailText, MAX_MAILTEXT_LEN)
            End If
            Return Nothing
        End If
    End Function


    Const Res_MailAdrError As String = "メールアドレスの書式がエラーです"
    Const Res_IpAdrError As String = "IPアドレスの書式がエラーです"
    Const Res_MaxAdrLength As String = "メールアドレスは{0}文字以内です"
    Const Res_MailAdrNothing As String = "メールアドレスを入力してください"
    Const Res_MaxMailText As String = "コメントは{0}バイト以内です(全角1文字は2バイトになります)"

    Const MAX_ADR_LEN As Integer = 50
    Const MAX_MAILTEXT_LEN As Integer = 43

    Property MailAdr1 As String
        Get
            Return Setting.MailAdrList(0)
        End Get
        Set(ByVal value As String)
            Setting.MailAdrList(0) = value
        End Set
    End Property
    Public Function ErrorMailAdr1() As String
        Return CheckMailAdr(0)
    End Function

    Property MailAdr2 As String
        Get
            Return Setting.MailAdrList(1)
        End Get
        Set(ByVal value As String)
            Setting.MailAdrList(1) = value
        End Set
    End Property
    Public Function ErrorMailAdr2() As String
        Return CheckMailAdr(1)
    End Function

    Property MailAdr3 As String
        Get
            Return Setting.MailAdrList(2)
        End Get
        Set(ByVal value As String)
            Setting.MailAdrList(2) = value
        End Set
    End Property
    Public Function ErrorMailAdr3() As String
        Return CheckMailAdr(2)
    End Function

    Property MailAdr4 As String
        Get
            Return Setting.MailAdrList(3)
        End Get
        Set(ByVal value As String)
            Setting.MailAdrList(3) = value
        End Set
    End Property
    Public Function ErrorMailAdr4() As String
        Return CheckMailAdr(3)
    End Function

    Property MailAdr5 As String
        Get
            Return Setting.MailAdrList(4)
        End Get
        Set(ByVal value As String)
            Setting.MailAdrList(4) = value
        End Set
    End Property
    Public Function ErrorMailAdr5() As String
        Return CheckMailAdr(4)
    End Function

    Property MailAdr6 As String
        Get
            Return Setting.MailAdrList(5)
        End Get
        Set(ByVal value As String)
            Setting.MailAdrList(5) = value
        End Set
    End Property
    Public Function ErrorMailAdr6() As String
        Return CheckMailAdr(5)
    End Function

    Property MailAdr7 As String
        Get
            Return Setting.MailAdrList(6)
        End Get
        Set(ByVal value As String)
            Setting.MailAdrList(6) = value
        End Set
    End Property
    Public Function ErrorMailAdr7() As String
        Return CheckMailAdr(6)
    End Function

    Property MailAdr8 As String
        Get
            Return Setting.MailAdrList(7)
        End Get
        Set(ByVal value As String)
            Setting.MailAdrList(7) = value
        End Set
    End Property
    Public Function ErrorMailAdr8() As String
        Return CheckMailAdr(7)
    End Function

    Property MailAdr9 As String
        Get
            Return Setting.MailAdrList(8)
        End Get
        Set(ByVal value As String)
            Setting.MailAdrList(8) = value
        End Set
    End Property
    Public Function ErrorMailAdr9() As String
        Return CheckMailAdr(8)
    End Function

    Property MailAdr10 As String
        Get
            Return Setting.MailAdrList(9)
        End Get
        Set(ByVal value As String)
            Setting.MailAdrList(9) = value
        End Set
    End Property
    Public Function ErrorMailAdr10() As String
        Return CheckMailAdr(9)
    End Function

    Property MailAdr11 As String
        Get
            Return Setting.MailAdrList(10)
        End Get
        Set(ByVal value As String)
            Setting.MailAdrList(10) = value
        End Set
    End Property
    Public Function ErrorMailAdr11() As String
        Return CheckMailAdr(10)
    End Function

    Property MailAdr12 As String
        Get
            Return Setting.MailAdrList(11)
        End Get
        Set(ByVal value As String)
            Setting.MailAdrList(11) = value
        End Set
    End Property
    Public Function ErrorMailAdr12() As String
        Return CheckMailAdr(11)
    End Function

    Property MailAdr13 As String
        Get
            Return Setting.MailAdrList(12)
        End Get
        Set(ByVal value As String)
            Setting.MailAdrList(12) = value
        End Set
    End Property
    Public Function ErrorMailAdr13() As String
        Return CheckMailAdr(12)
    End Function

    Property MailAdr14 As String
        Get
            Return Setting.MailAdrList(13)
        End Get
        Set(ByVal value As String)
            Setting.MailAdrList(13) = value
        End Set
    End Property
    Public Function ErrorMailAdr14() As String
        Return CheckMailAdr(13)
    End Function

    Property MailAdr15 As String
        Get
            Return Setting.MailAdrList(14)
        End Get
        Set(ByVal value As String)
            Setting.MailAdrList(14) = value
        End Set
    End Property

    Public Function ErrorMailAdr15() As String
        Return CheckMailAdr(14)
    End Function

    Property MailAdr16 As String
        Get
            Return Setting.MailAdrList(15)
        End Get
        Set(ByVal value As String)
            Setting.MailAdrList(15) = value
        End Set
    End Property
    Public Function ErrorMailAdr16() As String
        Return CheckMailAdr(15)
    End Function

    Property MailAdr17 As String
        Get
            Return Setting.MailAdrList(16)
        End Get
        Set(ByVal value As String)
            Setting.MailAdrList(16) = value
        End Set
    End Property
    Public Function ErrorMailAdr17() As String
        Return CheckMailAdr(16)
    End Function

    Property MailAdr18 As String
        Get
            Return Setting.MailAdrList(17)
        End Get
        Set(ByVal value As String)
            Setting.MailAdrList(17) = value
        End Set
    End Property
    Public Function ErrorMailAdr18() As String
        Return CheckMailAdr(17)
    End Function

    Property MailAdr19 As String
        Get
            Return Setting.MailAdrList(18)
        End Get
        Set(ByVal value As String)
            Setting.MailAdrList(18) = value
        End Set
    End Property
    Public Function ErrorMailAdr19() As String
        Return CheckMailAdr(18)
    End Function

    Property MailAdr20 As String
        Get
            Return Setting.MailAdrList(19)
        End Get
        Set(ByVal value As String)
            Setting.MailAdrList(19) = value
        End Set
    End Property
    Public Function ErrorMailAdr20() As String
        Return CheckMailAdr(19)
    End Function

    Private Function CheckMailAdr(ByVal Index As Integer) As String
        ' Same skip rule as the comment check: an unchosen member suppresses address errors for
        ' every slot.
        If Not MemberList Is Nothing AndAlso Setting.MeasMemberTemp Is Nothing Then
            Return Nothing
        End If

        Dim Adr As String = Setting.MailAdrList(Index)
        '文字列NULLまたは空の時
        If Not Brilavel.SmartSite.Lib.ModuleString.IsNullOrEmpty(Adr) Then
            ' The format is tested before the length, so an address that is both malformed and
            ' over 50 characters reports only the format error.
            If Not Brilavel.SmartSite.Lib.ModuleString.CheckMailAddressString(Adr) Then
                Return Res_MailAdrError
            End If

            If Len(Adr) > MAX_ADR_LEN Then
                Return String.Format(Res_MaxAdrLength, MAX_ADR_LEN)
            End If
        End If

        Return Nothing
    End Function

    Property LightIpAdr As String
        Get
            Return Setting.LightIpAddress
        End Get
        Set(ByVal value As String)
            ' Stored trimmed, so surrounding spaces never reach the IP format check or the
            ' duplicate check.
            Setting.LightIpAddress = Trim(value)
        End Set
    End Property

    Public Function ErrorLightIpAdr() As String
        If Not MemberList Is Nothing AndAlso Setting.MeasMemberTemp Is Nothing Then
            Return Nothing
        Else

            Dim IpAdr As String = Setting.LightIpAddress
            ' An empty IP passes the format test. A malformed IP reports the format error and
            ' hides any duplicate conflict; otherwise the shared 2342 conflict check decides.
            If Not Brilavel.SmartSite.Lib.ModuleString.IsNullOrEmpty(IpAdr) AndAlso _
                Not Brilavel.SmartSite.Lib.ModuleString.CheckIpAddressString(IpAdr) Then
                Return Res_IpAdrError
            Else
                Return CheckDuplicateLightAnd2342()
            End If

        End If
    End Function

    Property OccurCommand As String
        Get
            Return Setting.RshOccurCommand
        End Get
        Set(ByVal value As String)
            Setting.RshOccurCommand = value
        End Set
    End Property
    
    ''' <summary>
    ''' The occurrence and recovery commands are stored as typed, with no validation.
    ''' </summary>
    Public Function ErrorOccurCommand() As String
        Return Nothing
    End Function
    
    Property RecoveryCommand As String
        Get
            Return Setting.RshRecoveryCommand
        End Get
        Set(ByVal value As String)
            Setting.RshRecoveryCommand = value
        End Set
    End Property
    
    Public Function ErrorRecoveryCommand() As String
        Return Nothing
    End Function
    

    ''' <summary>
    ''' Used only to resolve the stored Out2342 value back into a member.
    ''' </summary>
    Private Sys As Brilavel.SmartSite.MainObject.ClassSystemManager

    ''' <summary>
    ''' Every property reads and writes through this object. Its MailAdrList is assumed to hold at
    ''' least 20 entries after construction.
    ''' </summary>
    Private Setting As ClassMailMemberSetting
    Private MemberList As List(Of ClassMeasMember)
    Private Member2342List As List(Of ClassMeasMember)

End Class
