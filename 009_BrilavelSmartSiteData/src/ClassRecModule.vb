Option Strict On
Option Explicit On

''' <summary>
''' 計測単位を表します
''' </summary>
Friend Class ClassRecModule
    Implements IComparable(Of ClassRecModule)
    ''' <summary>
    ''' 通信ユニットID
    ''' </summary>
    Public ComID As Integer
    ''' <summary>
    ''' モジュールID
    ''' </summary>
    Public ModuleID As Integer

    ''' <summary>
    ''' モジュールタイプ
    ''' </summary>
    Public ModuleType As Integer

    ''' <summary>
    ''' そのモジュールを使用している入力CH数
    ''' </summary>
    Public RecMemberCount As Integer
    ''' <summary>
    ''' コメント
    ''' </summary>
    Public Comment As String                            '  ユーザが設定した文字列で存在しない場合もある
    ''' <summary>
    ''' 記録開始時刻
    ''' </summary>
    Public RecStartDate As Date

    ''' <summary>ファイルバージョン</summary>
    Public FileVersion As Integer

    ''' <summary>このファイルの持つMemberのリスト</summary>
    Public MemberList As List(Of ClassRecMember)

    ''' <summary>
    ''' データが存在する最も古い日付
    ''' </summary>
    Public FileOldestDate As Date = Date.MinValue

    ''' <summary>
    ''' データが存在する最も新しい日付
    ''' </summary>
    Public FileNewestDate As Date = Date.MinValue

    ''' <summary>
    ''' メンバー情報が最後に読み込まれた現在時刻
    ''' </summary>
    Public FileMemberInfoDate As Date = Date.MinValue

    ''' <summary>
    ''' ディスプレイ設定ファイル更新時刻
    ''' </summary>
    Public DispSettingFileWriteTime As Date = Date.MinValue

    ''' <summary>
    ''' これまでに読み込んだデータの日付のリスト
    ''' </summary>
    Public ReadDateList As List(Of Date) = New List(Of Date)

    ''' <summary>
    ''' Has no initializer, so it stays Nothing until assigned, unlike ReadDateList.
    ''' </summary>
    Friend AlarmList As List(Of ClassAlarmData)


    ''' <summary>
    ''' Sorted by ComID first, then ModuleID.
    ''' </summary>
    Public Function CompareTo(ByVal other As ClassRecModule) As Integer Implements System.IComparable(Of ClassRecModule).CompareTo
        Dim comparer As Integer
        comparer = Me.ComID - other.ComID
        If comparer <> 0 Then
            Return comparer
        End If

        ' Equal ComID and ModuleID compare as 0, and List.Sort does not keep the order of such
        ' modules.
        Return Me.ModuleID - other.ModuleID
    End Function
End Class
