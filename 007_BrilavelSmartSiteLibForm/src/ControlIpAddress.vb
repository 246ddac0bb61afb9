' Provides a four-field IPv4 address entry control whose boxes are mapped in order into TextIp,
' with three labels in Labels. Init fills the boxes from a dotted string, validates them through
' CheckValue and attaches the keyboard handlers on its first call. While typing, the handlers
' allow only digits and backspace, move focus between fields and advance once a field holds three
' characters. ToString rebuilds the dotted address only when CheckValue passes.
Imports Brilavel.SmartSite.Lib

Public Class ControlIpAddress

    Private TextIp(3) As TextBox
    Private Labels(2) As Label
    ''' <summary>
    ''' Set on the first Init so that later Init calls do not attach the same handlers again, which
    ''' would make each event fire more than once.
    ''' </summary>
    Private fOnce As Boolean = False
    Public Sub New()

        ' AutoScaleMode を設定します。
        ModuleFormTool.AutoScaleModeSetting(Me)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加
        ModuleFormTool.DefaultFontSetting(Me)

        Me.TextIp(0) = Me.TextBox1
        Me.TextIp(1) = Me.TextBox2
        Me.TextIp(2) = Me.TextBox3
        Me.TextIp(3) = Me.TextBox4

        Me.Labels(0) = Me.Label1
        Me.Labels(1) = Me.Label2
        Me.Labels(2) = Me.Label3


    End Sub

    Public Sub Init(ByVal AdrStr As String)
        ' 初期化タイミングで呼び出し
        Dim AdrS() As String = Split(AdrStr, ".")
        Dim n As Integer
        ' The text is used only when splitting on "." yields exactly four parts; "10.0.0" or an
        ' empty string blanks every box instead.
        If AdrStr <> "" AndAlso AdrS.GetUpperBound(0) = Me.TextIp.GetUpperBound(0) Then
            For n = 0 To Me.TextIp.GetUpperBound(0)
                Me.TextIp(n).Text = AdrS(n)
            Next
        Else
            For n = 0 To Me.TextIp.GetUpperBound(0)
                Me.TextIp(n).Text = ""
            Next
        End If

        If Not Me.CheckValue(True, False) Then
            For n = 0 To AdrS.GetUpperBound(0)
                Me.TextIp(n).Text = ""
            Next
        End If


        If Me.fOnce = False Then
            Me.fOnce = True
            For n = 0 To Me.TextIp.GetUpperBound(0)
                With Me.TextIp(n)
                    AddHandler .KeyPress, AddressOf Me.Text_KeyPress
                    AddHandler .KeyDown, AddressOf Me.Text_KeyDown
                    AddHandler .TextChanged, AddressOf Me.Text_TextChanged
                End With
            Next
        End If

    End Sub

    ''' <summary>
    ''' 操作の活性/非活性を設定します。
    ''' </summary>
    Public Shadows Property Enabled() As Boolean
        Get
            Enabled = MyBase.Enabled
        End Get
        Set(ByVal Value As Boolean)
            ' The labels and picture box are recoloured to match the boxes' enabled or disabled
            ' background.
            MyBase.Enabled = Value
            Dim bc As Color
            If Value Then
                bc = SystemColors.Window
            Else
                bc = SystemColors.Control
            End If
            For i As Integer = 0 To Me.Labels.GetUpperBound(0)
                Me.Labels(i).BackColor = bc
            Next
            Me.PictureBox1.BackColor = bc


        End Set
    End Property

    Public ReadOnly Property ToString() As String
        Get
            ' An invalid field gives an empty result, and CheckValue also moves focus to that
            ' field.
            If Me.CheckValue(False, False) = False Then
                Return ""
            End If

            Dim s As String = ""
            For i As Integer = 0 To Me.TextIp.GetUpperBound(0)
                If i <> 0 Then
                    s &= "."
                End If
                ' Going through CInt drops leading zeros, so "010" is written as "10".
                s &= CInt(Me.TextIp(i).Text).ToString
            Next


            Return s
        End Get

    End Property


    ''' <summary>
    ''' Returns True when every field passes IsDigit and is at most 255, or when all fields are
    ''' blank and AllowAllSpace is True; otherwise reports the problem and focuses the first bad
    ''' field.
    ''' </summary>
    Public Function CheckValue(ByVal AllowAllSpace As Boolean, Optional ByVal ShowErrorMsg As Boolean = True, Optional ByRef ErrMsg As String = Nothing) As Boolean
        'データの有効性をチェックする

        Dim i As Integer
        If AllowAllSpace = True Then
            'すべて空白を許容の場合

            For i = 0 To Me.TextIp.GetUpperBound(0)
                If Me.TextIp(i).Text <> "" Then
                    Exit For
                End If
            Next
            ' If the loop never exits early, i finishes one past the last index, which means every
            ' box is empty.
            If i = Me.TextIp.GetUpperBound(0) + 1 Then
                '全部にデータがない
                Return True
            End If
        End If

        For i = 0 To Me.TextIp.GetUpperBound(0)
            Dim s As String = Me.TextIp(i).Text
            If ModuleString.IsDigit(s) = False Then
                GoTo ValueError
            End If
            Dim n As Integer = CInt(s)
            If n > 255 Then
                GoTo ValueError
            End If
        Next

        Return True

' Here i still holds the index of the field that failed, so that field is selected and focused.
ValueError:
        If ShowErrorMsg Then MessageBox.Show(My.Resources.ControlIpAddress_Res.Res_ValueError)

        ErrMsg = My.Resources.ControlIpAddress_Res.Res_ValueError

        With Me.TextIp(i)
            .SelectionStart = 0
            .SelectionLength = Len(.Text)
            .Focus()
        End With

        Return False
    End Function

    Private Sub Text_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Select Case Asc(e.KeyChar)
            ' Only backspace and the digits 0 to 9 get through; any other character is swallowed.
            Case 8, 48 To 57
                'back,数字
            Case Else
                e.KeyChar = ""
                e.Handled = True
        End Select
    End Sub

    Private Sub Text_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim n As Integer = Me.GetIndex(sender)

        Select Case e.KeyCode
            ' Space moves to the next field and wraps from the fourth back to the first.
            Case System.Windows.Forms.Keys.Space
                If n = 3 Then
                    n = 0
                Else
                    n += 1
                End If

            Case System.Windows.Forms.Keys.Right
                ' Right moves on only when the caret is already at the end of a field that is not
                ' the last.
                If n = 3 OrElse Me.TextIp(n).SelectionStart <> Len(Me.TextIp(n).Text) Then
                    Exit Sub
                Else
                    n += 1
                End If


            Case System.Windows.Forms.Keys.Left
                ' Left moves back only from the start of a field that is not the first.
                If n = 0 OrElse Me.TextIp(n).SelectionStart <> 0 Then
                    Exit Sub
                Else
                    n -= 1
                End If


            Case Else
                Exit Sub
        End Select

        With Me.TextIp(n)
            ' Left puts the caret at the end of the previous field, Space selects the whole target
            ' field, and Right puts the caret at its start.
            .SelectionStart = IIf(e.KeyCode = Keys.Left, Len(.Text), 0)
            .SelectionLength = IIf(e.KeyCode = Keys.Space, Len(.Text), 0)
            .Focus()
        End With
    End Sub


    Private Sub Text_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim n As Integer = Me.GetIndex(sender)

        ' Three characters fill a field, so focus jumps ahead with the next field's text selected;
        ' the fourth field never advances.
        If n <> 3 AndAlso Len(CType(sender, TextBox).Text) >= 3 Then
            With Me.TextIp(n + 1)
                .SelectionStart = 0
                .SelectionLength = Len(.Text)
                .Focus()
            End With
        End If

    End Sub

    Private Function GetIndex(ByVal sender As Object) As Integer
        For i As Integer = 0 To Me.TextIp.GetUpperBound(0)
            If sender Is Me.TextIp(i) Then
                Return i
            End If
        Next

        ' -1 means the sender is not one of the four address boxes.
        Return -1
    End Function

End Class
