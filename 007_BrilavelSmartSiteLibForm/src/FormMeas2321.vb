' A settings form for a two-channel measurement module. It gets the module's record, settings and
' member settings, shows them through per-channel user controls on tabs, and validates and saves
' each tab back into the same shared objects when the user leaves it. The comparator tabs are
' inserted or removed at run time depending on channel use and comparator mode. A trigger button
' validates and saves everything, then runs a chain of module calls and completion events: Step2,
' then Step1 (only when not recording), then Step3, then the parent's WaveCollected, which opens
' or updates an external wave viewer.
Imports Brilavel.SmartSite.MainObject.Module2321.ClassSetting2321
Imports Brilavel.SmartSite.MainObject.H2300.ClassRecord
Imports Brilavel.SmartSite.MainObject.SystemManager
Imports Brilavel.SmartSite.MainObject.ModuleMeasMember
Imports SmartSiteUtility.FormMessageBox
Imports Brilavel.SmartSite.Lib.ModuleFormTool
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject

''' <summary>
''' Overrides CheckSetting, SaveSetting and SaveCHSetting of FormBaseMeas2. The trigger click
''' handler also calls the first two directly, so they must work both from the base class and from
''' this form.
''' </summary>
Public Class FormMeas2321

    Inherits FormBaseMeas2
    '設定格納変数
    Private MeasModule As MainObject.Class2321
    ''' <summary>
    ''' Shared settings objects. Every tab's load, check and save reads or writes these, and
    ''' SaveSetting hands them back to the module through SetSetting.
    ''' </summary>
    Private Setting2321 As Module2321.ClassSetting2321
    Private Record As ClassRecord
    Private Member() As ClassMeasMemberSetting
    ''' <summary>
    ''' Channel-indexed tab arrays: index 0 is channel 1 and index 1 is channel 2, matching the
    ''' control arrays below and every `For ... 0 To 1` loop.
    ''' </summary>
    Private TabTrigger() As TabPage
    Private TabCompValue() As TabPage
    Private TabCompArea() As TabPage
    '2321のコントロール用（ユーザー定義）
    Private ControlTrigger() As Control2321TriggerTab
    Private ControlMeas() As Control2321MeasCH
    Private ControlRecord() As Control2321Record
    Private ControlCompValue() As Control2321CompValue
    Private ControlCompArea() As Control2321CompArea
    'ユーザーコントロール用（音源）
    Private clsSSWv As ClassControlSSSWv
    ''' <summary>
    ''' Progress form shown while waiting for a wave. It is disposed and set to Nothing on a Step1
    ''' or Step3 failure, or when the wave arrives.
    ''' </summary>
    Private frmWait As FormWait
    ''' <summary>
    ''' False after Load and True after the first Step3 request. Only the first trigger in this form
    ''' session asks Step3 to clear waves.
    ''' </summary>
    Private fDoneWaveClear As Boolean
    ''' <summary>
    ''' True when the module's settings differ from the snapshot taken before the trigger's save;
    ''' passed to Step3.
    ''' </summary>
    Private fChangeSetting As Boolean

#Region " メモリー比較用 "
    ''' <summary>
    ''' Snapshot of the module taken in the trigger click before anything is saved, so
    ''' Step1Completed can tell whether the save changed the module.
    ''' </summary>
    Private msClass2321 As System.IO.MemoryStream
    Private TempRecord As ClassRecord            '記録
    Private TempMember() As ClassMeasMemberSetting
#End Region

    Public Sub New(ByVal a_MeasModule As Class2321, ByVal a_InMapEditor As Boolean)
        'この呼び出しは、Windows フォームデザイナで必要です。
        Call AutoScaleModeSetting(Me)

        InitializeComponent()

        'デフォルトフォントを設定する
        Call DefaultFontSetting(Me)
        '表示前初期化処理（リソース設定）
        Call InitResources()

        MeasModule = a_MeasModule
        Me.InMapEditor = a_InMapEditor


        ' The three settings fields are obtained from the module here, before any tab is loaded.
        ' Load and all tab handlers rely on them being set.
        Call MeasModule.GetSetting(Record, Setting2321, Member)

        ' The tab list is rebuilt with the fixed tabs only. Comparator tabs are added later by
        ' SetCompTabVisible, next to their trigger tab.
        TabSet.SuspendLayout()
        With TabSet.TabPages
            .Clear()
            .Add(TabMeasure)
            .Add(TabCH)
            .Add(TabTrig1)
            .Add(TabTrig2)
            .Add(TabRecord)
            .Add(TabPcAlarm)
        End With

        ' Index 0 of each array belongs to channel 1 and index 1 to channel 2. The pairing must
        ' stay aligned, because handlers look up a tab's position in one array and use it in the
        ' others.
        TabTrigger = New TabPage() {TabTrig1, TabTrig2}
        TabCompValue = New TabPage() {TabCompValue1, TabCompValue2}
        TabCompArea = New TabPage() {TabCompArea1, TabCompArea2}
        ControlMeas = New Control2321MeasCH() {Control2321MeasCH1, Control2321MeasCH2}
        ControlRecord = New Control2321Record() {Control2321Record1, Control2321Record2}
        ControlTrigger = New Control2321TriggerTab() {Control2321TriggerTab1, Control2321TriggerTab2}
        ControlCompValue = New Control2321CompValue() {Control2321CompValue1, Control2321CompValue2}
        ControlCompArea = New Control2321CompArea() {Control2321CompArea1, Control2321CompArea2}

        ' In the map editor the trigger group box is hidden and the form is narrowed by the box's
        ' width, leaving no empty strip.
        If Me.InMapEditor Then
            GroupBox1.Visible = False
            Me.Width = Me.Width - GroupBox1.Width
        End If

        TabSet.ResumeLayout()
    End Sub

    Private Sub FormMeas2321_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Undoes the Load step, re-enabling wave collection on the parent. Load disables it only
        ' when nothing is recording, but closing always sets it back to True.
        MeasModule.CloseFileMap()
        CType(MeasModule.Parent, Class235x).WaveCollectEnable = True
    End Sub

    ''' <summary>
    ''' Load order matters. Common settings come first, then analog display restrictions, then every
    ''' tab and comparator visibility. The tab event handlers are attached only at the end, so none
    ''' of this setup runs through the tab validation and save logic.
    ''' </summary>
    Private Sub FormMeas2343_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '全ての計測タブを初期化
        Call LoadCommonSetting(MeasModule, Member, Record)

        Dim i As Integer
        Dim j As Integer
        Dim icnt As Integer
        Dim arr() As Integer
        '表示・非表示
        For i = 0 To 1
            '模擬入力のインデックス取得（非表示処理用配列）
            arr = Class2321.GetMemberIndexArrayAnalog(i)
            icnt = arr.GetUpperBound(0)
            '模擬入力
            For j = 1 To icnt
                If Not (Class2321.IsMemberIndexCf(arr(j))) Then
                    ' Each non-Cf secondary member gets its display settings disabled and tied to
                    ' the lead member's name. SaveCHSetting later copies the lead member's Disp
                    ' onto these same members.
                    CHSet(arr(j)).SetDisableDispSettingFor2321(Member(arr(0)).Name)
                End If
            Next j
        Next
        Call LoadSettingMeasTab()
        Call LoadSettingRecordTab()

        Dim iCh As Integer
        For iCh = 0 To 1
            Call LoadSettingTriggerTab(iCh)
            Call LoadSettingCompValueTab(iCh)
            Call LoadSettingCompAreaTab(iCh)
            'コンパレータタブの表示・非表示処理
            Call SetCompTabVisible(iCh, Me.IsUseCH(iCh), Setting2321.Meas(iCh).ModeComp)
        Next iCh

        'Trigger Start処理
        Call SetTriggerButtonEnabled()

        'ＣＨ設定の読み込みフラグリセット

        fDoneWaveClear = False
        AddHandler TabSet.Deselecting, AddressOf TabSet_Deselecting
        AddHandler TabSet.SelectedIndexChanged, AddressOf TabSet_SelectedIndexChanged

        '[遅延制御]記録中でなければ、遅延制御停止処理
        If SystemManager.GetRecordManager().IsRecording() = False Then
            CType(MeasModule.Parent, Class235x).WaveCollectEnable = False
        End If
    End Sub

    Private Sub FormMeas2321_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        '2321が記録中の場合
        If MeasModule.Parent.ModuleType = MainObject.ModuleType.Recorder And MeasModule.IsRecording() Then
            ControlEnabled(False, True)
        End If
    End Sub

    ''' <summary>
    ''' レンジ変更
    ''' 「上限、下限、表示最小値、表示最大値」の変更
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="Range"></param>
    ''' <remarks></remarks>
    Private Sub RangeChanged(ByVal sender As Control2321MeasCH, _
                                                     ByVal Range As Module2321.Enum2321Range) Handles Control2321MeasCH1.RangeChanged, Control2321MeasCH2.RangeChanged
        ' A range change is written into the settings and members at once, so the dependent
        ' display values and units are redrawn immediately.
        Call SaveMeasAndMeasMemberSetting()
    End Sub

    Protected Overrides Function CheckSetting() As Boolean
        Dim w_Tab As TabPage = Nothing

        ' The Do...Loop While True is only a block that can be left early. The checks run in tab
        ' order, the first failure records its tab and exits, and reaching Return True means every
        ' check passed. For example, if only channel 2's trigger fails, TabTrig2 is selected and
        ' False is returned.
        Do
            '測定設定タブのチェック
            If CheckSettingMeasTab() = False Then
                w_Tab = Me.TabMeasure : Exit Do
            End If

            'トリガー設定タブのチェック
            If CheckSettingTriggerTab(0) = False Then
                w_Tab = Me.TabTrig1 : Exit Do
            End If
            If CheckSettingTriggerTab(1) = False Then
                w_Tab = Me.TabTrig2 : Exit Do
            End If

            '判定設定タブ（判定値）のチェック
            If CheckSettingCompValueTab(0) = False Then
                w_Tab = Me.TabCompValue1 : Exit Do
            End If
            If CheckSettingCompValueTab(1) = False Then
                w_Tab = Me.TabCompValue2 : Exit Do
            End If

            '判定設定タブ（判定Areaファイル）のチェック
            If CheckSettingCompAreaTab(0) = False Then
                w_Tab = Me.TabCompArea1 : Exit Do
            End If
            If CheckSettingCompAreaTab(1) = False Then
                w_Tab = Me.TabCompArea2 : Exit Do
            End If

            '記録設定タブのチェック
            If CheckSettingRecordTab() = False Then
                w_Tab = Me.TabRecord : Exit Do
            End If

            Return True
        Loop While True

        'エラー設定したタブに移行処理
        If w_Tab Is Nothing = False Then
            Me.TabSet.SelectedTab = w_Tab
        End If

        Return False
    End Function

    Protected Overrides Function SaveSetting() As Boolean
        'トリガー設定タブの保存
        Call SaveSettingTriggerTab(0)
        Call SaveSettingTriggerTab(1)
        '判定設定タブ（判定値）の保存
        Call SaveSettingCompValueTab(0)
        Call SaveSettingCompValueTab(1)
        '判定設定タブ（判定Areaファイル）の保存
        'レコーダー用設定ファイル作成時にファイル名を確定するため、
        '必ずInvalidateするタブの切り替えより後に処理する。
        With TabSet
            ' Only the area tab currently shown is saved here. An area tab the user has already
            ' left was saved by TabSet_Deselecting.
            If .SelectedTab Is TabCompArea1 Then
                Call SaveSettingCompAreaTab(0)
            End If
            If .SelectedTab Is TabCompArea2 Then
                Call SaveSettingCompAreaTab(1)
            End If
        End With
        '記録設定タブの保存
        Call SaveSettingRecordTab()

        'メインタブ
        Setting2321.Comment = TextComment.Text
        '計測設定タブの保存(Recorderの設定ファイル生成後に実施する)
        If SaveSettingMeasTab() = False Then
            Return False
        End If


        'イベントタブの保存
        Call MeasModule.SetSetting(Record, Setting2321, Member, ComModuleID.SelectedIndex + 1)


        Return True

    End Function

#Region "計測タブ"
    Private Sub LoadSettingMeasTab()
        Dim i As Integer
        'ユーザコントロール
        For i = 0 To Me.ControlMeas.GetUpperBound(0)
            '設定表示
            ControlMeas(i).LoadSetting(Me.MeasModule, i + 1, IsUseCH(i), Setting2321.Meas(i), Setting2321.Trigger(i))
        Next

    End Sub

    Private Function CheckSettingMeasTab() As Boolean

        ' AndAlso skips channel 2's check when channel 1 already fails.
        Return ControlMeas(0).CheckSetting AndAlso ControlMeas(1).CheckSetting

    End Function

    ''' <summary>
    ''' 指定ch使用状態の取得 (True=使用中)
    ''' </summary>
    ''' <param name="CHIndex"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function IsUseCH(ByVal CHIndex As Integer) As Boolean
        '使用量取得
        Dim arr() As Integer
        ' The channel's use flag is the Enabled value of the first member in its member index
        ' array.
        arr = Class2321.GetMemberIndexArray(CHIndex)
        Return Me.Member(arr(0)).Enabled

    End Function
    ''' <summary>
    ''' 2321頭脳部設定とMeasMemberの測定範囲と演算誤差修正値の上書き処理
    ''' CableCorrectionは機能しない。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SaveMeasAndMeasMemberSetting()
        Dim i As Integer
        Dim j As Integer
        Dim arr() As Integer
        Dim bEnabled As Boolean

        '頭脳部設定取得（測定範囲）
        For i = 0 To Me.ControlMeas.GetUpperBound(0)
            arr = Class2321.GetMemberIndexArray(i)
            '頭脳部設定/ユニット設定#1保存(測定範囲・トリガレベル)
            ControlMeas(i).SaveSetting(bEnabled, _
                                       Setting2321.Meas(i), _
                                       Setting2321.Trigger(i))
            'ユニット設定#1・実分力分のみ
            For j = 0 To arr.GetUpperBound(0)
                Member(arr(j)).Enabled = bEnabled
            Next

        Next

        '設定をジャグ配列からコピー
        Call MeasModule.SetDefaultDispSetting(Setting2321, Member)

        '表示単位を元に表示（テキストボックス）を設定
        Dim iCnt As Integer
        ' Every member is redrawn, not just those of the changed channel, since
        ' SetDefaultDispSetting works on the whole member array.
        For iCnt = 0 To Member.GetUpperBound(0)
            ReDrawDependentUponUnit(iCnt)
        Next
    End Sub

    ''' <summary>
    ''' After the range is saved, each channel's trigger and comparator values are cloned, reloaded
    ''' into their controls from the updated settings, and saved back. The result is compared with
    ''' the clone. Any difference is reported per channel and makes the method return False, so
    ''' SaveSetting stops and the user can review the changed tabs. TabSet_Deselecting ignores the
    ''' result, so leaving the tab is never blocked.
    ''' </summary>
    Private Function SaveSettingMeasTab() As Boolean
        Dim i As Integer

        '頭脳部設定/ユニット設定#1保存(測定範囲・トリガレベル)
        '測定設定以外の表示設定をすべて変更
        '上書き保存すると「ユニット設定2/ユニット設定3/頭脳部設定」が変わる（また、測定範囲で上限・下限のバリデート処理が走る）
        Call SaveMeasAndMeasMemberSetting()

        '（注意）ユニット設定#1の測定範囲(タブごとの設定)を上書き保存するとユニット設定#2/判定/記録設定が変わる
        Dim sError As String = ""
        For i = 0 To 1
            'タブの設定が変わると、判定設定タブ或いは記録設定タブに書かれている設定が変わるので
            'チェックしてメッセージを発行する。
            Dim clsBackTrigger As Module2321.ClassSetting2321.StructTrigger = Setting2321.Trigger(i).Clone()
            Call LoadSettingTriggerTab(i)
            Call SaveSettingTriggerTab(i)

            '判定設定タブ（判定値）
            Dim clsBackComp As Module2321.ClassSetting2321.ClassComp = Setting2321.Comp(i).Clone()
            Call LoadSettingCompValueTab(i)
            Call SaveSettingCompValueTab(i)

            If CompMemory_SerializableObject(clsBackTrigger, Setting2321.Trigger(i)) = False Then
                ' For example, when channel 2's trigger changed, the message names tab "2" (i +
                ' 1).
                sError = sError & String.Format(My.Resources.FormMeas2321_Res.Res_CheckTriggerTab, (i + 1).ToString) & vbNewLine
            End If
            If CompMemory_SerializableObject(clsBackComp, Setting2321.Comp(i)) = False Then
                sError = sError & String.Format(My.Resources.FormMeas2321_Res.Res_CheckCompValueTab, (i + 1).ToString) & vbNewLine
            End If
        Next

        If sError <> "" Then
            ' All channel differences are gathered first, so a single message lists every affected
            ' tab.
            MsgBox(My.Resources.FormMeas2321_Res.Res_SettingChange & vbNewLine & vbNewLine & sError, MsgBoxStyle.Information)
            Return False
        End If

        Return True
    End Function

    Protected Overrides Sub SaveCHSetting()
        MyBase.SaveCHSetting()

        Dim i, j As Integer
        Dim arr() As Integer
        For i = 0 To 1
            '表示非表示
            arr = Class2321.GetMemberIndexArrayAnalog(i)
            ' Entry 0 is skipped because it is the source. Secondary non-Cf members follow the
            ' lead member's display flag, matching the display restriction applied in Load.
            For j = 1 To arr.GetUpperBound(0)
                If Not (Class2321.IsMemberIndexCf(arr(j))) Then
                    'HiLogicCH1を参照
                    Member(arr(j)).Disp = Member(arr(0)).Disp
                End If
            Next
        Next
    End Sub
#End Region

#Region "トリガータブ"
    Private Sub LoadSettingTriggerTab(ByVal CHIndex As Integer)
        Dim i As Integer = CHIndex
        ControlTrigger(i).LoadSetting(Me.MeasModule, Me.Member, i, IsUseCH(i), Setting2321.Trigger(i), Setting2321.Meas(i))
    End Sub

    Private Function CheckSettingTriggerTab(ByVal CHIndex As Integer) As Boolean
        Return ControlTrigger(CHIndex).CheckSetting
    End Function

    Private Sub SaveSettingTriggerTab(ByVal CHIndex As Integer)
        ControlTrigger(CHIndex).SaveSetting(Setting2321.Trigger(CHIndex))

    End Sub
#End Region

#Region "判定設定-判定値タブ"
    Private Sub LoadSettingCompValueTab(ByVal CHIndex As Integer)
        Dim i As Integer = CHIndex

        ControlCompValue(i).LoadSetting(Me.Member, i, IsUseCH(i), Setting2321.Comp(i), Setting2321.Meas(i))

    End Sub

    Private Function CheckSettingCompValueTab(ByVal CHIndex As Integer) As Boolean
        Return ControlCompValue(CHIndex).CheckSetting
    End Function

    Private Sub SaveSettingCompValueTab(ByVal CHIndex As Integer)
        ControlCompValue(CHIndex).SaveSetting(Setting2321.Comp(CHIndex))
    End Sub

#End Region

#Region "判定設定-判定Areaファイルタブ"
    Private Sub LoadSettingCompAreaTab(ByVal CHIndex As Integer)

        Dim i As Integer = CHIndex
        ' The area file is a single setting shared by both channels, while the area itself is per
        ' channel. The control also receives a CheckAndSave callback and the map editor flag.
        ControlCompArea(i).LoadSetting(Me.MeasModule, Setting2321.AreaFile, Setting2321.Comp(i).Area, IsUseCH(i), _
                                       Setting2321.Meas(i), New Control2321CompArea.DelegateCheckAndSave(AddressOf CheckAndSave), Me.InMapEditor)
    End Sub

    Private Function CheckSettingCompAreaTab(ByVal CHIndex As Integer) As Boolean
        Return ControlCompArea(CHIndex).CheckSetting
    End Function

    Private Sub SaveSettingCompAreaTab(ByVal CHIndex As Integer)
        ' Both channels write the same Setting2321.AreaFile, so the last area tab saved sets it.
        ControlCompArea(CHIndex).SaveSetting(Setting2321.AreaFile, Setting2321.Comp(CHIndex).Area)
    End Sub

#End Region

#Region "記録設定タブ"
    Private Sub LoadSettingRecordTab()
        Dim i As Integer
        For i = 0 To Me.ControlRecord.GetUpperBound(0)
            ControlRecord(i).LoadSetting(i + 1, Setting2321.Save(i), IsUseCH(i))
        Next
    End Sub

    Private Function CheckSettingRecordTab() As Boolean
        Dim i As Integer
        For i = 0 To Me.ControlRecord.GetUpperBound(0)
            ' Stops at the first channel whose record settings fail.
            If Me.ControlRecord(i).CheckSetting = False Then Return False
        Next
        Return True
    End Function

    Private Sub SaveSettingRecordTab()
        Dim i As Integer
        For i = 0 To Me.ControlRecord.GetUpperBound(0)
            ControlRecord(i).SaveSetting(Setting2321.Save(i))
        Next
    End Sub

#End Region

#Region "タブ処理"
    ''並んでいる順番に処理を行わないといけないもの
    Private Sub TabSet_Deselecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs)

        Dim i As Integer

        If e.TabPage Is Me.TabMeasure Then
            'チェック、設定反映、3Dシュミレート
            If Me.CheckSettingMeasTab = True Then
                'タブ解除前の保存
                Call SaveSettingMeasTab()
            Else
                e.Cancel = True
            End If

        ElseIf e.TabPage Is Me.TabRecord Then
            'チェック、設定反映
            If Me.CheckSettingRecordTab = True Then
                'タブ解除前の保存
                Call SaveSettingRecordTab()
            Else
                e.Cancel = True
            End If

        Else

            'トリガータブ
            For i = 0 To Me.TabTrigger.GetUpperBound(0)
                If e.TabPage Is TabTrigger(i) Then
                    If Me.CheckSettingTriggerTab(i) = True Then
                        Call Me.SaveSettingTriggerTab(i)
                    Else
                        e.Cancel = True
                    End If
                    Return
                End If
            Next

            '判定設定タブ（判定値）
            For i = 0 To Me.TabCompValue.GetUpperBound(0)
                If e.TabPage Is TabCompValue(i) Then
                    If Me.CheckSettingCompValueTab(i) = True Then
                        Call Me.SaveSettingCompValueTab(i)
                    Else
                        e.Cancel = True
                    End If
                    Return
                End If
            Next
            '判定設定タブ（判定Areaファイル）
            For i = 0 To Me.TabCompArea.GetUpperBound(0)
                If e.TabPage Is TabCompArea(i) Then
                    If Me.CheckSettingCompAreaTab(i) = True Then
                        Call Me.SaveSettingCompAreaTab(i)
                    Else
                        e.Cancel = True
                    End If
                    Return
                End If
            Next


        End If

    End Sub

    ''直接選択されるもの

    Private Sub TabSet_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim w_TabSet As TabControl
        w_TabSet = CType(sender, TabControl)
        Dim i As Integer

        If w_TabSet.SelectedTab Is Me.TabMeasure Then

            Call Me.LoadSettingMeasTab()

        ElseIf w_TabSet.SelectedTab Is Me.TabRecord Then

            Call Me.LoadSettingRecordTab()
        Else

            'トリガータブ
            For i = 0 To Me.TabTrigger.GetUpperBound(0)
                If w_TabSet.SelectedTab Is TabTrigger(i) Then
                    Call Me.LoadSettingTriggerTab(i)
                    '終了
                    Exit For
                End If
            Next

            '判定設定タブ（判定値）
            For i = 0 To Me.TabCompValue.GetUpperBound(0)
                If w_TabSet.SelectedTab Is TabCompValue(i) Then
                    Call Me.LoadSettingCompValueTab(i)
                    '終了
                    Exit For
                End If
            Next

            '判定設定タブ（判定Areaファイル）
            For i = 0 To Me.TabCompArea.GetUpperBound(0)
                If w_TabSet.SelectedTab Is TabCompArea(i) Then
                    Call Me.LoadSettingCompAreaTab(i)
                    '終了
                    Exit For
                End If
            Next

        End If
    End Sub
#End Region

#Region "計測タブCH使用・コンパレータコメント変更処理"

    '-----------------------------------------------------------------
    ' 計測タブの「コンパレータ使用チェックボックス」が変更されたときの処理
    '-----------------------------------------------------------------
    Private Sub ModeChanged(ByVal sender As Control2321MeasCH, ByVal ChUse As Boolean, ByVal ModeComp As Boolean) Handles Control2321MeasCH1.ModeChanged, Control2321MeasCH2.ModeChanged
        'コンパレータタブの表示・非表示処理
        Call SetCompTabVisible(CType(sender.Tag, Integer), ChUse, ModeComp)

    End Sub
    Private Sub SetCompTabVisible(ByVal CHIndex As Integer, ByVal ChUse As Boolean, ByVal ModeComp As Boolean)
        With TabSet.TabPages
            ' With this option on, the value tab is always placed after the channel's trigger tab
            ' and the area tab is always removed, whatever ChUse and ModeComp say.
            If Module9768Option.IsOptionDravoNorEnabled() Then
                If .IndexOf(TabCompValue(CHIndex)) < 0 Then
                    .Insert(.IndexOf(TabTrigger(CHIndex)) + 1, TabCompValue(CHIndex))
                End If
                .Remove(TabCompArea(CHIndex))
            Else
                If ChUse AndAlso ModeComp Then
                    'コンパレータタブ追加
                    If .IndexOf(TabCompValue(CHIndex)) < 0 Then
                        ' IndexOf is recomputed for each insert because inserting shifts later
                        ' tabs. For example, from Measure, CH, Trig1, Trig2, Record, PcAlarm,
                        ' channel 1's value tab goes to index 3 and its area tab to index 4, which
                        ' pushes Trig2 to index 5.
                        .Insert(.IndexOf(TabTrigger(CHIndex)) + 1, TabCompValue(CHIndex))
                        '再度検索処理配列番号が変わる
                    End If
                    If .IndexOf(TabCompArea(CHIndex)) < 0 Then
                        .Insert(.IndexOf(TabCompValue(CHIndex)) + 1, TabCompArea(CHIndex))
                    End If

                Else
                    'コンパレータタブ削除
                    .Remove(TabCompValue(CHIndex))
                    .Remove(TabCompArea(CHIndex))
                End If

            End If
        End With
        TabSet.Refresh()
    End Sub

    '-----------------------------------------------------------------
    ' 計測タブの「測定CH使用チェックボックス」が変更されたときの処理
    '-----------------------------------------------------------------
    Private Sub ChUseChanged(ByVal sender As Control2321MeasCH, ByVal ChUse As Boolean, ByVal ModeComp As Boolean) Handles Control2321MeasCH1.ChUseChanged, Control2321MeasCH2.ChUseChanged
        'コンパレータタブの表示・非表示処理
        Call SetCompTabVisible(CType(sender.Tag, Integer), ChUse, ModeComp)
        ' Each channel's trigger button follows that channel's use flag.
        If sender Is ControlMeas(0) Then
            Me.ButtonCH1.Enabled = ChUse
        Else
            Me.ButtonCH2.Enabled = ChUse
        End If

        ' The ALL button is enabled only while recording and only when at least one channel button
        ' is enabled.
        If SystemManager.GetRecordManager().IsRecording() Then
            Me.ButtonALL.Enabled = Me.ButtonCH1.Enabled OrElse Me.ButtonCH2.Enabled
        Else
            Me.ButtonALL.Enabled = False
        End If
    End Sub

#End Region

#Region "Trigger Start処理"
    ''' <summary>
    ''' Applies the same button rules as ChUseChanged, but reads channel use from the member
    ''' settings instead of a control event.
    ''' </summary>
    Private Sub SetTriggerButtonEnabled()
        ButtonCH1.Enabled = IsUseCH(0)
        ButtonCH2.Enabled = IsUseCH(1)

        If SystemManager.GetRecordManager().IsRecording() Then
            ButtonALL.Enabled = ButtonCH1.Enabled OrElse ButtonCH2.Enabled
        Else
            ButtonALL.Enabled = False
        End If
    End Sub

    '-----------------------------------------------------------------
    ' Trigger Startボタンがクリックされたときの処理
    '-----------------------------------------------------------------
    Private Sub btnTrigger_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles ButtonALL.Click, ButtonCH1.Click, ButtonCH2.Click

        ' Each gate exits before anything is saved, so a failed check leaves the settings
        ' unchanged.
        If MeasModule.Check2321FirmwareVersion(True) = False Then
            Exit Sub
        End If

        If CheckCommonSetting() = False Then
            Exit Sub
        End If

        If CheckSetting() = False Then
            Exit Sub
        End If
        ' The snapshot is taken after validation but before saving, so the comparison in
        ' Step1Completed detects whatever the save changed in the module.
        msClass2321 = MeasModule.GetMemoryStream()

        Call SaveCommonSetting()

        ' If SaveSetting returns False, the common settings are already saved but the trigger is
        ' not sent.
        If SaveSetting() = False Then
            Exit Sub
        End If


        ControlEnabled(False, False)
        ' The clicked button's Tag selects which channel, or all, the software trigger applies to.
        MeasModule.SoftwareTriggerCH = CType(CType(sender, System.Windows.Forms.Button).Tag, Integer)
        ' Each step's handler is attached just before its request and detaches itself when it
        ' runs, so repeated triggers do not stack handlers.
        AddHandler MeasModule.SendSoftTrigger_Step2Completed, AddressOf Event_SoftTrigger_Step2Completed
        MeasModule.SendSoftTrigger_Step2()

    End Sub

    ''' <summary>
    ''' A status other than 1 is a failure. The wait form is closed, the module reloads its file,
    ''' the status message is shown, and the controls are enabled again.
    ''' </summary>
    Private Sub Event_SoftTrigger_Step1Completed(ByVal sender As Object, ByVal CommStatus As Integer)
        RemoveHandler MeasModule.SendSoftTrigger_Step1Completed, AddressOf Event_SoftTrigger_Step1Completed
        If CommStatus <> 1 Then
            'wait dispose
            If frmWait Is Nothing = False Then
                frmWait.Dispose()
                frmWait = Nothing
            End If
            MeasModule.LoadFile()
            MsgBox(CommDriver.GetCommStatusMessage(CommStatus), MsgBoxStyle.Exclamation)
            ControlEnabled(True, False)
            Exit Sub
        End If

        ' The module is compared with the snapshot taken before saving; a difference tells Step3
        ' that the settings changed.
        fChangeSetting = Not (MeasModule.CompareTo(msClass2321))
        'UnRegistrationされる際の例外を避ける
        AddHandler CType(Me.MeasModule.Parent, Class235x).WaveCollected, AddressOf Event_WaveCollected
        AddHandler MeasModule.SendSoftTrigger_Step3Completed, AddressOf Event_SoftTrigger_Step3Completed
        ' A wave clear is requested only while fDoneWaveClear is still False, that is, on the
        ' first trigger after Load.
        MeasModule.SendSoftTrigger_Step3(Not (fDoneWaveClear), fChangeSetting)
        fDoneWaveClear = True
    End Sub

    Private Sub Event_SoftTrigger_Step2Completed(ByVal sender As Object, ByVal CommStatus As Integer)
        RemoveHandler MeasModule.SendSoftTrigger_Step2Completed, AddressOf Event_SoftTrigger_Step2Completed
        ' Status 3 is handled as an error: the file is reloaded and a message is shown. Status 2
        ' only re-enables the controls without a message.
        If CommStatus = 3 Then
            MeasModule.LoadFile()
            MsgBox(CommDriver.GetCommStatusMessage(CommStatus), MsgBoxStyle.Exclamation)
            ControlEnabled(True, False)
            Exit Sub

        End If

        If CommStatus = 2 Then
            ControlEnabled(True, False)
            Exit Sub

        End If

        ' While recording, the chain ends here with a notice and Step1 is never sent. Otherwise
        ' Step1 is requested and a 3000 ms wait form is shown until the wave arrives or a step
        ' fails.
        If SystemManager.GetRecordManager().IsRecording() Then
            Dim w_msgbox As New FormMessageBox(Me, My.Resources.FormMeas2321_Res.Res_SendTrigger)
            w_msgbox.ShowDialog()
            w_msgbox.Close()
            w_msgbox.Dispose()
            ControlEnabled(True, False)

        Else
            AddHandler MeasModule.SendSoftTrigger_Step1Completed, AddressOf Event_SoftTrigger_Step1Completed
            MeasModule.SendSoftTrigger_Step1()
            'wait create
            If SystemManager.GetRecordManager().IsRecording() = False Then
                frmWait = New FormWait
                With frmWait
                    .ProgressStyle = ProgressBarStyle.Continuous
                    .Waitms = 3000
                    .Message = My.Resources.FormMeas2321_Res.Res_WaveRecording
                    .Show()
                End With
            End If
        End If

    End Sub

    Private Sub Event_SoftTrigger_Step3Completed(ByVal sender As Object, ByVal CommStatus As Integer)
        RemoveHandler MeasModule.SendSoftTrigger_Step3Completed, AddressOf Event_SoftTrigger_Step3Completed
        ' On success the controls stay disabled, because Event_WaveCollected re-enables them once
        ' the wave arrives.
        If CommStatus = 1 Then
            MeasModule.SaveFile()
            'Versionの更新
            Me.DispVersion()
            Exit Sub
        End If
        'UnRegistrationされる際の例外を避ける
        RemoveHandler CType(Me.MeasModule.Parent, Class235x).WaveCollected, AddressOf Event_WaveCollected
        'wait dispose
        If frmWait Is Nothing = False Then
            frmWait.Dispose()
            frmWait = Nothing
        End If

        MeasModule.LoadFile()
        MsgBox(CommDriver.GetCommStatusMessage(CommStatus), MsgBoxStyle.Exclamation)
        ControlEnabled(True, False)
    End Sub

#End Region

    ''' <summary>
    ''' Last link of the trigger chain: detaches itself, closes the wait form, and starts the wave
    ''' viewer for this module's file map or updates the one already running, then re-enables the
    ''' controls.
    ''' </summary>
    Private Sub Event_WaveCollected(ByVal c_id As System.Int32)
        'UnRegistrationされる際の例外を避ける
        RemoveHandler CType(Me.MeasModule.Parent, Class235x).WaveCollected, AddressOf Event_WaveCollected
        'wait dispose
        If frmWait Is Nothing = False Then
            frmWait.Dispose()
            frmWait = Nothing
        End If
        If clsSSWv Is Nothing Then
            clsSSWv = New ClassControlSSSWv(Application.StartupPath & "\")
        End If
        If clsSSWv.GetAppExist = False Then
            'ファイルの生成に時間が掛かる
            'OpenAppの処理で派生クラスの処理実行でのケース
            Try
                'Waveの外部アプリ実行
                clsSSWv.ExecSSWv(MeasModule.ComID, MeasModule.ModuleID, MeasModule.FileMapName, True)

                clsSSWv.SetWindowTop()

            Catch ex As Exception

            End Try
        Else
            clsSSWv.Update()
        End If
        ControlEnabled(True, False)
    End Sub


#Region " 表示前初期処理 （リソース設定） "
    Private Sub InitResources()
        Me.GroupBox1.Text = My.Resources.FormMeas2321_Res.Res_Trigger
        ' Tab captions are built from one format string per tab kind, with the channel number
        ' filled in.
        Me.TabTrig1.Text = String.Format(My.Resources.FormMeas2321_Res.Res_TriggerTab, "1")
        Me.TabTrig2.Text = String.Format(My.Resources.FormMeas2321_Res.Res_TriggerTab, "2")
        Me.TabCompValue1.Text = String.Format(My.Resources.FormMeas2321_Res.Res_CompValueTab, "1")
        Me.TabCompValue2.Text = String.Format(My.Resources.FormMeas2321_Res.Res_CompValueTab, "2")
        Me.TabCompArea1.Text = String.Format(My.Resources.FormMeas2321_Res.Res_CompAreaTab, "1")
        Me.TabCompArea2.Text = String.Format(My.Resources.FormMeas2321_Res.Res_CompAreaTab, "2")
    End Sub
#End Region

End Class
