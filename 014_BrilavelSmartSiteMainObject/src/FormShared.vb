Option Explicit On
Option Strict On
''' <summary>
''' Holds the 16x16 and 32x32 module image lists as shared resources.
''' </summary>
Public Class FormShared
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub


End Class
