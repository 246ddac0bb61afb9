' A user control that shows and edits one power-measurement setting object. The constructor fills
' three combo boxes from the Module2331 string arrays, sets which parts are visible and sets
' captions from resources. LoadSetting copies a ClassPower into the controls, and SaveSetting
' writes the control values back into one. The Wiring and Volt values are stored as combo indices,
' while the clamp is mapped through Clamp2331Value by position. Wiring changes and monitor-button
' clicks are passed to the owner as events.
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject.Module2331

''' <summary>
''' 2331設定コントロール
''' </summary>
''' <remarks></remarks>
Friend Class Control2331MeasTab

#Region "変数定義"

    ''' <summary>
    ''' モジュールオブジェクト
    ''' </summary>
    ''' <remarks></remarks>
    Private MeasModule As MainObject.Class2331

#End Region

#Region "イベント"

    ''' <summary>
    ''' 配線スキームイベント
    ''' </summary>
    ''' <param name="sender">送信元</param>
    ''' <param name="Wiring">配線スキーム</param>
    ''' <remarks></remarks>
    Public Event WiringChanged(ByVal sender As Control2331MeasTab, ByVal Wiring As Integer)

    ''' <summary>
    ''' モニタ値の設定ボタンイベント
    ''' </summary>
    ''' <param name="sender">送信元</param>
    ''' <remarks></remarks>
    Public Event MoniButtonClick(ByVal sender As Control2331MeasTab)

#End Region

#Region "初期処理関連"

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' Runs before InitializeComponent, so its setting is in place before the designer code
        ' creates and sizes the child controls.
        [Lib].ModuleFormTool.AutoScaleModeSetting(Me)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        [Lib].ModuleFormTool.DefaultFontSetting(Me)
        ' InitControl fills the combo lists, so it must follow InitializeComponent; LoadSetting
        ' selects entries by position and needs these lists already filled.
        InitControl()
        InitResources()
    End Sub

    ''' <summary>
    ''' コントロールの初期化
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitControl()
        Dim i As Integer

        With ComboWiring.Items
            ' Items are added in array order, so each combo index equals the array index that
            ' LoadSetting and SaveSetting use.
            For i = 0 To MainObject.Module2331.Wir2331String.GetUpperBound(0)
                .Add(MainObject.Module2331.Wir2331String(i))
            Next
        End With

        With ComboVolt.Items
            For i = 0 To MainObject.Module2331.Volt2331String.GetUpperBound(0)
                .Add(MainObject.Module2331.Volt2331String(i))
            Next
        End With

        With ComboClamp.Items
            For i = 0 To MainObject.Module2331.Clamp2331String.GetUpperBound(0)
                .Add(MainObject.Module2331.Clamp2331String(i))
            Next
        End With

        ' The voltage combo is never enabled here, so SaveSetting writes back whatever index
        ' LoadSetting selected.
        ComboVolt.Enabled = False


        ' If reading the high-level setting throws, the exception is swallowed and both parts keep
        ' their designer visibility.
        Try
            ButtonMonitor.Visible = MainObject.ModuleAppSetting.HighLevelSetting.fDispIntegMonitor
            fra2331Suppress.Visible = MainObject.ModuleAppSetting.HighLevelSetting.fDispZeroSuppress
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "設定ロード/チェック/セーブ"

    ''' <summary>
    ''' 機器設定をロード
    ''' </summary>
    ''' <param name="Power"></param>
    ''' <remarks></remarks>
    Public Sub LoadSetting(ByVal Power As MainObject.Module2331.ClassPower, ByVal IsRecording As Boolean)


        With Power
            Dim ClampIndex As Integer
            ' Wiring and Volt are used directly as list indices and are not guarded by the Try
            ' below. Setting the index also raises SelectedIndexChanged, so loading a different
            ' wiring fires WiringChanged.
            ComboWiring.SelectedIndex = .Wiring
            RadioSuppressOn.Checked = Not .ZeroSuppressOff
            RadioSuppressOff.Checked = .ZeroSuppressOff
            ComboVolt.SelectedIndex = .Volt
            ' Linear search by value: if .Clamp equals Clamp2331Value(2), the loop exits with
            ' ClampIndex = 2 and the third clamp entry is selected.
            For ClampIndex = 0 To MainObject.Module2331.Clamp2331Value.GetUpperBound(0)
                If .Clamp = MainObject.Module2331.Clamp2331Value(ClampIndex) Then Exit For
            Next
            ' If no entry of Clamp2331Value equals .Clamp, the loop ends with ClampIndex one past the
            ' upper bound, so it becomes -1 and the clamp selection is cleared.
            If ClampIndex > MainObject.Module2331.Clamp2331Value.GetUpperBound(0) Then ClampIndex = -1
            ComboClamp.SelectedIndex = ClampIndex
            CheckCurrOnly.Checked = .TokuCurrOnly
            ' The group is shown when the setting has current-only on, even if the
            ' integration-monitor option is off, so an active setting is never hidden.
            GroupCurrOnly.Visible = .TokuCurrOnly Or MainObject.ModuleAppSetting.HighLevelSetting.fDispIntegMonitor
            ' Setting a Value outside its Minimum/Maximum throws, so each stored value is first
            ' limited to its control's Minimum/Maximum.
            Try
                NumVT.Value = Math.Min(NumVT.Maximum, Math.Max(NumVT.Minimum, CDec(.Vt)))
                NumCT.Value = Math.Min(NumCT.Maximum, Math.Max(NumCT.Minimum, CDec(.Ct)))
                NumFixedU.Value = Math.Min(NumFixedU.Maximum, Math.Max(NumFixedU.Minimum, CDec(.FixedU)))
                NumFixedPF.Value = Math.Min(NumFixedPF.Maximum, Math.Max(NumFixedPF.Minimum, CDec(.FixedPF)))
            Catch ex As Exception
            End Try


        End With
        ' While recording, only the first parameter group is locked; the other inputs stay
        ' editable.
        fra2331Para_0.Enabled = Not IsRecording
    End Sub

    ''' <summary>
    ''' Returns True without looking at any control, so no value is rejected before SaveSetting.
    ''' </summary>
    Public Function CheckSetting() As Boolean

        Return True

    End Function

    ''' <summary>
    ''' 機器設定をセーブ
    ''' </summary>
    ''' <param name="Power"></param>
    ''' <remarks></remarks>
    Public Sub SaveSetting(ByVal Power As MainObject.Module2331.ClassPower)
        With Power
            .Wiring = ComboWiring.SelectedIndex
            .ZeroSuppressOff = RadioSuppressOff.Checked
            .Volt = ComboVolt.SelectedIndex
            ' Without a clamp selection the stored clamp is kept. The index reads Clamp2331Value directly, so Clamp2331String
            ' and Clamp2331Value must stay in the same order.
            If ComboClamp.SelectedIndex >= 0 Then .Clamp = MainObject.Module2331.Clamp2331Value(ComboClamp.SelectedIndex)
            ' Convert.ToInt16 rounds to the nearest even integer on a tie, so 2.5 becomes 2. It
            ' throws OverflowException outside the Int16 range.
            .Vt = Convert.ToInt16(NumVT.Value)
            .Ct = Convert.ToInt16(NumCT.Value)
            .TokuCurrOnly = CheckCurrOnly.Checked
            ' The decimal values are narrowed to Single, so they are stored at single precision.
            .FixedU = Convert.ToSingle(NumFixedU.Value)
            .FixedPF = Convert.ToSingle(NumFixedPF.Value)
        End With
    End Sub

#End Region

#Region "拡張設定画面表示用"
    ''' <summary>
    ''' 拡張設定　標準パラメータの表示
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DispHiLevelSetting()
        ' Shows these parts regardless of the settings read in InitControl and LoadSetting,
        ' overriding the visibility set there.
        ButtonMonitor.Visible = True
        fra2331Suppress.Visible = True
        GroupCurrOnly.Visible = True

    End Sub

    'Ver9.10対応
    Public Sub DispSpecialSetting()
        ' Nothing else in this control makes this group visible.
        fra2331P1P2P3.Visible = True
    End Sub
#End Region

#Region "配線スキーム変更イベント"

    ''' <summary>
    ''' 配線スキーム変更イベント
    ''' </summary>
    ''' <param name="sender">送信元</param>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks></remarks>
    Private Sub ComboWiring_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboWiring.SelectedIndexChanged
        ' SelectedIndex is -1 when the selection is cleared; skipping that case means handlers
        ' only receive a valid list index.
        If ComboWiring.SelectedIndex = -1 Then Exit Sub
        RaiseEvent WiringChanged(Me, ComboWiring.SelectedIndex)
    End Sub

    ''' <summary>
    ''' モニタ値設定ボタン押下イベント
    ''' </summary>
    ''' <param name="sender">送信元</param>
    ''' <param name="e">イベントパラメータ</param>
    ''' <remarks></remarks>
    Private Sub ButtonMonitor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonMonitor.Click
        ' The control does no monitor work itself; the owner decides what the button does.
        RaiseEvent MoniButtonClick(Me)
    End Sub
#End Region

#Region "電流のみ測定更新処理"
    Private Sub CheckCurrOnly_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckCurrOnly.CheckedChanged
        ' The fixed voltage and power-factor inputs are editable only while current-only is
        ' checked. If LoadSetting sets the same Checked value, this handler does not run and the
        ' panel keeps its designer state.
        PanelFixed.Enabled = CheckCurrOnly.Checked
    End Sub
#End Region

#Region "Windowsフォーム デザイナで生成されたコード"

    Private Sub InitResources()
        ' Runs after InitializeComponent, so these resource strings replace the designer captions.
        fra2331P1P2P3.Text = My.Resources.Control2331MeasTab_Res.Res_Grp2331P1P2P3
        chk2331P1P2P3.Text = My.Resources.Control2331MeasTab_Res.Res_2331P1P2P3
        fra2331Suppress.Text = My.Resources.Control2331MeasTab_Res.Res_2331Suppress
        fra2331Scaling.Text = My.Resources.Control2331MeasTab_Res.Res_2331Scaling
        lbl2331CT.Text = My.Resources.Control2331MeasTab_Res.Res_2331CT
        lbl2331VT.Text = My.Resources.Control2331MeasTab_Res.Res_2331VT
        fra2331Para_0.Text = My.Resources.Control2331MeasTab_Res.Res_2331Para_0
        fra2331Para_1.Text = My.Resources.Control2331MeasTab_Res.Res_2331Para_1
        lbl2331_1.Text = My.Resources.Control2331MeasTab_Res.Res_2331_1
        lbl2331_0.Text = My.Resources.Control2331MeasTab_Res.Res_2331_0
        ButtonMonitor.Text = My.Resources.Control2331MeasTab_Res.Res_ButtonMonitor
        GroupCurrOnly.Text = My.Resources.Control2331MeasTab_Res.Res_GroupCurrOnly
        Label5.Text = My.Resources.Control2331MeasTab_Res.Res_CurrOnly_PF
        Label2.Text = My.Resources.Control2331MeasTab_Res.Res_CurrOnly_V
        CheckCurrOnly.Text = My.Resources.Control2331MeasTab_Res.Res_CheckCurrOnly
    End Sub

#End Region

End Class
