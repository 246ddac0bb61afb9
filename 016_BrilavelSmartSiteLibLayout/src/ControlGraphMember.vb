' Builds a picker for one measurement channel as a pair of combo boxes, C_Module listing modules
' and C_Member listing the enabled members of the chosen module. The constructor fills C_Module
' and keeps the matching module objects in its Tag, in the same order as the items. The C_CH check
' box enables both boxes and picks the first module, or clears the selection. Each module
' selection then refills C_Member and stores its member objects in C_Member.Tag.
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.LibBridge
Public Class ControlGraphMember

    Public Sub New(ByVal SystemManager As ClassSystemManager)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        ModuleFormTool.AutoScaleModeSetting(Me)
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        ModuleFormTool.DefaultFontSetting(Me)

        'Module
        Dim Modules As New List(Of ClassMeasModule)
        ' Logic modules, modules with no members and modules whose members are all disabled are
        ' left out.
        For Each Module1 As ClassMeasModule In SystemManager.GetAllMeasModule()
            If (Module1.ModuleType = EnumModuleType.mLogicComp) Or (Module1.ModuleType = EnumModuleType.mLogic) Then
                Continue For
            End If
            ' An empty MeasMember array has an upper bound of -1, so this test means the module
            ' has no members.
            If Module1.MeasMember.GetUpperBound(0) < 0 Then
                'モジュールにメジャーが１ch もなければ登録しない
                Continue For
            End If
            If CheckEnabledMember(Module1) = False Then
                'モジュールに有効ch がないメジャーも登録しない 2020.03.10
                Continue For
            End If
            C_Module.Items.Add(Module1.ModuleComment)
            Modules.Add(Module1)
        Next
        ' The Tag list runs parallel to Items, so SelectedIndex indexes straight into it.
        C_Module.Tag = Modules

    End Sub

    ''' <summary>
    ''' Stops at the first enabled member, and returns False for an empty array.
    ''' </summary>
    Private Function CheckEnabledMember(ByVal m As ClassMeasModule) As Boolean
        Dim rtn As Boolean = False
        For Each mm As ClassMeasMember In m.MeasMember
            If mm.Enabled = True Then
                rtn = True
                Exit For
            End If
        Next
        CheckEnabledMember = rtn
    End Function

    Private Sub C_CH_CheckChanged(sender As Object, e As EventArgs) Handles C_CH.CheckedChanged
        Dim c As CheckBox = sender
        Dim n As Integer
        n = c.Tag
        If c.Checked And (C_Module.Items.Count > 0) Then
            ' Setting Text to the first item selects it, which raises SelectedIndexChanged and
            ' fills C_Member.
            C_Module.Text = C_Module.Items(0)
        Else
            'item count = 0 の時 2020.02.21
            C_Module.SelectedIndex = -1
        End If

        C_Module.Enabled = c.Checked
        C_Member.Enabled = c.Checked
    End Sub

    Private Sub C_Module_SelectedIndexChanged(sender As Object, e As EventArgs) Handles C_Module.SelectedIndexChanged
        Dim cb As ComboBox = sender
        Dim Members As New List(Of ClassMeasMember)

        ' A cleared module selection clears only the member selection and leaves the old member
        ' items in place.
        If cb.SelectedIndex = -1 Then
            Me.C_Member.SelectedIndex = -1
            Exit Sub
        End If


        Me.C_Member.Items.Clear()
        If C_Module.SelectedIndex >= 0 Then
            If CType(C_Module.Tag, List(Of ClassMeasModule))(C_Module.SelectedIndex).MeasMember.GetUpperBound(0) >= 0 Then
                For Each M As ClassMeasMember In CType(C_Module.Tag, List(Of ClassMeasModule))(C_Module.SelectedIndex).MeasMember
                    If M.Enabled = True Then
                        Me.C_Member.Items.Add(M.Comment)
                        Members.Add(M)
                    End If
                Next
                If C_Member.Items(0) IsNot Nothing Then
                    Me.C_Member.Text = C_Member.Items(0)
                    ' C_Member.Tag holds only the enabled members, in the same order as its items.
                    Me.C_Member.Tag = Members
                End If
            End If
        End If
    End Sub

End Class
