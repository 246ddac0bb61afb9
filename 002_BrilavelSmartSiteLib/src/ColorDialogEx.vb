Option Strict On

''' <summary>
''' 色選択ダイアログ。VB6互換のColorDialogの代わりに、.NETのColorDialogをColorとShowDialogで使う。
''' </summary>
Public Class ColorDialogEx
    Inherits ColorDialog

    Public Shared Function Create() As ColorDialogEx
        ' FullOpen shows the custom colour panel at once, without an extra click.
        Return New ColorDialogEx With {.FullOpen = True}
    End Function

End Class
