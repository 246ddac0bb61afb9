' Shows live values for the members of one measurement module as a grid of monitor controls. The
' constructor fills DispMember through the overridable EntryDispMember, and calls Init when
' ItemSetting returns False. DrawMonitor reconciles the channel codes in CHEnabled with DispMember
' and disposes the old monitors. It then rebuilds in a fixed order: InitMoniPoint creates the
' monitors and the MoniPoint grid, LabelSize aligns label widths, ChangeBackColor and
' MoniSizeChange place the controls and resize the form. Item_Click lets the user change the
' channel codes and triggers the same rebuild.
Option Explicit On
Option Strict On

Partial Public Class FormMonitor
    Inherits FormBaseMonitor
    ''--- Declare
    Protected Class MonitorList
        ''' <summary>
        ''' The member whose value the monitor shows.
        ''' </summary>
        Public Member As MainObject.ClassMeasMember
        ''' <summary>
        ''' Slot within its block of LENGTH monitors, used as the vertical position multiplier in
        ''' MoniSizeChange.
        ''' </summary>
        Public RowIndex As Integer
        Public Monitor As IControlMonitor
    End Class

    ''--- Member
    Protected Moni() As MonitorList
    ''' <summary>
    ''' MoniPoint(g, k) holds an index into Moni, or -1 for an empty slot. g is a block of up to
    ''' LENGTH monitors stacked vertically, and blocks are laid out left to right.
    ''' </summary>
    Protected MoniPoint(,) As Integer
    Protected DispMember() As MainObject.ClassMeasMember

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal LayoutManager As ClassLayoutManager, _
            ByVal Meas As MainObject.ClassMeasModule, _
            ByVal LayoutData As LibBridge.MonitorSave)
        MyBase.New(LayoutManager, Meas, LayoutData)

        '-----------------------------------------
        '' InitializeComponent の前に記述
        ' System.Windows.Forms.UserControl用
        [Lib].ModuleFormTool.AutoScaleModeSetting(Me)
        '' この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
        '' InitializeComponent の後に記述
        ' System.Windows.Forms.UserControl用
        [Lib].ModuleFormTool.DefaultFontSetting(Me)

        '-----------------------------------------
        ' 表示項目選択用のCheckBoxの数を割り当てておく
        ReDim DispMember(Meas.MeasMember.GetUpperBound(0))

        ' ClassMeasMemberの派生クラスなら、必要ならもここで設定
        Call EntryDispMember()

        ' Init runs only when ItemSetting returns False.
        If Not ItemSetting() Then Call Me.Init()
    End Sub

    ''' <summary>
    ''' 最大パネル数
    ''' </summary>
    Protected Overridable ReadOnly Property LENGTH() As Integer
        Get
            ' Maximum number of monitors stacked in one block before a new block starts.
            Return 10
        End Get
    End Property

    ''' <summary>
    ''' 表示項目の設定。項目を追加するなら、必要ならオーバーライドする。
    ''' </summary>
    Protected Overridable Sub EntryDispMember()
        Dim i As Integer

        ' Every slot must be filled, because DrawMonitor reads Enabled on each entry of
        ' DispMember.
        For i = 0 To Me.DispMember.GetUpperBound(0)
            Me.DispMember(i) = Me.MeasModule.MeasMember(i)
        Next
    End Sub


    Protected NotOverridable Overrides Sub DrawMonitor()
        Dim count As Integer
        Dim i As Integer

        'モニター設定値のCommentが変わると全体図→結線図の画面遷移でエラーになるため、表示対象項目の初期設定処理を分ける
        If Me.CHEnabled Is Nothing OrElse Me.DispMember Is Nothing OrElse Me.DispMember.GetUpperBound(0) <> Me.MeasModule.MeasMember.GetUpperBound(0) Then
            ReDim Me.DispMember(Me.MeasModule.MeasMember.GetUpperBound(0))
            ReDim Me.CHEnabled(Me.MeasModule.MeasMember.GetUpperBound(0))
            ' ClassMeasMemberの派生クラスなら、必要ならもここで設定
            Call EntryDispMember()
            For i = 0 To Me.DispMember.GetUpperBound(0)
                If Me.DispMember(i).Enabled Then Me.CHEnabled(i) = 1
            Next
        End If
        ' This also rebuilds when the two arrays differ in length, for example after a subclass
        ' resized DispMember.
        If Me.DispMember.Length <> Me.CHEnabled.Length Then
            ReDim Me.DispMember(Me.MeasModule.MeasMember.GetUpperBound(0))
            ReDim Me.CHEnabled(Me.MeasModule.MeasMember.GetUpperBound(0))
            ' ClassMeasMemberの派生クラスなら、必要ならもここで設定
            Call EntryDispMember()
            For i = 0 To Me.DispMember.GetUpperBound(0)
                If Me.DispMember(i).Enabled Then Me.CHEnabled(i) = 1
            Next
        End If
        ' Normalization: a disabled member is forced to 0, an enabled member at 0 is raised to 1,
        ' and 2 stays off; count is the number shown. Example: Enabled {T,F,T,T} with codes
        ' {2,1,0,1} becomes {2,0,1,1}, count 2.
        count = 0
        For i = 0 To Me.DispMember.GetUpperBound(0)
            If Not Me.DispMember(i).Enabled Then
                Me.CHEnabled(i) = 0
            ElseIf Me.CHEnabled(i) = 0 Then
                Me.CHEnabled(i) = 1
                count += 1
            ElseIf Me.CHEnabled(i) = 1 Then
                count += 1
            End If
        Next
        ' With nothing to show, the monitor is closed instead of drawing an empty grid.
        If count < 1 Then
            LibBridge.ModuleApp.WarningMessage(My.Resources.FormMonitor_Res.Res_CHWarning)
            Me.MeasModule.CloseMonitor()
            Return
        End If

        ' 一時的にレイアウトの実行をやめ、して再開
        Me.SuspendLayout()

        ' メンバーのモニタ部分を一度消す
        If Me.Moni IsNot Nothing Then
            ' CreateMemberMonitor adds new controls and handlers each time, so the old monitors
            ' are removed and disposed first.
            For i = 0 To Me.Moni.GetUpperBound(0)
                Dim ctrl As Control = DirectCast(Me.Moni(i).Monitor, Control)
                If Me.Controls.Contains(ctrl) Then Me.Controls.Remove(ctrl)
                ctrl.Dispose()
            Next
        End If

        ' The order matters: LabelSize and MoniSizeChange read the monitors that InitMoniPoint
        ' creates.
        Me.InitMoniPoint()
        Me.LabelSize()
        Me.ChangeBackColor()
        Me.MoniSizeChange()

        ' レイアウトの実行をやめ、した後の再開
        Me.ResumeLayout()
    End Sub

    Private Sub LabelSize()
        Dim LabSizeComment() As Integer
        Dim LabSizeUnit() As Integer
        Dim row As Integer
        Dim col As Integer

        ReDim LabSizeComment(MoniPoint.GetUpperBound(0))
        ReDim LabSizeUnit(MoniPoint.GetUpperBound(0))

        ' First pass: the widest comment and unit width within each block.
        For i = 0 To MoniPoint.GetUpperBound(0)
            For j = 0 To MoniPoint.GetUpperBound(1)
                If MoniPoint(i, j) >= 0 Then
                    With DirectCast(Me.Moni(MoniPoint(i, j)).Monitor, IControlMonitor)
                        If LabSizeComment(i) < .ExrMinCommentWidth Then LabSizeComment(i) = .ExrMinCommentWidth
                        If LabSizeUnit(i) < .UnitWidth Then LabSizeUnit(i) = .UnitWidth
                    End With
                End If
            Next
        Next
        ' Second pass: every monitor in a block gets the same widths (+50 and +5), so its columns
        ' line up.
        For row = 0 To MoniPoint.GetUpperBound(0)
            For col = 0 To MoniPoint.GetUpperBound(1)
                If MoniPoint(row, col) >= 0 Then
                    With DirectCast(Me.Moni(MoniPoint(row, col)).Monitor, IControlMonitor)
                        .SetCommentMaxWidth = LabSizeComment(row) + 50
                        .SetUnitMaxWidth = LabSizeUnit(row) + 5
                    End With
                End If
            Next
        Next
    End Sub

    Protected Function CreateMemberMonitor(ByVal Member As MainObject.ClassMeasMember, ByVal RowIndex As Integer) As MonitorList
        Dim list As New MonitorList
        With list
            .Member = Member
            ' Logic members get ControlMonitor234x; all others get ControlMonitor.
            If Member.IsLogic Then
                .Monitor = New ControlMonitor234x(Member)
            Else
                .Monitor = New ControlMonitor(Member)
            End If
            ' Hidden until RefreshMeasValue first shows it.
            .Monitor.Visible = False
            .RowIndex = RowIndex
            Me.Controls.Add(DirectCast(.Monitor, Control))
            ' Label mouse events go to the form's own mouse handlers, and a width change re-runs
            ' the layout.
            AddHandler .Monitor.LabelMouseDown, AddressOf Me.Form_MouseDown
            AddHandler .Monitor.LabelMouseMove, AddressOf Me.Form_MouseMove
            AddHandler .Monitor.LabelMouseUp, AddressOf Me.Form_MouseUp
            AddHandler .Monitor.WidthChanged, AddressOf Me.MoniSizeChange
        End With
        Return list
    End Function

    Protected Overridable Sub InitMoniPoint()
        Dim MoniMax As Integer

        MoniMax = 0
        For j = 0 To CHEnabled.GetUpperBound(0)
            If CHEnabled(j) = 1 Then MoniMax += 1
        Next
        ' Example with LENGTH 10: 23 shown members give MoniPoint(2, 9), three blocks of 10 slots.
        ' An exact multiple such as 20 also gives three blocks, the last one all -1.
        If MoniMax <= LENGTH Then
            ReDim MoniPoint(0, MoniMax - 1)
        Else
            ReDim MoniPoint(MoniMax \ LENGTH, LENGTH - 1)
        End If
        For j = 0 To MoniPoint.GetUpperBound(0)
            For i = 0 To MoniPoint.GetUpperBound(1)
                MoniPoint(j, i) = -1
            Next
        Next
        ReDim Moni(MoniMax - 1)

        MoniMax = 0
        For mi = 0 To Me.DispMember.GetUpperBound(0)
            If CHEnabled(mi) = 1 Then
                ' Monitor n goes to block n \ LENGTH, slot n Mod LENGTH. Member 22 lands at (2, 2)
                ' with RowIndex 2.
                MoniPoint(MoniMax \ LENGTH, MoniMax Mod LENGTH) = MoniMax
                Moni(MoniMax) = Me.CreateMemberMonitor(Me.DispMember(mi), MoniMax Mod LENGTH)
                MoniMax += 1
            End If
        Next
    End Sub

    Protected Overrides Function RefreshMeasValue() As Boolean
        ' Returns True when any shown member is in alarm. Every monitor is made visible and
        ' refreshed with ForeColors.
        If Me.Moni Is Nothing Then Return False

        Dim member_alarm As Boolean

        member_alarm = False
        For Each cell As MonitorList In Me.Moni
            With cell
                .Monitor.Visible = True
                .Monitor.RefreshMeasValue(ForeColors)
                If .Member.IsAlarm Then member_alarm = True
            End With
        Next
        Return member_alarm
    End Function

    Protected Overrides Sub Item_Click()
        Dim MoniItem(MeasModule.MeasMember.GetUpperBound(0)) As String
        Dim FormMoniItemSettingDialog As FormMoniItemSetting

        For j = 0 To DispMember.GetUpperBound(0)
            MoniItem(j) = DispMember(j).Comment
        Next

        ' The dialog gets the member comments, the current codes and LENGTH. Only on OK are its
        ' MonitorEnabled values copied back and the grid rebuilt and refreshed.
        FormMoniItemSettingDialog = New FormMoniItemSetting(MeasModule.ModuleComment, CHEnabled, MoniItem, LENGTH)
        FormMoniItemSettingDialog.ShowDialog()
        If FormMoniItemSettingDialog.DialogResult = Windows.Forms.DialogResult.OK Then
            For j As Integer = 0 To CHEnabled.GetUpperBound(0)
                CHEnabled(j) = FormMoniItemSettingDialog.MonitorEnabled(j)
            Next
            DrawMonitor()
            RefreshMeasValue()
        End If
        ' Disposed in both outcomes, after its results have been read.
        FormMoniItemSettingDialog.Dispose()
    End Sub

    Protected Overrides Sub ChangeBackColor()
        For Each cell As MonitorList In Moni
            cell.Monitor.BackColor = Me.BackColor
        Next
    End Sub

    Protected Overridable Function HeaderHeight() As Integer
        ' Vertical offset of the first monitor. Sizes not listed, such as IconSize, fall through
        ' and return 0.
        Select Case NowMoniSize
            Case Constants.Monitor.DefaultSize
                Return 28
            Case Constants.Monitor.MiddleSize, Constants.Monitor.SmallSize
                Return 20
            Case Constants.Monitor.MiniSize
                Return 0
        End Select
    End Function

    Protected Overridable Function RightWidth() As Integer
        ' Horizontal offset added before the first block and to the form width. Unlisted sizes
        ' return 0.
        Select Case NowMoniSize
            Case Constants.Monitor.DefaultSize
                Return 50
            Case Constants.Monitor.MiddleSize
                Return 40
            Case Constants.Monitor.SmallSize
                Return 30
            Case Constants.Monitor.MiniSize
                Return 0
        End Select
    End Function

    Protected Overrides Sub MoniSizeChange()
        Dim maxRowWidth As Integer
        Dim Dy As Integer

        maxRowWidth = 0 : Dy = 0
        Me.SuspendLayout()

        Call ModuleCommentFontChange()

        ' With a single block (and any size but MiniSize), the width is at least 28 plus the
        ' module label's width, so the label fits.
        If NowMoniSize <> Constants.Monitor.MiniSize And MoniPoint.GetUpperBound(0) = 0 Then
            maxRowWidth = 28 + LabModule.Width
        End If

        ' IconSize skips placement; FormSizeChange then shrinks the form to an icon.
        If NowMoniSize <> Constants.Monitor.IconSize Then
            For row As Integer = 0 To MoniPoint.GetUpperBound(0)
                Dim maxColHeight As Integer = 0
                '一番大きなコントロールを検索
                For col As Integer = 0 To MoniPoint.GetUpperBound(1)
                    If MoniPoint(row, col) >= 0 Then
                        Moni(MoniPoint(row, col)).Monitor.MonitorSize = NowMoniSize
                        ' The tallest monitor in a block sets that block's vertical pitch.
                        If maxColHeight < Moni(MoniPoint(row, col)).Monitor.Size.Height Then maxColHeight = Moni(MoniPoint(row, col)).Monitor.Size.Height
                    End If
                Next
                For col As Integer = 0 To MoniPoint.GetUpperBound(1)
                    If MoniPoint(row, col) >= 0 Then
                        With DirectCast(Moni(MoniPoint(row, col)).Monitor, IControlMonitor)
                            ' Dy is the left edge of the current block, and maxRowWidth tracks the
                            ' rightmost edge so far. If block 0 is 100 wide, block 1 starts at
                            ' RightWidth+100, and a 120-wide monitor there makes maxRowWidth 220.
                            If maxRowWidth < .Size.Width + Dy Then maxRowWidth = .Size.Width + Dy
                            .Location = New Point(Me.RightWidth + Dy, Me.HeaderHeight + maxColHeight * Moni(MoniPoint(row, col)).RowIndex)
                        End With
                    End If
                Next
                Dy = maxRowWidth
            Next
        End If
        Call Comment_Button_Visible()
        Call FormSizeChange(maxRowWidth)
        ' レイアウトの実行をやめ、した後の再開
        Me.ResumeLayout()
    End Sub

    Private Sub FormSizeChange(ByVal Width As Integer)
        Dim hHeight As Integer
        Dim Height As Integer

        hHeight = Me.HeaderHeight
        ' IconSize gives a fixed 23 by 23 form. Other sizes except MiniSize add 8 px below the
        ' header.
        If NowMoniSize = Constants.Monitor.IconSize Then
            Me.Size = New Size(15 + 8, 15 + 8)
            Return
        ElseIf NowMoniSize <> Constants.Monitor.MiniSize Then
            hHeight = Me.HeaderHeight + 8
        End If

        Height = 0
        ' Height uses the tallest DefaultHeight times the slots per block. Example: DefaultSize,
        ' 10 slots, tallest 30 gives 28+8+300 = 336.
        For i = 0 To Moni.GetUpperBound(0)
            If Height < Moni(i).Monitor.DefaultHeight Then Height = Me.Moni(i).Monitor.DefaultHeight
        Next

        Me.Size = New Size(Width + Me.RightWidth, hHeight + Height * (MoniPoint.GetUpperBound(1) + 1))
    End Sub

    Private Sub ModuleCommentFontChange()
        ' Only the three listed sizes change the module comment font; other sizes keep the current
        ' font.
        Select Case NowMoniSize
            Case Constants.Monitor.DefaultSize
                SetModuleCommentFont(New Font(Me.Font.Name, 15.75!, FontStyle.Bold))
            Case Constants.Monitor.MiddleSize
                SetModuleCommentFont(New Font(Me.Font.Name, 12.3!, FontStyle.Bold))
            Case Constants.Monitor.SmallSize
                SetModuleCommentFont(New Font(Me.Font.Name, 8.0!, FontStyle.Bold))
            Case Else
                Return
        End Select
    End Sub
    Private Sub Comment_Button_Visible()
        ' The module label and button are hidden only in MiniSize.
        LabModule.Visible = Not (NowMoniSize = Constants.Monitor.MiniSize)
        MoniButton.Visible = Not (NowMoniSize = Constants.Monitor.MiniSize)
    End Sub

End Class
