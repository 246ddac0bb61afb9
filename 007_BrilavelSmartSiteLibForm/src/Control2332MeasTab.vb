' User control that edits a Module2332.ClassPowerXch's measurement settings (wiring, circuit
' count, clamp ranges, CT/VT scaling, CT decimal places, zero suppression, standard or leak model)
' and reports user changes to its host through events. LoadSetting copies the object into the
' controls and SaveSetting copies the controls back, so a host loads first and saves after
' editing. Changing wiring or model rebuilds the circuit and clamp lists through
' InitVariableComboBox, and each clamp change runs SetCTForLeakModel to fill or lock CT values.
' The wiring, circuit and model handlers are attached only at the first load, so filling the
' controls there raises none of these events.
Imports Brilavel.SmartSite.Lib.ModuleFormTool
Imports Brilavel.SmartSite.MainObject


Friend Class Control2332MeasTab

    '-----------------------------------------------------
    '｜Event for Tabcontrol1
    '-----------------------------------------------------

    'Event to change Between the 3wire3CT,4wire3CT and 4wire2CT
    Public Event WiringChanged(ByVal sender As Control2332MeasTab, ByVal Wiring As Integer)
    ''' <summary>
    ''' Circuit carries the number parsed from the circuit combo's text, not its selected index.
    ''' </summary>
    Public Event CircuitChanged(ByVal sender As Control2332MeasTab, ByVal Wiring As Integer, ByVal Circuit As Integer)
    Public Event ModelChanged(ByVal sender As Control2332MeasTab, ByVal IsLeakModel As Boolean)
    ''' <summary>
    ''' Raised only by the monitor button, which is shown only when the high-level setting or
    ''' DispHiLevelSetting allows it.
    ''' </summary>
    Public Event MoniButtonClick(ByVal sender As Control2332MeasTab)

    ''' <summary>
    ''' Set once the wiring, circuit and model handlers are attached, so repeated LoadSetting calls
    ''' do not attach them again and raise each event several times.
    ''' </summary>
    Private IsEventAdded As Boolean

    Public Sub New()

        AutoScaleModeSetting(Me)

        InitializeComponent()

        DefaultFontSetting(Me)

        ' Add any initialization after the InitializeComponent() call.
        InitResources()
        InitControl()

    End Sub

    ''' <summary>
    ''' Returns -1 when no wiring item is selected.
    ''' </summary>
    Public ReadOnly Property Wiring As Integer
        Get
            Return ComboWiring.SelectedIndex
        End Get
    End Property

    Private Sub InitControl()

        Dim WUBound As Integer = Module2332.Wir2332String.GetUpperBound(0)
        For Wiring As Integer = 0 To WUBound
            ComboWiring.Items.Add(Module2332.Wir2332String(Wiring))
        Next

        ComboLED.Items.Add(My.Resources.Control2332MeasTab_Res.Res_WatchVAP)
        ComboLED.Items.Add(My.Resources.Control2332MeasTab_Res.Res_WatchA)

        ' Any exception while reading the high-level settings is swallowed, leaving the monitor
        ' button and suppress group as the designer set them.
        Try
            With ModuleAppSetting.HighLevelSetting
                ButtonMonitor.Visible = .fDispIntegMonitor
                GroupSuppress.Visible = .fDispZeroSuppress
            End With

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the lists that depend on wiring and model and selects default items, which
    ''' overwrites any earlier user choice in them.
    ''' </summary>
    Private Sub InitVariableComboBox(ByVal Wiring As Integer, ByVal IsLeakModel As Boolean)

        With ComboCircuit
            .SuspendLayout()
            .Items.Clear()
            ' Wiring index 0 offers circuits 1 to 6, any other wiring 1 to 3.
            If Wiring = 0 Then
                For Num As Integer = 1 To 6
                    .Items.Add(Num.ToString)
                Next
            Else
                For Num As Integer = 1 To 3
                    .Items.Add(Num.ToString)
                Next
            End If
            .ResumeLayout()
            ' Selects the last item, so the circuit defaults to 6 for wiring 0 and to 3 otherwise;
            ' once the handlers are attached this raises CircuitChanged.
            .SelectedIndex = .Items.Count - 1
        End With


        ComboClamp1.Items.Clear()
        ComboClamp2.Items.Clear()
        ComboClamp3.Items.Clear()

        ' Leak clamp lists default to index 1 and standard lists to index 0; each selection runs
        ' the clamp handler, which in leak mode also writes the CT value.
        If IsLeakModel Then
            Dim WUBound As Integer = Module2332.Clamp2332LeakString.GetUpperBound(0)

            For Index As Integer = 0 To WUBound
                ComboClamp1.Items.Add(Module2332.Clamp2332LeakString(Index))
                ComboClamp2.Items.Add(Module2332.Clamp2332LeakString(Index))
                ComboClamp3.Items.Add(Module2332.Clamp2332LeakString(Index))
            Next
            ComboClamp1.SelectedIndex = 1
            ComboClamp2.SelectedIndex = 1
            ComboClamp3.SelectedIndex = 1
        Else
            Dim WUBound As Integer = Module2332.Clamp2332String.GetUpperBound(0)

            For Index As Integer = 0 To WUBound
                ComboClamp1.Items.Add(Module2332.Clamp2332String(Index))
                ComboClamp2.Items.Add(Module2332.Clamp2332String(Index))
                ComboClamp3.Items.Add(Module2332.Clamp2332String(Index))
            Next
            ComboClamp1.SelectedIndex = 0
            ComboClamp2.SelectedIndex = 0
            ComboClamp3.SelectedIndex = 0
        End If


    End Sub

    ''' <summary>
    ''' Hides the VT entry, wiring combo and LED group in leak mode.
    ''' </summary>
    Private Sub VisibleControl(ByVal IsLeakModel As Boolean)
        LabelVT.Visible = Not IsLeakModel
        NumVT.Visible = Not IsLeakModel
        ComboWiring.Visible = Not IsLeakModel

        GroupLED.Visible = Not IsLeakModel
    End Sub

    Public Sub LoadSetting(ByVal Power As Module2332.ClassPowerXch, ByVal InMapEditor As Boolean, ByVal IsRecording As Boolean)

        Dim ArrayRadioDecimal() As RadioButton = {RadioDecimal1, RadioDecimal2, RadioDecimal3, RadioDecimal4}

        With Power

            ' The lists must be rebuilt before the selections below, since the rebuild clears them
            ' and resets the circuit and clamps to defaults.
            InitVariableComboBox(.Wiring, .LeakModel)

            ComboWiring.SelectedIndex = .Wiring
            ' Model index 1 means leak model, matching the item order added in InitResources.
            ComboModel.SelectedIndex = CInt(IIf(.LeakModel = True, 1, 0))

            ComboCircuit.Text = .Circuit.ToString
            ComboLED.SelectedIndex = CInt(IIf(.I_Mode = True, 1, 0))

            ' The clamp combos keep Handles-based handlers, so these selections already run
            ' SetCTForLeakModel here; the CT values written a few steps below override whatever CT
            ' that handler set.
            SetClampSelectedIndex(ComboClamp1, .Clamp(0), .LeakModel, .Ct(0))
            SetClampSelectedIndex(ComboClamp2, .Clamp(1), .LeakModel, .Ct(1))
            SetClampSelectedIndex(ComboClamp3, .Clamp(2), .LeakModel, .Ct(2))

            NumVT.Value = .Vt
            NumCT1.Value = .Ct(0)
            NumCT2.Value = .Ct(1)
            NumCT3.Value = .Ct(2)


            ' CtDecimal picks one of four radio buttons; a value outside 0 to 3 (for example 5 or
            ' -1) falls back to the first.
            If (.CtDecimal < 0) Or (.CtDecimal > ArrayRadioDecimal.GetUpperBound(0)) Then
                ArrayRadioDecimal(0).Checked = True
            Else
                ArrayRadioDecimal(.CtDecimal).Checked = True
            End If


            RadioSuppressOn.Checked = Not .ZeroSuppressOff
            RadioSuppressOff.Checked = .ZeroSuppressOff

            VisibleControl(.LeakModel)

        End With

        GroupModel.Enabled = InMapEditor

        ' Attached after all controls are filled, so the selections made above raise no
        ' WiringChanged, CircuitChanged or ModelChanged.
        If IsEventAdded = False Then

            AddHandler ComboWiring.SelectedIndexChanged, AddressOf ComboWiring_SelectedIndexChanged
            AddHandler ComboCircuit.SelectedIndexChanged, AddressOf ComboCircuit_SelectedIndexChanged
            AddHandler ComboModel.SelectedIndexChanged, AddressOf ComboModel_SelectedIndexChanged

            IsEventAdded = True
        End If

        ' Wiring cannot be changed while recording; the model group is editable only inside the
        ' map editor.
        GroupWiring.Enabled = Not IsRecording
    End Sub

    Public Function CheckSetting() As Boolean


        Return True
    End Function

    Public Sub SaveSetting(ByVal Power As Module2332.ClassPowerXch)

        Dim ArrayRadioDecimal() As RadioButton = {RadioDecimal1, RadioDecimal2, RadioDecimal3, RadioDecimal4}

        With Power

            .Wiring = ComboWiring.SelectedIndex
            ' The circuit is read from the combo text, which holds the numbers "1" to "6" added by
            ' InitVariableComboBox.
            .Circuit = CType(ComboCircuit.Text, Integer)
            .I_Mode = ComboLED.SelectedIndex = 1
            .Vt = Convert.ToInt32(NumVT.Value)
            .ZeroSuppressOff = RadioSuppressOff.Checked
            .LeakModel = (ComboModel.SelectedIndex = 1)

            ' The two branches differ in which value table maps clamp indices back to clamp
            ' values.
            If Not .LeakModel Then
                .Clamp(0) = Module2332.Clamp2332Value(ComboClamp1.SelectedIndex)
                .Clamp(1) = Module2332.Clamp2332Value(ComboClamp2.SelectedIndex)
                .Clamp(2) = Module2332.Clamp2332Value(ComboClamp3.SelectedIndex)
                .Ct(0) = Convert.ToInt32(NumCT1.Value)
                .Ct(1) = Convert.ToInt32(NumCT2.Value)
                .Ct(2) = Convert.ToInt32(NumCT3.Value)


                ' Stores the index of the first checked decimal radio button, or 0 if none is
                ' checked.
                .CtDecimal = 0
                For Index As Integer = 0 To ArrayRadioDecimal.GetUpperBound(0)
                    If ArrayRadioDecimal(Index).Checked Then
                        .CtDecimal = Index
                        Exit For
                    End If
                Next

            Else

                .Clamp(0) = Module2332.Clamp2332LeakValue(ComboClamp1.SelectedIndex)
                .Clamp(1) = Module2332.Clamp2332LeakValue(ComboClamp2.SelectedIndex)
                .Clamp(2) = Module2332.Clamp2332LeakValue(ComboClamp3.SelectedIndex)
                .Ct(0) = Convert.ToInt32(NumCT1.Value)
                .Ct(1) = Convert.ToInt32(NumCT2.Value)
                .Ct(2) = Convert.ToInt32(NumCT3.Value)

                .CtDecimal = 0
                For Index As Integer = 0 To ArrayRadioDecimal.GetUpperBound(0)
                    If ArrayRadioDecimal(Index).Checked Then
                        .CtDecimal = Index
                        Exit For
                    End If
                Next
                ' The leak model is always saved as wiring 0 with I_Mode set, whatever the hidden
                ' wiring and LED combos show.
                .Wiring = 0
                .I_Mode = True
            End If
        End With


    End Sub

    ''' <summary>
    ''' Selects the combo item matching a stored clamp value, falling back to the first item when
    ''' none matches.
    ''' </summary>
    Private Sub SetClampSelectedIndex(ByVal Combo As ComboBox, ByVal Clamp As Integer, ByVal IsLeakModel As Boolean, ByVal Ct As Integer)

        '設定されたクランプ範囲のインデックスが存在しない場合は 0 にする

        Dim Index As Integer = 0

        If IsLeakModel Then
            ' In leak mode the index comes from both the clamp and CT values, and an index outside
            ' the combo's items shows an error message before falling back to 0.
            Index = Module2332.GetIndexOfClamp2332Leak(Clamp, Ct)

            If (Index < 0) Or (Index >= Combo.Items.Count) Then
                'エラーメッセージ表示
                MsgBox(My.Resources.Control2332MeasTab_Res.Res_SetClampIndexError, MsgBoxStyle.Exclamation)
                Index = 0
            End If
            Combo.SelectedIndex = Index
        Else
            ' If no entry matches, the loop leaves Index one past the upper bound; with four
            ' entries (0 to 3) it ends at 4, which the next check resets to 0.
            For Index = 0 To Module2332.Clamp2332Value.GetUpperBound(0)
                If Clamp = Module2332.Clamp2332Value(Index) Then Exit For
            Next Index

            If Index > Module2332.Clamp2332Value.GetUpperBound(0) Then Index = 0
            Combo.SelectedIndex = Index
        End If

    End Sub

    ''' <summary>
    ''' Shows the monitor button and suppress group regardless of the high-level setting read in
    ''' InitControl.
    ''' </summary>
    Public Sub DispHiLevelSetting()
        ButtonMonitor.Visible = True
        GroupSuppress.Visible = True
    End Sub

    Private Sub ComboWiring_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        '配線切り替え時
        If ComboWiring.SelectedIndex = -1 Then Exit Sub
        RaiseEvent WiringChanged(Me, ComboWiring.SelectedIndex)

        ' Runs after WiringChanged, so the circuit and clamp lists are rebuilt and the circuit
        ' reset raises CircuitChanged only after listeners have seen the wiring change.
        InitVariableComboBox(ComboWiring.SelectedIndex, ComboModel.SelectedIndex = 1)
    End Sub

    Private Sub ComboCircuit_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        '回路数の選択（総回数 または １回路）

        RaiseEvent CircuitChanged(Me, ComboWiring.SelectedIndex, CType(ComboCircuit.Text, Integer))

    End Sub

    Private Sub ComboModel_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim IsLeakModel As Boolean = ComboModel.SelectedIndex = 1

        ' Switching to leak forces wiring 0, the ΣI LED mode and decimal x1; if the wiring index
        ' actually changes, the wiring handler also runs and rebuilds the lists once before the
        ' rebuild below.
        If IsLeakModel Then
            '種類を変更する場合の初期化
            ComboWiring.SelectedIndex = 0 '3線3素子を選択する
            ComboLED.SelectedIndex = 1 'ΣIを選択する
            RadioDecimal1.Checked = True 'x1
        End If

        RaiseEvent ModelChanged(Me, IsLeakModel)

        InitVariableComboBox(ComboWiring.SelectedIndex, IsLeakModel)

        VisibleControl(IsLeakModel)


    End Sub

    Private Sub ComboClamp1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboClamp1.SelectedIndexChanged
        SetCTForLeakModel(ComboClamp1.SelectedIndex, NumCT1)
    End Sub

    Private Sub ComboClamp2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboClamp2.SelectedIndexChanged
        SetCTForLeakModel(ComboClamp2.SelectedIndex, NumCT2)
    End Sub

    Private Sub ComboClamp3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboClamp3.SelectedIndexChanged
        SetCTForLeakModel(ComboClamp3.SelectedIndex, NumCT3)
    End Sub

    ''' <summary>
    ''' Called for each clamp change; outside leak mode it only re-enables the CT entry and all
    ''' decimal buttons.
    ''' </summary>
    Private Sub SetCTForLeakModel(ByVal ClampIndex As Integer, ByVal Num As NumericUpDown)
        If ComboModel.SelectedIndex <> 1 Then
            Num.Enabled = True
            RadioDecimal1.Enabled = True
            RadioDecimal2.Enabled = True
            RadioDecimal3.Enabled = True
            RadioDecimal4.Enabled = True
            Exit Sub
        End If

        ' In leak mode the CT value comes from a table indexed by the clamp selection, and clamp
        ' index 2 locks that CT entry.
        Num.Value = Module2332.Clamp2332LeakCt(ClampIndex)
        Num.Enabled = (ClampIndex <> 2)

        ' Decimal places stay editable only when no clamp is at index 2; with clamp 1 at 2 and the
        ' others at 1 all four buttons are disabled.
        Dim IsDecimalEnabled As Boolean = (ComboClamp1.SelectedIndex <> 2) AndAlso _
                                          (ComboClamp2.SelectedIndex <> 2) AndAlso _
                                          (ComboClamp3.SelectedIndex <> 2)

        RadioDecimal1.Enabled = IsDecimalEnabled
        RadioDecimal2.Enabled = IsDecimalEnabled
        RadioDecimal3.Enabled = IsDecimalEnabled
        RadioDecimal4.Enabled = IsDecimalEnabled

        ' Clamp index 2 also forces the x1 decimal setting.
        If ClampIndex = 2 Then
            RadioDecimal1.Checked = True
        End If
    End Sub


    Private Sub ButtonMonitor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonMonitor.Click
        RaiseEvent MoniButtonClick(Me)
    End Sub

    Public Sub RadioDecimal4Visible(v As Boolean)
        RadioDecimal4.Visible = v
    End Sub

    ''' <summary>
    ''' Fills captions from resources and the two model items; their order defines index 1 as the
    ''' leak model used throughout the control.
    ''' </summary>
    Private Sub InitResources()

        GroupSuppress.Text = My.Resources.Control2332MeasTab_Res.Res_Suppress

        GroupScaling.Text = My.Resources.Control2332MeasTab_Res.Res_Scaling

        LabelCTDecimal.Text = My.Resources.Control2332MeasTab_Res.Res_CTDecimal
        LabelSpan.Text = My.Resources.Control2332MeasTab_Res.Res_Span
        LabelCT.Text = My.Resources.Control2332MeasTab_Res.Res_CT
        LabelVT.Text = My.Resources.Control2332MeasTab_Res.Res_VT
        GroupWiring.Text = My.Resources.Control2332MeasTab_Res.Res_Wiring
        LabelCircuit.Text = My.Resources.Control2332MeasTab_Res.Res_Circuit
        GroupClamp.Text = My.Resources.Control2332MeasTab_Res.Res_Clamp
        ButtonMonitor.Text = My.Resources.Control2332MeasTab_Res.Res_Monitor
        GroupLED.Text = My.Resources.Control2332MeasTab_Res.Res_LED

        GroupModel.Text = My.Resources.Control2332MeasTab_Res.Res_Model
        ComboModel.Items.Clear()
        ComboModel.Items.AddRange(New String() {My.Resources.Control2332MeasTab_Res.Res_CmbModelItem1, My.Resources.Control2332MeasTab_Res.Res_CmbModelItem2})

    End Sub

End Class
