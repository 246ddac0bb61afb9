' A modal Windows Forms dialog that edits how an I/O picture item is drawn: two colors or two
' image files (index 0 is OFF and index 1 is ON in every paired array), a border style, an
' alarm-display choice, and optionally one ON image per member in a grid. The caller sets
' MemberList, ImageExList and the other properties before showing the dialog, because Load builds
' the grid from them. OK validates the chosen files through the caller's callback and, in
' per-member mode, writes the grid back into ImageExList for the caller to read once the result is
' OK.
Option Strict On

Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.MainObject.SysDefine
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.LibLayout.My.Resources
Imports Res_Common = Brilavel.SmartSite.MainObject.My.Resources.Res_Common

Friend Class DialogIoPicture

    ''' <summary>
    ''' Receives an image path and returns False to keep the dialog open. The path can be empty when
    ''' no file was picked in this session.
    ''' </summary>
    Delegate Function DelegateCopyImage(ByVal Image As String) As Boolean

    Private SysManager As ClassSystemManager

    Private PicColor As PictureBox()
    Private ButtonColor As Button()

    Private TextImage As TextBox()
    Private ButtonImage As Button()
    Private ButtonImageClear As Button()
    ''' <summary>
    ''' Full paths of the OFF and ON images, while the text boxes show only file names. Only
    ''' ButtonImage_Click and ButtonClear_Click change these. The Images setter leaves them alone,
    ''' so preset names map to "".
    ''' </summary>
    Private TextImageFullPath As String() = {"", ""}

    Private CallBackCheckFunc As DelegateCopyImage

    ''' <summary>
    ''' Starts empty so that Load and InitDataGridView still work when MemberList is never set.
    ''' _ImageExList stays Nothing until assigned, which gives one blank grid row per member.
    ''' </summary>
    Private _MemberList As New List(Of ISaveLoadObject)
    Private _ImageExList As List(Of IoPictureItem.ImageEx)

    Public Sub New(ByVal a_SysManager As ClassSystemManager, ByVal a_CallBackFunc As DelegateCopyImage)
        AutoScaleModeSetting(Me)

        InitializeComponent()

        DefaultFontSetting(Me)

        InitResources()
        SysManager = a_SysManager
        CallBackCheckFunc = a_CallBackFunc


        ' The designer controls exist only after InitializeComponent, so the OFF/ON pairs are
        ' built here.
        PicColor = {PicColorOFF, PicColorON}
        ButtonColor = {ButtonColorOFF, ButtonColorON}
        TextImage = {TextImageOFF, TextImageON}
        ButtonImage = {ButtonImageOFF, ButtonImageON}
        ButtonImageClear = {ButtonOffClear, ButtonOnClear}

        ' The item order gives indexes 0, 1 and 2, which match BorderStyle.None, FixedSingle and
        ' Fixed3D, so Style can cast the index directly.
        ComboBorderStyle.Items.AddRange(New String() {DialogIoPicture_Res.Res_BorderStyleNothing, DialogIoPicture_Res.Res_BorderStyleLine, DialogIoPicture_Res.Res_BorderStyle3D})
    End Sub

    ''' <summary>
    ''' The setter copies the list and fills the read-only summary box, for example three members
    ''' become "1/3:  A", "2/3:  B" and "3/3:  C", one per line. Nothing is ignored and keeps the
    ''' earlier list. The vertical scrollbar is only ever turned on, never off.
    ''' </summary>
    Public Property MemberList() As List(Of ISaveLoadObject)
        Private Get
            Return _MemberList
        End Get
        Set(value As List(Of ISaveLoadObject))

            If value Is Nothing = False Then
                _MemberList = New List(Of ISaveLoadObject)(value)
                Dim text As String = Nothing
                Dim i As Integer
                If value.Count = 0 Then
                    text = DialogIoPicture_Res.Res_MemberNothing

                ElseIf value.Count = 1 Then
                    text = value(0).FullName

                Else
                    For i = 0 To value.Count - 1

                        If i <> 0 Then
                            text &= vbCrLf
                        End If

                        text &= (i + 1).ToString & "/" & value.Count.ToString & ":  " & value(i).FullName
                    Next
                End If

                With TextMeasMember
                    If value.Count > 1 Then
                        .ScrollBars() = System.Windows.Forms.ScrollBars.Vertical
                    End If
                    .Text = text
                End With

            End If
        End Set
    End Property


    ''' <summary>
    ''' The setter reads elements 0 and 1, so the array must have at least two entries.
    ''' </summary>
    Public Property Colors() As Color()
        Get
            Return New Color() {PicColor(0).BackColor, PicColor(1).BackColor}
        End Get
        Set(ByVal value As Color())
            PicColor(0).BackColor = value(0)
            PicColor(1).BackColor = value(1)
        End Set
    End Property
    ''' <summary>
    ''' Returns the displayed file names, not the full paths kept in TextImageFullPath.
    ''' </summary>
    Public Property Images() As String()
        Get
            Return New String() {TextImage(0).Text, TextImage(1).Text}
        End Get
        Set(ByVal value As String())

            TextImage(0).Text = value(0)
            TextImage(1).Text = value(1)
        End Set
    End Property
    Public Property UseImage() As Boolean
        Get
            Return RadioImage.Checked
        End Get
        Set(ByVal value As Boolean)
            RadioImage.Checked = value
        End Set
    End Property
    ''' <summary>
    ''' The selected index is cast directly to the enum using the item order fixed in the
    ''' constructor. The setter needs a value that is a valid item index.
    ''' </summary>
    Public Property Style() As BorderStyle
        Get
            Try
                Return CType(ComboBorderStyle.SelectedIndex, BorderStyle)
            Catch ex As Exception
                Return BorderStyle.None
            End Try
        End Get
        Set(ByVal value As BorderStyle)
            ComboBorderStyle.SelectedIndex = CInt(value)
        End Set
    End Property
    ''' <summary>
    ''' True selects the Recognize option and False selects Judge. Both radios are set explicitly so
    ''' they never disagree.
    ''' </summary>
    Public Property DispAlarmStatus() As Boolean
        Get
            Return RadioOpeRecognize.Checked
        End Get
        Set(value As Boolean)
            RadioOpeJudge.Checked = Not value
            RadioOpeRecognize.Checked = value
        End Set
    End Property

    Public Property ImageExMode() As Boolean
        Get
            Return CheckEx.Checked
        End Get
        Set(value As Boolean)
            CheckEx.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' The setter copies the list and ignores Nothing. After OK in per-member mode, this holds the
    ''' list rebuilt from the grid.
    ''' </summary>
    Public Property ImageExList() As List(Of IoPictureItem.ImageEx)
        Get
            Return _ImageExList
        End Get
        Set(value As List(Of IoPictureItem.ImageEx))
            If value IsNot Nothing Then
                _ImageExList = New List(Of IoPictureItem.ImageEx)(value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The multiple-image checkbox appears only with more than one member. The size is applied
    ''' after the grid so that it matches the current mode.
    ''' </summary>
    Private Sub DialogIoPicture_Load(sender As Object, e As EventArgs) Handles Me.Load
        InitDataGridView()
        CheckEx.Visible = (MemberList.Count > 1)
        ChangeFormSize()
    End Sub

    ''' <summary>
    ''' The sender's Tag must convert to 0 or 1 so that it picks the OFF or ON entry of the paired
    ''' arrays.
    ''' </summary>
    Private Function GetIndex(ByVal c As Object) As Integer
        Return CInt(DirectCast(c, System.Windows.Forms.Control).Tag)
    End Function

    ''' <summary>
    ''' Color mode skips validation. Single-image mode needs at least one name and then passes both
    ''' full paths to the callback. Per-member mode validates the grid, then saves it. Any failure
    ''' exits without setting DialogResult, so the dialog stays open.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        If RadioColor.Checked = True Then
            '色の場合はチェックしない

        ElseIf ImageExMode = False Then

            If Me.TextImageON.Text = "" AndAlso Me.TextImageOFF.Text = "" Then
                AppMsgBox(DialogIoPicture_Res.Res_ImageSettingError, MsgBoxStyle.Exclamation)
                ButtonImageON.Select()
                Exit Sub
            End If

            ' Index 0 (OFF) is checked before index 1 (ON). The first False stops the loop.
            For i As Integer = 0 To TextImage.GetUpperBound(0)
                If CallBackCheckFunc.Invoke(TextImageFullPath(i)) = False Then
                    Exit Sub
                End If
            Next

        Else
            If CheckImageExList() = False Then
                Exit Sub
            End If

            SaveImageExList()

        End If


        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ButtonColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonColorOFF.Click, ButtonColorON.Click

        Dim i As Integer = GetIndex(sender)

        Dim dialog As ColorDialogEx = ColorDialogEx.Create

        ' The picker opens on the current color. If it is cancelled, the swatch keeps its color.
        dialog.Color = PicColor(i).BackColor

        If dialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            PicColor(i).BackColor = dialog.Color
        End If

    End Sub

    Private Sub ButtonImage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonImageOFF.Click, ButtonImageON.Click
        Dim FullPath As String = ClassLayoutManager.OpenPictureFileDialog

        ' An empty result leaves both the stored path and the displayed name unchanged.
        If FullPath <> "" Then
            TextImageFullPath(GetIndex(sender)) = FullPath
            TextImage(GetIndex(sender)).Text = IO.Path.GetFileName(FullPath)
        End If

    End Sub

    Private Sub ButtonClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonOffClear.Click, ButtonOnClear.Click
        ' DefaultButton2 makes No the default answer, so pressing Enter does not clear the image.
        If AppMsgBox(DialogIoPicture_Res.Res_TextClear, MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
            Dim i As Integer = Me.GetIndex(sender)
            Me.TextImage(i).Text = ""
            Me.TextImageFullPath(i) = ""
        End If

    End Sub

    Private Sub RadioColor_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioColor.CheckedChanged
        ' Only one of the color and image panels is editable at a time.
        PanelColor.Enabled = RadioColor.Checked
        PanelImage.Enabled = Not RadioColor.Checked
    End Sub

    Private Sub ChangeFormSize()
        ' The wide layout that shows the grid is used only when both image mode and per-member
        ' mode are on.
        If CheckEx.Checked AndAlso RadioImage.Checked Then
            Me.Size = New Size(1005, 703)
        Else
            Me.Size = New Size(450, 703)
        End If
    End Sub

    ''' <summary>
    ''' This runs for both controls. While per-member mode is on, the single ON image panel is
    ''' disabled because the grid supplies the ON images.
    ''' </summary>
    Private Sub CheckEx_CheckedChanged(sender As Object, e As EventArgs) Handles RadioImage.CheckedChanged, CheckEx.CheckedChanged
        CheckEx.Enabled = RadioImage.Checked
        PanelImageON.Enabled = Not CheckEx.Checked
        ChangeFormSize()
    End Sub

    ''' <summary>
    ''' Column 0 of each row holds the member's index in MemberList. Saved entries come first, in
    ''' their saved order, and members with no entry are added after them with no image. Example:
    ''' members A, B, C with saved entries [C: x.png, A: none] give the rows C x.png, A blank, B
    ''' blank.
    ''' </summary>
    Private Sub InitDataGridView()
        DataGridView1.Rows.Clear()
        CreateComboBoxColumn(MemberList, ColumnObject)

        With ColumnObject
            .DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing
            .ReadOnly = True
        End With

        If ImageExList Is Nothing = False Then
            Dim l As List(Of ISaveLoadObject) = New List(Of ISaveLoadObject)(MemberList)

            Dim i As Integer
            For Each ie As IoPictureItem.ImageEx In ImageExList
                Dim a As ISaveLoadObject = SysManager.GetSaveLoadObject(ie.ObjSL)
                Dim index As Integer = MemberList.IndexOf(a)
                ' If an entry's object cannot be resolved or is not in MemberList, a warning is
                ' shown and the grid is rebuilt as one blank row per member.
                If a Is Nothing OrElse index < 0 Then
                    AppMsgBox(DialogIoPicture_Res.Res_ImageError, MsgBoxStyle.Exclamation)
                    GoTo Init_NoEx
                End If

                Dim TxtImg As String = Nothing
                If ie.Image Is Nothing = False Then
                    TxtImg = IO.Path.GetFileName(ie.Image)
                End If

                i = DataGridView1.Rows.Add(index, TxtImg, DialogIoPicture_Res.Res_ImageChange, DialogIoPicture_Res.Res_ItemClear)
                ' Loaded rows keep the file name in Tag, while rows edited in this dialog keep the
                ' full path. CheckImageExList passes either one to the callback.
                DataGridView1(ColumnImageFile.Index, i).Tag = TxtImg
                ' Removing the member from the copy leaves only members without a saved entry. A
                ' duplicate entry adds another row, and its second Remove does nothing.
                l.Remove(a)

            Next

            For Each sl As ISaveLoadObject In l
                DataGridView1.Rows.Add(MemberList.IndexOf(sl), "", DialogIoPicture_Res.Res_ImageChange, DialogIoPicture_Res.Res_ItemClear)
            Next

        Else
Init_NoEx:
            Dim i As Integer
            ' Clears any rows added before a failed entry, so the fallback never mixes with
            ' partial saved rows.
            DataGridView1.Rows.Clear()
            For i = 0 To MemberList.Count - 1
                DataGridView1.Rows.Add(i, "", DialogIoPicture_Res.Res_ImageChange, DialogIoPicture_Res.Res_ItemClear)
            Next

        End If

    End Sub

    ''' <summary>
    ''' If the OFF name is empty, at least one grid row must have an image. Then the OFF full path
    ''' and every row Tag that is not empty go through the callback. The ON image box is not checked
    ''' here.
    ''' </summary>
    Private Function CheckImageExList() As Boolean

        If IsNullOrEmpty(TextImageOFF.Text) Then
            Dim f As Boolean = False
            For Each dgvr As DataGridViewRow In DataGridView1.Rows
                Dim v As Object = dgvr.Cells(ColumnImageFile.Index).Value
                If v IsNot Nothing AndAlso IsNullOrEmpty(v.ToString) = False Then
                    f = True
                    Exit For
                End If
            Next
            If f = False Then
                AppMsgBox(DialogIoPicture_Res.Res_ImageSettingError, MsgBoxStyle.Exclamation)
                ButtonImageOFF.Select()
                Return False
            End If
        End If

        ' This is checked even when the OFF path is empty, leaving the callback to decide.
        If CallBackCheckFunc.Invoke(TextImageFullPath(0)) = False Then
            Return False
        End If

        For Each dgvr As DataGridViewRow In DataGridView1.Rows
            Dim cell As DataGridViewCell = dgvr.Cells(ColumnImageFile.Index)

            If cell.Tag IsNot Nothing Then
                Dim Image As String = CStr(cell.Tag)
                If IsNullOrEmpty(Image) = False Then
                    If CallBackCheckFunc.Invoke(Image) = False Then
                        Return False
                    End If
                End If
            End If

        Next


        Return True
    End Function
    ''' <summary>
    ''' Builds one entry per grid row, in the current row order, so moving rows changes the saved
    ''' order. The image comes from the cell Value, which is the file name, not the Tag. The member
    ''' comes from the index stored in column 0.
    ''' </summary>
    Private Sub SaveImageExList()
        Dim ieList As New List(Of IoPictureItem.ImageEx)
        For Each dgvr As DataGridViewRow In DataGridView1.Rows
            Dim ie As New IoPictureItem.ImageEx
            Dim cell As DataGridViewCell = dgvr.Cells(ColumnImageFile.Index)
            If cell.Value Is Nothing = False Then
                ie.Image = cell.Value.ToString
            End If
            ie.ObjSL = MakeMeasMemberSaveLoad(MemberList(CInt(dgvr.Cells(ColumnObject.Index).Value)))
            ieList.Add(ie)
        Next

        Me.ImageExList = ieList
    End Sub

    ''' <summary>
    ''' Index is the value member, so each cell value is an integer position in MemberList, while
    ''' FullName is shown. The DataSource is assigned after the member settings.
    ''' </summary>
    Private Shared Sub CreateComboBoxColumn(MemberList As List(Of ISaveLoadObject), Col As DataGridViewColumn)
        Dim cb As DataGridViewComboBoxColumn = DirectCast(Col, DataGridViewComboBoxColumn)
        Dim dt As New DataTable
        dt.Columns.Add("Index", GetType(Integer))
        dt.Columns.Add("FullName", GetType(String))

        Dim i As Integer = 0
        For Each sl As ISaveLoadObject In MemberList
            dt.Rows.Add(i, sl.FullName)
            i += 1
        Next

        cb.ValueMember = dt.Columns(0).ColumnName
        cb.DisplayMember = dt.Columns(1).ColumnName
        cb.DataSource = dt

    End Sub

    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
        Console.WriteLine(e.RowIndex.ToString & " " & e.ColumnIndex.ToString)
        ' Row index -1 is the header row and is ignored. Choosing a file stores the full path in
        ' Tag and the file name in Value. Clearing resets both.
        If e.RowIndex <> -1 Then
            Dim cell As DataGridViewCell = DataGridView1(ColumnImageFile.Index, e.RowIndex)

            Select Case e.ColumnIndex
                Case ColumnEdit.Index
                    Dim FullPath As String = ClassLayoutManager.OpenPictureFileDialog

                    If IsNullOrEmpty(FullPath) = False Then
                        cell.Tag = FullPath
                        cell.Value = IO.Path.GetFileName(FullPath)
                    End If
                Case ColumnClear.Index

                    If AppMsgBox(DialogIoPicture_Res.Res_TextClear, MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                        cell.Tag = Nothing
                        cell.Value = Nothing
                    End If
            End Select
        End If
    End Sub

    Private Sub ButtonUp_Click(sender As Object, e As EventArgs) Handles ButtonUp.Click
        MoveRow(Me.DataGridView1, True)
    End Sub

    Private Sub ButtonDown_Click(sender As Object, e As EventArgs) Handles ButtonDown.Click
        MoveRow(Me.DataGridView1, False)
    End Sub
    ''' <summary>
    ''' Moves the current row one step by removing it and inserting it again. Example: row 2 moving
    ''' up goes to index 1. A move past the first or last row does nothing. The current cell moves
    ''' to column 0 of the moved row, so repeated clicks keep moving the same row.
    ''' </summary>
    Private Shared Sub MoveRow(dgv As DataGridView, IsUp As Boolean)
        If dgv.CurrentCell Is Nothing = False Then
            Dim src As Integer = dgv.CurrentCell.RowIndex
            Dim dst As Integer = src
            Dim c As Integer = dgv.CurrentCell.ColumnIndex

            If IsUp Then
                dst -= 1
            Else
                dst += 1
            End If

            If dst >= 0 AndAlso dst < dgv.Rows.Count Then
                Dim dgvr As DataGridViewRow = dgv.Rows(src)
                dgv.Rows.Remove(dgvr)

                dgv.Rows.Insert(dst, dgvr)
                dgv.ClearSelection()
                dgvr.Selected = True
                dgv.CurrentCell = dgvr.Cells(0)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills every caption from the localized resources. The grid headers are set by position, so
    ''' columns 0 and 1 must stay the member and image-file columns.
    ''' </summary>
    Private Sub InitResources()
        Me.Cancel_Button.Text = Res_Common.Res_Cancel

        Me.Label2.Text = DialogIoPicture_Res.Res_ColorON
        Me.ButtonColorON.Text = DialogIoPicture_Res.Res_ColorONChange

        Me.Label1.Text = DialogIoPicture_Res.Res_ColorOFF
        Me.ButtonColorOFF.Text = DialogIoPicture_Res.Res_ColorOFFChange

        Me.ButtonImageON.Text = DialogIoPicture_Res.Res_ImageChange
        Me.LabelImageON.Text = DialogIoPicture_Res.Res_ImageON

        Me.ButtonImageOFF.Text = DialogIoPicture_Res.Res_ImageChange
        Me.Label3.Text = DialogIoPicture_Res.Res_ImageOFF

        Me.GroupBox3.Text = DialogIoPicture_Res.Res_Style
        Me.GroupBox4.Text = DialogIoPicture_Res.Res_Setting

        Me.RadioImage.Text = DialogIoPicture_Res.Res_Image
        Me.RadioColor.Text = DialogIoPicture_Res.Res_Color

        Me.Text = DialogIoPicture_Res.Res_Title

        Me.ButtonOffClear.Text = DialogIoPicture_Res.Res_ItemClear
        Me.ButtonOnClear.Text = DialogIoPicture_Res.Res_ItemClear
        Me.CheckEx.Text = DialogIoPicture_Res.Res_ImageONMultiple

        Me.LabelIntroduction1.Text = DialogIoPicture_Res.Res_Introduction1
        Me.LabelIntroduction2.Text = DialogIoPicture_Res.Res_Introduction2

        DataGridView1.Columns(0).HeaderText = DialogIoPicture_Res.Res_DataGridTargetMeasItem
        DataGridView1.Columns(1).HeaderText = DialogIoPicture_Res.Res_DataGridImageFile
        Me.GroupBox1.Text = DialogIoPicture_Res.Res_GroupBox_ChangePriority

        Me.RadioOpeJudge.Text = DialogIoPicture_Res.Res_RadioOpeJudge
        Me.RadioOpeRecognize.Text = DialogIoPicture_Res.Res_RadioOpeRecognize

        Me.LabelOpeJudge.Text = DialogIoPicture_Res.Res_LabelOpeJudge
        Me.LabelOpeRecognize.Text = DialogIoPicture_Res.Res_LabelOpeRecognize
        Me.GroupOpe.Text = DialogIoPicture_Res.Res_GroupOpe
    End Sub

End Class
