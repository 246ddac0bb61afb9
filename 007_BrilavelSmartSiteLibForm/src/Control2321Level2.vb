' Edits one trigger level as free text in two text boxes, with a combo box choosing between a
' single threshold and a Lo–Hi range. LoadSetting fills the boxes, converting through the member
' setting when one is given and showing raw numbers otherwise. CheckSetting validates the text,
' and SaveSetting converts it back the same way. For single-threshold types TextLo is hidden, so
' TextHi alone holds the threshold.
Option Strict On

Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject

Friend Class Control2321Level2

    ''' <summary>
    ''' Passed as the lower and upper limits to ModuleString.IsValid for every box that is checked.
    ''' </summary>
    Private Const VALUE_ABS_MIN As Single = 0.000000000001F
    Private Const VALUE_ABS_MAX As Single = 1000000000000.0F
    Private MemberSetting As ModuleMeasMember.ClassMeasMemberSetting


    '==================================================
    '初期化
    '==================================================
#Region "初期化"

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        Call ModuleFormTool.AutoScaleModeSetting(Me)
        Call InitializeComponent()
        Call ModuleFormTool.DefaultFontSetting(Me)
        Call InitResources()

    End Sub
#End Region


    '==================================================
    'メソッド
    '==================================================
#Region "メソッド"

    Public Sub LoadSetting(ByVal Level As Module2321.ClassSetting2321.StructTriggerLevel, ByVal aMemberSetting As ModuleMeasMember.ClassMeasMemberSetting)
        Me.MemberSetting = aMemberSetting
        ' The list is rebuilt on each call. The following SelectedIndex assignment raises the
        ' handler that shows or hides TextLo.
        Me.ComboBox1.Items.Clear()
        Me.ComboBox1.Items.AddRange(Class2321.GetStrArrayCompValueTriggerType)
        Me.ComboBox1.SelectedIndex = CInt(Level.Type)
        If (Me.MemberSetting IsNot Nothing) Then
            Me.TextLo.Text = Me.MemberSetting.ToAlarmString(Level.LoValue)
            Me.TextHi.Text = Me.MemberSetting.ToAlarmString(Level.HiValue)
            Call SetUnit(MemberSetting.Unit)
        Else
            Me.TextLo.Text = String.Empty
            Me.TextHi.Text = String.Empty
            ' Without a member setting, a magnitude of 3.4E+38 or more, an infinity or NaN leaves
            ' the box empty instead of showing the raw number.
            If Math.Abs(Level.LoValue) < 3.4E+38F Then Me.TextLo.Text = Level.LoValue.ToString
            If Math.Abs(Level.HiValue) < 3.4E+38F Then Me.TextHi.Text = Level.HiValue.ToString
            Call SetUnit(String.Empty)
        End If
    End Sub

    Public Sub SetUnit(ByVal Unit As String)
        Me.LabelUnit.Text = Unit
    End Sub

    Public Sub SaveSetting(ByRef Level As Module2321.ClassSetting2321.StructTriggerLevel)
        Level.Type = CType(Me.ComboBox1.SelectedIndex, Module2321.Enum2321TriggerType)
        ' The threshold is read from TextHi, the box that stays visible for these types, and is
        ' copied to both values.
        If (Level.Type = Module2321.Enum2321TriggerType.Level_Low) OrElse (Level.Type = Module2321.Enum2321TriggerType.Level_High) Then
            Level.LoValue = CalcRealValue(Me.TextHi.Text)
            Level.HiValue = Level.LoValue
        Else
            ' No error handling here: with no member setting, CSng throws on text it cannot parse,
            ' and CheckSetting validates the same boxes.
            Level.LoValue = CalcRealValue(Me.TextLo.Text)
            Level.HiValue = CalcRealValue(Me.TextHi.Text)
        End If
    End Sub

    Private Function CalcRealValue(ByVal s As String) As Single
        If (MemberSetting Is Nothing) Then
            Return CSng(s)
        Else
            Return MemberSetting.ToAlarmLoValue(s)
        End If
    End Function

    Public Function CheckSetting() As Boolean
        Dim CurrentTextBox As TextBox = Nothing
        Dim ErrorMsg As String = Nothing

        ' Checks run on Lo, then on Hi, then on their order, and stop at the first failure. That
        ' failure picks both the box to focus and the message, which comes from IsValid or from
        ' the Hi/Lo resource. Equal values count as a failure.
        Select Case CType(Me.ComboBox1.SelectedIndex, Module2321.Enum2321TriggerType)
            Case Module2321.Enum2321TriggerType.Level_Low, Module2321.Enum2321TriggerType.Level_High
                If Not ModuleString.IsValid(TextHi.Text, VALUE_ABS_MIN, VALUE_ABS_MAX, ErrorMsg) Then
                    CurrentTextBox = Me.TextHi
                End If

            Case Else
                If Not ModuleString.IsValid(TextLo.Text, VALUE_ABS_MIN, VALUE_ABS_MAX, ErrorMsg) Then
                    CurrentTextBox = Me.TextLo
                ElseIf Not ModuleString.IsValid(TextHi.Text, VALUE_ABS_MIN, VALUE_ABS_MAX, ErrorMsg) Then
                    CurrentTextBox = Me.TextHi
                ElseIf CSng(TextLo.Text) >= CSng(TextHi.Text) Then
                    CurrentTextBox = Me.TextHi
                    ErrorMsg = My.Resources.Control2321Level_Res.Res_HiLoError                      '"上限≦下限です。"
                End If

        End Select

        If CurrentTextBox Is Nothing Then Return True

        MsgBox(ErrorMsg, MsgBoxStyle.Exclamation)
        CurrentTextBox.SelectAll()
        CurrentTextBox.Focus()
        Return False

    End Function

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Select Case CType(Me.ComboBox1.SelectedIndex, Module2321.Enum2321TriggerType)
            ' Hiding TextLo and the separator leaves TextHi as the single threshold box.
            Case Module2321.Enum2321TriggerType.Level_Low, Module2321.Enum2321TriggerType.Level_High
                Me.TextLo.Visible = False
                Me.LabelTo.Visible = False
            Case Else
                Me.TextLo.Visible = True
                Me.LabelTo.Visible = True
        End Select
    End Sub

    Private Sub InitResources()
        Me.LabelTo.Text = My.Resources.Control2321Level_Res.Res_DecimalRangeFromTo             '"～"
    End Sub


#End Region

End Class
