' Shows a dialog where the user picks which channels and which measurement items of a module to
' show, and hands the choices back through two public arrays. The constructor copies the caller's
' arrays, then creates one check box per channel in GroupModule and one per item in GroupCH
' through ModuleBaseMonitor.CreateControlData. On Load, SetCheckBox turns the stored values into
' visibility and check states. Save runs Check, which requires at least one channel and one item
' to be ticked, writes the states back into CHEnabled and MeasItemEnabled, and leaves DialogResult
' at OK. After the dialog closes with OK, the caller reads those arrays.
Option Explicit On
Option Strict On

Friend Class FormMoniItemSetting2332
    ''--- Member
    Private MeasModule As MainObject.ClassMeasModule
    ''' <summary>
    ''' One box per entry of CH_Enabled, all placed inside GroupModule; indexes match CHEnabled one
    ''' to one.
    ''' </summary>
    Private CHItem() As CheckBox
    Private MeasItem() As CheckBox
    Private GroupName As String
    ''' <summary>
    ''' Channel codes: 0 means the channel is not offered, 1 means shown and 2 means offered but
    ''' off. Check only ever writes 1 or 2 into a nonzero slot.
    ''' </summary>
    Public CHEnabled() As Integer
    Public MeasItemEnabled() As Boolean


    Private Sub FormMoniItemSetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LabelModule.Text = MeasModule.ModuleComment
        GroupCH.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_MeasItem
        GroupModule.Text = GroupName
        SetCheckBox()
    End Sub

    Public Sub New(ByVal M_Module As MainObject.ClassMeasModule, ByVal GroupModuleName As String, _
                   ByVal CHString() As String, ByVal MeasString() As String, _
                   ByVal CH_Enabled() As Integer, ByVal Meas_Enabled() As Boolean, _
                   Optional ByVal Wiring As Integer = 2)
        Dim i As Integer

        '-----------------------------------------
        '' InitializeComponent の前に記述
        ' System.Windows.Forms.Form用
        [Lib].ModuleFormTool.AutoScaleModeSetting(Me)
        '' この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
        '' InitializeComponent の後に記述
        ' System.Windows.Forms.Form用
        [Lib].ModuleFormTool.DefaultFontSetting(Me)
        '--- 初期化
        InitResources()

        ' i counts only channels whose code is nonzero, so visible channel boxes stack without
        ' gaps.
        i = 0

        MeasModule = M_Module
        GroupName = GroupModuleName

        ReDim MeasItem(MeasString.GetUpperBound(0))
        ReDim CHItem(CH_Enabled.GetUpperBound(0))
        ' SetCheckBox and Check index MeasItemEnabled with MeasItem's bounds, so Meas_Enabled must
        ' have at least as many entries as MeasString. Likewise, CHString must be at least as long
        ' as CH_Enabled.
        ReDim MeasItemEnabled(Meas_Enabled.GetUpperBound(0))
        ReDim CHEnabled(CH_Enabled.GetUpperBound(0))

        ' Element-by-element copies, so the caller's arrays stay unchanged unless it reads these
        ' public arrays back.
        For j = 0 To CHEnabled.GetUpperBound(0)
            CHEnabled(j) = CH_Enabled(j)
        Next
        For j = 0 To MeasItemEnabled.GetUpperBound(0)
            MeasItemEnabled(j) = Meas_Enabled(j)
        Next

        Dim X_Point As Integer
        Dim Y_Point As Integer
        Dim B_Width As Integer
        Dim B_Height As Integer

        X_Point = 0 : Y_Point = 0
        B_Width = 20 : B_Height = 0
        For j = 0 To CHItem.GetUpperBound(0)
            Call ModuleBaseMonitor.CreateControlData(X_Point, Y_Point, B_Width, B_Height, CHItem(j), GroupModule, CHString(j))
            ' With codes {1,0,2}, box 0 lands at y=30 and box 2 at y=60. Box 1 keeps the position
            ' given by CreateControlData and is hidden later by SetCheckBox.
            If CHEnabled(j) <> 0 Then
                CHItem(j).Location = New Point(20, 30 + 30 * i)
                CHItem(j).AutoSize = True
                i += 1
            End If
        Next

        ' The item group sits 10 px to the right of the channel group, with the same top edge.
        GroupCH.Location = New Point(GroupModule.Location.X + GroupModule.Width + 10, GroupModule.Location.Y)
        X_Point = 0 : Y_Point = 0
        B_Width = 20 : B_Height = 30
        For j = 0 To MeasString.GetUpperBound(0)
            ' Each item gets 30 + 30*j as its height argument, so item 2 is passed 90.
            Call ModuleBaseMonitor.CreateControlData(X_Point, Y_Point, B_Width, B_Height + 30 * j, MeasItem(j), GroupCH, MeasString(j))
            MeasItem(j).AutoSize = True
        Next
    End Sub

    ''' <summary>
    ''' Code 0 hides the box, and Check leaves that channel at 0.
    ''' </summary>
    Private Sub SetCheckBox()
        Dim j As Integer

        For j = 0 To CHItem.GetUpperBound(0)
            If CHEnabled(j) = 0 Then
                CHItem(j).Visible = False
            ElseIf CHEnabled(j) = 1 Then
                CHItem(j).Checked = True
            Else
                CHItem(j).Checked = False
            End If
        Next
        For j = 0 To MeasItem.GetUpperBound(0)
            MeasItem(j).Checked = MeasItemEnabled(j)
        Next
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        ' Cancel leaves CHEnabled and MeasItemEnabled exactly as they were copied in.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Save.Click
        Call Check()
        ' Check sets DialogResult to None on failed validation, so the dialog stays open for
        ' another try.
        If Me.DialogResult = Windows.Forms.DialogResult.OK Then Me.Close()
    End Sub

    Private Sub Check()
        Dim j As Integer
        Dim cnt_ch As Integer
        Dim cnt_meas As Integer

        cnt_ch = 0
        cnt_meas = 0

        ' Set to OK first and lowered to None only when validation fails.
        Me.DialogResult = Windows.Forms.DialogResult.OK

        For j = 0 To CHEnabled.GetUpperBound(0)
            If CHItem(j).Checked Then cnt_ch += 1
        Next
        For j = 0 To MeasItem.GetUpperBound(0)
            If MeasItem(j).Checked Then cnt_meas += 1
        Next
        ' Both groups need at least one ticked box. If either count is zero, nothing is written
        ' back.
        If cnt_ch = 0 Or cnt_meas = 0 Then
            MsgBox(My.Resources.FormMoniItemSetting2332_Res.Res_CountCheck, MsgBoxStyle.Exclamation, Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_SmartSiteUtility)
            Me.DialogResult = Windows.Forms.DialogResult.None
        Else
            For j = 0 To CHEnabled.GetUpperBound(0)
                ' A hidden channel keeps its 0.
                If CHEnabled(j) <> 0 Then
                    ' Ticked becomes 1, unticked becomes 2, so the channel is still offered next
                    ' time.
                    If CHItem(j).Checked Then CHEnabled(j) = 1 Else CHEnabled(j) = 2
                End If
            Next
            For j = 0 To MeasItem.GetUpperBound(0)
                MeasItemEnabled(j) = MeasItem(j).Checked
            Next
        End If
    End Sub
    Private Sub InitResources()
        ' Fills button, label and title texts from resources, run once from the constructor after
        ' InitializeComponent.
        Me.Save.Text = My.Resources.FormMoniItemSetting2332_Res.Res_Save
        Me.Cancel.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_Cancel
        Me.Label1.Text = My.Resources.FormMoniItemSetting2332_Res.Res_SelectMsg
        Me.Text = My.Resources.FormMoniItemSetting2332_Res.Res_Title
    End Sub
End Class
