' Holds the settings of one measurement channel: its name, enable flags, two sets of alarm limits
' and the display rules for digits, unit exponent and linear scaling. Alarm limits are stored
' multiplied by 10^exponent of the display exponent index. Alarm strings are divided by that
' factor for display and multiplied back when parsed. An empty string and ±FLT_MAX both stand for
' "no limit". Scaling is y = x*ScaleA + ScaleB. CalcScaleAB derives A and B from two reference
' points and must run before CalcScalingValue or CalcNotScalingValue can give two-point results.
' Shared helpers validate alarm text, turn unit prefixes into exponent form and format values.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Text.RegularExpressions

Imports Brilavel.SmartSite.Lib

Public Module ModuleMeasMember

  ''' <summary>
  ''' Alarm output modes: 0 off, 1 continuous, 2 cyclic.
  ''' </summary>
  Public Const ALARM_OUT_OFF As Integer = 0 'Off
  Public Const ALARM_OUT_CONT As Integer = 1 '連続
  Public Const ALARM_OUT_CYCLIC As Integer = 2 '周期

  ''' <summary>
  ''' Upper limits for the alarm filter width: 255 for 8-bit signals and 36000 for one-shot use.
  ''' </summary>
  Public Const ALARM_FILTER_MAX8bit As Integer = 255 '8bit信号用
  Public Const ALARM_FILTER_MAX As Integer = 36000 'ワンショット用

  ''' <summary>
  ''' Used as the "unset" sentinel; ToAlarmString returns an empty string for any value whose
  ''' magnitude reaches it.
  ''' </summary>
  Public Const FLT_MAX As Single = 3.4E+38F

  ''' <summary>
  ''' Bounds handed to IsValid2 by CheckAlarmString_Monitoring.
  ''' </summary>
  Public Const VALID_MAX As Single = 1.0E+15F
  Public Const VALID_MIN As Single = 1.0E-15F

  Public Const SCALE_AB_ABSMAX As Single = 1.0E+9F
  Public Const SCALE_AB_ABSMIN As Single = 1.0E-9F

  ''' <summary>
  ''' Bounds handed to IsValid by CheckAlarmString for both Lo and Hi text.
  ''' </summary>
  Public Const SCALE_2P_ABSMAX As Single = 1.0E+7F
  Public Const SCALE_2P_ABSMIN As Single = 1.0E-7F

  ''' <summary>
  ''' ScaleMode values: off, direct A/B coefficients, or two-point, where A/B are derived by
  ''' CalcScaleAB.
  ''' </summary>
  Public Const SCALE_MODE_OFF As Integer = 0
  Public Const SCALE_MODE_AB As Integer = 1
  Public Const SCALE_MODE_2P As Integer = 2

  ''' <summary>
  ''' PCU(やPCへの)測定チャンネルの設定を保存するためのクラス
  ''' </summary>
  ''' <remarks></remarks>
  <Serializable()> _
  Public Class ClassMeasMemberSetting

      ''' <summary>
      ''' アラームの入力値チェック時の戻り値
      ''' </summary>
      ''' <remarks></remarks>
      Public Enum CheckAlarmStringResult
          OK = 0
          StrNothing
          LoInvalid
          HiInvalid
          Reverse
          Correct = OK
          LoError = LoInvalid
          ErrorLo = LoInvalid
          ErrorHi = HiInvalid
          Normal = OK
          Input_Error_Lo = LoInvalid
      End Enum

      ''' <summary>
      ''' Indexed by digit count 0 to 5; Format and AdjustDigit clamp any larger DgtNum to the last
      ''' entry.
      ''' </summary>
      Private Shared OptionStr() As String = New String() {"0", "0.0", "0.00", "0.000", _
                                  "0.0000", "0.00000"}   'アドバンスオプション時のフォーマット

      Public Name As String = ""
      Public Comment As String = ""
      Public Enabled As Boolean = True

      ''' <summary>
      ''' When set, the instance ToAlarmString returns an empty string instead of a number.
      ''' </summary>
      Public IsLogic As Boolean
      Public ModuleScale As Boolean
      Public ModuleAlarm As Boolean
      Public ModuleAlarmOut As Boolean
      Public ModuleAlarmFilter As Boolean

      Public ScaleEnabled As Boolean = True
      ''' <summary>
      ''' HiValue and LoValue hold limits after multiplication by 10^exponent, as produced by
      ''' ToAlarmHiValue and ToAlarmLoValue.
      ''' </summary>
      Public Alarm As StructAlarm
      Public IntAlarm As StructInternalAlarm
      Public Disp As StructDisp

      <Serializable()> _
      Public Structure StructAlarm
          Public Enabled As Boolean
          Public HiValue As Single
          Public LoValue As Single
          Public FilterWidth As Integer
          Public ResultHold As Boolean
      End Structure

      <Serializable()> _
      Public Structure StructDisp
          ''' <summary>ScaleMode の値(0:スケーリングなし)</summary>
          Public Enum ScaleModeEnum As Integer
              SCALE_OFF = SCALE_MODE_OFF
              SCALE_USER = SCALE_MODE_AB
          End Enum
          Public DgtCustomized As Boolean
          Public UnitWithoutExp As String
          Public DgtNum As Integer
          Public DgtExpIndex As Integer
          Public ScaleMode As Integer
          Public ScaleA As Single
          Public ScaleB As Single
          Public Scale2PMeasHi As Single
          Public Scale2PMeasLo As Single
          Public Scale2PDispHi As Single
          Public Scale2PDispLo As Single
          Public DefUnitWithoutExp As String
          Public DefDgtNum As Integer
          Public DefDgtExpIndex As Integer
          Public FullDigit As Integer
      End Structure

      <Serializable()> _
      Public Structure StructInternalAlarm
          Public Enabled As Boolean
          Public HiValue As Single
          Public LoValue As Single
          Public AlarmOut As Integer
          Public FilterWidth As Integer
      End Structure

      ''' <summary>
      ''' 設定クラス定義
      ''' </summary>
      Public Sub New()
          ' New alarms start disabled, with limits at ±FLT_MAX (no limit) and a filter width of 1.
          With Alarm
              .Enabled = False
              .HiValue = FLT_MAX
              .LoValue = -FLT_MAX
              .FilterWidth = 1
              .ResultHold = True
          End With

          With IntAlarm
              .Enabled = False
              .HiValue = FLT_MAX
              .LoValue = -FLT_MAX
              .FilterWidth = 1
          End With

          ' The current unit, digit count and exponent index start equal to their Def* defaults,
          ' with DgtCustomized false.
          With Disp
              .DefUnitWithoutExp = ""
              .DefDgtNum = 2
              .DefDgtExpIndex = ToExpIndex(0)
              .FullDigit = 4
              .DgtCustomized = False
              .UnitWithoutExp = .DefUnitWithoutExp
              .DgtNum = .DefDgtNum
              .DgtExpIndex = .DefDgtExpIndex
          End With

          ' Scaling starts off, with A = 1 and B = 0, so CalcScalingValue returns its input
          ' unchanged.
          ClearScale()
      End Sub

      ''' <summary>
      ''' Serialization copies the nested structures and strings, so the clone can be edited without
      ''' affecting this instance.
      ''' </summary>
      Public Function Clone() As ClassMeasMemberSetting
          Dim Stream As MemoryStream = New MemoryStream()
          Dim Formatter As BinaryFormatter = New BinaryFormatter()
          Formatter.Serialize(Stream, Me)
          Stream.Position = 0
          Clone = CType(Formatter.Deserialize(Stream), ClassMeasMemberSetting)
      End Function

      ''' <summary>
      ''' 疑似スケール値を計算する
      ''' </summary>
      ''' <remarks></remarks>
      Public Sub CalcScaleAB()
          ' Only two-point mode derives A and B; in the other modes ScaleA and ScaleB are left as
          ' they are.
          If (Disp.ScaleMode = SCALE_MODE_2P) Then

              With Disp
                  ' Equal measurement points would give a zero width and a division by zero, so
                  ' the user is told and scaling is switched off instead.
                  If (.Scale2PMeasHi = .Scale2PMeasLo) Then
                      MessageBox.Show(My.Resources.Res_ClassMeasMember.Res_HiLoEqual)
                      .ScaleMode = SCALE_MODE_OFF
                      Exit Sub
                  End If

                  ' The slope uses the default exponent index, not DgtExpIndex. Example with TT =
                  ' 1: display points 0 to 100 against measurement points 0 to 10 give ScaleA =
                  ' 100/10 = 10.
                  Dim TT As Double = 10 ^ ToExpReal(.DefDgtExpIndex)
                  Dim Denominator As Double = CDbl(.Scale2PDispHi) - CDbl(.Scale2PDispLo)
                  Dim MeasWidth As Double = (CDbl(.Scale2PMeasHi) - CDbl(.Scale2PMeasLo)) * TT
                  .ScaleA = CSng(Denominator / MeasWidth)
                  ' The intercept uses the slope without TT. Example: measurement 2 to 12 against
                  ' display 0 to 100 gives slope 10 and ScaleB = 100 - 10*12 = -20, so that 2*10 -
                  ' 20 = 0.
                  If .Scale2PMeasLo = 0 Then
                      .ScaleB = .Scale2PDispLo
                  Else
                      .ScaleB = CSng(.Scale2PDispHi - Denominator / (CDbl(.Scale2PMeasHi) - CDbl(.Scale2PMeasLo)) * CDbl(.Scale2PMeasHi))
                  End If
              End With

          End If
      End Sub

      ''' <summary>
      ''' スケーリング値の計算
      ''' </summary>
      ''' <param name="Value"></param>
      ''' <returns></returns>
      ''' <remarks></remarks>
      Public Function CalcScalingValue(ByVal Value As Double) As Double
          ' When scaling is on, the result is (Value*A + B) * 10^exponent. Example: A = 10, B =
          ' -20, TT = 1 turns 3 into 10.
          Dim ScaleModeOFF As Boolean = Disp.ScaleMode = SCALE_MODE_OFF

          If (ScaleModeOFF = True) Then
              CalcScalingValue = Value
          Else
              Dim AfterValue As Double = Value * Disp.ScaleA + Disp.ScaleB
              Dim TT As Double = 10 ^ ToExpReal(Disp.DgtExpIndex)

              CalcScalingValue = AfterValue * TT
          End If


      End Function

      ''' <summary>
      ''' スケーリング解除入力
      ''' </summary>
      ''' <param name="Value"></param>
      ''' <returns></returns>
      ''' <remarks></remarks>
      Public Function CalcNotScalingValue(ByVal Value As Double) As Double
          Dim ScaleModeOFF As Boolean = Disp.ScaleMode = SCALE_MODE_OFF

          If (ScaleModeOFF = True) Then
              CalcNotScalingValue = Value
          Else
              ' This is the inverse of CalcScalingValue: divide by TT, subtract B, then divide by
              ' A. Example: 10 gives (10 - (-20)) / 10 = 3.
              Dim TT As Double = 10 ^ ToExpReal(Disp.DgtExpIndex)

              Try
                  CalcNotScalingValue = (Value / TT - Disp.ScaleB) / Disp.ScaleA
              Catch ex As Exception
                  ' Any exception is logged with code 900, and 0 is returned rather than passing
                  ' the error up.
                  ClassLog.OutLog("CalcNotScalingValue " & ex.Message, 900)
                  CalcNotScalingValue = 0
              End Try
          End If

      End Function

      ''' <summary>
      ''' スケール値をクリアする
      ''' </summary>
      ''' <remarks></remarks>
      Public Sub ClearScale()
          With Disp
              ' The two-point reference values are reset to ±FLT_MAX, the same "unset" sentinel
              ' used for alarm limits.
              .ScaleMode = SCALE_MODE_OFF
              .ScaleA = 1
              .ScaleB = 0
              .Scale2PMeasHi = FLT_MAX
              .Scale2PMeasLo = -FLT_MAX
              .Scale2PDispHi = FLT_MAX
              .Scale2PDispLo = -FLT_MAX
          End With
      End Sub

      ''' <summary>
      ''' Get:単位文字列
      ''' </summary>
      ''' <value></value>
      ''' <returns></returns>
      ''' <remarks></remarks>
      Public ReadOnly Property Unit() As String
          Get
              With Disp
                  ' A DgtNum of -1 is the general format, where Format already gets a prefix from
                  ' ftosi, so only the base unit is returned; otherwise the exponent prefix goes
                  ' in front of it.
                  If (.DgtNum = -1) Then
                      Return .UnitWithoutExp
                  Else
                      Return ExpString(.DgtExpIndex) & .UnitWithoutExp
                  End If
              End With
          End Get
      End Property

      ''' <summary>
      ''' アラーム値の文字列を取得する
      ''' </summary>
      ''' <param name="Value">値</param>
      ''' <param name="DgtExpIndex">指数</param>
      ''' <returns>変換後の文字列</returns>
      ''' <remarks></remarks>
      Public Shared Function ToAlarmString(ByVal Value As Single, ByVal DgtExpIndex As Integer) As String
          ' Values are shown divided by 10^exponent. If the index gives an exponent of -3, a
          ' stored 0.005 becomes "5". The ±FLT_MAX sentinel becomes an empty string.
          Dim TT As Double = 10 ^ ToExpReal(DgtExpIndex)
          If (Math.Abs(Value) < FLT_MAX) Then
              Dim Temp As Single = CSng(Value / TT)
              'Invariantを渡す
              Return Temp.ToString(System.Globalization.CultureInfo.InvariantCulture)
          Else
              Return ""
          End If
      End Function

      ''' <summary>
      ''' アラーム値の文字列を取得する
      ''' </summary>
      ''' <param name="Value"></param>
      ''' <returns></returns>
      ''' <remarks></remarks>
      Public Function ToAlarmString(ByVal Value As Single) As String
          ' Logic channels never show an alarm value.
          If (IsLogic = True) Then Return ""
          Return ToAlarmString(Value, Disp.DgtExpIndex)
      End Function

      ''' <summary>
      ''' アラーム値をLo値に変換
      ''' </summary>
      ''' <param name="Str">アラームLo文字列</param>
      ''' <param name="DgtExpIndex"></param>
      ''' <returns></returns>
      ''' <remarks></remarks>
      Public Shared Function ToAlarmLoValue(ByVal Str As String, ByVal DgtExpIndex As Integer) As Single
          Dim TT As Double = 10 ^ ToExpReal(DgtExpIndex)
          ' Empty text maps to -FLT_MAX, which ToAlarmString turns back into an empty string, so
          ' an unset limit survives a round trip. Non-numeric text makes CDbl throw, so the text
          ' is expected to pass CheckAlarmString first.
          If (Str = "") Then
              Return -FLT_MAX
          Else
              Return CSng(CDbl(Str) * TT)
          End If
      End Function

      ''' <summary>
      ''' アラーム値をLo値に変換
      ''' </summary>
      ''' <param name="Str">アラームLo文字列</param>
      ''' <returns></returns>
      ''' <remarks></remarks>
      Public Function ToAlarmLoValue(ByVal Str As String) As Single
          Return ToAlarmLoValue(Str, Disp.DgtExpIndex)
      End Function

      ''' <summary>
      ''' アラーム値をHi値に変換
      ''' </summary>
      ''' <param name="Str">アラームHi文字列</param>
      ''' <param name="DgtExpIndex"></param>
      ''' <returns></returns>
      ''' <remarks></remarks>
      Public Shared Function ToAlarmHiValue(ByVal Str As String, ByVal DgtExpIndex As Integer) As Single
          Dim TT As Double = 10 ^ ToExpReal(DgtExpIndex)
          ' Empty text maps to +FLT_MAX, the "no upper limit" sentinel.
          If (Str = "") Then
              Return FLT_MAX
          Else
              Return CSng(CDbl(Str) * TT)
          End If
      End Function

      ''' <summary>
      ''' アラーム値をHi値に変換
      ''' </summary>
      ''' <param name="Str">アラームHi文字列</param>
      ''' <returns></returns>
      ''' <remarks></remarks>
      Public Function ToAlarmHiValue(ByVal Str As String) As Single
          Return ToAlarmHiValue(Str, Disp.DgtExpIndex)
      End Function

      ''' <summary>
      ''' アラーム値の文字列をチェックする
      ''' </summary>
      ''' <param name="LoStr">LoStr</param>
      ''' <param name="HiStr">HiStr</param>
      ''' <param name="ErrMsg"></param>
      ''' <returns></returns>
      ''' <remarks></remarks>
      Public Shared Function CheckAlarmString( _
                          ByVal LoStr As String, _
                          ByVal HiStr As String, _
                          ByRef ErrMsg As String) As CheckAlarmStringResult

          ' A missing side keeps its ±FLT_MAX default, so the order check passes whenever only one
          ' limit is given.
          Dim LoV As Single = -FLT_MAX
          Dim HiV As Single = FLT_MAX

          ErrMsg = ""

          ' At least one limit must be entered; only one of the two being empty is accepted.
          If ((LoStr = "") AndAlso (HiStr = "")) Then
              ErrMsg = My.Resources.Res_ClassMeasMember.Res_CheckAlarmStringNothing
              Return CheckAlarmStringResult.StrNothing
          End If

          If (LoStr <> "") Then
              ' A failed Lo check returns at once, so the Hi text is not examined in that case.
              If (IsValid(LoStr, SCALE_2P_ABSMIN, _
                      SCALE_2P_ABSMAX, ErrMsg) = False) Then Return CheckAlarmStringResult.LoInvalid
              LoV = CSng(LoStr)
          End If

          If (HiStr <> "") Then
              If (IsValid(HiStr, SCALE_2P_ABSMIN, _
                      SCALE_2P_ABSMAX, ErrMsg) = False) Then Return CheckAlarmStringResult.HiInvalid
              HiV = CSng(HiStr)
          End If

          ' Only Lo strictly above Hi is rejected; equal limits pass. Example: Lo "5" and Hi "3"
          ' return Reverse.
          If (LoV > HiV) Then
              ErrMsg = My.Resources.Res_ClassMeasMember.Res_CheckAlarmStringReverse
              Return CheckAlarmStringResult.Reverse
          End If

          Return CheckAlarmStringResult.OK
      End Function

      ''' <summary>
      ''' アラーム値の文字列をチェックする（自動レンジ監視用）
      ''' </summary>
      ''' <param name="LoStr">LoStr</param>
      ''' <param name="HiStr">HiStr</param>
      ''' <param name="ErrMsg"></param>
      ''' <returns></returns>
      ''' <remarks></remarks>
      Public Shared Function CheckAlarmString_Monitoring( _
                          ByVal LoStr As String, _
                          ByVal HiStr As String, _
                          ByRef ErrMsg As String) As CheckAlarmStringResult

          ' Unlike CheckAlarmString, the defaults are ±3.0E+38 and the range check uses IsValid2
          ' with VALID_MIN and 3.0E+38 as bounds.
          Dim LoV As Single = -3.0E+38F
          Dim HiV As Single = 3.0E+38F

          Dim ScaleLimitMaxB As Single = 3.0E+38F

          ErrMsg = ""

          If ((LoStr = "") AndAlso (HiStr = "")) Then
              ErrMsg = My.Resources.Res_ClassMeasMember.Res_CheckAlarmStringNothing
              Return CheckAlarmStringResult.StrNothing
          End If

          If (LoStr <> "") Then
              If (IsValid2(LoStr, VALID_MIN, _
                      ScaleLimitMaxB, ErrMsg) = False) Then Return CheckAlarmStringResult.LoInvalid
              LoV = CSng(LoStr)
          End If

          If (HiStr <> "") Then
              If (IsValid2(HiStr, VALID_MIN, _
                      ScaleLimitMaxB, ErrMsg) = False) Then Return CheckAlarmStringResult.HiInvalid
              HiV = CSng(HiStr)
          End If

          If (LoV > HiV) Then
              ErrMsg = My.Resources.Res_ClassMeasMember.Res_CheckAlarmStringReverse
              Return CheckAlarmStringResult.Reverse
          End If

          Return CheckAlarmStringResult.OK
      End Function

      ''' <summary>
      ''' Each box is handled the same way. Text already in mantissa-E-exponent form is kept. Text
      ''' with a unit prefix is rewritten, for example "2.5k" to "2.5E+03", and written back to the
      ''' box. Anything else is passed through as typed. Both outputs are cleared first.
      ''' </summary>
      Public Shared Sub FormatInputValue( _
                          ByVal _TextBoxLow As TextBox, _
                          ByVal _TextBoxHi As TextBox, _
                          ByRef _alLow As String, _
                          ByRef _alHi As String)

          _alLow = ""
          _alHi = ""
          If FormatExpPowValue(_TextBoxLow.Text, _alLow) Then
              _TextBoxLow.Text = _alLow
          ElseIf FormatSubUnitValue2ExpPowValue(_TextBoxLow.Text, _alLow) Then
              _TextBoxLow.Text = _alLow
          Else
              _alLow = _TextBoxLow.Text
          End If
          If FormatExpPowValue(_TextBoxHi.Text, _alHi) Then
              _TextBoxHi.Text = _alHi
          ElseIf FormatSubUnitValue2ExpPowValue(_TextBoxHi.Text, _alHi) Then
              _TextBoxHi.Text = _alHi
          Else
              _alHi = _TextBoxHi.Text
          End If
      End Sub

      Private Shared Function FormatExpPowValue( _
                              ByVal _expValue As String, _
                              ByRef _retString As String) As Boolean

          _retString = ""

          Dim f As Single
          ' The text must both parse as a Single and match the exponent pattern, so plain "12"
          ' returns False here.
          If Not Single.TryParse(_expValue, f) Then
              Return False
          End If
          '動作保障仕様書にある形式だけを受け付ける
          Dim r As Regex = New Regex("^([+|-]?\d+\.\d*|[+|-]?\d+)([eE])([+|-]?\d+)$")
          Dim m As Match = r.Match(_expValue)
          If m.Success Then
              _retString = _expValue
              Return True
          Else
              Return False
          End If
      End Function

      Private Shared Function FormatSubUnitValue2ExpPowValue( _
                              ByVal _expValue As String, _
                              ByRef _retString As String) As Boolean

          _retString = ""

          ' The pattern is not anchored at the end, so trailing text is dropped. For example,
          ' "3mV" gives the number "3" and the prefix "m", which become "3E-03".
          Dim r As Regex = New Regex("^([+|-]?\d+\.\d*|[+|-]?\d+)([pnumkMGTμ])")
          Dim m As Match = r.Match(_expValue)
          Dim _strExpPow As String = ""
          If m.Success Then
              If m.Groups(2).ToString <> "" Then
                  '単位を指数表記に変換
                  _strExpPow = GetSubUnitValueString(m.Groups(2).ToString)
                  'アラーム欄に転記
                  _retString = String.Format("{0}{1}", m.Groups(1), _strExpPow)
                  Return True
              End If
          End If
          Return False
      End Function

      ''' <summary>
      ''' Maps an engineering prefix to exponent text; both "u" and "μ" mean micro. Empty or unknown
      ''' prefixes give "E+00".
      ''' </summary>
      Public Shared Function GetSubUnitValueString(ByVal _subUnitString As String) As String

          GetSubUnitValueString = "E+00"
          If String.IsNullOrWhiteSpace(_subUnitString) Then
              Return GetSubUnitValueString
          End If
          If _subUnitString = "T" Then
              GetSubUnitValueString = "E+12"
          ElseIf _subUnitString = "G" Then
              GetSubUnitValueString = "E+09"
          ElseIf _subUnitString = "M" Then
              GetSubUnitValueString = "E+06"
          ElseIf _subUnitString = "k" Then
              GetSubUnitValueString = "E+03"
          ElseIf _subUnitString = "m" Then
              GetSubUnitValueString = "E-03"
          ElseIf _subUnitString = "u" OrElse _subUnitString = "μ" Then
              GetSubUnitValueString = "E-06"
          ElseIf _subUnitString = "n" Then
              GetSubUnitValueString = "E-09"
          ElseIf _subUnitString = "p" Then
              GetSubUnitValueString = "E-12"
          End If

      End Function
      ''' <summary>
      ''' 表示用文字列(値,単位)を取得する
      ''' </summary>
      ''' <param name="Value"></param>
      ''' <param name="MeasStr"></param>
      ''' <param name="UnitStr"></param>
      ''' <remarks></remarks>
      Public Sub Format(ByVal Value As Single, _
                        ByRef MeasStr As String, _
                        ByRef UnitStr As String)
          'この条件節でないと数値表示なしが実現できない
          If (Single.IsNaN(Value) = False AndAlso Single.IsInfinity(Value) = False) Then

              If (Disp.DgtNum < 0) Then
                  Dim S_Meas As New System.Text.StringBuilder(30)
                  Dim S_Unit As New System.Text.StringBuilder(30)
                  ' In general format the external ftosi call fills both 30-character buffers, and
                  ' Unit is then added after the returned unit part.
                  Call DLLDeclare.ftosi(Value, S_Meas, S_Unit, 5)
                  MeasStr = S_Meas.ToString
                  UnitStr = S_Unit.ToString & Unit

              Else '---- アドバンス・オプション

                  Dim DgtNum As Integer = Disp.DgtNum
                  ' Digit counts above 5 fall back to five decimals.
                  If (DgtNum > OptionStr.GetUpperBound(0)) Then
                      DgtNum = OptionStr.GetUpperBound(0)
                  End If

                  Dim TT As Double = 10 ^ ToExpReal(Disp.DgtExpIndex) '指数
                  ' Example: 1234.5 with an exponent of 3 becomes 1.2345, and with DgtNum 2 it is
                  ' shown as "1.23".
                  Value /= CSng(TT)
                  MeasStr = Value.ToString(OptionStr(DgtNum), _
                              System.Globalization.CultureInfo.InvariantCulture)

                  UnitStr = Unit
              End If

          End If

      End Sub

      ''' <summary>
      ''' Rounds the value to the precision the display would show and returns it at its original
      ''' magnitude.
      ''' </summary>
      Public Function AdjustDigit(ByVal Value As Single) As Single
          If (Me.Disp.DgtNum < 0) Then '---- General Format
              ' General format keeps five significant digits. Example: 1234.567 becomes
              ' "1.2346E+03", which is 1234.6.
              Return CSng(Value.ToString("0.0000E+00"))
          Else
              Dim DgtNum As Integer = Me.Disp.DgtNum
              Dim TT As Double = 10 ^ ToExpReal(Me.Disp.DgtExpIndex) '指数
              If (DgtNum > OptionStr.GetUpperBound(0)) Then
                  DgtNum = OptionStr.GetUpperBound(0)
              End If

              Value /= CSng(TT)
              ' Example: 1234.5 with TT = 1000 and DgtNum 1 becomes 1.2345, formatted as "1.2",
              ' which returns 1200.
              AdjustDigit = CSng(CDbl(Value.ToString(OptionStr(DgtNum))) * TT)
          End If

      End Function

  End Class

End Module
