' Holds the recording and collection settings as serializable classes. Each has a Clone that makes
' a deep copy by writing the object through BinaryFormatter into memory and reading it back.
' ClassRecordSetting owns a StructCollect value and a StructSetting object, while
' ClassCollectionSetting carries dates, an interval and a recording flag on its own.
Option Strict On
Option Explicit On

'記録設定関連（for 2353)
Public Module ModuleRecord


#Region "記録設定(for 2353)"

    '記録設定(クラス)
    <Serializable()> _
    Public Class ClassRecordSetting
        Public Recording As Boolean                     '現在測定実行中か否か
        Public Collect As StructCollect                 '収集設定
        ''' <summary>
        ''' StructSetting is a class despite its name, so it has to be created here; without New,
        ''' Setting would be Nothing until assigned.
        ''' </summary>
        Public Setting As New StructSetting             '記録設定

        ''' <summary>
        ''' New sets only Mode to 1 and Interval to 60. ConstTime stays Nothing, and the other
        ''' Collect fields stay Nothing, False or 0.
        ''' </summary>
        Public Sub New()
            With Collect
                .Mode = 1
                .Interval = 60
            End With
        End Sub

        'ディープコピー
        Public Function Clone() As ClassRecordSetting
            ' Because Setting is a reference, this round trip is what gives the copy its own
            ' Setting object and its own ConstTime list.
            Dim ms As New IO.MemoryStream
            Dim serializer As _
                New Runtime.Serialization.Formatters.Binary.BinaryFormatter
            serializer.Serialize(ms, Me)
            ms.Position = 0
            Return CType(serializer.Deserialize(ms), ClassRecordSetting)
        End Function

        <Serializable()> _
        Public Class StructSetting
            Public Common As Boolean                    '項目:ファイル共通設定有り無し
            ''' <summary>
            ''' Field initialisers give every new instance CommonInterval 7, StopTimerSec 60 and
            ''' empty project names. The other fields start at False, 0 or DateTime.MinValue.
            ''' </summary>
            Public CommonInterval As Integer = 7        '項目:共通設定時の記録間隔
            Public CommonRecMode As Integer             '項目:記録モード（0:サイクリック 1:連続) add 04.2.24
            Public MemoryFullStop As Boolean            '項目:メモリフルの時停止するか否か
            Public RecStartDate As DateTime             '項目:測定開始日時(デフォルト時は現在+100年)
            Public RecStopDate As DateTime              '項目:測定停止日時(デフォルト時は現在+100年)
            Public TimerStopMode As Boolean             '項目:指定時間自動停止の有無
            Public StopTimerSec As Integer = 60         '項目:指定時間経過後に自動停止する場合の時間(秒)
            Public ProjectName As String = String.Empty '項目:プロジェクトファイル保存用(拡張子無し)
            Public ProjectPath As String = String.Empty '項目:プロジェクトファイル保存フォルダ名
            Public SaveAlarm As Boolean                 '項目:ALMファイル取得有り無し

            Public OutWaveCSV As Boolean                '項目：波形データCSV出力有り無し

            '*** 04.4.16 ***
            Public Common2354 As Boolean

            '*** 2009.XX.XX  2353 Ver8.4.2 Add**
            Public CFFullStop As Boolean
            '****************************************

            '2012.04.16 Add
            Public CsvSave As Boolean

            '*** 2012.12.07 Add 
            Public AlarmAreaRate As Integer

        End Class

        <Serializable()> _
        Public Structure StructCollect  '不揮発メモリ数０の場合の記録設定（収集設定）for 2353
            Public AutoCollect As Boolean   '項目:自動データ収集の有 or 無
            Public BlockCollect As Boolean 'フル・サーキュレーション・フル拡張記録用の自動収集ON/OFF
            Public fSettingCheck As Boolean '項目:2353設定チェック
            Public Mode As Integer             '項目:PERIOD_AUTO_MODE or PERIOD_CONST_MODE
            Public Interval As Integer         '項目:自動サンプリングモードの場合の記録間隔
            ''' <summary>
            ''' This is a reference inside a value structure, so copying Collect copies only the
            ''' list reference, and both copies share one list unless Clone is used.
            ''' </summary>
            Public ConstTime As List(Of DateTime)      '項目:定時モードの場合のリスト
            Public ExecExtApp As Boolean       '項目:外部アプリの実行
            Public ExtAppName As String        '項目:外部アプリケーション名
            Public ExtAppArgument As String    '項目:外部アプリケーションへの引数
            Public fNotDispMsg As Boolean      '項目:取得完了時のメッセージ表示 Add 04.3.19
        End Structure
    End Class

    '記録状態(クラス)for2353のSub1通信用
    '（送信コマンドで利用）
    <Serializable()> Public Class ClassCollectionSetting
        ''' <summary>
        ''' No constructor sets these fields, so a new instance has DateTime.MinValue dates, an
        ''' interval of 0 and Recording False until they are filled in.
        ''' </summary>
        Public StartDate As DateTime           '測定開始日時(2353設定用)
        Public NextDate As DateTime            '次データ収集時刻
        Public StopDate As DateTime            '測定停止日時(2353設定用)
        Public IntervalSec As Integer          '記録間隔(2353設定用)
        Public Recording As Boolean            '測定状態(2353設定用)

        'ディープコピー
        Public Function Clone() As ClassCollectionSetting
            Dim ms As New IO.MemoryStream
            Dim serializer As _
                New Runtime.Serialization.Formatters.Binary.BinaryFormatter
            serializer.Serialize(ms, Me)
            ms.Position = 0
            Return CType(serializer.Deserialize(ms), ClassCollectionSetting)
        End Function

    End Class

#End Region

End Module
