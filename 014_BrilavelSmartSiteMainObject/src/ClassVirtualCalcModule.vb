' Derives up to eight calculated channels from measured values owned by other modules, both live
' and when replaying recorded data. InitCalcMeasModule builds one ClassCalcWork per enabled
' channel and subscribes to the source members' com modules. When any subscribed com module
' finishes monitoring, ComModule_MonitorCompleted computes each channel in one of two ways:
' through a DataTable expression column, or through CLassRPN.DoCalc when UseAdvancedCalc is set.
' SaveRecData reads a recorded file and writes calculated records up to the earliest time all
' sources have completed recording. MeasMemberSetting, SettingCALC.CH and CalcWork share the same
' channel index throughout.
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.LibBridge
Imports Brilavel.SmartSite.LibRPN
Imports Brilavel.SmartSite.Data

Public Class ClassVirtualCalcModule ' 薄いCalcModule にするためユーザインターフェイス部分を削除する
    Inherits ClassMeasModule

    ''' <summary>
    ''' Per-channel calculation settings: Mode, CalcExpression, UseAdvancedCalc and the list of
    ''' source members (CHSettingCALCModule); it is replaced wholesale by LoadFile and SetSetting.
    ''' </summary>
    Private SettingCALC As ModuleCALC.ClassSettingCALC
    Private Identity As New H2300.ClassModuleIdentity
    Private CLassRPN As New RPNCalc
    ''' <summary>
    ''' Eight slots (indices 0 to 7), matching the eight channels from CreateMeasMemberSetting;
    ''' CalcWork(i) always belongs to channel i.
    ''' </summary>
    Private CalcWork(7) As ClassCalcWork
    Public Sub New(ByVal Manager As ClassModuleManager, _
                   ByVal ModuleType As Integer, _
                   ByVal ModuleID As Integer, _
                   ByVal ComModule As ClassComModule, _
                   ByVal fNewCreate As Boolean)
        MyBase.New(Manager, ModuleType, ModuleID, ComModule, fNewCreate)
        ' Keeps only the masked bits of the current time, then packs the com, module and type
        ' numbers into the lower bits. For example, ComID 3, ModuleID 5 and ModuleType 2 add
        ' 196608 + 1280 + 2 = 197890.
        Identity.InternalID = Now.ToBinary() And &HFF000000
        Identity.InternalID += (ComModule.ComID << 16) + (ModuleID << 8) + ModuleType
        For i As Integer = 0 To CalcWork.GetUpperBound(0)
            CalcWork(i) = New ClassCalcWork()
        Next
        ' Both events rebuild the calculation work, because source members can only be resolved
        ' once the managers have finished creating modules.
        AddHandler MyManager.InitializeCompleted, AddressOf ModuleManager_InitializeCompleted
        AddHandler SystemManager.ComCheckCompleted, AddressOf SystemManager_ComCheckCompleted
        ' Falls back to default settings when creating a new module, when no setting file exists,
        ' or when loading fails; a successful LoadFile has already called SetMeasMember itself.
        If fNewCreate _
             OrElse MyManager.IsExistXmlSettingFile(Me) = False _
             OrElse LoadFile() = False Then
            SettingCALC = New ModuleCALC.ClassSettingCALC()
            MeasMemberSetting = CreateMeasMemberSetting()
            SetMeasMember(MeasMemberSetting)
        End If
    End Sub
    ''' <summary>
    ''' Detaches the manager events and every per-source subscription before dropping the work
    ''' tables, so no handler can run against a released CalcWork.
    ''' </summary>
    Protected Overrides Sub DisposeFunc()
        RemoveHandler MyManager.InitializeCompleted, AddressOf ModuleManager_InitializeCompleted
        RemoveHandler SystemManager.ComCheckCompleted, AddressOf SystemManager_ComCheckCompleted
        RemoveHandlerCalcMeasMember()
        RemoveWork()
        CalcWork = Nothing
    End Sub
    Protected Overrides Sub RemoveFunc()
    End Sub
    Public Overrides ReadOnly Property InternalID() As Long
        Get
            Return Identity.InternalID
        End Get
    End Property
    Public NotOverridable Overrides Sub SetInternalID(ByVal id As Long)
        Identity.InternalID = id
    End Sub
    Public Overrides ReadOnly Property ModuleComment() As String
        Get
            Return SettingCALC.Comment
        End Get
    End Property
    ''' <summary>
    ''' Nothing is ever sent to hardware, so the setting-transfer overrides further down simply
    ''' report success.
    ''' </summary>
    Public Overrides ReadOnly Property IsNeedSendSetting() As Boolean
        Get
            Return False
        End Get
    End Property
    Public Overrides ReadOnly Property Version() As Integer
        Get
            Return 0
        End Get
    End Property
    ''' <summary>
    ''' Records which com modules and members already carry a handler, so each one is subscribed
    ''' exactly once even when several channels share a source.
    ''' </summary>
    Private AddHandlerComList As New List(Of ClassComModule)
    Private AddHandlerMemberList As New List(Of ClassMeasMember)
    ''' <summary>
    ''' Always clears the previous subscriptions first, so calling this after every rebuild never
    ''' stacks duplicate handlers. Only enabled channels are scanned, and Nothing entries in
    ''' MemberList are skipped.
    ''' </summary>
    Private Sub AddHandlerCalcMeasMember()
        RemoveHandlerCalcMeasMember()
        For i As Integer = 0 To MeasMemberSetting.GetUpperBound(0)
            If MeasMemberSetting(i).Enabled Then
                For Each m As ClassMeasMember In CalcWork(i).MemberList
                    If m IsNot Nothing Then
                        ' m.Parent.Parent is the com module owning the source member; its
                        ' MonitorCompleted drives the live recalculation.
                        If AddHandlerComList.IndexOf(m.Parent.Parent) < 0 Then
                            AddHandler m.Parent.Parent.MonitorCompleted, AddressOf ComModule_MonitorCompleted
                            AddHandlerComList.Add(m.Parent.Parent)
                        End If
                        If AddHandlerMemberList.IndexOf(m) < 0 Then
                            AddHandler m.Removing, AddressOf MeasMember_Removing
                            AddHandlerMemberList.Add(m)
                        End If
                    End If
                Next
            End If
        Next
    End Sub
    Private Sub RemoveHandlerCalcMeasMember()
        For Each c As ClassComModule In AddHandlerComList
            RemoveHandler c.MonitorCompleted, AddressOf ComModule_MonitorCompleted
        Next
        AddHandlerComList.Clear()
        For Each m As ClassMeasMember In AddHandlerMemberList
            RemoveHandler m.Removing, AddressOf MeasMember_Removing
        Next
        AddHandlerMemberList.Clear()
    End Sub
    ''' <summary>
    ''' Disposes each channel's table and empties its member list, leaving both Nothing;
    ''' InitCalcMeasModule recreates them only for enabled channels.
    ''' </summary>
    Private Sub RemoveWork()
        For i As Integer = 0 To CalcWork.GetUpperBound(0)
            Dim work As ClassCalcWork = CalcWork(i)
            If work.CalcDtTable IsNot Nothing Then
                work.CalcDtTable.Dispose()
                work.CalcDtTable = Nothing
            End If
            If work.MemberList IsNot Nothing Then
                work.MemberList.Clear()
                work.MemberList = Nothing
            End If
            work = Nothing
        Next
    End Sub

    ''' <summary>
    ''' Work data for one channel. CalcDtTable has one Single column per source (M1, M2 …) plus a
    ''' last CALC_RESULT expression column when advanced calculation is off. MemberList lists the
    ''' sources in the same order, with Nothing for an unset or unreferenced source.
    ''' </summary>
    Public Class ClassCalcWork
        Public CalcDtTable As DataTable
        Public MemberList As List(Of ClassMeasMember)
    End Class

    ''' <summary>
    ''' Rebuilds all channel work from SettingCALC. A channel that cannot be resolved is disabled,
    ''' and its reason is gathered into one message shown at the end. fMemberSettingChanged forces
    ''' SetMeasMember so the disabled state is published.
    ''' </summary>
    Private Sub InitCalcMeasModule(Optional ByVal fMemberSettingChanged As Boolean = False)
        Dim msg As String = ""
        RemoveWork()
        For CalcCH As Integer = 0 To MeasMemberSetting.GetUpperBound(0)
            If MeasMemberSetting(CalcCH).Enabled Then
                ' An enabled channel with no source list cannot be calculated, so it is switched
                ' off instead of being left without work data.
                If SettingCALC.CH(CalcCH).CHSettingCALCModule Is Nothing Then
                    msg += String.Format(My.Resources.Res_ClassVirtualCalcModule.Res_CALCModuleNothing, (CalcCH + 1).ToString) & vbCrLf
                    MeasMemberSetting(CalcCH).Enabled = False
                    fMemberSettingChanged = True
                Else
                    CalcWork(CalcCH).CalcDtTable = New DataTable()
                    CalcWork(CalcCH).MemberList = New List(Of ClassMeasMember)()
                    For indexCH As Integer = 0 To SettingCALC.CH(CalcCH).CHSettingCALCModule.Count - 1
                        Dim mms As SysDefine.MeasMemberSaveLoad = SettingCALC.CH(CalcCH).CHSettingCALCModule(indexCH)
                        Dim mm As ClassMeasMember = SystemManager.GetMeasMember(mms)
                        ' Column names follow the source position. The third source becomes "M3",
                        ' which is the name an expression must use to refer to it.
                        Dim MName As String = "M" & (indexCH + 1).ToString
                        If mm Is Nothing Then
                            ' A source whose ComID and ModuleID are both 0 stays Nothing without
                            ' disabling the channel. Any other unresolved source disables the
                            ' channel and skips its remaining sources.
                            If (mms.ComID = 0) AndAlso (mms.ModuleID = 0) Then
                                ' ComID=0 かつ ModuleID=0 は 未設定
                            Else
                                msg += String.Format(My.Resources.Res_ClassVirtualCalcModule.Res_MeasMemberNothing, (CalcCH + 1).ToString) & vbCrLf
                                MeasMemberSetting(CalcCH).Enabled = False
                                fMemberSettingChanged = True
                                GoTo CONTINUE_CALCCH
                            End If
                        End If
                        ' In expression modes, a source the expression never names is stored as
                        ' Nothing. It then takes no part in validity checks, subscriptions or
                        ' recording. Its column is still added so that column positions match
                        ' MemberList positions.
                        If SettingCALC.CH(CalcCH).Mode = 0 _
                            OrElse SettingCALC.CH(CalcCH).Mode = 2 Then

                            If InStr(SettingCALC.CH(CalcCH).CalcExpression, MName) = 0 Then
                                mm = Nothing
                            End If
                        End If
                        CalcWork(CalcCH).MemberList.Add(mm)
                        CalcWork(CalcCH).CalcDtTable.Columns.Add(MName).DataType = GetType(Single)
                    Next
                    ' Row 0 holds live values and row 1 is used by SaveRecData, so replaying
                    ' records never overwrites the live inputs. The expression column is last,
                    ' which is why readers use Columns.Count - 1.
                    If SettingCALC.CH(CalcCH).UseAdvancedCalc = False Then
                        With CalcWork(CalcCH).CalcDtTable.Columns.Add("CALC_RESULT")
                            .DataType = GetType(Single)
                            .Expression = SettingCALC.CH(CalcCH).CalcExpression
                        End With
                        CalcWork(CalcCH).CalcDtTable.Rows.Add() ' 有効行
                        CalcWork(CalcCH).CalcDtTable.Rows.Add() ' 無効行用
                    End If
                End If
            End If
CONTINUE_CALCCH:
        Next
        ' Subscriptions are rebuilt after the work lists are complete, because
        ' AddHandlerCalcMeasMember walks CalcWork(i).MemberList.
        AddHandlerCalcMeasMember()
        If fMemberSettingChanged Then
            SetMeasMember(MeasMemberSetting)
        End If
        If msg <> "" Then
            AppMsgBox(FullName & vbCrLf & vbCrLf & msg, MsgBoxStyle.Exclamation)
        End If
    End Sub
    Private Sub ModuleManager_InitializeCompleted(ByVal sender As ClassModuleManager)
        InitCalcMeasModule()
    End Sub
    Private Sub SystemManager_ComCheckCompleted(ByVal sender As ClassSystemManager)
        InitCalcMeasModule()
    End Sub
    ''' <summary>
    ''' Rebuilds only if the removed member feeds an enabled channel, passing True so any channel
    ''' disabled by the loss is published. During a com check nothing is done here; the
    ''' ComCheckCompleted handler calls InitCalcMeasModule anyway.
    ''' </summary>
    Private Sub MeasMember_Removing(ByVal sender As ClassMeasMember)
        If SystemManager.IsComChecking = False Then
            Dim SetFlag As Boolean = False
            For CalcCH As Integer = 0 To MeasMemberSetting.GetUpperBound(0)
                If MeasMemberSetting(CalcCH).Enabled Then
                    For Each mm As ClassMeasMember In CalcWork(CalcCH).MemberList
                        If sender Is mm Then
                            SetFlag = True
                            Exit For
                        End If
                    Next
                End If
            Next
            If SetFlag Then
                InitCalcMeasModule(True)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Recalculates every enabled channel whenever any subscribed com module completes monitoring.
    ''' mv starts from the current values, so disabled channels and channels with an invalid source
    ''' keep their last value. SetMeasValue is called only if at least one channel was computed.
    ''' </summary>
    Private Sub ComModule_MonitorCompleted(ByVal sender As ClassComModule)
        Dim mv((MeasMember.GetUpperBound(0))) As Single, fEnable As Boolean = False
        For chx As Integer = 0 To MeasMember.GetUpperBound(0)
            mv(chx) = MeasMember(chx).MeasValue
            If MeasMember(chx).Enabled Then
                Dim fValid As Boolean = True
                For Each mm As ClassMeasMember In CalcWork(chx).MemberList
                    If mm IsNot Nothing Then
                        ' Mode 2 tolerates invalid source values (CalcCHValue turns them into 0),
                        ' so only the other modes skip the channel when any source is invalid.
                        If SettingCALC.CH(chx).Mode <> 2 Then
                            If Not mm.IsMeasValueValid Then
                                fValid = False
                                Exit For
                            End If
                        End If
                    End If
                Next
                If fValid Then
                    If SettingCALC.CH(chx).UseAdvancedCalc Then
                        ' 高度な手動計算式による計算
                        mv(chx) = AdvancedCalcCHValue(CalcWork(chx), SettingCALC.CH(chx).Mode, SettingCALC.CH(chx).CalcExpression)
                        fEnable = True
                    Else
                        mv(chx) = CalcCHValue(CalcWork(chx), SettingCALC.CH(chx).Mode)
                        fEnable = True
                    End If

                End If
            End If
        Next
        If fEnable Then
            MyBase.SetMeasValue(mv, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Writes the live source values into row 0, then reads the recomputed expression column. For
    ''' example, with expression "M1*2" and M1 = 1.5 the result is 3. A result that cannot be
    ''' converted, such as an empty value, gives 0, and NaN also gives 0.
    ''' </summary>
    Private Function CalcCHValue(ByVal work As ClassCalcWork, _
                                 ByVal Mode As Integer) As Single
        Dim dt As DataTable = work.CalcDtTable
        Dim dr As DataRow = dt.Rows(0)
        If (Mode = 0) OrElse _
           (Mode = 2) Then
            ' 計測モードならば今モジュールから値を取り出す
            For i As Integer = 0 To work.MemberList.Count - 1
                ' Nothing entries leave their column untouched, and the position i still matches
                ' the column index because MemberList and the columns were built in step.
                If work.MemberList(i) IsNot Nothing Then
                    Dim v As Single = work.MemberList(i).MeasValue
                    If Mode = 2 Then
                        If ClassMeasMember.IsMeasValueValid(v) = False Then
                            v = 0
                        End If
                    End If
                    dr.Item(i) = v
                End If
            Next
        ElseIf (Mode = 1) Then
            ' 露点温度計算モードならば露点計算クラス使用
            If work.MemberList Is Nothing OrElse work.MemberList.Count <> 2 Then
                Return 0
            Else
                Return New ClassDewPointTemperature().CalcTD(work.MemberList(0).MeasValue, work.MemberList(1).MeasValue)
            End If
        End If
        ' 計算結果
        Dim CalcResult As Single
        Try
            CalcResult = Convert.ToSingle(dr.Item(dt.Columns.Count - 1).ToString)
        Catch ex As Exception
            Return 0
        End Try
        If Single.IsNaN(CalcResult) Then
            CalcResult = 0
        End If
        Return CalcResult
    End Function
    ''' <summary>
    ''' Passes the source values to CLassRPN.DoCalc by position, with 0 for any Nothing entry so
    ''' later sources keep their index. A result without a value becomes Single.MinValue, and NaN
    ''' becomes 0. Mode is not used on this path.
    ''' </summary>
    Private Function AdvancedCalcCHValue(ByVal work As ClassCalcWork, _
                                         ByVal Mode As Integer, _
                                         ByVal expression As String) As Single
        Dim dt As DataTable = work.CalcDtTable
        ' 手動計算式による計算
        Dim list As New List(Of Single)
        For i As Integer = 0 To work.MemberList.Count - 1
            If work.MemberList(i) Is Nothing Then
                list.Add(0)
            Else
                list.Add(work.MemberList(i).MeasValue)
            End If
        Next
        Dim msg As String = ""
        Dim CalcResult As Nullable(Of Single) = CLassRPN.DoCalc(expression, list, msg, False)
        If CalcResult.HasValue = False Then
            CalcResult = Single.MinValue
        End If
        Dim r As Single = CalcResult.Value
        If Single.IsNaN(r) Then
            r = 0
        End If
        Return r
    End Function

    ''' <summary>
    ''' Restores identity, calculation settings and member settings from the stored StructSaveCALC.
    ''' A missing file result, a Nothing part or a cast failure shows the load-error message and
    ''' returns False, so the constructor falls back to defaults.
    ''' </summary>
    Public Overrides Function LoadFile() As Boolean
        Dim s As Object = MyManager.DeserializeSetting(Me, GetType(ModuleCALC.StructSaveCALC))
        If s IsNot Nothing Then
            Try
                With CType(s, ModuleCALC.StructSaveCALC)
                    Identity = .Identity
                    SettingCALC = .SettingCALC
                    MeasMemberSetting = .MemberSetting
                    If SettingCALC Is Nothing OrElse MeasMemberSetting Is Nothing Then
                        GoTo LOADFILE_ERROR
                    End If
                End With
            Catch ex As Exception
                GoTo LOADFILE_ERROR
            End Try
            SetMeasMember(MeasMemberSetting)
            Return True
        End If
LOADFILE_ERROR:
        ' The message identifies the module by parent ID formatted as two digits and the module ID
        ' with a leading dash, for example 03 and -05.
        MessageBox.Show(String.Format(My.Resources.Res_ClassVirtualCalcModule.Res_LoadFileError, Parent.ID.ToString("00"), ID.ToString("-00")))
        Return False
    End Function
    Public Overrides Function SaveFile() As Boolean
        Dim s As New ModuleCALC.StructSaveCALC
        s.Identity = Identity
        s.SettingCALC = SettingCALC
        s.MemberSetting = MeasMemberSetting
        Return MyManager.SerializeSetting(Me, s)
    End Function
    ''' <summary>
    ''' Hands out clones, so a settings form can edit them freely without touching the live
    ''' configuration until SetSetting is called.
    ''' </summary>
    Public Shadows Sub GetSetting(ByRef c As ModuleCALC.ClassSettingCALC, _
                                  ByRef m() As ModuleMeasMember.ClassMeasMemberSetting)
        c = SettingCALC.Clone()
        Dim mm(MeasMemberSetting.GetUpperBound(0)) As ModuleMeasMember.ClassMeasMemberSetting
        For i As Integer = 0 To mm.GetUpperBound(0)
            mm(i) = MeasMemberSetting(i).Clone()
        Next
        m = mm
    End Sub
    ''' <summary>
    ''' Copies m into the existing array slot by slot, so m must have at least as many entries as
    ''' MeasMemberSetting. The work is rebuilt before the member settings are published.
    ''' </summary>
    Public Shadows Sub SetSetting(ByVal c As ModuleCALC.ClassSettingCALC, _
                                  ByVal m() As ModuleMeasMember.ClassMeasMemberSetting, _
                                  ByVal ModuleID As Integer)
        SetModuleID(ModuleID)
        SettingCALC = c.Clone
        For i As Integer = 0 To MeasMemberSetting.GetUpperBound(0)
            MeasMemberSetting(i) = m(i).Clone()
        Next
        InitCalcMeasModule()
        SetMeasMember(MeasMemberSetting)
    End Sub
    ''' <summary>
    ''' Returns 1 without any communication; SettingCheck and GetSettingFromRealModule below behave
    ''' the same way, with SettingCheck always reporting identical settings.
    ''' </summary>
    Protected Overrides Function FuncSendSetting(ByVal CommRes As Object) As Integer
        Return 1
    End Function
    Public Overrides Function SettingCheck(ByVal CommRes As Object, _
                                           ByVal fToPC As Boolean, _
                                           ByRef fResultSame As Boolean) As Integer
        fResultSame = True
        Return 1
    End Function
    Public Overrides Function GetSettingFromRealModule(ByVal CommRes As Object) As Integer
        Return 1
    End Function
    ''' <summary>
    ''' Builds eight disabled channels named CH1 to CH8, with scaling and alarm options off and the
    ''' digit counts left at -1.
    ''' </summary>
    Public Function CreateMeasMemberSetting() As ModuleMeasMember.ClassMeasMemberSetting()
        Const MaxMemberNum As Integer = 8
        Dim rms((MaxMemberNum - 1)) As ModuleMeasMember.ClassMeasMemberSetting
        For i As Integer = 0 To rms.GetUpperBound(0)
            rms(i) = New ModuleMeasMember.ClassMeasMemberSetting
            With rms(i)
                .Name = "CH" + (i + 1).ToString
                .Comment = .Name
                .Enabled = False
                .ScaleEnabled = False
                .ModuleScale = False
                .ModuleAlarmOut = False
                .ModuleAlarmFilter = False
                With .Disp
                    .DefDgtNum = -1
                    .DgtNum = -1
                End With
            End With
        Next
        Return rms
    End Function
    Protected Overrides Function ShowSettingFormFunc() As System.Windows.Forms.DialogResult
        Return ClassBridge.ShowSettingFormFunc(Me, SystemManager.InMapEditor, 0)
    End Function
    Public Overrides Function CheckRecord(ByVal s As ModuleRecord.ClassRecordSetting, ByRef msg As String) As Boolean
        Return True
    End Function
    ''' <summary>
    ''' Combines the record intervals of the parent modules of every source feeding an enabled
    ''' channel through ModuleValue.LeastCommonMultiple, starting from 1. With no such source it
    ''' returns 3600.
    ''' </summary>
    Public Overrides ReadOnly Property RecIntervalSec() As Integer
        Get
            Dim IsExistsEnabledCH As Boolean = False
            Dim LCM As Integer = 1
            For CH As Integer = 0 To MeasMember.GetUpperBound(0)
                If MeasMember(CH).Enabled Then
                    For Each mm As ClassMeasMember In CalcWork(CH).MemberList
                        If mm IsNot Nothing Then
                            LCM = ModuleValue.LeastCommonMultiple(LCM, mm.Parent.RecIntervalSec)
                            IsExistsEnabledCH = True
                        End If
                    Next
                End If
            Next
            If IsExistsEnabledCH Then
                Return LCM
            Else
                Return 3600
            End If
        End Get
    End Property
    ''' <summary>
    ''' Turns recording on at RecIntervalSec. Recording starts from now, unless a NextDate exists
    ''' and the record-not-stop system setting is on, in which case it continues from NextDate.
    ''' </summary>
    Public Overrides Sub SetRecordSetting(ByVal s As ModuleRecord.ClassRecordSetting)
        Dim cs As ModuleRecord.ClassCollectionSetting = GetCollectionSetting()
        With cs
            .Recording = True
            .IntervalSec = RecIntervalSec
            .StopDate = s.Setting.RecStopDate
            Dim NowTime As Integer
            If .NextDate = Nothing OrElse ModuleAppSetting.SystemSettingRecordNotStop = False Then
                NowTime = H2300.To2300Time(Now)
            Else
                NowTime = H2300.To2300Time(.NextDate)
            End If
            ' Integer division aligns the start down to a multiple of the interval. For example, a
            ' time value of 1000 with a 30-second interval becomes 33 × 30 = 990.
            NowTime = (NowTime \ .IntervalSec) * .IntervalSec
            .StartDate = H2300.ToDate(NowTime)
            .NextDate = .StartDate
        End With
        SetCollectionSetting(cs)
    End Sub
    Public Sub RecordStop()
        Dim cs As ModuleRecord.ClassCollectionSetting = GetCollectionSetting()
        With cs
            .Recording = False
        End With
        SetCollectionSetting(cs)
    End Sub
    Public Overrides Function FormatRecMember(ByVal RecData() As Single) As String()
        Dim RecStr(RecData.GetUpperBound(0)) As String
        For i As Integer = 0 To RecStr.GetUpperBound(0)
            Try
                RecStr(i) = RecData(i).ToString
            Catch ex As Exception
                RecStr(i) = "0.0000E+00"
            End Try
        Next
        Return RecStr
    End Function
    ''' <summary>
    ''' Uses the same list as iGetRecMember, but reports any Any entry as Inst to callers outside
    ''' this class.
    ''' </summary>
    Protected Overrides Sub GetRecMember(ByVal MemberList As System.Collections.Generic.List(Of ClassMeasMember), _
                                         ByVal AttrList As List(Of EnumRecAttribute), _
                                         ByVal RecordMode As Integer, _
                                         Optional ByVal fEnabledOnly As Boolean = True)
        iGetRecMember(MemberList, AttrList, RecordMode)
        For i As Integer = 0 To AttrList.Count - 1
            If AttrList(i) = EnumRecAttribute.Any Then
                AttrList(i) = EnumRecAttribute.Inst
            End If
        Next
    End Sub
    ''' <summary>
    ''' Channels with no source are recorded as their own instantaneous value. For the others, one
    ''' entry is added for each attribute in SearchAttributes that every source's parent also
    ''' records, so one channel can appear several times. If none match, an Any entry is added when
    ''' every source is recorded at all; otherwise the channel is not recorded.
    ''' </summary>
    Private Sub iGetRecMember(ByVal MemberList As System.Collections.Generic.List(Of ClassMeasMember), _
                              ByVal AttrList As List(Of EnumRecAttribute), _
                              ByVal RecordMode As Integer)

        Dim SearchAttributes() As EnumRecAttribute = New EnumRecAttribute() { _
            EnumRecAttribute.AttAve, _
            EnumRecAttribute.AttMax, _
            EnumRecAttribute.AttMin, _
            EnumRecAttribute.Inst, _
            EnumRecAttribute.Integ}
        For CH As Integer = 0 To MeasMember.GetUpperBound(0)
            If MeasMember(CH).Enabled Then
                Dim fCALC As Boolean = False
                For Each mm As ClassMeasMember In CalcWork(CH).MemberList
                    If mm IsNot Nothing Then
                        fCALC = True
                        Exit For
                    End If
                Next

                '-----------------------
                '   生計測値
                '-----------------------
                If fCALC = False Then
                    MemberList.Add(MeasMember(CH))
                    AttrList.Add(EnumRecAttribute.Inst)
                    Continue For
                End If

                '---------------------------------
                '   使用元の記録データ内容 CALC
                '   （共通側記録登録時にファイル作成）
                '---------------------------------
                Dim fAddRecData As Boolean = False
                For i As Integer = 0 To SearchAttributes.GetUpperBound(0)
                    Dim fExe As Boolean = True
                    For Each mm As ClassMeasMember In CalcWork(CH).MemberList
                        If mm IsNot Nothing Then
                            If GetRecMemberIndexOnParentModule(mm, RecordMode, SearchAttributes(i)) < 0 Then
                                fExe = False
                                Exit For
                            End If
                        End If
                    Next
                    If fExe Then
                        MemberList.Add(MeasMember(CH))
                        AttrList.Add(SearchAttributes(i))
                        fAddRecData = True
                    End If
                Next
                If fAddRecData = False Then
                    Dim fExe As Boolean = True
                    For Each mm As ClassMeasMember In CalcWork(CH).MemberList
                        If mm IsNot Nothing Then
                            If GetRecMemberIndexOnParentModule(mm, RecordMode, EnumRecAttribute.Any) < 0 Then
                                fExe = False
                                Exit For
                            End If
                        End If
                    Next
                    If fExe Then
                        MemberList.Add(MeasMember(CH))
                        AttrList.Add(EnumRecAttribute.Any)
                    End If
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Asks the source's parent for its record list and returns the first position where Mxx is
    ''' recorded with a matching attribute. Any matches every attribute, and Inst and Logic count as
    ''' the same. The result is -1 if there is no match.
    ''' </summary>
    Private Function GetRecMemberIndexOnParentModule(ByVal Mxx As ClassMeasMember, _
                                                     ByVal RecordMode As Integer, _
                                                     ByVal Attribute As EnumRecAttribute) As Integer

        Dim ml As New List(Of ClassMeasMember)
        Dim al As New List(Of EnumRecAttribute)
        Mxx.Parent.GetRecMemberForCalcModule(ml, al, RecordMode)
        For i As Integer = 0 To ml.Count - 1
            If Mxx Is ml(i) Then
                Select Case Attribute
                    Case EnumRecAttribute.Any
                        Return i
                    Case EnumRecAttribute.Inst, EnumRecAttribute.Logic
                        If al(i) <> EnumRecAttribute.Inst AndAlso _
                            al(i) <> EnumRecAttribute.Logic Then
                            Continue For
                        Else
                            Return i
                        End If
                    Case Else
                        If al(i) = Attribute Then
                            Return i
                        Else
                            Continue For
                        End If
                End Select
            End If
        Next
        Return -1
    End Function
    ''' <summary>
    ''' Relies on iGetRecMember producing entries in the same order and count as the base comments.
    ''' For Any entries, the trailing text AttributeCommentStr(3) is removed from the comment when
    ''' present.
    ''' </summary>
    Public Overrides ReadOnly Property RecMemberComment(Optional ByVal RecordMode As Integer = -1) As String()
        Get
            Dim cs As String() = MyBase.RecMemberComment(RecordMode)
            Dim ml As New List(Of ClassMeasMember)
            Dim al As New List(Of EnumRecAttribute)
            iGetRecMember(ml, al, RecordMode)
            Dim AttributeCommentAny As String = AttributeCommentStr(3)
            Dim LenAny As Integer = Len(AttributeCommentAny)
            For i As Integer = 0 To cs.GetUpperBound(0)
                If al(i) = EnumRecAttribute.Any Then
                    Dim Len_i As Integer = Len(cs(i))
                    If Len_i >= LenAny Then
                        If Right(cs(i), LenAny) = AttributeCommentAny Then
                            cs(i) = Left(cs(i), Len_i - LenAny)
                        End If
                    End If

                End If
            Next
            Return cs
        End Get
    End Property
    ''' <summary>
    ''' Rebuilds calculated records from a recorded file, starting at RecordNextDate and ending at
    ''' the earliest completed record time of the sources. Nothing happens when recording is off,
    ''' when there is nothing new to cover, or when the file is missing or cannot be opened.
    ''' </summary>
    Public Sub SaveRecData(ByVal HrpFile As String)
        If IsRecording() = False Then
            Return
        End If
        Dim Interval As Integer = RecIntervalSec
        Dim wTime As Date = RecordNextDate
        Dim EndTime As Date = GetCollectEnableDate()
        If EndTime < RecordNextDate Then
            Return
        End If
        If System.IO.File.Exists(HrpFile) = False Then
            Return
        End If
        Dim dr As Brilavel.SmartSite.Data.IDataReader = New ClassDataReader2300(HrpFile)
        If dr.CreateMember() = Brilavel.SmartSite.Data.IDataReader.idrOpenResult.OpenResult_Failed Then
            Return
        End If
        dr.ReadMode = Brilavel.SmartSite.Data.IDataReader.idrReadMode.mode_Real
        dr.ReadForDisplay = False
        Dim mml As New List(Of ClassMeasMember), ral As New List(Of EnumRecAttribute)
        iGetRecMember(mml, ral, -1)
        ' rml runs parallel to mml: rml(i) holds one record member per source of that entry's
        ' channel, with Nothing where the source is unused.
        Dim rml As List(Of List(Of ClassRecMember)) = GetHrpUsedRecMember(dr, mml, ral)
        If rml Is Nothing Then
            Return
        End If
        Dim ReadMember As New List(Of ClassRecMember) ' 読み込むレコードメンバーのリスト
        For Each mlist As List(Of ClassRecMember) In rml
            For Each r As ClassRecMember In mlist
                If r Is Nothing = False Then
                    ' Several entries can refer to the same record member, so each one is prepared
                    ' and read only once.
                    If ReadMember.IndexOf(r) < 0 Then
                        r.CreateMeasData()
                        ReadMember.Add(r)
                    End If
                End If
            Next
        Next
        dr.ReadMemberInfo(ReadMember, True)

        Dim RecData As New ClassRecordCollection(SystemManager.GetRecordManager(), Me, EndTime)
        ' One record is written per interval. A NaN source makes the whole step a time-only
        ' record, and the loop stops at the first failed write.
        Do While wTime <= EndTime
            Dim RecDataList As New List(Of Single)
            Dim fInvalid As Boolean = False
            For lCH As Integer = 0 To mml.Count - 1
                ' Several entries can share one channel, each with its own attribute. The channel
                ' index selects the settings and the work table.
                Dim calcCH As Integer = mml(lCH).MeasMemberIndex
                Dim Mode As Integer = SettingCALC.CH(calcCH).Mode
                Dim value As Single
                ' RecMemberList のインデックス
                Dim rx As Integer = 0
                If SettingCALC.CH(calcCH).UseAdvancedCalc Then
                    ' 高度計算ならば、RPN演算を使う
                    Dim list As New List(Of Single)
                    ' On the advanced path, a NaN source invalidates the step in every mode,
                    ' unlike the table path, where mode 2 substitutes 0.
                    For Each m As ClassRecMember In rml(lCH)
                        If m Is Nothing Then
                            list.Add(0)
                        Else
                            value = m.GetMeasValue(wTime)
                            If Single.IsNaN(value) Then
                                fInvalid = True
                                GoTo CALCEND
                            Else
                                list.Add(value)
                            End If
                        End If
                        rx += 1
                    Next
                    Dim msg As String = String.Empty
                    Try
                        value = CLassRPN.DoCalc(SettingCALC.CH(calcCH).CalcExpression, list, msg, False).Value
                    Catch ex As Exception
                        value = 0
                    End Try
                    If Single.IsNaN(value) Then
                        value = 0
                    ElseIf Single.IsPositiveInfinity(value) Then
                        ' Infinite results are clamped to the Single range so the record can be
                        ' written; the table path below does the same.
                        value = Single.MaxValue
                    ElseIf Single.IsNegativeInfinity(value) Then
                        value = Single.MinValue
                    End If
                Else

                    Dim dt As DataTable = CalcWork(calcCH).CalcDtTable
                    ' Uses row 1, so the live values in row 0 are left intact while replaying.
                    Dim dr2 As DataRow = dt.Rows(1)

                    For Each m As ClassRecMember In rml(lCH)
                        If m Is Nothing Then
                            GoTo CONTINUE_RX
                        Else
                            value = m.GetMeasValue(wTime)
                            If Single.IsNaN(value) Then
                                If Mode = 2 Then
                                    value = 0
                                Else
                                    fInvalid = True
                                    GoTo CALCEND
                                End If
                            End If
                            dr2.Item(rx) = value
                        End If
CONTINUE_RX:
                        ' rx advances for Nothing entries too, keeping it equal to the column
                        ' index of the source.
                        rx += 1
                    Next
                    If Mode = 1 Then
                        ' Dew-point mode reads the first two source columns directly and ignores
                        ' the expression column.
                        value = New ClassDewPointTemperature().CalcTD(CSng(dr2(0)), CSng(dr2(1)))
                    Else
                        Try
                            value = Convert.ToSingle(dr2.Item(dt.Columns.Count - 1))
                        Catch ex As Exception
                            value = 0
                        End Try
                        If Single.IsNaN(value) Then
                            value = 0
                        ElseIf Single.IsPositiveInfinity(value) Then
                            value = Single.MaxValue
                        ElseIf Single.IsNegativeInfinity(value) Then
                            value = Single.MinValue
                        End If
                    End If
                End If
                RecDataList.Add(value)
            Next
CALCEND:
            Dim ret As Boolean
            If fInvalid Then
                ret = RecData.WriteTimeOnly(wTime)
            Else
                ret = RecData.WriteData(wTime, RecDataList.ToArray())
            End If
            If ret = False Then
                Exit Do
            End If
            ' NextTime on the record collection is advanced together with wTime so that both stay
            ' on the same interval grid.
            RecData.NextTime += Interval
            wTime = wTime.AddSeconds(Interval)
        Loop
        RecData.Dispose()
    End Sub
    ''' <summary>
    ''' For each entry, finds the file's record member for every source. It uses the source's
    ''' position in its parent's record list, plus one, as the member number. It returns Nothing if
    ''' the file has no members or any source's member cannot be located, and SaveRecData then
    ''' writes nothing.
    ''' </summary>
    Private Function GetHrpUsedRecMember(ByVal dr As Brilavel.SmartSite.Data.IDataReader, ByVal ml As List(Of ClassMeasMember), ByVal al As List(Of EnumRecAttribute)) As List(Of List(Of ClassRecMember))
        ' Hrp内の全レコードメンバー
        Dim AllRecMemberList As List(Of ClassRecMember) = dr.GetAllMember()
        If AllRecMemberList.Count = 0 Then
            Return Nothing
        End If

        ' 記録用CALC計算式内の計測値を検索する
        ' RecMemberList(CALC_Index, RPN_CHx, RecDataIndex)
        Dim RecMemberList As New List(Of List(Of ClassRecMember))
        For iCALC As Integer = 0 To ml.Count - 1
            ' 計算式のCHx ループ
            Dim rms As New List(Of ClassRecMember)
            Dim calcCH As Integer = ml(iCALC).MeasMemberIndex
            For Each mm As ClassMeasMember In CalcWork(calcCH).MemberList
                Dim rm As ClassRecMember = Nothing
                If mm IsNot Nothing Then

                    Dim fExist As Integer = GetRecMemberIndexOnParentModule(mm, -1, al(iCALC))
                    If fExist < 0 Then
                        Trace.Assert(False, "GetHrpUsedRecMember: RecMemberIndex < 0")
                        Return Nothing
                    End If
                    rm = ClassRecMember.SearchRecMember(AllRecMemberList, _
                                                        mm.Parent.ComID, _
                                                        mm.Parent.ModuleID, _
                                                        fExist + 1)
                    If rm Is Nothing Then
                        Trace.Assert(False, "GetHrpUsedRecMember: Not Found RecMember")
                        Return Nothing
                    End If
                End If ' If mm IsNot Nothing Then
                rms.Add(rm)
            Next
            RecMemberList.Add(rms)
        Next
        Return RecMemberList
    End Function
    ''' <summary>
    ''' Returns the earliest RecordCompletedDate among the parents of all sources of enabled
    ''' channels, or the current time when there are no sources.
    ''' </summary>
    Private Function GetCollectEnableDate() As Date
        Dim MinDate As Date = Date.MaxValue
        For CH As Integer = 0 To MeasMember.GetUpperBound(0)
            If MeasMember(CH).Enabled Then
                For Each mm As ClassMeasMember In CalcWork(CH).MemberList
                    If mm IsNot Nothing Then
                        With mm.Parent
                            If MinDate > .RecordCompletedDate Then
                                MinDate = .RecordCompletedDate
                            End If
                        End With
                    End If
                Next
            End If
        Next
        If MinDate = Date.MaxValue Then
            MinDate = Now
        End If
        Return MinDate
    End Function
End Class
