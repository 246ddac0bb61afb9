' An event argument that carries one layout name, plus an enum of layout part kinds with fixed
' integer values. A variable of the enum that is never assigned holds 0, which is None.
Imports Brilavel.SmartSite.Lib

''' <summary>レイアウトオブジェクトの繰り上げ/下げコマンドのイベント引数クラス</summary>
Public Class LayoutNameEventArgs
    Inherits EventArgs

    ''' <summary>
    ''' Starts as String.Empty, but the only constructor always overwrites it, so a Nothing argument
    ''' is stored as Nothing.
    ''' </summary>
    Private _LayoutName As String = String.Empty

    Property LayoutName() As String
        Get
            ' Assigning to the property name sets the getter's return value.
            LayoutName = _LayoutName
        End Get
        Set(ByVal Value As String)
            _LayoutName = Value
        End Set
    End Property

    Public Sub New(ByVal layoutName As String)

        ' This goes through the property setter, which stores the name as given without any check.
        Me.LayoutName = layoutName

    End Sub

End Class

''' <summary>レイアウトオブジェクトの種別</summary>
Public Enum EnumLayoutPartsType
    ''' <summary>不明</summary>
    None = 0
    ''' <summary>コメント</summary>
    Comment = 1
    ''' <summary>ボタン</summary>
    Button = 2
    ''' <summary>測定ラベル</summary>
    MeasLabel = 3
    ''' <summary>リニアバー</summary>
    GraphicBar = 4
    ''' <summary>画像</summary>
    PictureBox = 5
    ''' <summary>LED</summary>
    IoPicture = 6
    ''' <summary>EVA操作</summary>
    ComWindow = 7
    ''' <summary>親フォーム操作</summary>
    ComButton = 8
    ''' <summary>EVA表示オブジェクト</summary>
    DispObject = 9
    ''' <summary>トレンドグラフ</summary>
    TrendGraph = 10
    ''' <summary>コマンドボタン</summary>
    CommandButton = 11
    ''' <summary>リンクボタン</summary>
    LinkButton = 12
    ''' <summary>ALM上限ラベル</summary>
    AlarmHiLabel = 13
    ''' <summary>ALM下限ラベル</summary>
    AlarmLoLabel = 14
    ''' <summary>ON/OFF</summary>
    AlarmOnOff = 15
    ''' <summary>メンバー用コメント</summary>
    MemberCommentLabel = 16

End Enum
