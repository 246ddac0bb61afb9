''' <summary>
''' Holds index constants for alarm and channel setting items, plus two overloads that create a
''' Label or Button, size and place it, and add it to a form. The new control is passed back through
''' the ByRef argument, so the caller's variable ends up pointing at the control now shown on the
''' form.
''' </summary>
Module FormTool

    ''' <summary>
    ''' Alarm item indices 0 to 4, as named by their comments.
    ''' </summary>
    Public Const ALARM_MEASURE_ITEM = 0 '計測項目
    Public Const ALARM_LOW_VALUE = 1    '下限値
    Public Const ALARM_HI_VALUE = 2     '上限値
    Public Const ALARM_ALARMSOUND = 3   '警報音設定
    Public Const ALARM_BUILD = 4        '警報音ビルド設定

    ''' <summary>
    ''' Channel setting item indices 0 to 4; they reuse the same numbers as the alarm group, so the
    ''' two sets must not be mixed.
    ''' </summary>
    Public Const CHSET_MEASURE_ITEM = 0 '計測項目
    Public Const CHSET_CHCOMMENT = 1    'CHコメント
    Public Const CHSET_DECIMAL = 2      '小数点位置
    Public Const CHSET_UNIT = 3         '単位
    Public Const CHSET_SCALING = 4      'スケーリング

    '-----------------------------------------------------------------------
    '機能：ラベルコントロール作成
    '
    '引数：Size_X           I:X方向の長さ
    '      Size_Y           I:Y方向の長さ
    '      Point_X          I:X方向の座標
    '      Point_Y          I:Y方向の座標
    '      Control          I/O:コントロール名
    '      SetForm          I:親フォーム
    '      Text             I:表示する文字列
    '
    '戻り値：なし
    '
    '備考    :
    '-----------------------------------------------------------------------
    Public Sub CreateFormData(ByVal Size_X As Integer, ByVal Size_Y As Integer, _
                           ByVal Point_X As Integer, ByVal Point_Y As Integer, _
                           ByRef Control As Label, ByVal SetForm As Form, _
                           Optional ByVal Text As String = " ")
        ' A new Label is always created; whatever Control referred to before is replaced in the
        ' caller but not removed from any form. The default text is a single space.
        Control = New Label With {.Text = Text}
        Control.Size = New System.Drawing.Size(Size_X, Size_Y)
        Control.Location = New System.Drawing.Point(Point_X, Point_Y)
        SetForm.Controls.Add(Control)
    End Sub

    '-----------------------------------------------------------------------
    '機能：ボタンコントロール作成
    '
    '引数：Size_X           I:X方向の長さ
    '      Size_Y           I:Y方向の長さ
    '      Point_X          I:X方向の座標
    '      Point_Y          I:Y方向の座標
    '      Control          I/O:コントロール名
    '      SetForm          I:親フォーム
    '      Text             I:表示する文字列
    '
    '戻り値：なし
    '
    '備考    :
    '-----------------------------------------------------------------------
    Public Sub CreateFormData(ByVal Size_X As Integer, ByVal Size_Y As Integer, _
                           ByVal Point_X As Integer, ByVal Point_Y As Integer, _
                           ByRef Control As Button, ByVal SetForm As Form, _
                           Optional ByVal Text As String = " ")
        ' Same steps as the Label overload: the caller's variable receives the new Button, which
        ' is added to SetForm's Controls.
        Control = New Button With {.Text = Text}
        Control.Size = New System.Drawing.Size(Size_X, Size_Y)
        Control.Location = New System.Drawing.Point(Point_X, Point_Y)
        SetForm.Controls.Add(Control)
    End Sub

End Module
