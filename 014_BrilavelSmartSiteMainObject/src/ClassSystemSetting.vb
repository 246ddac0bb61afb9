''' <summary>
''' Holds the program's system settings in one serializable object, with a nested structure or class
''' for each group of options: alarms, interval alarm watching, time adjustment, monitoring,
''' waveform display and data import. The structure groups are stored directly as fields, and the
''' class groups are created by field initializers. Both classes provide a Clone method that copies
''' every field into a new instance, so a copy can be edited without changing the original. The
''' constructor sets defaults after the initializers have run, so any member it leaves alone keeps
''' the zero value of its type: False, 0 or Nothing.
''' </summary>
<Serializable()> _
Public Class ClassSystemSetting

    ''' <summary>
    ''' アラーム
    ''' </summary>
    Public Structure StructAlarm
        ''' <summary>警報が発生した時にポップアップさせるかどうか</summary>
        Public PopupList As Boolean
        ''' <summary>警報を自動的に確認するかどうか</summary>
        Public AutoRecognized As Boolean
        ''' <summary>再警報を行うかどうか</summary>
        Public ReAlarm As Boolean
        ''' <summary>再警報する間隔[sec]</summary>
        Public ReAlarmInterval As Integer
        ''' <summary>警報音を鳴らすかどうか</summary>
        Public AlarmSoundEnabled As Boolean
        ''' <summary>警報音</summary>
        Public AlarmSoundFile As String
        ''' <summary>通信エラー音を鳴らすかどうか</summary>
        Public ComErrorSoundEnabled As Boolean
        ''' <summary>通信エラー音</summary>
        Public ComErrorSoundFile As String
        ''' <summary>同一エラーをその間隔内で発生した場合まとめてしまう幅[sec]</summary>
        ''' <remarks>
        ''' 同一エラーが間隔以内に複数発生した場合には、後のものは記録されない
        ''' </remarks>
        Public ComErrorFilterWidth As Integer

        ''' <summary>警報非検出時間帯リストを取得または設定する</summary>
        Public NoAlarmTimeSpanList As List(Of ClassTimeSpan)
    End Structure

    Public Structure StructIntAlarmWatch
        Public AlarmWatch As Boolean
        Public Interval As Integer
        Public WatchTimesUntilMonitor As Integer
        Public AutoStart As Boolean
    End Structure

    Public Structure StructTimeAdjust
        Public Enabled As Boolean
        Public ConstTime As List(Of Date)
    End Structure

    Public Structure StructMonitor
        Public MonitorInterval As Integer
        Public AutoStart As Boolean
    End Structure

    Public Structure StructClientSetting
        Public ServerAdr As String
        Public PortNo As Integer
        Public TimeoutSec As Integer
    End Structure

    ''' <summary>警報非検出時間帯情報</summary>
    Public Class ClassTimeSpan

        Public fUse As Boolean

        Public TimeFrom As DateTime
        Public TimeTo As DateTime

    End Class

    Public Class ClassWave
        Public TopMost As Boolean
        Public DispAuto As Boolean

        ''' <summary>
        ''' Returns a new instance holding the same two Boolean values, so changing the copy leaves
        ''' this one unchanged.
        ''' </summary>
        Public Function Clone() As ClassWave
            Dim Temp As New ClassWave
            With Temp
                .TopMost = TopMost
                .DispAuto = DispAuto
            End With
            Return Temp
        End Function
    End Class

    ''' <summary>
    ''' Field initializers run once for each new instance, so StartDate and StopDate both start as
    ''' the date the object is created.
    ''' </summary>
    Public Class Class2354DataRead
        ''' <summary>データ取込先フォルダ</summary>
        Public RecFolder As String = ""
        ''' <summary>データ取り込み期間を使用するか</summary>
        Public OptionEnabled As Boolean = False
        ''' <summary>データ取り込み期間：開始</summary>
        Public StartDate As Date = Today
        ''' <summary>データ取り込み期間：終了</summary>
        Public StopDate As Date = Today

        ''' <summary>インポートしたデータがあるHistoryFile</summary>
        Public HrpFile As String = ""
        ''' <summary>読み込み後、その波形を自動起動で表示するか</summary>
        Public fAutoView As Boolean

        ''' <summary>
        ''' Every field is a value type or a String, so copying them one by one gives a fully
        ''' separate instance.
        ''' </summary>
        Public Function Clone() As Class2354DataRead
            Dim Temp As New Class2354DataRead
            With Temp
                .RecFolder = RecFolder
                .OptionEnabled = OptionEnabled
                .StartDate = StartDate
                .StopDate = StopDate
                .HrpFile = HrpFile
                .fAutoView = fAutoView
            End With
            Return Temp
        End Function
    End Class

    Public CommDetailEnabled As Boolean

    Public UseLanWan As Boolean
    Public WanMode As Boolean

    ''' <summary>アラーム</summary>
    Public Alarm As StructAlarm

    ''' <summary>
    ''' The initializer creates this object before the body of Sub New runs, so the With Wave block
    ''' there always has an instance to set.
    ''' </summary>
    Public Wave As New ClassWave
    Public IntAlarmWatch As StructIntAlarmWatch
    ''' <summary>
    ''' Copying this structure copies only the reference to ConstTime, so both copies then share the
    ''' same list.
    ''' </summary>
    Public TimeAdjust As StructTimeAdjust

    Public Monitor As StructMonitor

    Public Data2354Read As New Class2354DataRead

    Public Sub New()
        ' Alarm is a structure field, not a property, so this With block writes into the stored
        ' value itself; NoAlarmTimeSpanList and both sound file names stay Nothing.
        With Alarm
            .PopupList = True

            .ReAlarm = True

            ' 1800 seconds is 30 minutes, used for both the re-alarm interval and the error filter
            ' width.
            .ReAlarmInterval = 1800
            .ComErrorFilterWidth = 1800
        End With

        With Wave
            .DispAuto = False
            .TopMost = True
        End With

        ' AlarmWatch and AutoStart are not set here, so they stay False.
        With IntAlarmWatch
            .Interval = 5
            .WatchTimesUntilMonitor = 2
        End With

        With TimeAdjust
            .ConstTime = New List(Of Date)
        End With

        With Monitor
            .MonitorInterval = 500
            .AutoStart = False
        End With
    End Sub

End Class
