' Edits one trigger level for a measurement member using two NumericUpDown boxes, a trigger-type
' combo box and range tooltips. LoadSetting fills the combo box and calls ReLoadSetting before
' assigning any value, because ReLoadSetting stores the member setting and derives decimal places,
' bounds and step from the full scale. CheckSetting and SaveSetting both round the boxes to their
' decimal places first. For single-threshold types the combo handler hides the Hi row, so NumLo
' carries the threshold alone.
Option Strict On

Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject

Friend Class Control2321Level

    '==================================================
    '変数定義
    '==================================================
#Region "変数定義"
    ''' <summary>
    ''' Assigned only by ReLoadSetting; the value conversions in LoadSetting and SaveSetting depend
    ''' on it.
    ''' </summary>
    Private MemberSetting As ModuleMeasMember.ClassMeasMemberSetting

    ''' <summary>ツールチップ（Lo）</summary>
    Private TipLo As New ToolTip()
    ''' <summary>ツールチップ（Hi）</summary>
    Private TipHi As New ToolTip()

#End Region


    '==================================================
    'メソッド
    '==================================================
#Region "メソッド"

    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        Call ModuleFormTool.AutoScaleModeSetting(Me)
        Call InitializeComponent()
        Call ModuleFormTool.DefaultFontSetting(Me)
        Call InitResources()

        Me.LabelLo.AutoSize = False
        Me.LabelHi.AutoSize = False

    End Sub

    Public Sub LoadSetting(ByVal a_MemberSetting As ModuleMeasMember.ClassMeasMemberSetting, ByVal Level As Module2321.ClassSetting2321.StructTriggerLevel, ByVal MemberIndex As Integer, ByVal Range As Module2321.Enum2321Range)
        ' Items are added only on the first load, so repeated calls keep a single copy of the
        ' list.
        If Me.ComboBox1.Items.Count = 0 Then
            Me.ComboBox1.Items.AddRange(Class2321.GetStrArrayTriggerType)
        End If
        ' Runs before the values are set because it fixes Minimum and Maximum; a value outside
        ' them throws and lands in the fallbacks below.
        ReLoadSetting(a_MemberSetting, MemberIndex, Range)

        ' Setting the index raises SelectedIndexChanged, which shows or hides the Hi controls for
        ' this type.
        Me.ComboBox1.SelectedIndex = Level.Type
        Try
            Me.NumLo.Value = CDec(MemberSetting.ToAlarmString(Level.LoValue))
        Catch ex As Exception
            ' On a failed conversion or an out-of-range value, single-threshold types fall back to
            ' the maximum and range types to the minimum, while Hi falls back to the maximum
            ' below.
            If (Level.Type = Module2321.Enum2321TriggerType.Level_Low) OrElse (Level.Type = Module2321.Enum2321TriggerType.Level_High) Then
                Me.NumLo.Value = Me.NumLo.Maximum
            Else
                Me.NumLo.Value = Me.NumLo.Minimum
            End If
        End Try
        Try
            Me.NumHi.Value = CDec(MemberSetting.ToAlarmString(Level.HiValue))
        Catch ex As Exception
            Me.NumHi.Value = Me.NumHi.Maximum
        End Try

    End Sub

    '2014/11/18追加
    Public Sub ReLoadSetting(ByVal a_MemberSetting As ModuleMeasMember.ClassMeasMemberSetting, ByVal MemberIndex As Integer, ByVal Range As Module2321.Enum2321Range)
        Me.MemberSetting = a_MemberSetting
        Dim FullScale As Double = Class2321.GetFullScaleValue(MemberIndex, Range)
        Me.LabelUnitLo.Text = Me.MemberSetting.Unit
        Me.LabelUnitHi.Text = MemberSetting.Unit

        ' A DgtNum of -1 gives three decimals.
        If Me.MemberSetting.Disp.DgtNum = -1 Then
            Me.NumLo.DecimalPlaces = 3
            Me.NumHi.DecimalPlaces = 3
        Else
            Me.NumLo.DecimalPlaces = Me.MemberSetting.Disp.DgtNum
            Me.NumHi.DecimalPlaces = Me.NumLo.DecimalPlaces
        End If
        'NumLowerは数ヶ所で使用しているので、Loの変数を使用する

        Dim MinValue As Single = CSng(Me.MemberSetting.CalcScalingValue(-FullScale))
        MinValue = CSng(Me.MemberSetting.ToAlarmString(MinValue))
        MinValue = CSng(MinValue.ToString("F" & Me.NumLo.DecimalPlaces.ToString))
        Dim MaxValue As Single = CSng(Me.MemberSetting.CalcScalingValue(FullScale))
        MaxValue = CSng(Me.MemberSetting.ToAlarmString(MaxValue))
        MaxValue = CSng(MaxValue.ToString("F" & Me.NumLo.DecimalPlaces.ToString))

        ' The conversion can reverse the order, so the pair is swapped to keep Minimum at or below
        ' Maximum.
        If (MinValue > MaxValue) Then
            Dim v As Single = MaxValue
            MaxValue = MinValue
            MinValue = v
        End If

        '小数点で余計な桁があると不正な値になることがある。
        Me.NumLo.Minimum = CDec(MinValue)
        Me.NumLo.Maximum = CDec(MaxValue)


        Me.NumHi.Minimum = Me.NumLo.Minimum
        Me.NumHi.Maximum = Me.NumLo.Maximum


        Me.NumLo.Increment = CalcIncrement(Me.NumLo)
        Me.NumHi.Increment = Me.NumLo.Increment

        'ツールチップの設定
        Me.SetToolTip(Me.TipLo, Me.NumLo)
        Me.SetToolTip(Me.TipHi, Me.NumHi)

    End Sub

    ''' <summary>
    ''' Returns the power of ten equal to, or just below, one hundredth of Maximum, skipping powers
    ''' that format to zero at the box's decimal places. Example: Maximum 50 gives 0.5; the loop
    ''' passes 10^-9 through 0.1, reaches 1 and steps back to 0.1, which is returned with 3
    ''' decimals, but with 0 decimals 0.1 formats as "0", so i=1 yields 1. A Maximum above 10^11
    ''' returns 1.
    ''' </summary>
    Private Function CalcIncrement(ByVal Num As NumericUpDown) As Decimal
        Dim TempMaxVal As Double = Decimal.Divide(Num.Maximum, 100D)
        Dim DgtF As String = "F" & Num.DecimalPlaces.ToString
        For i As Integer = -9 To 9
            Dim TempInit As Double = 10 ^ i
            If TempMaxVal > TempInit Then
                Continue For
            ElseIf TempMaxVal = TempInit Then
            ElseIf TempMaxVal < TempInit Then
                TempInit = 10 ^ (i - 1)
            End If
            'ゼロ判定は文字列化して行う (例:0.3-0.2=0.09999999999999998だがF3で丸めると0.1になる)
            If CDbl(TempInit.ToString(DgtF)) = 0 Then Continue For
            Return CDec(TempInit)
        Next
        Return Decimal.One
    End Function

    ''' <summary>
    ''' The tooltip shows Minimum and Maximum formatted to the box's decimal places between the
    ''' range resources, appears after 50 ms and stays for 6 seconds.
    ''' </summary>
    Private Sub SetToolTip(ByVal t As ToolTip, ByVal Num As NumericUpDown)
        Dim RangeMsg As String = My.Resources.Control2321Level_Res.Res_DecimalRange 'vbCrLf & "範囲：" & vbCrLf
        Dim RangeMsgFromTo As String = My.Resources.Control2321Level_Res.Res_DecimalRangeFromTo  '" ～ "

        Dim StrFmt As String = "F" & Num.DecimalPlaces.ToString
        t.AutomaticDelay = 50
        t.AutoPopDelay = 6000
        t.SetToolTip(Num, RangeMsg & Num.Minimum.ToString(StrFmt) & RangeMsgFromTo & Num.Maximum.ToString(StrFmt))
    End Sub

    Public Sub SaveSetting(ByRef Level As Module2321.ClassSetting2321.StructTriggerLevel)
        Call AdjustDigit(Me.NumLo)
        Call AdjustDigit(Me.NumHi)

        Try
            ' Type is written before the values, so if a conversion throws, Level keeps the new
            ' type with its old values and only log entry 900 records it.
            Level.Type = CType(Me.ComboBox1.SelectedIndex, Module2321.Enum2321TriggerType)
            ' Single-threshold types read only NumLo and copy it to HiValue.
            If (Level.Type = Module2321.Enum2321TriggerType.Level_Low) OrElse (Level.Type = Module2321.Enum2321TriggerType.Level_High) Then
                Level.LoValue = CalcRealValue(Me.NumLo)
                Level.HiValue = Level.LoValue
            Else
                Level.LoValue = CalcRealValue(Me.NumLo)
                Level.HiValue = CalcRealValue(Me.NumHi)
            End If
        Catch ex As Exception
            Call ModuleSystem.ClassLog.OutLog("Control2321Level.SaveSetting", 900)
        End Try
    End Sub

    Private Function CalcRealValue(ByVal Num As NumericUpDown) As Single
        Return MemberSetting.ToAlarmLoValue(CStr(Num.Value))
    End Function

    ''' <summary>
    ''' Reassigns the value rounded to DecimalPlaces and writes the same string to Text; if the
    ''' assignment throws, for instance because the rounded value falls outside the bounds, the box
    ''' is left unchanged.
    ''' </summary>
    Private Sub AdjustDigit(ByVal Num As NumericUpDown)
        Dim StrFmt As String = "F" & Num.DecimalPlaces.ToString
        Dim str As String = Num.Value.ToString(StrFmt)
        Try
            Num.Value = CDec(str)
            Num.Text = str
        Catch ex As Exception

        End Try
    End Sub


    Public Function CheckSetting() As Boolean
        Call AdjustDigit(Me.NumLo)
        Call AdjustDigit(Me.NumHi)

        ' Single-threshold types skip the check; range types fail unless Lo is strictly below Hi,
        ' so equal values are rejected and the Hi text is selected.
        Select Case CType(Me.ComboBox1.SelectedIndex, Module2321.Enum2321TriggerType)
            Case Module2321.Enum2321TriggerType.Level_Low, Module2321.Enum2321TriggerType.Level_High
            Case Else
                If (Me.NumLo.Value >= Me.NumHi.Value) Then
                    MsgBox(My.Resources.Control2321Level_Res.Res_HiLoError, MsgBoxStyle.Exclamation)
                    Me.NumHi.Select()
                    Me.NumHi.Select(0, Me.NumHi.Text.Length)
                    Return False
                End If
        End Select
        Return True
    End Function

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Single-threshold types hide the Hi row and relabel Lo as the threshold.
        Select Case CType(Me.ComboBox1.SelectedIndex, Module2321.Enum2321TriggerType)
            Case Module2321.Enum2321TriggerType.Level_Low, Module2321.Enum2321TriggerType.Level_High
                Me.LabelHi.Visible = False
                Me.NumHi.Visible = False
                Me.LabelUnitHi.Visible = False
                Me.LabelLo.Text = My.Resources.Control2321Level_Res.Res_Threshold       '"しきい値"
            Case Else
                Me.LabelHi.Visible = True
                Me.NumHi.Visible = True
                Me.LabelUnitHi.Visible = True
                Me.LabelLo.Text = My.Resources.Control2321Level_Res.Res_Lo              '"下限値"
        End Select
    End Sub

    Private Sub InitResources()
        Me.LabelHi.Text = My.Resources.Control2321Level_Res.Res_Hi                      '"上限値"
    End Sub

#End Region

End Class
