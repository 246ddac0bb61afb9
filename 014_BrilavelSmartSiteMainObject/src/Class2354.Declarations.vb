Option Strict On
Option Explicit On

Partial Public Class Class2354

    ''' <summary>2354 通信処理の戻り値(COMMSTS_OK は CommDriver.COMM_OK と同じ)</summary>
    Public Const COMMSTS_OK As Integer = CommDriver.COMM_OK
    ''' <summary>
    ''' COMMSTS_CANCEL and COMMSTS_ANALYZEFAIL are the 2354-specific results kept beside COMMSTS_OK.
    ''' </summary>
    Public Const COMMSTS_CANCEL As Integer = 7
    Public Const COMMSTS_ANALYZEFAIL As Integer = 8

    ''' <summary>2354 の CF カード上のドライブと設定フォルダ</summary>
    Public Const STR_CF_PATH As String = "A:\"
    ''' <summary>
    ''' Holds a bare folder name with no separator, unlike STR_CF_PATH, which ends in one.
    ''' </summary>
    Public Const STR_2354_SET_FOLDER As String = "SET"
    ''' <summary>CF カードのクラスタサイズ(ファイルサイズ見積もり用)</summary>
    Public Const CLUSTER_SIZE As ULong = 32768UL
    ''' <summary>アラームデータ保存・デマンドに対応するファームウェアバージョン</summary>
    Public Const FIRMWARE_VERSION_FOR_ALARMDATA As Integer = 265

    ''' <summary>ブロック収集開始時の 2354 の時刻(CheckCollectionIsOK で使う)</summary>
    Private BackupTime2354 As Integer

    ''' <summary>CF カードのファイルコマンド("F" コマンド)の先頭バイトに送るモード</summary>
    Public Enum EnumFCommandMode As Byte
        ''' <summary>
        ''' The enum's underlying type is Byte, so each member converts directly to the single mode
        ''' byte.
        ''' </summary>
        Write = 0
        MakeDir = 1
        Delete = 2
        DeleteDir = 3
        AllDelete = 4
        QuickFormat = 5
    End Enum

End Class
