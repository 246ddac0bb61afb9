''' <summary>
''' Display objects that offer a menu. Every Item member takes an index from 0 to ItemCount - 1.
''' </summary>
Public Interface IDispObject

    Event Removing(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' オブジェクトID
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property ObjectID() As Long
    ReadOnly Property ObjectName() As String

    ''' <summary>
    ''' メニューアイテムの数
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property ItemCount() As Integer

    ''' <summary>
    ''' メニューアイテムの名称
    ''' </summary>
    ''' <param name="Index">インデックス(0～)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function ItemName(ByVal Index As Integer) As String

    ''' <summary>
    ''' メニューアイテムのテキスト
    ''' </summary>
    ''' <param name="Index">インデックス(0～)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function ItemText(ByVal Index As Integer) As String

    ''' <summary>
    ''' メニューアイテムのカラー
    ''' </summary>
    ''' <param name="Index">インデックス(0～)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function ItemColor(ByVal Index As Integer) As Color

    ''' <summary>
    ''' メニューアイテムのメソッドが呼ばれた時の処理を記述する
    ''' </summary>
    ''' <param name="Index">インデックス(0～)</param>
    ''' <remarks></remarks>
    Sub ItemMethod(ByVal Index As Integer)

End Interface
