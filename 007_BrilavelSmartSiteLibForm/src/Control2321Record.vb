' A settings panel for one channel's record options: a group of eight calculation check boxes and
' four logic check boxes. LoadSetting copies a record structure onto the boxes and shows or hides
' the groups. CheckSetting requires at least one calculation box to be ticked. SaveSetting writes
' the boxes back into the structure.
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.Lib

Friend Class Control2321Record

    Public Sub New()
        MyBase.New()

        ModuleFormTool.AutoScaleModeSetting(Me)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ModuleFormTool.DefaultFontSetting(Me)
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        '初期化

        InitResources()

        ' Built after InitializeComponent so the boxes exist. Array order sets the index used
        ' against ArrayCalc and ArrayLogic.
        CheckCalc = New CheckBox() {CheckBox1, CheckBox2, CheckBox3, CheckBox4, _
                                    CheckBox5, CheckBox6, CheckBox7, CheckBox8}
        CheckLogic = New CheckBox() {CheckL1, CheckL2, CheckL3, CheckL4}

    End Sub
    Private CheckCalc() As CheckBox
    Private CheckLogic() As CheckBox
    Private CHNo As Integer
    Private LabelDisable As Label
    Public Sub LoadSetting(ByVal a_CHNo As Integer, ByVal rs As ClassSetting2321.StructRecordSave, _
                           ByVal fUseCH As Boolean)
        Dim MyArray() As Boolean
        Dim i As Integer
        Dim strCHName As String

        ' Kept for CheckSetting's message.
        CHNo = a_CHNo
        ' CHNo 1 names the logic boxes "CH A-1" to "CH A-4". Any other value gives "CH B-1" to "CH
        ' B-4".
        strCHName = CStr(IIf(CHNo = 1, "CH A-", "CH B-"))


        GroupBox1.Text = "CH" & CHNo.ToString


        ' ArrayCalc must hold at least eight elements and ArrayLogic at least four, or indexing
        ' fails.
        MyArray = rs.ArrayCalc
        For i = 0 To CheckCalc.GetUpperBound(0)
            CheckCalc(i).Checked = MyArray(i)
        Next

        MyArray = rs.ArrayLogic
        For i = 0 To CheckLogic.GetUpperBound(0)
            CheckLogic(i).Checked = MyArray(i)
            CheckLogic(i).Text = strCHName & (i + 1).ToString
        Next

        ' The label is created only on the first call. Its text keeps the channel number from that
        ' call.
        If LabelDisable Is Nothing Then
            LabelDisable = New Label
            With LabelDisable
                .Parent = GroupBox1
                .Location = New Point(20, 20)
                .AutoSize = True
                .Text = String.Format(My.Resources.Control2321Record_Res.Res_DisabledText, CHNo.ToString)

            End With
        End If

        LabelDisable.Visible = Not fUseCH

        GroupAnalog.Visible = fUseCH
        GroupLogic.Visible = fUseCH

    End Sub

    Public Function CheckSetting() As Boolean
        Dim i As Integer
        Dim fChecked As Boolean = False
        ' GoTo leaves the loop at the first ticked box. The logic boxes are not checked here.
        For i = 0 To CheckCalc.GetUpperBound(0)
            If CheckCalc(i).Checked Then
                fChecked = True
                GoTo LC_1
            End If
        Next
LC_1:
        If fChecked = False Then
            MsgBox(String.Format(My.Resources.Control2321Record_Res.Res_CheckSettingError, CHNo.ToString), MsgBoxStyle.Exclamation)
        End If
        Return fChecked
    End Function
    Public Sub SaveSetting(ByRef rs As ClassSetting2321.StructRecordSave)
        Dim TmpArray() As Boolean
        Dim i As Integer

        ' Fresh arrays are sized from the box counts, eight and four. ByRef puts them into the
        ' caller's copy of the structure.
        ReDim TmpArray(CheckCalc.GetUpperBound(0))
        For i = 0 To CheckCalc.GetUpperBound(0)
            TmpArray(i) = CheckCalc(i).Checked
        Next
        rs.ArrayCalc = TmpArray

        ReDim TmpArray(CheckLogic.GetUpperBound(0))

        For i = 0 To CheckLogic.GetUpperBound(0)
            TmpArray(i) = CheckLogic(i).Checked
        Next

        rs.ArrayLogic = TmpArray
    End Sub

    Private Sub InitResources()
        GroupAnalog.Text = My.Resources.Control2321Record_Res.Res_GroupAnalog '"演算値選択"
        GroupLogic.Text = My.Resources.Control2321Record_Res.Res_GroupLogic '"ロジック選択"

        If Module9768Option.IsOptionDravoNorEnabled() = True Then
            CheckBox1.Text = My.Resources.Control2321Record_Res.Res_WaveRMS
            CheckBox6.Text = "(-)"
            CheckBox7.Text = "(-)"
            CheckBox8.Text = "(-)"
            ' Boxes 2 to 5 move 50 pixels right.
            CheckBox2.Location = New Point(CheckBox2.Location.X + 50, CheckBox2.Location.Y)
            CheckBox3.Location = New Point(CheckBox3.Location.X + 50, CheckBox3.Location.Y)
            CheckBox4.Location = New Point(CheckBox4.Location.X + 50, CheckBox4.Location.Y)
            CheckBox5.Location = New Point(CheckBox5.Location.X + 50, CheckBox5.Location.Y)


            ' Each of these lines places a box relative to the box before it, after that box has
            ' moved. The order matters: 6 sits 50 pixels past the new X of box 5, then 7 and 8
            ' each sit 40 pixels further along.
            CheckBox6.Location = New Point(CheckBox5.Location.X + 50, CheckBox6.Location.Y)
            CheckBox7.Location = New Point(CheckBox6.Location.X + 40, CheckBox7.Location.Y)
            CheckBox8.Location = New Point(CheckBox7.Location.X + 40, CheckBox8.Location.Y)

        End If

    End Sub
End Class
