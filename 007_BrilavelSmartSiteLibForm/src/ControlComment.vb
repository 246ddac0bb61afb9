''' <summary>
''' User control wrapping one comment text box, exposing its text and a character limit kept between
''' 1 and 20.
''' </summary>
Public Class ControlComment

    ''' <summary>
    ''' Scale mode is applied before InitializeComponent builds the controls, and the default font
    ''' after they exist.
    ''' </summary>
    Sub New()

        ' この呼び出しはデザイナで必要です。
        Call [Lib].ModuleFormTool.AutoScaleModeSetting(Me)
        InitializeComponent()
        Call [Lib].ModuleFormTool.DefaultFontSetting(Me)

    End Sub


    Public Property Comment() As String
        Get
            Return TextComment.Text
        End Get
        Set(ByVal value As String)
            TextComment.Text = value
        End Set
    End Property

    Public Property MaxLength() As Integer
        Get
            Return TextComment.MaxLength
        End Get
        Set(ByVal value As Integer)
            ' Values outside 1 to 20 are ignored and the previous limit stays; for example,
            ' setting 25 leaves MaxLength unchanged.
            If value >= 1 And value <= 20 Then
                TextComment.MaxLength = value
            End If
        End Set
    End Property

    Public Function Check(ByVal fMsg As Boolean) As Boolean
        Return True
    End Function

End Class
