Imports System.Xml.Serialization
Imports Brilavel.SmartSite.MainObject.SysDefine
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.LibBridge

''' <summary>レイアウトファイル(レイアウト名.xml)の内容</summary>
<Serializable()> _
Public Class ClassLayoutSave
    ''' <summary>背景画像ファイル名(設定フォルダ内)</summary>
    Public Picture As String = ""
    ''' <summary>
    ''' Point and Size are structures with settable public members, so XmlSerializer stores them as
    ''' nested elements.
    ''' </summary>
    Public PicturePoint As Point
    Public PictureSize As Size
    ''' <summary>
    ''' Colors in these classes are kept as Integer ARGB values rather than Color, whose properties
    ''' are read-only and so are not written by XmlSerializer. Convert them back with
    ''' Color.FromArgb; the default here is opaque white.
    ''' </summary>
    Public PictureColor As Integer = Color.White.ToArgb
    ''' <summary>モニター表示要素</summary>
    Public MonitorData As New List(Of MonitorSave)
    ''' <summary>レイアウト部品(種別は ControlTypeForXml)</summary>
    Public LayoutParts As New List(Of ControlSave)

    ''' <summary>旧形式の種別ごとのリスト(読込時に LayoutParts へ移す)</summary>
    Public CommentData As List(Of ControlSave)
    ''' <summary>
    ''' The legacy lists have no initializer, so they stay Nothing unless an old file contains them;
    ''' code that reads them must test for Nothing before moving their items into LayoutParts.
    ''' </summary>
    Public ButtonData As List(Of ControlSave)
    Public MeasLabelData As List(Of ControlSave)
    Public MeasGraphicData As List(Of ControlSave)
    Public PictureData As List(Of ControlSave)
    Public LayoutPartsData As List(Of ControlSave)
End Class

''' <summary>レイアウトツリーの1ノード(レイアウトフォルダ名.xml)</summary>
<Serializable()> _
Public Class LayoutNode
    ''' <summary>
    ''' The parent is recorded only as a pair of name and type, not as an object reference, so the
    ''' link is kept as plain fields in the file.
    ''' </summary>
    Public MyName As String
    Public MyType As Integer
    Public ParentName As String
    Public ParentType As Integer
    ''' <summary>"F1"～"F8"、割当なしは Nothing</summary>
    Public FunctionKey As String
End Class

''' <summary>レイアウト部品1つの保存内容</summary>
<Serializable()> _
Public Class ControlSave
    Public Point As Point
    Public Size As Size
    Public ControlType As EnumLayoutPartsType
    ''' <summary>
    ''' Both ControlType and this Integer twin are serialized; the summary on LayoutParts names this
    ''' field as the one that gives a part's kind.
    ''' </summary>
    Public ControlTypeForXml As Integer
    ''' <summary>
    ''' FontSave holds the five arguments of the Font(name, size, style, unit, gdiCharSet)
    ''' constructor, which is enough to recreate the Font after loading.
    ''' </summary>
    Public FontSize As FontSave
    Public FontColor As Integer
    Public BackgroundColor As Integer
    Public AutoSize As Boolean
    ''' <summary>
    ''' XmlSerializer runs the parameterless constructor first, so elements missing from an older
    ''' file keep these initial values: centered text and moving allowed.
    ''' </summary>
    Public TextAlign As ContentAlignment = ContentAlignment.MiddleCenter
    Public AllowMove As Boolean = True
    Public LinkName As String
    ''' <summary>
    ''' None of the per-kind item fields from here down is initialized, so after loading any of them
    ''' may be Nothing and must be checked before use.
    ''' </summary>
    Public MemberList As List(Of MeasMemberSaveLoad)
    Public Monitor As MonitorItem
    Public Graphic As GraphicItem
    Public PictureItem As PictureItem
    Public IoPicture As IoPictureItem
    Public LinkButton As LinkButtonItem
    Public CommandButton As CommandButtonItem
    Public ComWindow As ComWindowItem
    Public ComButton As ComButtonItem
    Public DispObject As DispObjectItem

    ''' <summary>フォント</summary>
    <Serializable()> _
    Public Class FontSave
        Public Name As String
        Public Size As Single
        Public Style As FontStyle
        Public GraphicsUnit As GraphicsUnit
        Public GdiCharSet As Byte
    End Class
End Class

''' <summary>測定項目を表示する部品の設定</summary>
<Serializable()> _
Public Class MonitorItem
    Public NormalColor As Integer
    Public AlarmColor As Integer
    ''' <summary>単位を表示するか</summary>
    Public Unit As Boolean = True
    ''' <summary>ON/OFF表示の文字(Nothing は既定の表示)</summary>
    Public OnComment As String
    Public OffComment As String
    ''' <summary>旧形式の単一測定項目</summary>
    Public InternalID As Long
    Public ComID As Integer
    Public ModuleID As Integer
    Public ModuleType As Integer
    Public MaxMemberIndex As Integer
    Public MemberIndex As Integer
End Class

''' <summary>リンクボタンの設定</summary>
<Serializable()> _
Public Class LinkButtonItem
    Public ButtonText As String
    ''' <summary>リンクボタンのパスワード(空はなし)</summary>
    Public Password As String
End Class

''' <summary>コマンドボタンの設定</summary>
<Serializable()> _
Public Class CommandButtonItem
    Public ButtonName As String
    Public CommandFileFullPath As String
    Public CommandOption As String
End Class

''' <summary>EVA操作(通信ウィンドウ)の設定</summary>
<Serializable()> _
Public Class ComWindowItem
    ''' <summary>通信モジュールのID、測定モジュールの場合は -1(mmsl)</summary>
    Public ObjID As Integer = -1
    Public mmsl As MeasMemberSaveLoad
    Public AsciiCommand As String
    Public CommCycle As Integer
    Public Comments As New List(Of String)
    Public ColumnWidth As Integer()
    ''' <summary>
    ''' ColumnWidth has no initializer and may be Nothing; the header row is shown by default.
    ''' </summary>
    Public ColumnHeaderVisible As Boolean = True
End Class

''' <summary>親フォーム操作(登録コマンド送信ボタン)の設定</summary>
<Serializable()> _
Public Class ComButtonItem
    Public MeasModuleList As New List(Of MeasMemberSaveLoad)
    ''' <summary>
    ''' This runs parallel to MeasModuleList: entry i is the 1-based registered command number
    ''' (CommandIndex + 1) for module i, the form that DialogLayoutComButton reads and writes.
    ''' </summary>
    Public CommandNoList As New List(Of Integer)
    ''' <summary>旧形式: 全モジュール共通のコマンド番号</summary>
    Public CommandNo As Integer
End Class

''' <summary>リニアバーの設定</summary>
<Serializable()> _
Public Class GraphicItem
    ''' <summary>
    ''' A new bar spans 0 to 1 with one main and one assisting scale division; a file without these
    ''' elements keeps those values.
    ''' </summary>
    Public GraphicMax As Single = 1
    Public GraphicMin As Single = 0
    ''' <summary>移動方向(0-Left～1-Right)</summary>
    Public Direction As Integer
    Public LimitLineEnabled As Boolean
    Public LimitLineColor As Integer
    Public GaugeEnabled As Boolean
    Public PanelColor As Integer
    Public ScaleNumber As Integer = 1
    Public AssistScaleNumber As Integer = 1
    Public ScaleColor As Integer
End Class

''' <summary>画像部品の設定</summary>
<Serializable()> _
Public Class PictureItem
    Public ImageFileFullPath As String
    ''' <summary>自動更新(2枚の画像を交互に表示)</summary>
    Public AutoRefresh As Boolean
    Public RefreshIntervalSec As Integer
    ''' <summary>
    ''' This is the second image, shown in turn with ImageFileFullPath when AutoRefresh is on, every
    ''' RefreshIntervalSec seconds.
    ''' </summary>
    Public changeImageFileFullPath As String
End Class

''' <summary>LED(測定項目のON/OFFで画像か色を切り替える)の設定</summary>
<Serializable()> _
Public Class IoPictureItem
    ''' <summary>(0):OFF時の画像 (1):ON時の画像</summary>
    Public Images As String() = {"", ""}
    Public UseImage As Boolean
    Public BorderStyle As BorderStyle = BorderStyle.None
    ''' <summary>アラーム状態を表示するか(クリックで異常認識)</summary>
    Public fDispAlarmStatus As Boolean
    ''' <summary>拡張モード: ONになった項目ごとの画像(先頭優先)</summary>
    Public ImageExMode As Boolean
    Public ImageExList As New List(Of ImageEx)

    ''' <summary>測定項目ごとの画像</summary>
    <Serializable()> _
    Public Class ImageEx
        Public Image As String
        Public ObjSL As MeasMemberSaveLoad
    End Class

    ''' <summary>公開フィールドの複製</summary>
    Public Function ClonePublicObject() As IoPictureItem
        ' The helper's result is cast with DirectCast, so it must be an IoPictureItem or an
        ' InvalidCastException is thrown.
        Return DirectCast([Lib].ModuleSystem.CloneSerializableObject(Me), IoPictureItem)
    End Function
End Class

''' <summary>EVA表示オブジェクトの設定</summary>
<Serializable()> _
Public Class DispObjectItem
    ''' <summary>0:文字 1:色 2:ボタン</summary>
    Public ControlType As Integer
    Public ObjectID As Long
    Public ItemIndex As Integer
    ''' <summary>ボタンの表示文字(空は項目名)</summary>
    Public Text As String
    Public BorderStyle As BorderStyle = BorderStyle.None
End Class

''' <summary>グラフ関連データの管理</summary>
Public Class ClassGraphDataManager
    ''' <summary>
    ''' Only the system manager reference is stored, and it is set once by the constructor.
    ''' </summary>
    Private SysManager As ClassSystemManager
    Public Sub New(ByVal a_SysManager As ClassSystemManager)
        SysManager = a_SysManager
    End Sub
End Class
