' A modal dialog that lets the user assign measurement members to sixteen graph channels. On load
' it builds one ControlGraphMember row per channel inside G_Graph. It then checks and labels the
' rows whose entries in the caller's MemberList match an enabled, non-logic member from the system
' manager. On OK it rejects any member chosen on two checked channels, then clears and refills
' that same list, so the caller reads the result through its own reference.
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject

Friend Class DialogGraphSetting

    ''' <summary>
    ''' Sixteen slots, indices 0 to 15. They stay Nothing until Load runs CHInit, so the other
    ''' handlers depend on Load having run first.
    ''' </summary>
    Private CHControl() As ControlGraphMember = New ControlGraphMember(15) {}

    ''' <summary>
    ''' Held by reference from the caller; OK_Button_Click rewrites its contents, and Cancel leaves
    ''' them untouched.
    ''' </summary>
    Private MemberList As List(Of MeasMemberItem)
    Private SystemManager As ClassSystemManager

    Public Sub New(ByVal Members As List(Of MeasMemberItem), ByVal SysManager As ClassSystemManager)

        ModuleFormTool.AutoScaleModeSetting(Me)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        ModuleFormTool.DefaultFontSetting(Me)
        Me.InitResources()

        Me.MemberList = Members
        Me.SystemManager = SysManager

    End Sub

    Private Sub DialogGraphSetting_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim index As Integer

        ' Every row must exist before SettingMember runs, because it writes into
        ' CHControl(Item.GraphCH) directly.
        For index = 0 To CHControl.GetUpperBound(0)
            Me.CHInit(index)
        Next

        If Not MemberList Is Nothing Then
            For Each MeasMember As MeasMemberItem In MemberList
                Me.SettingMember(MeasMember)
            Next
        End If

    End Sub

    Private Sub CHInit(ByVal Index As Integer)

        CHControl(Index) = New ControlGraphMember(SystemManager)

        G_Graph.Controls.Add(CHControl(Index))

        With CHControl(Index)
            ' Rows are 27 pixels high and stacked 28 apart; for example, index 2 sits at y = 15 +
            ' 56 = 71.
            .Location = New System.Drawing.Point(11, 15 + 28 * Index)
            .Size = New System.Drawing.Size(434, 27)
            .TabIndex = Index
            .C_CH.Text = "CH" & CStr(Index + 1)
            ' The Tag keeps the zero-based channel index while the text is one-based; Check
            ' compares Tags to tell two rows apart.
            .C_CH.Tag = Index
        End With

    End Sub

    Private Sub SettingMember(ByVal Item As MeasMemberItem)

        Dim Members() As ClassMeasMember = SystemManager.GetAllMeasMember

        Dim ModuleItem As ClassMeasModule
        Dim MemberItem As ClassMeasMember

        For Each MemberItem In Members

            If MemberItem.Enabled = False Or MemberItem.IsLogic = True Then
                Continue For
            End If

            ModuleItem = MemberItem.Parent

            ' A match needs the communication ID, module ID, module type, member-array upper bound
            ' and member index to agree; InternalID is stored by MeasMemberToMeasMemberItem but
            ' not compared here.
            If ModuleItem.ComID = Item.ComID And ModuleItem.ModuleID = Item.ModuleID _
                And ModuleItem.ModuleType = Item.ModuleType _
                And ModuleItem.MeasMember.GetUpperBound(0) = Item.MaxMemberIndex _
                And MemberItem.MeasMemberIndex = Item.MemberIndex Then

                ' GraphCH indexes the row array directly, so it must lie in 0 to 15.
                With CHControl(Item.GraphCH)
                    .C_CH.Checked = True
                    .C_Module.Text = MemberItem.Parent.ModuleComment
                    .C_Member.Text = MemberItem.Comment
                End With

            End If
        Next


    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        Dim CHIndex As Integer

        ' Leaving DialogResult at None keeps the dialog open so the user can correct the
        ' duplicate.
        If Me.Check = False Then
            Me.DialogResult = Windows.Forms.DialogResult.None
            Exit Sub
        End If

        MemberList.Clear()

        For CHIndex = 0 To Me.CHControl.GetUpperBound(0)

            If Me.CHControl(CHIndex).C_CH.Checked = False Then
                Continue For
            End If

            ' A checked channel with no selection or no member list is skipped silently rather
            ' than rejected.
            If Me.CHControl(CHIndex).C_Member.SelectedIndex = -1 OrElse Me.CHControl(CHIndex).C_Member.Tag Is Nothing Then
                Continue For
            End If

            ' The combo's Tag holds a List(Of ClassMeasMember) in the same order as its items, so
            ' SelectedIndex picks the member.
            MemberList.Add _
                (Me.MeasMemberToMeasMemberItem(CHIndex, _
                                               CType(Me.CHControl(CHIndex).C_Member.Tag, List(Of ClassMeasMember))( _
                                                         Me.CHControl(CHIndex).C_Member.SelectedIndex)))

        Next

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Function Check() As Boolean

        Dim CheckOK As Boolean = True

        ' Every ordered pair of rows is compared, including each row with itself; the Tag test
        ' excludes self-pairs, and "Is" compares object identity. If CH1 and CH3 both select the
        ' same member, the message appears and False is returned.
        For Each CC1 As ControlGraphMember In Me.CHControl

            For Each CC2 As ControlGraphMember In Me.CHControl

                If CC1.C_CH.Checked = True And CC2.C_CH.Checked = True Then
                    If CC1.C_Member.SelectedIndex <> -1 And _
                        CC2.C_Member.SelectedIndex <> -1 _
                        Then

                        Dim m1 As ClassMeasMember = CType(CC1.C_Member.Tag, List(Of ClassMeasMember))(CC1.C_Member.SelectedIndex)
                        Dim m2 As ClassMeasMember = CType(CC2.C_Member.Tag, List(Of ClassMeasMember))(CC2.C_Member.SelectedIndex)
                        If CInt(CC1.C_CH.Tag) <> CInt(CC2.C_CH.Tag) And m1 Is m2 Then
                            MsgBox(My.Resources.DialogGraphSetting_Res.Res_CheckError, MsgBoxStyle.Exclamation)
                            Return False
                        End If

                    End If

                End If

            Next
        Next

        Return CheckOK

    End Function

    Private Function MeasMemberToMeasMemberItem(ByVal CHIndex As Integer, ByVal Member As ClassMeasMember) As MeasMemberItem

        Dim MeasMemberItem As New MeasMemberItem()

        With Member

            MeasMemberItem.ComID = .Parent.ComID
            MeasMemberItem.GraphCH = CHIndex
            ' This is an upper bound, not a count: a module with 8 members stores 7.
            MeasMemberItem.MaxMemberIndex = .Parent.MeasMember.GetUpperBound(0)
            MeasMemberItem.MemberIndex = .MeasMemberIndex
            MeasMemberItem.ModuleID = .Parent.ModuleID
            MeasMemberItem.ModuleType = .Parent.ModuleType
            MeasMemberItem.InternalID = .Parent.InternalID

        End With

        Return MeasMemberItem

    End Function

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub InitResources()

        ' Called from the constructor after InitializeComponent, because the controls must exist
        ' before their texts are set.
        Me.OK_Button.Text = My.Resources.DialogGraphSetting_Res.Res_OK
        Me.Cancel_Button.Text = Global.Brilavel.SmartSite.MainObject.My.Resources.Res_Common.Res_Cancel

        Me.G_Graph.Text = My.Resources.DialogGraphSetting_Res.Res_Graph

        Me.Text = My.Resources.DialogGraphSetting_Res.Res_Title

    End Sub

End Class
