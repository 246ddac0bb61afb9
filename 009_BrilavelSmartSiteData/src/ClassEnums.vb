' Declares the contract a reader of HRP files fulfils for ClassRecMember and other callers. It
' creates members, fills their measurement data for single dates or ranges, reports date bounds
' and alarms, and raises EventReading with running and total counts while loading. CursorKind
' names two cursors, and IMovingAverage builds a new member from a source member.
Imports Brilavel.SmartSite.Lib
Public Enum CursorKind
    CursorA
    CursorB
End Enum

Public Interface IDataReader
    Event EventReading(ByVal sender As Object, ByVal NowReadCount As Integer, ByVal TotalReadCount As Integer)
    Enum idrReadMode
        ''' <summary>
        ''' The0HourIsPrevDay is 0 and The0HourIsToday is 1; mode_Real is an alias with the same
        ''' value, 1.
        ''' </summary>
        The0HourIsPrevDay
        The0HourIsToday
        ''' <summary>実時刻どおり（0時のデータはその日に属す）</summary>
        mode_Real = The0HourIsToday
    End Enum
    ''' <summary>CreateMember はメンバー数を返し、0 は開けなかったことを表す</summary>
    Enum idrOpenResult
        OpenResult_Failed = 0
    End Enum
    Function CreateMember() As Integer
    Function GetAllMember() As List(Of ClassRecMember)
    Sub ReadMemberInfo(ByVal MemberList As List(Of ClassRecMember), Optional ByVal Dummy As Boolean = True)
    ''' <summary>
    ''' ClassRecMember calls this overload and then reads its MeasData at once, so an implementation
    ''' must leave that member's data loaded for d.
    ''' </summary>
    Sub ReadData(ByVal Member As ClassRecMember, ByVal ReadDate As Date)
    Sub ReadData(ByVal Member As ClassRecMember, ByVal StartDate As Date, ByVal StopDate As Date)
    Sub ReadData(ByVal MemberList As List(Of ClassRecMember), ByVal StartDate As Date, ByVal StopDate As Date)
    Sub ClearData()
    ReadOnly Property ReadFileFullName() As String
    Sub RefreshDateInfo()
    Function GetLastReadError() As Boolean
    Property MaxReadCount() As Integer
    ReadOnly Property OldestDate() As Date
    ReadOnly Property NewestDate() As Date
    ''' <summary>
    ''' ClassRecMember.GetNewestDate passes a one-item list here.
    ''' </summary>
    Function GetSmallestNewDate(ByVal MemberList As List(Of ClassRecMember)) As Date
    Function GetBiggestNewDate(ByVal MemberList As List(Of ClassRecMember)) As Date
    Function GetSmallestOldDate(ByVal MemberList As List(Of ClassRecMember)) As Date
    Property ReadMode() As idrReadMode
    ''' <summary>表示用に読む（表示桁を設定ファイルから取る）か否か</summary>
    Property ReadForDisplay() As Boolean
    Function GetAlarmList(ByVal MemberList As List(Of ClassRecMember)) As List(Of ClassAlarmData)

    Sub GetModuleProperty(ByVal ID_Upper As Integer, ByVal ID_Middle As Integer, ByRef Count As Integer)
    Sub CheckAndCorrectDuplicateID(ByVal ReaderList As List(Of IDataReader))
End Interface

Public Interface IMovingAverage
    Function CreateMovingAverageMember(ByVal Source As ClassRecMember, _
                       ByVal AveMinute As Integer, _
                       ByVal DateList As List(Of Date)) As ClassRecMember
End Interface
