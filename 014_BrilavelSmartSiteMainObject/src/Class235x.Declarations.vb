Option Strict On
Option Explicit On

Partial Public Class Class235x

    '**************************************************************************
    '**								メンバー変数(2354/メール/波形/アラーム)			**
    '**************************************************************************
    Protected FtpSetting As New Module2354.ClassFtpSetting
    Protected FtpClientSetting As New Module2354.ClassFtpClientSetting
    Protected SntpClientSetting As New Module2354.ClassSntpClientSetting
    Protected Rec2354Setting As New Module2354.Class2354Record
    Protected Demand2354Setting As New Module2354.Class2354DemandSetting

    ''' <summary>メール受信者アドレス(MailAdr.xml)と、それを読んだコンフィグレーション名</summary>
    Protected MailAdrList As List(Of String)
    Private ConfigurationName As String

    ''' <summary>マップエディタでの設定送信結果</summary>
    Protected SendResult As Boolean

    ''' <summary>
    ''' Its collection runs on a separate thread, and completion is reported only through its
    ''' CollectCompleted event, raised through ExecMainThread after the thread's work returns.
    ''' </summary>
    Private WaveCollectObj As ClassWaveCollect
    Private fCancelWaveCollect As Boolean
    Private fRaiseEvent As Boolean
    ''' <summary>前回の全波形収集(ba)・全モジュールアラーム収集(bb)の時刻</summary>
    Private ba As Date = Now
    Private bb As Date

    Private fRunningAlarmCollection As Boolean
    Private fSaveResult As Boolean

    ''' <summary>メール送信先の最大数。アラーム種別ではこれより小さい値が測定値アラーム</summary>
    Public Const MAX_SEND_ADR As Integer = 16

    ''' <summary>2300 クラスID</summary>
    Public Enum EnumClass235x As Byte
        classClass2300Record = H2300.CLASSID_RECORD
    End Enum

    ''' <summary>通信関数の戻り値</summary>
    Public Enum ICOM As Integer
        ''' <summary>
        ''' Record start and stop code compares communication statuses with the literal 1 instead of
        ''' this member, so the two must stay equal.
        ''' </summary>
        SUCCESS = 1
    End Enum

    ''' <summary>モジュール種別のうち、波形を持つもの(2321)とアナログ監視(2342)</summary>
    Public Enum MEASTYPE As Integer
        WAVE = SysDefine.MODULE_2321
        ANALOG = SysDefine.MODULE_2342
    End Enum

    ''' <summary>記録データ収集(DataCollectionMain / DataCollectionBlock)の結果</summary>
    Public Enum EnumCollectionResult As Integer
        NoComm = 0          '収集すべき記録時刻がなかった
        ''' <summary>
        ''' DataCollection calls CheckCollectionIsOK only for this result. DataCollectionBlock
        ''' starts from it, while DataCollectionMain reaches it only once some record time is due.
        ''' </summary>
        Normal = 1
        Cancel = 2
        ErrorHappend = 3
    End Enum

    ''' <summary>
    ''' アラーム 1 件の取得結果。EnaAlarmList / EnaWaveList は結果に Or で付くフラグ
    ''' (アラームリストに追加あり / 波形の取得あり)
    ''' </summary>
    <Flags()>
    Public Enum GetAlarmResult As Integer
        OK = 0
        NoData = 1
        CommError = 2
        Needless = 4
        ''' <summary>
        ''' The base results all fit in the low byte, so these flags can be combined with any of
        ''' them. Since OK is 0, a value holding only flags still reads as OK in its low byte.
        ''' </summary>
        EnaAlarmList = &H100
        EnaWaveList = &H200
    End Enum

End Class
