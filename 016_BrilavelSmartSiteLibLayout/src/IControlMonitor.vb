' A contract for a monitor item that shows a measured value with a name label, a comment and a
' unit. It passes the mouse down, move and up events of its name label on to the host. A host can
' read the comment and unit widths, push maximum widths back through the write-only setters, and
' listen for WidthChanged.
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.LibBridge

''' <summary>
''' RefreshMeasValue takes one array of colours per refresh. MonitorSize decides the item height
''' that DefaultHeight reports.
''' </summary>
Public Interface IControlMonitor

    ''' <summary>名称ラベルマウスダウン</summary>
    Event LabelMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    ''' <summary>名称ラベルマウス移動</summary>
    Event LabelMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    ''' <summary>名称ラベルマウスアップ</summary>
    Event LabelMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

    ''' <summary>幅変更通知</summary>
    Event WidthChanged()

    ''' <summary>設定可能なコメント最大幅取得</summary>
    ReadOnly Property ExrMinCommentWidth As Integer
    ''' <summary>コメント最大幅設定</summary>
    WriteOnly Property SetCommentMaxWidth As Integer
    ''' <summary>単位部幅取得</summary>
    ReadOnly Property UnitWidth As Integer
    ''' <summary>単位部最大幅設定</summary>
    WriteOnly Property SetUnitMaxWidth As Integer
    ''' <summary>現在のサイズでの1項目の高さ</summary>
    ReadOnly Property DefaultHeight As Integer
    ''' <summary>表示サイズ(MONITOR_SIZE)</summary>
    Property MonitorSize As Integer


    ''' <summary>計測値更新</summary>
    ''' <param name="MonitorColor">色</param>
    Sub RefreshMeasValue(ByVal MonitorColor() As Color)

    ''' <summary>表示状態を設定します</summary>
    Property Visible() As Boolean

    ''' <summary>色を設定します</summary>
    Property BackColor() As System.Drawing.Color

    ''' <summary>開始座標を設定します</summary>
    Property Location() As System.Drawing.Point

    ''' <summary>サイズを設定します</summary>
    Property Size() As System.Drawing.Size

End Interface
