' Base for record-file readers. Derived classes supply member creation, data reading and the date
' queries. This class keeps the shared settings and the helpers that run on top of GetAllMember.
' ReadMemberInfo forwards to the protected ReadMemberInfo_ hook, and derived code raises the
' reading progress event through RaiseEvent_EventReading. GetModuleProperty and
' CheckAndCorrectDuplicateID both work only on the list GetAllMember returns, so they see whatever
' members the derived reader has built by then. CheckAndCorrectDuplicateID changes those members
' in place through SetIDMiddle.
Option Strict On
Option Explicit On

Public MustInherit Class ClassDataReader
    Implements IDataReader

#Region "イベント"

    ''' <summary>
    ''' CreateMember() メソッドからも呼ばれるMemberInfo読込中に発生する。
    ''' </summary>
    Public Event EventReading As IDataReader.EventReadingEventHandler Implements IDataReader.EventReading

    ''' <summary>
    ''' Derived readers call this during member reading because a class can raise only its own
    ''' events directly. Me is passed as the sender together with the current and total counts.
    ''' </summary>
    Protected Sub RaiseEvent_EventReading(ByVal NowReadCount As Integer, ByVal TotalReadCount As Integer)
        RaiseEvent EventReading(Me, NowReadCount, TotalReadCount)
    End Sub

#End Region


    ''' <summary>
    ''' メンバーリストの作成
    ''' </summary>
    ''' <remarks>
    ''' 1.センサユニット、2.データ記録モード、3.データ間隔、を読込み
    ''' 計測データ日付情報の読込み
    ''' </remarks>
    Public MustOverride Function CreateMember() As Integer Implements IDataReader.CreateMember


    Public MustOverride Function GetAllMember() As List(Of ClassRecMember) Implements IDataReader.GetAllMember

    ''' <summary>
    ''' ロールに応じたデータの集約を行う
    ''' </summary>
    Protected MustOverride Sub ReadMemberInfo_(ByVal MemberList As List(Of ClassRecMember))

    Public MustOverride Sub RefreshDateInfo() Implements IDataReader.RefreshDateInfo


    ''' <summary>
    ''' 読込み済データの破棄
    ''' </summary>
    Public MustOverride Sub ClearData() Implements IDataReader.ClearData


#Region "データ読込み"

    Public MustOverride Sub ReadData(ByVal Member As ClassRecMember, ByVal ReadDate As DateTime) Implements IDataReader.ReadData

    Public MustOverride Sub ReadData(ByVal Member As ClassRecMember, ByVal StartDate As DateTime, ByVal StopDate As DateTime) Implements IDataReader.ReadData

    Public MustOverride Sub ReadData(ByVal MemberList As List(Of ClassRecMember), ByVal StartDate As DateTime, ByVal StopDate As DateTime) Implements IDataReader.ReadData

#End Region

    Public MustOverride ReadOnly Property ReadFileFullName() As String Implements IDataReader.ReadFileFullName

    Public MustOverride ReadOnly Property OldestDate() As DateTime Implements IDataReader.OldestDate

    Public MustOverride ReadOnly Property NewestDate() As DateTime Implements IDataReader.NewestDate

#Region "Member用"
    Public MustOverride Function GetSmallestOldDate(ByVal MemberList As List(Of ClassRecMember)) As DateTime Implements IDataReader.GetSmallestOldDate

    Public MustOverride Function GetBiggestNewDate(ByVal MemberList As List(Of ClassRecMember)) As DateTime Implements IDataReader.GetBiggestNewDate

    Public MustOverride Function GetSmallestNewDate(ByVal MemberList As List(Of ClassRecMember)) As DateTime Implements IDataReader.GetSmallestNewDate


#End Region

    ''' <summary>
    ''' Delegates to the derived ReadMemberInfo_, so the interface method stays fixed while each
    ''' reader supplies its own aggregation.
    ''' </summary>
    Public Sub ReadMemberInfo(ByVal MemberList As List(Of ClassRecMember), Optional ByVal Dummy As Boolean = True) Implements IDataReader.ReadMemberInfo
        ReadMemberInfo_(MemberList)
    End Sub


    ''' <summary>
    ''' ディフォルト Int.MaxValue
    ''' </summary>
    Public Property MaxReadCount() As Integer = Integer.MaxValue Implements IDataReader.MaxReadCount

    ''' <summary>
    ''' Set by derived readers. GetLastReadError only reports it, and nothing in this class resets
    ''' it.
    ''' </summary>
    Protected LastReadError As Boolean

    Public Function GetLastReadError() As Boolean Implements IDataReader.GetLastReadError
        Return LastReadError
    End Function

    Public Property ReadMode() As IDataReader.idrReadMode = IDataReader.idrReadMode.The0HourIsToday Implements IDataReader.ReadMode

    Private _ReadForDisplay As Boolean

    Protected Overridable Property ReadForDisplay() As Boolean Implements IDataReader.ReadForDisplay
        Get
            Return _ReadForDisplay
        End Get
        Set(ByVal value As Boolean)
            _ReadForDisplay = value
        End Set
    End Property

    ''' <summary>
    ''' Returns a new empty list on each call, so a caller can add to the result without affecting
    ''' later calls.
    ''' </summary>
    Public Overridable Function GetAlarmList(ByVal MemberList As List(Of ClassRecMember)) As List(Of ClassAlarmData) Implements IDataReader.GetAlarmList
        '基本仕様、アラームは継承先で実装されなくても、とりうるその他もろもろが
        'エラー扱いになるのは望ましくないため、上位クラスで実装して仮想化・オーバーライドは任意とする。
        Return New List(Of ClassAlarmData)
    End Function

#Region "指定モジュールの装着数を返す"
    ''' <summary>
    ''' 指定モジュール基本形式の装着数を返します
    ''' </summary>
    ''' <param name="ID_Upper">モジュール基本形式</param>
    ''' <param name="ID_Middle">モジュール種類</param>
    Public Sub GetModuleProperty( _
                                        ByVal ID_Upper As Integer, _
                                        ByVal ID_Middle As Integer, _
                                        ByRef Count As Integer) _
                                        Implements IDataReader.GetModuleProperty

        ' Count is reset first and then counts the members whose ID_Upper and ID_Middle both
        ' match, so with no match it stays 0. For example, three members with Upper 2 and Middle
        ' 7, and a call with 2 and 7, give 3.
        Count = 0
        For Each member As ClassRecMember In GetAllMember()
            If ID_Upper = member.ID_Upper Then
                If ID_Middle = member.ID_Middle Then
                    Count += 1
                End If
            End If
        Next
    End Sub
#End Region

    ''' <summary>
    ''' 他のReaderのMemberと同じモジュールIDを持つ場合、
    ''' 自身の該当MemberのID_Middleに1000を加える。
    ''' </summary>
    Public Sub CheckAndCorrectDuplicateID(ByVal ReaderList As List(Of IDataReader)) _
                            Implements IDataReader.CheckAndCorrectDuplicateID

        ' Nothing or an empty list leaves nothing to compare against, so no IDs change.
        If (ReaderList Is Nothing) OrElse (ReaderList.Count = 0) Then Exit Sub

        ' Fetched once. The members are changed in place, so later passes of the loop see the
        ' renamed IDs.
        Dim MyMemberList As List(Of ClassRecMember) = Me.GetAllMember()

' Each time a clash is found, scanning restarts here from the first reader. The method returns
' only after a full pass over every other reader's members finds no pair with equal ID_Upper and
' ID_Middle.
L_CheckDuplicate:

        For Each reader As IDataReader In ReaderList

            For Each otherMember As ClassRecMember In reader.GetAllMember()

                Dim upper As Integer = otherMember.ID_Upper
                Dim middle As Integer = otherMember.ID_Middle

                For Each myMember As ClassRecMember In MyMemberList
                    If ((myMember.ID_Upper = upper) AndAlso (myMember.ID_Middle = middle)) Then
                        '重複を検出した場合
                        For Each myMember1 As ClassRecMember In MyMemberList
                            ' Every own member with the clashing pair is moved, not just the
                            ' first. Example: another reader has (3, 5) and two own members have
                            ' (3, 5), so both become (3, 1005). If some reader also has (3, 1005),
                            ' the next pass moves them to (3, 2005).
                            If ((myMember1.ID_Upper = upper) AndAlso (myMember1.ID_Middle = middle)) Then
                                '2014-06-19 Middle + 100 -> Middle + 1000 に変更
                                myMember1.SetIDMiddle(middle + 1000)
                            End If
                        Next
                        '重複が発生しなくなるまで繰り返す
                        GoTo L_CheckDuplicate
                    End If
                Next

            Next
        Next
    End Sub

End Class
