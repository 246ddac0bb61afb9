' Describes one recorded channel: a three-part ID packed into a Long, display settings (interval,
' comments, unit, digits, attribute, module type), and the IDataReader that loads its values into
' a ClassMeasCHData. The packed ID drives CompareTo, so a list sorted with it can be searched by
' ID parts or by an ID string through SearchRecMember. The value helpers first ask the reader to
' load the wanted dates and then query _MeasData, which CreateMeasData builds. Changing an ID part
' changes the sort key, so a sorted list that holds the member needs re-sorting before the next
' search.
Imports Brilavel.SmartSite.Lib
#Region "記録メンバークラス"
''' <summary>
''' 各記録メンバーの属性データクラス
''' </summary>
Public NotInheritable Class ClassRecMember
    Implements IComparable(Of ClassRecMember)
    ''' <summary>
    ''' Index i holds the name for ModuleType i+1 (1..8); ModuleTypeString applies the offset.
    ''' </summary>
    Private Shared Str363x() As String = {"363x", "3636", "3637", "3638", "3639", "3638", "3640", "3645"}
    ''' <summary>
    ''' Holds names for ModuleType 20..24 at indexes 0..4.
    ''' </summary>
    Private Shared Str367x() As String = {"3670", "3671", "3672", "3673", "3674"}
    ''' <summary>
    ''' Holds names for ModuleType 100..108 at indexes 0..8.
    ''' </summary>
    Private Shared Str50xx() As String = {"LR5001", "LR5011", "LR5021", "LR5031", "LR5041", "LR5042", "LR5043", "LR5051", "LR5061"}
    ''' <summary>
    ''' Holds names for ModuleType 150..151 at indexes 0..1.
    ''' </summary>
    Private Shared Str509x() As String = {"LR5091", "LR5092"}

    ''' <summary>
    ''' The private search-probe constructor leaves this Nothing. ReadFileFullName allows for that,
    ''' but the data methods call through it directly.
    ''' </summary>
    Private Reader As IDataReader               'このメンバーのデータがあるRecReader
    Private Param As StructRecMemberParam                 'このメンバーのパラメータ一式
    Private _Parent As Object                             'このクラスをリストしているコントローラ。オーナードローで値を取得するのに使用する。
    Private _MeasData As ClassMeasCHData                  '測定データ。作成していないときはNothing。
    Private _ReadWithIntegrating As Boolean               'データ読込時に積算値を計算しながら読み込むか否か

    ''' <summary>記録メンバー用配列の構造体</summary>
    Private Structure StructRecMemberParam
        Public ID_Upper As Integer
        Public ID_Middle As Integer
        Public ID_Lower As Integer
        ''' <summary>
        ''' Cached packing of the three ID parts; each method here that changes a part recomputes
        ''' it.
        ''' </summary>
        Public MemberIDVal As Long

        Public Interval As Integer                      '間隔
        Public ModuleComment As String                  'モジュールコメント
        Public Comment As String                        'ユーザコメント
        Public UnitWithoutExp As String                 '指数を含まない単位        
        ''' <summary>
        ''' Stays -1 until SetMemberInfo or UpdateSetting sets it.
        ''' </summary>
        Public DgtNum As Integer
        Public DgtExpValue As Integer
        Public Attribute As ModuleLib.RecMemberAttribute

        Public ModuleType As Integer                    'モジュールタイプ
        Public HardwareCH As Integer                    'モジュールチャンネル
        Public RecStartDate As Date                     '記録開始日
    End Structure

    'RecReaderのCreateChInfo()で作成するので、外部からのパラメータ（コメントなど）を変更できない。
    Public Sub New(ByVal aReader As IDataReader, ByVal aParent As Object, ByVal aID_Upper As Integer, ByVal aID_Middle As Integer, ByVal aID_Lower As Integer)
        ' Only the IDs, reader and parent come from the caller; the other fields hold placeholders
        ' until SetMemberInfo fills them.
        MyBase.New()

        With Me

            Reader = aReader

            ._Parent = aParent

            With Param
                .ID_Upper = aID_Upper
                .ID_Middle = aID_Middle
                .ID_Lower = aID_Lower
                .MemberIDVal = MakeMemberIDVal(.ID_Upper, .ID_Middle, .ID_Lower)

                .Interval = 0                       '測定間隔
                .ModuleComment = ""                 '基本コメント
                .Comment = ""                       'ユーザーコメント
                .UnitWithoutExp = ""                '単位
                .DgtNum = -1                        '小数点位置
                .DgtExpValue = 0                    '指数値
                .Attribute = ModuleLib.RecMemberAttribute.Inst    '属性
                .ModuleType = -1                    'モジュールタイプ
            End With
        End With
    End Sub
    ''' <summary>
    ''' Places Upper at bit 32 and up, Middle from bit 16 and Lower in the low bits, so ordering
    ''' follows Upper, then Middle, then Lower while Middle and Lower stay within 0..65535. Example:
    ''' (1, 2, 3) gives 4294967296 + 131072 + 3 = 4295098371.
    ''' </summary>
    Private Function MakeMemberIDVal(ByVal Upper As Integer, ByVal Middle As Integer, ByVal Lower As Integer) As Long
        Return (CLng(Upper) << 32) Or (CLng(Middle) << 16) Or Lower
    End Function

    ''' <summary>
    ''' Attr arrives as a code string and goes through ModuleLib.ToRecMemberAttribute, so an unknown
    ''' string becomes Inst. An omitted RecStartDate is Date's default value, and the default
    ''' HardwareCH of 0 makes HardwareCHNo empty.
    ''' </summary>
    Public Sub SetMemberInfo(ByVal aInterval As Integer, _
                             ByVal aModuleComment As String, _
                             ByVal aComment As String, _
                             ByVal UnitWithoutExp As String, _
                             ByVal aDgtNum As Integer, _
                             ByVal aDgtExpValue As Integer, _
                             ByVal Attr As String, _
                             Optional ByVal aModuleType As Integer = -1, _
                             Optional ByVal HardwareCH As Integer = 0, _
                             Optional ByVal RecStartDate As Date = Nothing)

        With Me.Param
            .Interval = aInterval
            .ModuleComment = aModuleComment
            .Comment = aComment
            .DgtNum = aDgtNum
            .DgtExpValue = aDgtExpValue
            .UnitWithoutExp = UnitWithoutExp
            .Attribute = ModuleLib.ToRecMemberAttribute(Attr)
            .ModuleType = aModuleType
            .HardwareCH = HardwareCH
            .RecStartDate = RecStartDate
        End With
    End Sub
    Public Sub SetMemberInfo(ByVal aInterval As Integer, _
                             ByVal aModuleComment As String, _
                             ByVal aComment As String, _
                             ByVal UnitWithoutExp As String, _
                             ByVal aDgtNum As Integer, _
                             ByVal aDgtExpValue As Integer, _
                             ByVal Attr As ModuleLib.RecMemberAttribute, _
                             Optional ByVal aModuleType As Integer = -1, _
                             Optional ByVal HardwareCH As Integer = 0, _
                             Optional ByVal RecStartDate As Date = Nothing)

        With Me.Param
            .Interval = aInterval
            .ModuleComment = aModuleComment
            .Comment = aComment
            .DgtNum = aDgtNum
            .DgtExpValue = aDgtExpValue
            .UnitWithoutExp = UnitWithoutExp
            .Attribute = Attr
            .ModuleType = aModuleType
            .HardwareCH = HardwareCH
            .RecStartDate = RecStartDate
        End With
    End Sub

    ''' <summary>
    ''' MemberIDのLowerを設定する。
    ''' </summary>
    Public Sub SetIDLower(ByVal ID_Lower As Integer)
        ' Recomputes the packed ID, which is the sort key, so re-sort any list holding this member
        ' before calling SearchRecMember.
        With Me.Param
            .ID_Lower = ID_Lower
            .MemberIDVal = MakeMemberIDVal(.ID_Upper, .ID_Middle, .ID_Lower)
        End With
    End Sub
    Public Sub SetIDMiddle(ByVal ID_Middle As Integer)
        With Me.Param
            .ID_Middle = ID_Middle
            .MemberIDVal = MakeMemberIDVal(.ID_Upper, .ID_Middle, .ID_Lower)
        End With
    End Sub

    Public Sub SetRecStartDate(ByVal d As Date)
        Me.Param.RecStartDate = d
    End Sub

    Public Sub SetComment(ByVal NewComment As String)
        Me.Param.Comment = NewComment
    End Sub

    ''' <summary>
    ''' Leaves the interval, unit, attribute, module type and IDs unchanged.
    ''' </summary>
    Public Sub UpdateSetting(ByVal aModuleComment As String, ByVal aComment As String, ByVal aDgtNum As Integer, ByVal aDgtExpValue As Integer)
        With Me.Param
            .ModuleComment = aModuleComment
            .Comment = aComment
            .DgtNum = aDgtNum
            .DgtExpValue = aDgtExpValue
        End With
    End Sub

    ''' <summary>
    ''' 測定データクラスの作成
    ''' </summary>
    Public Function CreateMeasData(ByVal CHIndex As Integer) As ClassMeasCHData
        ' Replaces any earlier data object. The display flag is read from the reader at this
        ' moment, so set Reader.ReadForDisplay before calling.
        Me._MeasData = New ClassMeasCHData(Me, Me.Reader.ReadForDisplay, CHIndex)
        Return Me._MeasData
    End Function
    Public Sub CreateMeasData()
        ' Same as the overload above, with channel index -1.
        Me._MeasData = New ClassMeasCHData(Me, Me.Reader.ReadForDisplay, -1)
    End Sub
    ''' <summary>
    ''' 測定データクラスの破棄
    ''' </summary>
    Public Sub ClearMeasData()
        If Me._MeasData IsNot Nothing Then
            Me._MeasData = Nothing
        End If
    End Sub

    Public ReadOnly Property Parent() As Object
        Get
            Return Me._Parent
        End Get
    End Property

    'モジュールコメント
    Public ReadOnly Property ModelComment() As String
        Get
            Return Me.Param.ModuleComment
        End Get
    End Property
    Public ReadOnly Property ModuleType() As Integer
        Get
            Return Me.Param.ModuleType
        End Get
    End Property
    Public Property Interval() As Integer
        Get
            Return Me.Param.Interval    '秒
        End Get
        Set(ByVal value As Integer)
            Me.Param.Interval = value
        End Set
    End Property
    Public ReadOnly Property Comment() As String
        Get
            Return Me.Param.Comment
        End Get
    End Property
    Public ReadOnly Property SerialNo() As String
        Get
            ' Pads to nine digits with leading zeros, for example ID_Upper 123 gives 000000123;
            ' longer values are not cut.
            Return Me.Param.ID_Upper.ToString("000000000")
        End Get
    End Property
    Public ReadOnly Property HardwareCHNo() As String
        Get
            ' 0, the SetMemberInfo default, shows as an empty string.
            If Param.HardwareCH = 0 Then
                Return ""
            End If
            Return Param.HardwareCH.ToString
        End Get
    End Property
    Public ReadOnly Property RecStartDate() As Date
        Get
            Return Me.Param.RecStartDate
        End Get
    End Property
    Public ReadOnly Property MemberID() As String
        Get
            ' LR5000 builds pad the parts to 10-5-4 digits and other builds to 2-2-2, so (1, 2, 3)
            ' becomes 0000000001-00002-0003 or 01-02-03. The string overload of SearchRecMember
            ' parses either form back.
            If Module9768Option.IsAppForLR5000 Then
                Return String.Format("{0}-{1}-{2}", Me.Param.ID_Upper.ToString("0000000000"), Me.Param.ID_Middle.ToString("00000"), Me.Param.ID_Lower.ToString("0000"))
            Else
                Return String.Format("{0}-{1}-{2}", Me.Param.ID_Upper.ToString("00"), Me.Param.ID_Middle.ToString("00"), Me.Param.ID_Lower.ToString("00"))
            End If
        End Get
    End Property
    Public ReadOnly Property MemberIDValue() As Long
        Get
            Return Me.Param.MemberIDVal
        End Get
    End Property
    Public ReadOnly Property ID_Upper() As Integer
        Get
            Return Me.Param.ID_Upper
        End Get
    End Property
    Public ReadOnly Property ID_Middle() As Integer
        Get
            Return Me.Param.ID_Middle
        End Get
    End Property
    Public ReadOnly Property ID_Lower() As Integer
        Get
            Return Me.Param.ID_Lower
        End Get
    End Property

    Public ReadOnly Property Attribute() As ModuleLib.RecMemberAttribute
        Get
            Return Me.Param.Attribute
        End Get
    End Property
    Public ReadOnly Property AttributeString() As String
        Get
            Return ModuleLib.AttributeDispString(Param.Attribute)
        End Get
    End Property
    Public ReadOnly Property UnitWithoutExp() As String
        Get
            Return Me.Param.UnitWithoutExp
        End Get
    End Property
    Public ReadOnly Property Unit() As String
        Get
            ' The exponent string from ModuleValue.ToExpString goes before the bare unit.
            Return ModuleValue.ToExpString(DgtExpValue) & Me.Param.UnitWithoutExp
        End Get
    End Property
    Public ReadOnly Property DgtNum() As Integer
        Get
            Return Me.Param.DgtNum
        End Get
    End Property
    Public ReadOnly Property DgtExpValue() As Integer
        Get
            Return Me.Param.DgtExpValue
        End Get
    End Property

    Public ReadOnly Property MeasData() As ClassMeasCHData
        Get
            Return Me._MeasData
        End Get
    End Property

    ''' <summary>
    ''' この記録メンバーが属しているHRPファイル名（リーダーにファイルがセットされていないとEmpty)
    ''' </summary>
    Public ReadOnly Property ReadFileFullName() As String
        Get
            If Me.Reader Is Nothing Then
                Return String.Empty
            End If
            Return Me.Reader.ReadFileFullName
        End Get
    End Property

    Public Function CompareTo(ByVal other As ClassRecMember) As Integer Implements IComparable(Of ClassRecMember).CompareTo
        ' The Long difference can exceed Integer range, since any difference in Upper is at least
        ' 2^32. It is clamped to ±Integer.MaxValue before CInt, because only its sign matters for
        ' sorting.
        Dim diff As Long = Param.MemberIDVal - other.Param.MemberIDVal
        If diff > Integer.MaxValue Then
            diff = Integer.MaxValue
        ElseIf diff < -Integer.MaxValue Then
            diff = -Integer.MaxValue
        End If
        Return CInt(diff)
    End Function

    ''' <summary>
    ''' Builds a search probe that carries only the packed ID; reader, parent and settings stay
    ''' unset, so it serves only for BinarySearch comparisons.
    ''' </summary>
    Private Sub New(ByVal Upper As Integer, ByVal Middle As Integer, ByVal Lower As Integer)
        Param.MemberIDVal = MakeMemberIDVal(Upper, Middle, Lower)
    End Sub
    ''' <summary>
    ''' SearchList must be sorted by packed ID ascending (List.Sort uses CompareTo), or BinarySearch
    ''' can miss. A negative index means no match and yields Nothing, and with duplicate IDs any one
    ''' of them may be returned.
    ''' </summary>
    Public Shared Function SearchRecMember(ByVal SearchList As List(Of ClassRecMember), ByVal ID_Upper As Integer, ByVal ID_Middle As Integer, ByVal ID_Lower As Integer) As ClassRecMember
        If SearchList Is Nothing Then
            Return Nothing
        End If

        Dim TargetMember As New ClassRecMember(ID_Upper, ID_Middle, ID_Lower)

        Dim Index As Integer = SearchList.BinarySearch(TargetMember)
        If Index < 0 Then
            Return Nothing
        Else
            Return SearchList(Index)
        End If
    End Function
    ''' <summary>
    ''' Expects exactly three dash-separated numbers, as MemberID produces, so "01-02-03" finds (1,
    ''' 2, 3). A wrong part count or a part that does not parse gives Nothing.
    ''' </summary>
    Public Shared Function SearchRecMember(ByVal SearchList As List(Of ClassRecMember), ByVal MemberID As String) As ClassRecMember
        Dim MemberIDs() As String = Split(MemberID, "-")
        If MemberIDs.Length <> 3 Then
            Return Nothing
        End If

        Try
            Dim ID_Upper As Integer = CInt(MemberIDs(0))
            Dim ID_Middle As Integer = CInt(MemberIDs(1))
            Dim ID_Lower As Integer = CInt(MemberIDs(2))
            Return SearchRecMember(SearchList, ID_Upper, ID_Middle, ID_Lower)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' With a one-member list, the smallest newest date is this member's own.
    ''' </summary>
    Public Function GetNewestDate() As Date
        Dim L As New List(Of ClassRecMember)
        L.Add(Me)
        Return Reader.GetSmallestNewDate(L)
    End Function
    Public Sub ReadData(ByVal d As Date)
        Me.Reader.ReadData(Me, d)
    End Sub
    ''' <summary>
    ''' Loads d through the reader, then indexes _MeasData by that date, so _MeasData must exist by
    ''' then.
    ''' </summary>
    Public Function GetMeasValue(ByVal d As Date) As Single
        Me.Reader.ReadData(Me, d)
        Return Me._MeasData.Values(d)
    End Function
    ''' <summary>
    ''' Loads the range, then takes the first sample at or after FromTime, which counts only if it
    ''' is dated no later than ToTime. Example: samples at 10:00 and 10:10 with range 10:05 to 10:08
    ''' land on 10:10, which is outside the range, so the result is NaN.
    ''' </summary>
    Public Function GetFirstMeasValueInTimeSpan(ByVal FromTime As Date, ByVal ToTime As Date) As Single
        Me.Reader.ReadData(Me, FromTime, ToTime)
        Dim FromIndex As Integer = _MeasData.GetIndexSameOrMore(FromTime)
        If FromIndex >= 0 AndAlso _MeasData.CHMeasData(FromIndex).MeasDate <= ToTime Then
            Return _MeasData.CHMeasData(FromIndex).Value
        Else
            Return Single.NaN
        End If
    End Function
    ''' <summary>
    ''' Mirrors the previous method: takes the last sample at or before ToTime and keeps it only if
    ''' it is not earlier than FromTime, otherwise returns NaN.
    ''' </summary>
    Public Function GetLastMeasValueInTimeSpan(ByVal FromTime As Date, ByVal ToTime As Date) As Single
        Me.Reader.ReadData(Me, FromTime, ToTime)
        Dim ToIndex As Integer = _MeasData.GetIndexLessOrSame(ToTime)
        If ToIndex >= 0 AndAlso FromTime <= _MeasData.CHMeasData(ToIndex).MeasDate Then
            Return _MeasData.CHMeasData(ToIndex).Value
        Else
            Return Single.NaN
        End If
    End Function

    ''' <summary>
    ''' Loads a to b, then lets ClassMeasCHData compute over the same range.
    ''' </summary>
    Public Function GetMeasCalcData(ByVal a As Date, ByVal b As Date) As ClassMeasCHData.StructCalcData
        Me.Reader.ReadData(Me, a, b)
        Return _MeasData.GetCalcData(a, b)
    End Function
    Public Function GetReader() As IDataReader
        Return Reader
    End Function

    Public ReadOnly Property ModuleTypeString As String
        Get
            ' Non-LR5000 builds report 2300 whatever ModuleType holds.
            If Module9768Option.IsAppForLR5000 = False Then
                Return "2300"
            End If
            ' Ranges map to array offsets, for example 103 gives Str50xx(3) = LR5031 and 151 gives
            ' Str509x(1). The constructor default of -1 and any unlisted value give an empty
            ' string.
            Select Case ModuleType
                Case 1 To 8
                    Return Str363x(ModuleType - 1)
                Case 20 To 24
                    Return Str367x(ModuleType - 20)
                Case 90
                    Return "3635-5x"
                Case 100 To 108     'LR5001/5011/5041/5042/5043/5051
                    Return Str50xx(ModuleType - 100)
                Case 150 To 151
                    Return Str509x(ModuleType - 150)
                Case 3169
                    Return "3169"
                Case Else
                    Return ""
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Uses the same ranges as the LR5000 branches of ModuleTypeString: 100..108 and 150..151.
    ''' </summary>
    Public Shared Function IsModuleTypeLR5000(ByVal ModuleType As Integer) As Boolean
        Select Case ModuleType
            Case 100 To 108 '50xx
                Return True
            Case 150 To 151 '509x
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Property ReadWithIntegrating As Boolean
        Get
            Return Me._ReadWithIntegrating
        End Get
        Set(value As Boolean)
            Me._ReadWithIntegrating = value
        End Set
    End Property
End Class
#End Region
