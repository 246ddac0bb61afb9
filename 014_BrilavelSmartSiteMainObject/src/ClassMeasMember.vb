' Holds one measurement channel of a parent ClassMeasModule: its latest reading, reading time,
' display settings and a PC-side alarm judgement with a time filter. Readings enter through
' SetMeasValue or SetMeasValue_Monitoring. Each one optionally replaces the value with a simulated
' one, applies display scaling, stores it, runs the matching alarm judge and hands an
' UpdateMeasValue raiser to ModuleSystem.ExecMainThread. SetMemberSetting must be called first,
' because both setters return early while Setting is Nothing and most properties dereference it.
' Both judges share the alarm state fields, and InitAlarm resets them.
Option Strict On
Option Explicit On
Imports Brilavel.SmartSite.Lib

''' <summary>
''' Save and load go through the parent module, because the member has no file of its own; FullName
''' and SaveFile both need Parent to be set.
''' </summary>
Public Class ClassMeasMember
    Implements SysDefine.ISaveLoadObject
    ''' <summary>
    ''' Each event is raised only by a private RaiseEvent helper, and that helper is passed to
    ''' ModuleSystem.ExecMainThread rather than called directly.
    ''' </summary>
    Public Event Removing(ByVal sender As ClassMeasMember)
    Public Event UpdateMeasValue(ByVal sender As ClassMeasMember, ByVal MeasValue As Single)
    Public Event UpdateSetting(ByVal sender As ClassMeasMember)
    ''' <summary>
    ''' For logic members, LoValue and HiValue arrive as Single.MinValue and Single.MaxValue instead
    ''' of the limits that were compared.
    ''' </summary>
    Public Event AlarmOccur(ByVal sender As ClassMeasMember, ByVal Value As Single, ByVal LoValue As Single, ByVal HiValue As Single)
    Public Event AlarmOccur_Monitoring(ByVal sender As ClassMeasMember, ByVal Value As Single, ByVal strValue As String, ByVal LoValue As Single, ByVal HiValue As Single)
    Public Event AlarmRecovery(ByVal sender As ClassMeasMember)

    Private MeasModule As ClassMeasModule
    Private MemberIndex As Integer                  'ユニット内でのメンバーインデックス(0,1,..)
    Private Setting As ModuleMeasMember.ClassMeasMemberSetting
    ''' <summary>
    ''' Remembered so that the next monitoring call can strip this prefix before adding a new one.
    ''' Without it, prefixes would pile up on the stored unit across calls.
    ''' </summary>
    Private MonitorSubUnit As String = ""                'SetMeasValue_Monitoringが単位の前に付けたSubUnit
    ''' <summary>
    ''' Starting at Single.MaxValue makes IsMeasValueValid return False until the first reading has
    ''' been stored.
    ''' </summary>
    Private m_MeasValue As Single = Single.MaxValue
    ''' <summary>これ以上の絶対値は無効値・無限大(IsMeasValueValid の境界)</summary>
    Public Const INVALID_AND_INFINITE_VALUE As Single = 1.0E+15F
    Private m_strMeasValue As String = ""

    ''' <summary>
    ''' For a Date, Date.MinValue is the same as Nothing, so the MeasDate getter falls back to the
    ''' current time while this is unset.
    ''' </summary>
    Private _MeasDate As Date = Date.MinValue

    Private _MeasDatePC As Date = Date.MinValue

    ''' <summary>
    ''' Range and mode for simulated readings. fMode 0 gives a sine wave, 1 gives random values and
    ''' 2 gives a stepped ramp. Interval is the number of ramp steps, one per second.
    ''' </summary>
    Private Class ClassLowerUpper
        Public Lower As Single = Single.MinValue
        Public Upper As Single = Single.MaxValue
        Public fMode As Integer = 0
        Public Interval As Integer = 60
    End Class
    ''' <summary>
    ''' Shared by every member and loaded at most once. fDone is set even when the file cannot be
    ''' opened, so the open is never retried.
    ''' </summary>
    Private Shared DebugHashTable As Hashtable
    Private Shared fDone As Boolean


    Public Sub New(ByVal a_MemberIndex As Integer, ByVal a_MeasModule As ClassMeasModule)
        MemberIndex = a_MemberIndex
        MeasModule = a_MeasModule
    End Sub

    Public Sub Remove()
        ' After this call Parent returns Nothing, so members that go through Parent (FullName,
        ' IDString, the alarm properties, SaveFile) can no longer be used.
        ModuleSystem.ExecMainThread(AddressOf RaiseEventRemoving, False)
        MeasModule = Nothing
    End Sub

    Private Sub RaiseEventRemoving()
        RaiseEvent Removing(Me)
    End Sub
    ReadOnly Property MeasMemberIndex As Integer
        Get
            Return MemberIndex
        End Get
    End Property
    ''' <summary>ロジック(BOOL)のときTrue</summary>
    ReadOnly Property IsLogic As Boolean
        Get
            Return Setting.IsLogic
        End Get
    End Property
    ''' <summary>測定スケールがOFFでないときTrue</summary>
    ReadOnly Property IsScaling As Boolean
        Get

            ' Any nonzero ScaleMode counts as scaling on; the same test chooses the scaling branch
            ' in both value setters.
            Dim r As Boolean = If(Setting.Disp.ScaleMode <> 0, True, False)

            Return r
        End Get
    End Property

    ReadOnly Property Comment As String
        Get
            Dim r As String = Setting.Comment
            Return r
        End Get
    End Property

    ReadOnly Property FullName As String Implements SysDefine.ISaveLoadObject.FullName
        Get
            Return GetFullName()
        End Get
    End Property

    ''' <summary>メンバーの設定は親モジュールの設定ファイルに保存される</summary>
    Public Function SaveFile() As Boolean Implements SysDefine.ISaveLoadObject.SaveFile
        ' Saving one member writes the whole parent module file, which includes every sibling
        ' member.
        Return MeasModule.SaveFile()
    End Function

    ''' <summary>グラフファイル名など、固有名詞ID用の文字列</summary>
    ReadOnly Property IDString() As String
        Get
            Return GetStringID()
        End Get
    End Property


    Private Function GetFullName() As String
        ' MemberIndex is zero-based but shown one-based with two digits, so index 0 appears as
        ' "#01".
        Return String.Format("{0}#{1} #{2:D2} ({3} - {4})", ModuleHelper.GetModelName(Parent), ModuleHelper.GetSerialName(Parent), (MemberIndex + 1), Me.Comment, Parent.ModuleComment)
    End Function
    ''' <summary>fullnameの短い版(コメントを含まない)</summary>
    Private Function GetStringID() As String
        Return String.Format("{0}#{1}#{2:D2}", ModuleHelper.GetModelName(Parent), ModuleHelper.GetSerialName(Parent), (MemberIndex + 1))
    End Function

    ''' <summary>桁数</summary>
    ReadOnly Property DigitNumber As Integer
        Get
            Return Setting.Disp.DgtNum
        End Get
    End Property

    ReadOnly Property DgtExpIndex As Integer
        Get
            Return Setting.Disp.DgtExpIndex
        End Get
    End Property


    ReadOnly Property Unit As String
        Get
            Return Setting.Unit
        End Get
    End Property

    Public ReadOnly Property UnitWithoutExp As String
        Get
            Return Setting.Disp.UnitWithoutExp
        End Get
    End Property


    ''' <summary>
    ''' P.C.アラーム False:OFF True:ON
    ''' </summary>
    ReadOnly Property Enabled As Boolean
        Get
            Return Setting.Enabled
        End Get
    End Property

    ''' <summary>
    ''' P.C.アラームON/OFF チェック、もしくは、I/Oアラーム時
    ''' </summary>
    ReadOnly Property AlarmEnabled As Boolean
        Get

            ' Setting.Enabled is a master switch. Only when it is on does the system-wide
            ' IsIntAlarmWatchMode flag choose between the IntAlarm and Alarm blocks. AlarmHiValue
            ' and AlarmLoValue make the same choice.
            If Setting.Enabled = False Then
                Return False
            Else
                If Parent.GetSystemManager().IsIntAlarmWatchMode Then
                    Return Setting.IntAlarm.Enabled
                Else
                    Return Setting.Alarm.Enabled
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' P.C.アラーム値(Hi)
    ''' </summary>
    ReadOnly Property AlarmHiValue As Single
        Get
            If Parent.GetSystemManager().IsIntAlarmWatchMode Then
                Return Setting.IntAlarm.HiValue
            Else
                Return Setting.Alarm.HiValue
            End If
        End Get
    End Property
    ''' <summary>
    ''' P.C.アラーム値(Lo)
    ''' </summary>
    ReadOnly Property AlarmLoValue As Single
        Get
            If Parent.GetSystemManager().IsIntAlarmWatchMode() Then
                Return Setting.IntAlarm.LoValue
            Else
                Return Setting.Alarm.LoValue
            End If
        End Get
    End Property


    ''' <summary>有効ならTrue</summary>
    ReadOnly Property IntAlarmEnabled As Boolean
        Get
            ' Unlike AlarmEnabled, this ignores the watch mode and always reads the IntAlarm
            ' block.
            Return (Setting.Enabled And Setting.IntAlarm.Enabled)
        End Get
    End Property
    ''' <summary>アラーム値(Lo)</summary>
    ReadOnly Property IntAlarmLoValue As Single
        Get
            Return Setting.IntAlarm.LoValue
        End Get
    End Property
    ''' <summary>アラーム値(Hi)</summary>
    ReadOnly Property IntAlarmHiValue As Single
        Get
            Return Setting.IntAlarm.HiValue
        End Get
    End Property


    'Add 2016/4/27【間欠アラーム】
    Public Function ToAlarmString(ByVal value As Single) As String
        Return Setting.ToAlarmString(value)
    End Function
    Public Function ToAlarmLoValue(ByVal str As String) As Single
        Return Setting.ToAlarmLoValue(str)
    End Function
    Public Function ToAlarmHiValue(ByVal str As String) As Single
        Return Setting.ToAlarmHiValue(str)
    End Function

    Public ReadOnly Property Parent As ClassMeasModule
        Get
            Return MeasModule
        End Get
    End Property

    Public ReadOnly Property MeasValue As Single
        Get
            Dim v As Single = Me.m_MeasValue
            Return v
        End Get
    End Property

    Public ReadOnly Property StrMeasValue As String
        Get
            Return Me.m_strMeasValue
        End Get
    End Property

    ''' <summary>
    ''' 測定日時
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>
    ''' 秒以下をクリアした値がセットされる
    ''' </remarks>
    ''' <history>
    ''' Create 2010/08/23
    ''' </history>
    Public Property MeasDate As DateTime
        Get
            ' When unset, this returns a freshly computed current time on each read, so two reads
            ' can differ.
            If Me._MeasDate <> Nothing Then
                Return Me._MeasDate
            Else
                Return ModuleValue.ToYMDHMS(Now)
            End If
        End Get
        Private Set(ByVal value As DateTime)
            Me._MeasDate = ModuleValue.ToYMDHMS(value)
        End Set

    End Property


    Public Property MeasDatePC As DateTime
        Get
            ' Same fallback as MeasDate. In practice both setters assign this before alarm
            ' judging, so the filter compares real reading times.
            If Me._MeasDatePC <> Nothing Then
                Return Me._MeasDatePC
            Else
                Return ModuleValue.ToYMDHMS(Now)
            End If
        End Get
        Private Set(ByVal value As DateTime)
            Me._MeasDatePC = ModuleValue.ToYMDHMS(value)
        End Set
    End Property


    ''' <summary>
    ''' 測定値が有効なら戻り値True
    ''' </summary>
    ''' <returns></returns>
    Public Function IsMeasValueValid() As Boolean
        Return IsMeasValueValid(Me.m_MeasValue)
    End Function

    Public Shared Function IsMeasValueValid(ByVal v As Single) As Boolean
        ' Both signs count, so -2e15 is invalid and 9.9e14 is valid. NaN is invalid because any
        ' comparison with NaN is False. Infinities and the initial Single.MaxValue are also
        ' invalid.
        Return (Math.Abs(v) < INVALID_AND_INFINITE_VALUE)
    End Function

    ''' <summary>
    ''' 測定値セット(RPN計算機、複数測定による再呼出時などに用いる)
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <remarks></remarks>
    Public Sub SetMeasValue(ByVal Value As Single, ByVal IntAlarmWatchMode As Boolean)
        ' With no settings the reading is dropped: nothing is stored, no alarm is judged and no
        ' event is raised.
        If Setting Is Nothing Then
            Return
        End If
        Try
            ' The time is stamped before the value, so the alarm filter measures against this
            ' reading's time. If scaling later throws, only the timestamp will have changed.
            MeasDatePC = Now
            ' In simulation mode the incoming value is thrown away and a dummy value is used,
            ' except for modules of type MODULE_CALC.
            If ModuleSystem.SIMULATION AndAlso Parent.ModuleType <> SysDefine.MODULE_CALC Then
                ' シミュレートモード　かつ　9768以外
                Value = CalcDebugValue()
            End If
            ' Display scaling runs here only when the module does not scale by itself, so a value
            ' is never scaled twice.
            If Setting.Disp.ScaleMode <> 0 AndAlso Setting.ModuleScale = False Then
                ' 演算スケール機能ON　かつ　モジュールスケールなし機能
                m_MeasValue = CSng(Setting.CalcScalingValue(Value))
            Else
                ' モジュールスケール機能あり or 演算スケール機能OFF の場合
                m_MeasValue = Value
            End If
        Catch ex As Exception

            ' A failure while scaling skips the alarm judgement and the update event for this
            ' reading.
            Return
        End Try

        ' Judging before posting the event means IsAlarm already reflects this reading when
        ' UpdateMeasValue handlers read it.
        JudgePcAlarm(m_MeasValue, IntAlarmWatchMode)
        ModuleSystem.ExecMainThread(AddressOf RaiseEventUpdateMeasValue, False)
    End Sub

    Private Sub RaiseEventUpdateMeasValue()

        ' Sends the field's value at the moment this runs, not a copy taken when it was handed to
        ' ExecMainThread.
        RaiseEvent UpdateMeasValue(Me, m_MeasValue)
    End Sub

    ''' <summary>
    ''' 測定中・換算表示一覧演算用 測定値セット
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <param name="strValue"></param>
    ''' <remarks></remarks>
    Public Sub SetMeasValue_Monitoring(ByVal Value As Single, ByVal strValue As String, ByVal IntAlarmWatchMode As Boolean, _
                                       ByVal _DgtNum As Integer, ByVal _SubUnit As String, ByVal _DefaultUnitType As ClassMeasModule.DefaultUnitType)
        ' This path writes DgtNum and UnitWithoutExp into the held setting object. That changes
        ' what Format, DigitNumber and Unit-related members return afterwards.
        If Setting Is Nothing Then
            Return
        End If

        '測定桁数
        Setting.Disp.DgtNum = _DgtNum

        ' For the Number unit type, the metric prefix is first stripped from the stored unit (see
        ' GetUnitWithoutExp).
        Dim tmpUnitWithoutExp As String = Me.GetUnitWithoutExp(Setting.Disp.UnitWithoutExp, _DefaultUnitType)
        ' The sub-unit the last reading put in front is taken off before this reading's is added.
        If tmpUnitWithoutExp.StartsWith(MonitorSubUnit) Then tmpUnitWithoutExp = tmpUnitWithoutExp.Substring(MonitorSubUnit.Length)

        ' Worked example with the non-Number type: stored "kV" and MonitorSubUnit "k" give "V". A
        ' new _SubUnit " m " then makes the unit "mV" and MonitorSubUnit "m". A blank _SubUnit
        ' leaves "V" and clears MonitorSubUnit.
        If String.IsNullOrWhiteSpace(_SubUnit) Then
            '単位のデフォルトはSubUnit設定値なし。
            Setting.Disp.UnitWithoutExp = tmpUnitWithoutExp
            MonitorSubUnit = ""
        Else
            Setting.Disp.UnitWithoutExp = _SubUnit.Trim() & tmpUnitWithoutExp
            MonitorSubUnit = _SubUnit.Trim()
        End If

        Try
            MeasDatePC = Now

            ' MeasVal
            If ModuleSystem.SIMULATION AndAlso Parent.ModuleType <> SysDefine.MODULE_CALC Then
                ' シミュレートモード　かつ　9768以外
                Value = CalcDebugValue()
            End If
            If Setting.Disp.ScaleMode <> 0 AndAlso Setting.ModuleScale = False Then
                ' 演算スケール機能ON　かつ　モジュールスケールなし機能
                m_MeasValue = CSng(Setting.CalcScalingValue(Value))
            Else
                ' モジュールスケール機能あり or 演算スケール機能OFF の場合
                m_MeasValue = Value
            End If

        Catch ex As Exception
            Return
        End Try


        'Monitoring
        JudgePcAlarm_Monitoring(m_MeasValue, strValue)
        ' The string is stored only after judging, which is why the judge receives strValue as a
        ' parameter instead of reading this field.
        m_strMeasValue = strValue

        'UpDateイベント通知
        ModuleSystem.ExecMainThread(AddressOf RaiseEventUpdateMeasValue, False)
    End Sub
    ''' <summary>
    ''' Unitの単位を返す
    ''' </summary>
    ''' <param name="defaultUnitType">定数表示時モードを保存</param>
    ''' <remarks>
    ''' PC表示値はデフォルト単位を表示する。
    ''' ・チャンネル個別単位
    ''' 　モジュールのデフォルト単位のみに、
    ''' 　チャンネルのSubUnitを付加した値を返す。
    ''' </remarks>
    ''' <history>
    ''' Create 2010/08/11
    ''' </history>
    Private Function GetUnitWithoutExp(ByVal unit As String, ByVal defaultUnitType As ClassMeasModule.DefaultUnitType) As String
        ' Null, empty or whitespace units give an empty string.
        Dim r As String = String.Empty

        Dim trimUnit As String = String.Empty
        If String.IsNullOrWhiteSpace(unit) Then
            Return r
        End If

        trimUnit = unit.Trim() '各モジュールの使用している単位(SubUnitなし)

        Select Case defaultUnitType
            Case ClassMeasModule.DefaultUnitType.Number
                '定数表示時
                'モジュールのデフォルト単位のみ
                r = trimUnit.TrimStart(New Char() {"f"c, "p"c, "n"c, "μ"c, "m"c, " "c, "k"c, "M"c, "G"c})
            Case Else
                '実測値表示時
                '指数がデフォルト表示のものを利用
                r = trimUnit
        End Select
        Return r
    End Function

    ''' <summary>
    ''' Returns 10 raised to the exponent that ModuleValue.ToExpReal gives for the matching
    ''' ExpStringArray position. If nothing matches it returns -1, as a Double.
    ''' </summary>
    Private Function Get_ExpStringIndex(ByVal _SubUnit As String) As Double
        Dim _NotFind As Integer = -1
        If ModuleValue.ExpStringArray Is Nothing Then
            Return _NotFind
        End If
        If ModuleValue.ExpStringArray.Length < 0 Then
            Return _NotFind
        End If

        For i As Integer = 0 To ModuleValue.ExpStringArray.Length - 1
            If ModuleValue.ExpStringArray(i) = _SubUnit Then
                Return (10 ^ ModuleValue.ToExpReal(i))
            End If
        Next

        Return _NotFind
    End Function

    ''' <summary>
    ''' The result is the ExpStringArray position of the prefix that the current unit adds to the
    ''' default unit, and it is 4 in every other case. For example, UnitWithoutExp "mV" and
    ''' DefUnitWithoutExp "V" leave "m", which is then looked up by FindIndex.
    ''' </summary>
    Public Sub GetAlarmValue_DgtExpIndex(ByRef _DgtExpIndex As Integer)

        _DgtExpIndex = 4    'AC/CARD

        If Me.Setting.Disp.DefUnitWithoutExp.Trim() = "" OrElse _
            Me.Setting.Disp.UnitWithoutExp.Trim() = "" Then
            Return
        End If

        '単位を切り出す
        Dim tmpUnit = Me.Setting.Disp.UnitWithoutExp.Trim()

        'デフォルト単位を取り除く
        Dim tmpSubUnit = tmpUnit.Replace(Me.Setting.Disp.DefUnitWithoutExp.Trim(), "")
        If tmpSubUnit.Trim() = "" Then
            Return
        End If

        '指数部の文字列のindex値を返す
        _DgtExpIndex = Me.FindIndex(tmpSubUnit)

        'Nothing対策
        If _DgtExpIndex < 0 Then
            _DgtExpIndex = 4    'AC/CARD
        End If

    End Sub

    ''' <summary>
    ''' 指数部
    ''' </summary>
    ''' <param name="_subUnit"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' 測定中表示、換算表示のアラーム判定を行うときに使用。
    ''' モジュールから送られてくるスケール値の指数部に合わせるために使用する。
    ''' </remarks>
    ''' <history>
    ''' Create 2010/09/06
    ''' </history>
    Private Function FindIndex(ByVal _subUnit As String) As Integer
        ' Linear search for an exact whole-string match. The first match wins, and -1 means not
        ' found or no array.
        Dim _NotFind As Integer = -1
        If ModuleValue.ExpStringArray Is Nothing Then
            Return _NotFind
        End If

        For i As Integer = 0 To ModuleValue.ExpStringArray.Length - 1
            If ModuleValue.ExpStringArray(i) = _subUnit Then
                Return (i)
            End If
        Next

        Return _NotFind
    End Function

    ''' <summary>
    ''' SIMULATIONモード時のダミーのデータを作る
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CalcDebugValue() As Single

        ' The range may be the shared cached entry. Setting fMode here then changes that entry
        ' itself, so it stays in random mode on later calls.
        Dim lu As ClassLowerUpper = Me.GetLowerUpper

        If Module9768Option.IsOptionRalviNoEnabled Then
            'シミュレーション測定値をランダム表示
            lu.fMode = 1
        End If

        '-------------------------------------------
        'シミュレーション測定値を変更(サイン波に固定)
        '-------------------------------------------
        Dim _Sec As Integer
        ' Together with the offset, this gives one full sine cycle per minute. For example,
        ' ModuleID 2 and MemberIndex 1 give an offset of 13; at second 2 the angle is 2π·15/60 =
        ' π/2, so _sin is 1.
        _Sec = Now.Second   '0−59

        Dim _Off As Integer 'ユニットIDとチャンネル値にて、画面毎の測定値のタイミングをずらす
        _Off = Parent.ModuleID * 3 + Me.MemberIndex * 7

        Dim _Freq As Double         '周波数(とりあえず1/60固定
        _Freq = 1 / 60
        Dim _sin As Double
        _sin = Math.Sin(2 * Math.PI * _Freq * (_Sec + _Off))  '-1 to 1

        ' Members of a Class2342 parent take their dummy value from the parent, and the range and
        ' sine computed above are not used.
        If Me.Parent Is Nothing = False AndAlso TypeOf Me.Parent Is Class2342 Then
            Return CType(Me.Parent, Class2342).Calc2342DebugValue(Me)
        Else
            If Me.IsLogic = True Then
                'ロジック(bool)
                Dim a As Single = CSng(_sin)
                ' The sine reaches 0.707 or more for roughly a quarter of each 60-second cycle, so
                ' a simulated logic member reads 1 for about 15 seconds per minute.
                If a >= 0.707 Then
                    '1を返す
                    Return 1.0F
                Else
                    '0を返す
                    Return 0.0F
                End If

            Else

                ' Single.MinValue and Single.MaxValue act as "no limit" sentinels. In ramp mode
                ' the step is whole seconds modulo Interval; for Lower 100, Upper 300 and Interval
                ' 60, step k gives 100 + k·200/59, so step 59 gives 300.
                If lu.Lower > Single.MinValue AndAlso lu.Upper < Single.MaxValue Then
                    '両限界あり
                    If lu.fMode = 1 Then
                        'ランダムモード
                        Return Me.RndMon(lu.Lower, lu.Upper)
                    ElseIf lu.fMode = 2 Then
                        '増加モード
                        '　値      * 大きさ      / 幅     + 最小値
                        Return CInt((System.DateTime.Now.Ticks \ 10000000) Mod lu.Interval) * (lu.Upper - lu.Lower) / (lu.Interval - 1) + lu.Lower
                    Else
                        '通常モード '0.8倍、1.2倍のマージンを取る
                        Dim PlusHiValue As Double
                        If Setting.Alarm.Enabled Then
                            ' With alarms on, the swing is widened so the sine crosses both
                            ' limits. For 100 to 300 the amplitude becomes (360 − 80)/2 = 140
                            ' around 200, giving 60 to 340. Without alarms it stays 100 to 300.
                            PlusHiValue = (lu.Upper * 1.2 - lu.Lower * 0.8) / 2
                        Else
                            PlusHiValue = (lu.Upper - lu.Lower) / 2
                        End If
                        Return CSng(((lu.Upper + lu.Lower) / 2) + PlusHiValue * _sin)
                    End If

                ElseIf lu.Upper < Single.MaxValue Then
                    '上限のみ
                    Dim Hi As Double = lu.Upper
                    ' With only an upper limit of 100, the value swings from -75 to 125, so it
                    ' crosses the limit near the peak.
                    Return CSng((Hi / 4) + Hi * _sin)

                ElseIf lu.Lower > Single.MinValue Then
                    '下限のみ
                    Dim Lo As Double = lu.Lower
                    ' With only a lower limit of 100, the value is 175 ± 100, giving 75 to 275.
                    Return CSng((Lo * 7 / 4) + Lo * _sin)

                Else
                    '無限
                    Dim Lo As Double = -1000
                    Dim Hi As Double = 1000
                    Dim PlusHiValue As Double = (Hi / 2)
                    ' This simplifies to 2000 + 1500·sin, a swing of 500 to 3500.
                    Return CSng(((Hi / 2) + PlusHiValue * _sin) _
                    - (Lo * 1.5 + Lo * _sin))
                End If
            End If
        End If

    End Function

    '-----------------------------------------------------------------
    'SIMULATIONモードのダミーデータ作成用
    '取得関数
    '-----------------------------------------------------------------
    Private Function GetLowerUpper() As ClassLowerUpper
        ' The order of choice is: the CSV entry, then the current alarm limits, then a fixed 100
        ' to 300. Only CSV entries are shared; the fallback is a new object on every call.
        Dim lu1 As ClassLowerUpper = Nothing

        ' SIMULATIONモード用のデータ測定値取得 DebugValue.csvより
        ReadDebugValue()

        If DebugHashTable Is Nothing = False Then
            ' The key packs ComID, ModuleID and the one-based member number into bytes. ComID 1,
            ' ModuleID 2 and MemberIndex 0 give 65536 + 512 + 1 = 66049, matching a CSV row
            ' starting "1,2,1".
            Dim Key As Integer = (Parent.ComID << 16) Or (Parent.ModuleID << 8) Or (MemberIndex + 1)
            lu1 = TryCast(DebugHashTable.Item(Key), ClassLowerUpper)
            If lu1 Is Nothing = False Then
                'DebugHashTable に存在する場合	※ 原則、シミュレーションモード時、DebugHashTable には必ず存在している
                Return lu1

            End If
        End If

        lu1 = New ClassLowerUpper
        If Me.AlarmEnabled Then
            'アラームが設定されていればそれを使用
            lu1.Lower = Me.AlarmLoValue   'アラーム設定値があればそれを使用
            lu1.Upper = Me.AlarmHiValue
        Else
            '適当
            lu1.Lower = 100
            lu1.Upper = 300
        End If
        Return lu1
    End Function

    Private Function RndMon(ByVal Lower As Single, ByVal Upper As Single) As Single
        ' Rnd returns a value from 0 up to but not including 1, so the result lies in [Lower,
        ' Upper).
        Return CSng((Upper - Lower) * Rnd()) + Lower
    End Function

    Private Shared Sub ReadDebugValue()
        If fDone Then
            Return
        End If
        Dim sr As IO.StreamReader

        Try
            sr = New IO.StreamReader(IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "DebugValue.csv"), System.Text.Encoding.GetEncoding("shift_jis"))
        Catch ex As Exception
            Return
        Finally
            fDone = True
        End Try
        ' The table exists only if the file opened. If it is still Nothing, GetLowerUpper uses its
        ' defaults.
        DebugHashTable = New Hashtable
        Try
            Do Until sr.EndOfStream
                Dim line As String = sr.ReadLine
                Dim cols() As String = Split(line, ",")
                ' A malformed number or a duplicate key throws out of the loop. Reading then stops
                ' there, but the rows already added are kept.
                Dim Key As Integer = (CInt(cols(0)) << 16) Or (CInt(cols(1)) << 8) Or CInt(cols(2))
                Dim lu1 As New ClassLowerUpper
                lu1.Lower = CSng(cols(3))
                lu1.Upper = CSng(cols(4))
                If cols.GetUpperBound(0) >= 5 AndAlso cols(5).ToUpper() = "R" Then
                    lu1.fMode = 1
                End If
                If cols.GetUpperBound(0) >= 6 AndAlso cols(5).ToUpper() = "I" Then
                    Try
                        ' A step count that is not a number, or is zero or less, is ignored; the
                        ' row keeps fMode 0 and the default Interval of 60.
                        lu1.Interval = CInt(cols(6))
                        If lu1.Interval > 0 Then lu1.fMode = 2
                    Catch ex As Exception

                    End Try

                End If
                DebugHashTable.Add(Key, lu1)

            Loop
        Catch ex As Exception

        Finally
            sr.Close()
            sr.Dispose()
        End Try
    End Sub

    '------------------------------------------------------------------
    '2342 Thermistor センサーダミー呼び出し
    '------------------------------------------------------------------
    Private Function Calc2342DebugValue() As Single

        Return Nothing

    End Function

    Public Sub SetMemberSetting(ByVal m As ModuleMeasMember.ClassMeasMemberSetting)
        ' The given object is held as is, while GetMemberSetting hands out Setting.Clone().
        ' Changes made to a fetched setting take effect only after it is passed back here.
        Setting = m
        ModuleSystem.ExecMainThread(AddressOf RaiseEventUpdateSetting, False)
    End Sub

    Private Sub RaiseEventUpdateSetting()
        RaiseEvent UpdateSetting(Me)
    End Sub


    Public Function GetMemberSetting() As ModuleMeasMember.ClassMeasMemberSetting
        Return Setting.Clone()
    End Function

    Public Sub Format(ByVal Value As Single, ByRef MeasStr As String, ByRef UnitStr As String)
        Setting.Format(Value, MeasStr, UnitStr)
    End Sub
    ''' <summary>
    ''' Returns the formatted value and unit joined with nothing between them.
    ''' </summary>
    Public Function Format(ByVal Value As Single) As String
        Dim MeasStr As String = Nothing
        Dim UnitStr As String = Nothing
        Setting.Format(Value, MeasStr, UnitStr)
        Return MeasStr & UnitStr
    End Function
    ''' <summary>
    ''' Returns the same value text as Format, but without the unit.
    ''' </summary>
    Public Function FormatNoExpAndUnit(ByVal Value As Single) As String
        Dim MeasStr As String = Nothing
        Dim UnitStr As String = Nothing
        Setting.Format(Value, MeasStr, UnitStr)
        Return MeasStr
    End Function
    Public Function AdjustDigit(ByVal Value As Single) As Single
        Return Setting.AdjustDigit(Value)
    End Function

    ''' <summary>
    ''' fNowStatus is the unfiltered judgement of the latest reading, and fInAlarm is the filtered
    ''' state that the events report. LastSameJudgeDate is the start of the period that the filter
    ''' measures.
    ''' </summary>
    Private fNowStatus As Boolean
    Private fInAlarm As Boolean
    Private LastSameJudgeDate As Date
    Public Sub InitAlarm()
        fNowStatus = False
        fInAlarm = False
        ' Starts the filter clock now, so an alarm must persist FilterWidth seconds from this call
        ' before it is reported.
        LastSameJudgeDate = Now
    End Sub

    ''' <summary>
    ''' 測定中の状態でアラーム判定
    ''' </summary>
    ''' <remarks>
    ''' I/Oボードにすでに渡してあるが、そちらはアラームステータス取得ができる機能を 
    ''' SMART SiteにもPC側でのアラーム検出を行っておく。
    ''' </remarks>
    ''' <history>
    ''' Create 2010/08/11
    ''' Update 2010/08/18
    ''' </history>
    ''' <history>
    ''' Update 2012/07/24 論理バグ修正対応
    ''' </history>
    Private Sub JudgePcAlarm(ByVal v As Single, ByVal IntAlarmWatchMode As Boolean)

        ' This local copy of Setting hides the field for the rest of the method.
        Dim Setting As ModuleMeasMember.ClassMeasMemberSetting = Me.Setting
        Dim MinusLoValue As Single = Me.AlarmLoValue
        Dim PlusHiValue As Single = Me.AlarmHiValue
        Me.fNowStatus = False

        'P.C.アラームONチェックされている
        If Me.AlarmEnabled Then

            ' For logic members the high limit is forced to 0.5, so a reading of 1 is out of
            ' range. Other values are compared after Setting.AdjustDigit, not in raw form.
            If Setting.IsLogic = True Then
                PlusHiValue = 0.5F     'V.Hi を無条件でセット』
            Else
                v = Me.Setting.AdjustDigit(v)
            End If

            ' The comparison is strict, so a reading equal to a limit (300 against a high limit of
            ' 300) is not an alarm.
            If v < MinusLoValue OrElse v > PlusHiValue Then
                Me.fNowStatus = True
            End If

        End If

        ' In internal alarm watch mode only IsAlarm is updated; no events are raised and the
        ' filter state is left alone.
        If IntAlarmWatchMode Then
            Return
        End If

        ' A change of state is reported only after the opposite condition has lasted FilterWidth
        ' seconds. Each reading that agrees with the current state restarts the clock. With
        ' FilterWidth 10, a last in-range reading at t=0 and out-of-range readings at t=3, 6, 9
        ' and 12, AlarmOccur fires at t=12. With FilterWidth 0 it fires on the first out-of-range
        ' reading.
        If fInAlarm Then
            If fNowStatus = True Then
                'アクティブに変わったこととする
                LastSameJudgeDate = MeasDatePC
            Else
                If (MeasDatePC - LastSameJudgeDate).TotalSeconds >= Setting.Alarm.FilterWidth Then
                    'アクティブ状態が継続していたから判定して＞＞ノーマル（アラームパターン解除）
                    ModuleSystem.ExecMainThread(AddressOf RaiseEventAlarmRecovery, True)
                    fInAlarm = False
                    LastSameJudgeDate = MeasDatePC
                End If
            End If
        Else
            If fNowStatus = False Then
                'ノーマルのまま
                LastSameJudgeDate = MeasDatePC
            Else
                'I/Oへアラーム閾値設定する場合は、ここでI/Oへ設定値転送 Add 2011/05/16
                If (MeasDatePC - LastSameJudgeDate).TotalSeconds >= Setting.Alarm.FilterWidth Then
                    If Me.IsLogic Then
                        MinusLoValue = Single.MinValue
                        PlusHiValue = Single.MaxValue
                    End If
                    ModuleSystem.ExecMainThread(AddressOf RaiseEventAlarmOccur, v, MinusLoValue, PlusHiValue, True)
                    fInAlarm = True
                    LastSameJudgeDate = MeasDatePC
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' 測定中・換算表示一覧演算用 測定中の状態でアラーム判定 小数以下を考慮する
    ''' </summary>
    ''' <remarks>
    ''' I/Oボードにすでに渡してあるが、そちらはアラームステータス取得ができる機能を 
    ''' SMART SiteにもPC側でのアラーム検出を行っておく。
    ''' </remarks>
    ''' <history>
    ''' Create 2011/12/16
    ''' </history>
    Private Sub JudgePcAlarm_Monitoring(ByVal v As Single, ByVal strValue As String)

        '指数文字列　index値
        Dim _dgtExpIndex As Integer = -1
        '小数以下を考慮した桁数分が無視出来るように、アラーム値との大小比較用として
        '指数部を取ってくる。
        'メンバー測定値⇒切り捨てる。
        'アラーム値⇒超える場合は切り捨てする。
        Me.GetAlarmValue_DgtExpIndex(_dgtExpIndex)

        '指数部分に表示されている文字列に合わせた重み付け
        Dim _wei As Double = (10 ^ ModuleValue.ToExpReal(_dgtExpIndex))

        '設定時、－0.00001とかの値が入る場合があるため
        Dim NaN As Boolean = Single.IsNaN(v)    'NaN（空白）かどうか

        ' The limits are divided by 10 raised to ToExpReal of the unit-prefix index, so they are
        ' on the same scale as a value shown in the prefixed unit. If ToExpReal gave -3, a high
        ' limit of 0.5 would become 500. On the NaN branch both limits keep their default of zero,
        ' and those zeros are what an alarm event then reports.
        Dim MinusLoValue As Single
        Dim PlusHiValue As Single

        ' A missing (NaN) reading counts as out of range only while alarms are enabled. Otherwise
        ' it falls to the Else branch, where fNowStatus ends False.
        If NaN AndAlso Me.AlarmEnabled Then
            Me.fNowStatus = True
        Else
            Dim Setting As ModuleMeasMember.ClassMeasMemberSetting = Me.Setting
            MinusLoValue = CSng(Me.AlarmLoValue / _wei)
            PlusHiValue = CSng(Me.AlarmHiValue / _wei)

            Me.fNowStatus = False


            'P.C.アラームON または I/Oアラームかつチェックされている
            If Me.AlarmEnabled Then

                If Setting.IsLogic = True Then
                    PlusHiValue = 0.5F     'V.Hi を無条件でセット』
                Else
                    v = Me.Setting.AdjustDigit(v)
                End If

                '指数部の数値を超える場合小数以下切り捨てで比較
                If v < MinusLoValue OrElse v > PlusHiValue Then
                    Me.fNowStatus = True
                End If

            End If
        End If


        ' This uses the same filter as JudgePcAlarm, but with no watch-mode early return, so
        ' events can be raised in either mode.
        If fInAlarm Then
            If fNowStatus = True Then
                'アクティブに変わったこととする
                LastSameJudgeDate = MeasDatePC
            Else
                If (MeasDatePC - LastSameJudgeDate).TotalSeconds >= Setting.Alarm.FilterWidth Then
                    'アクティブ状態が継続していたから判定して＞＞ノーマル（アラームパターン解除）
                    ModuleSystem.ExecMainThread(AddressOf RaiseEventAlarmRecovery, True)
                    fInAlarm = False
                    LastSameJudgeDate = MeasDatePC
                End If
            End If
        Else
            If fNowStatus = False Then
                'ノーマルのまま
                LastSameJudgeDate = MeasDatePC
            Else
                'I/Oへアラーム閾値設定する場合は、ここでI/Oへ設定値転送 Add 2011/05/16

                If (MeasDatePC - LastSameJudgeDate).TotalSeconds >= Setting.Alarm.FilterWidth Then
                    If Me.IsLogic Then
                        MinusLoValue = Single.MinValue
                        PlusHiValue = Single.MaxValue
                    End If

                    ModuleSystem.ExecMainThread(AddressOf RaiseEventAlarmOccur_Monitoring, v, strValue, MinusLoValue, PlusHiValue, True)
                    fInAlarm = True
                    LastSameJudgeDate = MeasDatePC
                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' This is the raw status, so it can be True up to FilterWidth seconds before AlarmOccur is
    ''' raised, and can remain False briefly after an alarm begins.
    ''' </summary>
    Public ReadOnly Property IsAlarm As Boolean
        Get
            Return fNowStatus
        End Get
    End Property
    Private Sub RaiseEventAlarmRecovery()
        RaiseEvent AlarmRecovery(Me)
    End Sub

    Private Sub RaiseEventAlarmOccur(ByVal Value As Single, ByVal LoValue As Single, ByVal HiValue As Single)
        RaiseEvent AlarmOccur(Me, Value, LoValue, HiValue)
    End Sub
    Private Sub RaiseEventAlarmOccur_Monitoring(ByVal Value As Single, ByVal strValue As String, ByVal LoValue As Single, ByVal HiValue As Single)
        RaiseEvent AlarmOccur_Monitoring(Me, Value, strValue, LoValue, HiValue)
    End Sub

End Class
