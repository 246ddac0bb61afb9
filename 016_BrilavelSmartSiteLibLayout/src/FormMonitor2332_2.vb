' Builds and lays out a grid of ControlMonitor controls for the measurement members of a Class2332
' module, chosen by circuit flags (CHEnabled) and item-group flags (Enabled_CH). DrawMonitor
' drives each rebuild: CheckCH matches the circuit flags to the module's wiring and circuit count,
' the old controls are disposed, SetSize sizes Moni and the MoniPoint grid, InitMoniPoint clears
' it, SetMoniPoint creates and places the monitors, and LabelSize and MoniSizeChange align widths
' and set pixel positions and the form size. MoniPoint maps (column, row) to an index into Moni,
' with -1 for an empty cell, and every layout step shares it. Item_Click edits both flag sets in a
' dialog and redraws.
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.LibBridge
Imports Brilavel.SmartSite.Lib

Partial Public Class FormMonitor2332_2
    Inherits FormBaseMonitor
    '全データ表示用のクラス
    Protected Structure MonitorList
        Public MemberIndex As Integer
        Public Point As Point
        Public Monitor As ControlMonitor
    End Structure

    Private ItemSettingForm2332 As FormMoniItemSetting2332
    Private Module2332 As Class2332
    ''' <summary>
    ''' Holds one entry per created monitor; SetSize sizes it to match exactly the monitors
    ''' SetMoniPoint creates.
    ''' </summary>
    Private Moni() As MonitorList
    ''' <summary>
    ''' MoniPoint(column, row) holds an index into Moni, or -1 where no monitor sits.
    ''' </summary>
    Private MoniPoint(,) As Integer
    Private Wire As Integer     '0:3P3W 1:単相3線
    ''' <summary>
    ''' Number of circuits the module reports; CheckCH switches off circuits at or above it.
    ''' </summary>
    Private Line_Count As Integer
    ''' <summary>
    ''' One flag per item group; groups 0 and 5 go to a separate column on the right, and the other
    ''' groups form rows across the circuits.
    ''' </summary>
    Private Enabled_CH() As Boolean

    ''' <summary>
    ''' Set by SetSize when only one ordinary group row is shown, so the circuits run down a single
    ''' column instead of across one row.
    ''' </summary>
    Private Item_one As Boolean = False

    Private CHString() As String = { _
            My.Resources.FormMonitor2332_2_Res.Res_Circuit1, _
            My.Resources.FormMonitor2332_2_Res.Res_Circuit2, _
            My.Resources.FormMonitor2332_2_Res.Res_Circuit3, _
            My.Resources.FormMonitor2332_2_Res.Res_Circuit4, _
            My.Resources.FormMonitor2332_2_Res.Res_Circuit5, _
            My.Resources.FormMonitor2332_2_Res.Res_Circuit6 _
            }


    Public Sub New(LayoutManager As ClassLayoutManager, Meas As Class2332, LayoutData As MonitorSave)
        MyBase.New(LayoutManager, Meas, LayoutData)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        ModuleFormTool.AutoScaleModeSetting(Me)
        InitializeComponent()

        ModuleFormTool.DefaultFontSetting(Me)
        ' InitializeComponent() の呼び出しの後で初期化を追加します。

        Module2332 = Meas

        ' When ItemSetting returns False, Enabled_CH is created with seven entries before Init
        ' runs, because Init's loop reads its bounds.
        If ItemSetting() = False Then
            ReDim Enabled_CH(6)
            Init()
        End If

        '全測定モジュールの初期表示プロパティを設定する
        Me.DrawMonitor()

    End Sub

    ''' <summary>
    ''' Keeps a private element-by-element copy of the item flags, so later changes to the caller's
    ''' array do not alter this layout.
    ''' </summary>
    Protected Overrides Sub SetEnabled(Item() As Boolean)
        MyBase.SetEnabled(Item)
        ReDim Enabled_CH(Item.GetUpperBound(0))
        For i As Integer = 0 To Enabled_CH.GetUpperBound(0)
            Enabled_CH(i) = Item(i)
        Next
    End Sub

    ''' <summary>
    ''' Returns a new array holding the current item flags, so the caller gets a snapshot and not
    ''' Enabled_CH itself.
    ''' </summary>
    Protected Overrides Function Set_Monitor() As Boolean()
        MyBase.Set_Monitor()
        Set_Monitor = Nothing
        Dim EnabledCH(Enabled_CH.GetUpperBound(0)) As Boolean
        For i As Integer = 0 To Enabled_CH.GetUpperBound(0)
            EnabledCH(i) = Enabled_CH(i)
        Next
        Set_Monitor = EnabledCH

    End Function

    ''' <summary>
    ''' Gives the upper bound of CHEnabled for a wiring code: 5 (six circuits) when Wiring is 0,
    ''' otherwise 2 (three circuits).
    ''' </summary>
    Private Function LineSet(Wiring As Integer) As Integer
        If Wiring = 0 Then
            LineSet = 5
        Else
            LineSet = 2
        End If
    End Function

    ''' <summary>
    ''' ReDim without Preserve clears every circuit flag to 0 and all item groups are switched on;
    ''' CheckCH then turns on the circuits the module has.
    ''' </summary>
    Protected Overrides Sub Init()
        MyBase.Init()
        ReDim CHEnabled(LineSet(Wire))
        For i As Integer = 0 To Enabled_CH.GetUpperBound(0)
            Enabled_CH(i) = True
        Next
    End Sub

    Protected Overrides Sub DrawMonitor()
        ' Stops before any existing control is touched when no circuit can be shown; in that case
        ' CheckCH has already closed the monitor.
        If CheckCH() = False Then Exit Sub
        Me.SuspendLayout()

        ' Old controls are removed and disposed before SetSize replaces Moni, otherwise they would
        ' stay on the form with no entry left to reach them.
        If Moni IsNot Nothing Then
            '全てのコントロールを削除する
            For j As Integer = 0 To Moni.GetUpperBound(0)
                If Me.Controls.Contains(Moni(j).Monitor) Then
                    Me.Controls.Remove(Moni(j).Monitor)
                End If
                Moni(j).Monitor.Dispose()
            Next
        End If

        Call SetSize()
        ' Must run after SetSize's ReDim, which leaves zeros that look like a valid Moni index,
        ' and before SetMoniPoint, because later steps treat only negative cells as empty.
        Call InitMoniPoint()
        Me.SetMoniPoint()
        Call Me.ChangeBackColor()

        Me.LabelSize()
        Me.MoniSizeChange()
        Me.ResumeLayout()
    End Sub

    Private Function CheckCH() As Boolean
        ' If the wiring changed and CHEnabled no longer has the matching bound, Init resets it.
        ' Circuits at or above the module's Circuit count are forced to 0, any lower circuit at 0
        ' is switched to 1, and only cells at 1 are counted. Example: Wiring 1 and Circuit 2 give
        ' three entries, where indices 0 and 1 become 1 and index 2 becomes 0, for a count of 2. A
        ' count below 1 shows a warning, closes the monitor and returns False.
        Dim EnabledNum As Integer = 0

        CheckCH = True

        Wire = Module2332.Wiring
        If CHEnabled.GetUpperBound(0) <> LineSet(Wire) Then Init()

        Line_Count = Module2332.Circuit

        For index As Integer = 0 To CHEnabled.GetUpperBound(0)
            If index >= Line_Count Then
                CHEnabled(index) = 0
            ElseIf CHEnabled(index) = 0 Then
                CHEnabled(index) = 1
                EnabledNum += 1
            ElseIf CHEnabled(index) = 1 Then
                EnabledNum += 1
            End If
        Next

        If EnabledNum < 1 Then
            ModuleApp.WarningMessage(My.Resources.FormMonitor2332_2_Res.Res_CHWarning)
            CheckCH = False
            MeasModule.CloseMonitor()
        End If

    End Function

    '各列にセルを作成し、名前と単位を表示するサイズに合せる
    Private Sub LabelSize()
        ' Widths are gathered per column (the first MoniPoint index), so every monitor in a column
        ' gets the same comment and unit width and the labels line up vertically.
        Dim CommentWidth(MoniPoint.GetUpperBound(0)) As Integer
        Dim UnitWidth(MoniPoint.GetUpperBound(0)) As Integer
        '項目名・単位の最大幅を列毎に調べる
        For i As Integer = 0 To MoniPoint.GetUpperBound(0)
            For j As Integer = 0 To MoniPoint.GetUpperBound(1)
                If MoniPoint(i, j) < 0 Then Continue For : ' 値がない
                Dim mon As ControlMonitor = Moni(MoniPoint(i, j)).Monitor
                If CommentWidth(i) < mon.ExrMinCommentWidth Then
                    CommentWidth(i) = mon.ExrMinCommentWidth
                End If
                If UnitWidth(i) < mon.UnitWidth Then
                    UnitWidth(i) = mon.UnitWidth
                End If
                mon = Nothing
            Next
        Next

        '最大幅にセルのサイズを合わせる
        For i As Integer = 0 To MoniPoint.GetUpperBound(0)
            For j As Integer = 0 To MoniPoint.GetUpperBound(1)
                If MoniPoint(i, j) < 0 Then Continue For : '値がない
                Dim mon As ControlMonitor = Moni(MoniPoint(i, j)).Monitor
                With mon
                    .SetCommentMaxWidth = CommentWidth(i)
                    .SetUnitMaxWidth = UnitWidth(i)
                End With
            Next
        Next

    End Sub

    '表示位置を設定する
    Private Sub SetMoniPoint()
        ' Monitors are created in order c = 0, 1, ... and each cell is recorded in MoniPoint; the
        ' ordinary groups fill the left part, then groups 0 and 5 are stacked from row 0 in one
        ' column at ColPos.
        Dim c As Integer = 0, i As Integer
        Dim ColPos As Integer = 0
        Dim RowPos As Integer = 0

        For j As Integer = 0 To Enabled_CH.GetUpperBound(0)
            If j = 0 Or j = 5 Then Continue For
            If Enabled_CH(j) Then
                ' With Wire not 0, group 1 has two members per circuit (list positions chIndex*2
                ' and chIndex*2+1), stacked in two rows of that circuit's column, so the group
                ' takes two rows.
                If j = 1 And Not Wire = 0 Then
                    For chIndex As Integer = 0 To CHEnabled.GetUpperBound(0)
                        If CHEnabled(chIndex) = 1 Then
                            For i = 0 To 1
                                SetMonitor(c, Class2332.GetMemberIndex(j, Wire)(chIndex * 2 + i), New Point(ColPos, RowPos + i))
                                MoniPoint(ColPos, RowPos + i) = c
                                c += 1
                            Next
                            ColPos += 1
                        End If
                    Next
                    RowPos += 2
                Else
                    ' Every other group starts again at column 0 and takes one cell per enabled
                    ' circuit, across one row normally or down one column when Item_one is set.
                    ColPos = 0
                    For chIndex As Integer = 0 To CHEnabled.GetUpperBound(0)
                        If CHEnabled(chIndex) = 1 Then
                            SetMonitor(c, Class2332.GetMemberIndex(j, Wire)(chIndex), New Point(ColPos, RowPos))
                            MoniPoint(ColPos, RowPos) = c
                            c += 1
                            If Item_one Then
                                RowPos += 1
                            Else
                                ColPos += 1
                            End If
                        End If
                    Next
                    ' After this, ColPos equals the number of circuit columns (1 in the Item_one
                    ' case, 0 when no ordinary group is on), which is where the group 0 and 5
                    ' column goes.
                    If Item_one Then ColPos += 1
                    RowPos += 1

                End If
            End If
        Next
        RowPos = 0
        If Enabled_CH(0) Then
            ' Each member listed for group 0 under this wiring gets its own row; group 5 then adds
            ' only its first member below them.
            For j As Integer = 0 To Class2332.GetMemberIndex(0, Wire).GetUpperBound(0)
                SetMonitor(c, Class2332.GetMemberIndex(0, Wire)(j), New Point(ColPos, RowPos))
                MoniPoint(ColPos, RowPos) = c
                c += 1
                RowPos += 1
            Next
        End If
        If Enabled_CH(5) Then
            SetMonitor(c, Class2332.GetMemberIndex(5, Wire)(0), New Point(ColPos, RowPos))
            MoniPoint(ColPos, RowPos) = c
        End If
    End Sub

    '測定項目の設定
    Private Sub SetMonitor(index As Integer, MemberIndex As Integer, Point As Point)
        ' The entry is reset before the new control is built. Mouse events on the monitor labels
        ' go to the form's drag handlers, and a width change in any monitor re-runs MoniSizeChange
        ' to reposition everything.
        Moni(index) = Nothing
        With Moni(index)
            .MemberIndex = MemberIndex
            .Monitor = New ControlMonitor(Me.MeasModule.MeasMember(MemberIndex))
            .Point = Point
            Me.Controls.Add(.Monitor)

            AddHandler .Monitor.LabelMouseDown, AddressOf Me.Form_MouseDown
            AddHandler .Monitor.LabelMouseMove, AddressOf Me.Form_MouseMove
            AddHandler .Monitor.LabelMouseUp, AddressOf Me.Form_MouseUp
            AddHandler .Monitor.WidthChanged, AddressOf Me.MoniSizeChange
        End With
    End Sub

    Private Sub InitMoniPoint()
        For i As Integer = 0 To MoniPoint.GetUpperBound(0)
            For j As Integer = 0 To MoniPoint.GetUpperBound(1)
                MoniPoint(i, j) = -1
            Next
        Next
    End Sub

    Private Sub SetSize()
        ' X counts enabled circuits and Y the ordinary group rows, plus one row for group 1 when
        ' Wire is not 0; NumOfMoni counts the group 0 and 5 cells, where group 0 takes two when
        ' Wire is not 0. Example: Wire 1, two circuits, and groups 0, 1 and 2 on give X=2, Y=3 and
        ' NumOfMoni=2, so 8 monitors and a 3 by 3 MoniPoint after the extra column.
        Dim X As Integer = 0, Y As Integer = 0
        Dim NumOfMoni As Integer = 0
        Dim LogicExist As Boolean = False
        Item_one = False

        For j As Integer = 0 To CHEnabled.GetUpperBound(0)
            If CHEnabled(j) = 1 Then
                X += 1
            End If
        Next

        For j As Integer = 0 To Enabled_CH.GetUpperBound(0)
            If j = 0 Or j = 5 Then
                If Enabled_CH(j) Then
                    LogicExist = True
                    NumOfMoni += 1
                    If j = 0 And Not Wire = 0 Then
                        NumOfMoni += 1
                    End If
                End If
            ElseIf Enabled_CH(j) Then
                Y += 1
            End If
        Next

        If Not Wire = 0 And Enabled_CH(1) Then Y += 1

        ReDim Moni(X * Y + NumOfMoni - 1)

        ' With a single ordinary row, the grid is turned so the circuits run down one column: Y
        ' takes the circuit count and X becomes 1.
        If (Wire = 0 Or Not Enabled_CH(1)) And Y = 1 Then
            Item_one = True
            Y = X
            X = 1
        End If
        
        ' The grid must be tall enough for the group 0 and 5 column; when no ordinary group is on,
        ' the circuit columns are dropped.
        If Y < NumOfMoni Then
            If Y = 0 Then X = 0
            Y = NumOfMoni
        End If

        ' One extra column holds groups 0 and 5.
        If LogicExist Then
            X += 1
        End If

        ReDim MoniPoint(X - 1, Y - 1)
    End Sub

    '表示する測定値を取得し、文字を書き換える。
    Protected Overrides Function RefreshMeasValue() As Boolean
        RefreshMeasValue = False

        ' Every monitor is refreshed with the current ForeColors, and the result is True when any
        ' shown member reports an alarm.
        For Each moni1 As MonitorList In Moni
            moni1.Monitor.RefreshMeasValue(ForeColors)
            If Me.MeasModule.MeasMember(moni1.MemberIndex).IsAlarm Then
                RefreshMeasValue = True
            End If
        Next
    End Function

    Protected Overrides Sub Item_Click()
        ' The dialog receives the current flag arrays; only on OK are the chosen values copied
        ' back element by element and the monitor rebuilt, and the dialog is disposed in both
        ' cases.
        ItemSettingForm2332 = New FormMoniItemSetting2332(MeasModule, My.Resources.FormMonitor2332_2_Res.Res_Circuit, CHString, Class2332.GetMemberGroupName(), CHEnabled, Enabled_CH, Wire)

        ItemSettingForm2332.ShowDialog()
        If ItemSettingForm2332.DialogResult = Windows.Forms.DialogResult.OK Then
            For i As Integer = 0 To CHEnabled.GetUpperBound(0)
                CHEnabled(i) = ItemSettingForm2332.CHEnabled(i)
            Next
            For i As Integer = 0 To Enabled_CH.GetUpperBound(0)
                Enabled_CH(i) = ItemSettingForm2332.MeasItemEnabled(i)
            Next

            Me.DrawMonitor()
        End If
        ItemSettingForm2332.Dispose()
    End Sub

    Protected Overrides Sub ChangeBackColor()
        For Each mon As MonitorList In Moni
            mon.Monitor.BackColor = Me.BackColor
        Next mon
    End Sub

    ''' <summary>
    ''' Gives pixel offsets for the header; sizes not listed, such as SMALLEST, fall through and
    ''' return 0.
    ''' </summary>
    Private Function HeaderHeight() As Integer
        Select Case NowMoniSize
            Case MonitorSize.LARGE
                HeaderHeight = 28
            Case MonitorSize.MIDDLE, MonitorSize.SMALL
                HeaderHeight = 20
            Case MonitorSize.MINIMUM
                HeaderHeight = 0
        End Select
    End Function

    Private Function HeaderWidth() As Integer
        Select Case NowMoniSize
            Case MonitorSize.LARGE
                HeaderWidth = 25
            Case MonitorSize.MIDDLE
                HeaderWidth = 20
            Case MonitorSize.SMALL
                HeaderWidth = 15
            Case MonitorSize.MINIMUM
                HeaderWidth = 0
        End Select
    End Function

    '測定表示のサイズが変わった場合の処理
    Protected Overrides Sub MoniSizeChange()

        Dim OldX As Integer = 0, X As Integer = 0, Y As Integer = 0

        Me.SuspendLayout()

        Call ModuleCommentFontChange()
        ' A single-column layout must still fit the module label, so its width starts at 28 plus
        ' the label width unless the size is MINIMUM.
        If Not NowMoniSize = MonitorSize.MINIMUM And MoniPoint.GetUpperBound(0) = 0 Then
            OldX = 28 + LabModule.Width
        End If


        ' In SMALLEST no monitor is moved, and FormSizeChange shrinks the form to a fixed square.
        If Not NowMoniSize = MonitorSize.SMALLEST Then
            For i As Integer = 0 To MoniPoint.GetUpperBound(0)
                For j As Integer = 0 To MoniPoint.GetUpperBound(1)
                    If MoniPoint(i, j) < 0 Then Continue For : '値がない
                    Dim mon As ControlMonitor = Me.Moni(MoniPoint(i, j)).Monitor
                    Dim Frame As Control = Me.Controls(Me.Controls.IndexOf(Me.Moni(MoniPoint(i, j)).Monitor))

                    mon.MonitorSize = NowMoniSize

                    ' Columns are placed left to right: OldX keeps the widest right edge seen so
                    ' far and X moves to it after each column. Example: a first column with widths
                    ' 100 and 120 puts the second column at 120 plus HeaderWidth. The top is
                    ' HeaderHeight plus the monitor height times the row in Point.Y.
                    If OldX < mon.Size.Width + X Then
                        OldX = mon.Size.Width + X
                    End If

                    Frame.Location = _
                        New Point(HeaderWidth + X, HeaderHeight + mon.Size.Height * Me.Moni(MoniPoint(i, j)).Point.Y)

                    mon = Nothing
                    Frame = Nothing
                Next
                X = OldX
            Next
        End If

        Call Comment_Button_Visible()
        ' OldX, the right edge of the last column, becomes the content width of the form.
        Call Me.FormSizeChange(OldX)
        Me.ResumeLayout()

    End Sub

    Private Sub FormSizeChange(Width As Integer)
        Dim Height As Integer

        ' Height is the header, plus 8 except in MINIMUM, plus one DefaultHeight of Moni(0) per
        ' MoniPoint row. Example: LARGE with three rows and a DefaultHeight of 20 gives 28+8+60 =
        ' 96.
        Height = HeaderHeight()
        If NowMoniSize = MonitorSize.SMALLEST Then
            Me.Size = New Size(23, 23)
            Exit Sub
        End If
        If Not NowMoniSize = MonitorSize.MINIMUM Then
            Height += 8
        End If
        Me.Size = New Size(Width + HeaderWidth, Height + Moni(0).Monitor.DefaultHeight * (MoniPoint.GetUpperBound(1) + 1))

    End Sub

    Private Sub ModuleCommentFontChange()

        ' MINIMUM and SMALLEST leave the module comment font unchanged.
        Select Case Me.NowMoniSize
            Case MonitorSize.LARGE
                SetModuleCommentFont(New Font("MS UI Gothic", 15.75, FontStyle.Bold))

            Case MonitorSize.MIDDLE
                SetModuleCommentFont(New Font("MS UI Gothic", 12.3, FontStyle.Bold))

            Case MonitorSize.SMALL
                SetModuleCommentFont(New Font("MS UI Gothic", 8.0, FontStyle.Bold))
        End Select

    End Sub

    Private Sub Comment_Button_Visible()
        ' In MINIMUM the module label and the button are hidden, which matches the zero header
        ' sizes for that mode.
        LabModule.Visible = Not Me.NowMoniSize = MonitorSize.MINIMUM
        MoniButton.Visible = Not Me.NowMoniSize = MonitorSize.MINIMUM
    End Sub

End Class
