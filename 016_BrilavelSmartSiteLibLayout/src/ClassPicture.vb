' Defines three working layout parts, each following the same pattern. The constructor creates a
' WinForms control, adds it to the parent, calls the base Init with the part type and its allowed
' actions, then adds its own context menu entries. ClassPicture shows one image file and, when
' auto refresh is on, swaps between two files on RefreshTimerFunc calls. ClassIoPicture picks an
' image or a colour by whether any linked measurement object counts as ON, and re-evaluates when
' alarm events arrive. ClassDispObject shows a label, colour patch or button bound to one item of
' a display object, and redraws on every timer call. Each part writes its settings back through
' ToControlSaveEach.
Option Strict On
Option Explicit On
Imports System.Drawing
Imports System.Windows.Forms
Imports System.IO
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.Lib

''' <summary>
''' Layout part showing a picture file, with optional timed alternation between a main image and a
''' second image.
''' </summary>
Public Class ClassPicture
    Inherits ClassFormControl

    '---------------------------------------
    'フィールド
    '---------------------------------------
    Private pictureBox1 As New PictureBox

#Region "* インスタンス生成と、削除"
    '---------------------------------------------------------------
    'インスタンス生成 
    '---------------------------------------------------------------
    Public Sub New(ByVal CreateData As String, ByVal SaveData As ControlSave, ByVal Pos As Point, ByVal a_Parent As Control, ByVal LayoutManager As ClassLayoutManager)
        ' The base must be built first, because LayManager, Context and Init used below come from
        ' it.
        MyBase.New(LayoutManager)

        Dim Pict As String

        With pictureBox1
            .Location = Pos
            .Name = "PictureBox"
            .SizeMode = PictureBoxSizeMode.StretchImage
            If (SaveData Is Nothing) Then
                If Not (.Image Is Nothing) Then
                    .Size = .Image.Size
                End If
            End If
        End With

        ' The box is added to the parent before Init, and Init receives its allowed actions:
        ' delete, move and set image.
        a_Parent.Controls.Add(pictureBox1)
        Init(pictureBox1, _
             EnumLayoutPartsType.PictureBox, _
             CreateData, _
             SaveData, _
             EnumAttribute.DeleteEnabled Or _
             EnumAttribute.MoveEnabled Or _
             EnumAttribute.SetImageEnabled)

        ' A new part takes CreateData as its image path and starts with auto refresh off and no
        ' second image.
        If SaveData Is Nothing Then
            Pict = CreateData
            _imageFilePath = CreateData
            _autoRefresh = False
            _refreshIntervalSec = 0
            _changeimageFilePath = ""
        Else
            ' Pict is read from the box's Text after Init has run, so whatever Text Init leaves on
            ' the box serves as the file name here.
            Pict = pictureBox1.Text
            ' Save data without a PictureItem falls back to that Text as the main path, with
            ' refresh settings at their defaults.
            If SaveData.PictureItem Is Nothing Then
                _imageFilePath = Pict
                _autoRefresh = False
                _refreshIntervalSec = 0
                _changeimageFilePath = ""
            Else
                _imageFilePath = SaveData.PictureItem.ImageFileFullPath
                _autoRefresh = SaveData.PictureItem.AutoRefresh
                _refreshIntervalSec = SaveData.PictureItem.RefreshIntervalSec
                _changeimageFilePath = SaveData.PictureItem.changeImageFileFullPath
            End If
        End If

        ' With auto refresh on, the main file is drawn directly without copying and its path goes
        ' into Tag, which RefreshTimerFunc needs to decide the next swap.
        If _autoRefresh Then
            LayManager.InitSetupImageFile(_imageFilePath)
            changePicture(_imageFilePath, True)
        Else
            LayManager.InitSetupImageFile(Pict)
            DrawImageFile(Pict)
        End If

        Dim MenuChangePicture As New MenuItem(My.Resources.Res_ClassLayout.Res_ChangePicture, _
            New EventHandler(AddressOf ChangePicture_Click))
        ' Inserting at indexes 0 and 1 puts change picture first and update picture second at the
        ' top of the context menu.
        Context.MenuItems.Add(0, MenuChangePicture)

        Dim MenuUpdataPicture As New MenuItem(My.Resources.Res_ClassLayout.Res_UpdatePicture, _
            New EventHandler(AddressOf UpdatePicture_Click))
        Context.MenuItems.Add(1, MenuUpdataPicture)

        ' Font and colour entries are switched off, as they have no effect on a picture.
        DispMenuFont(False)
        DispMenuForeColor(False)
        DispMenuBackColor(False)
        DispMenuColorBar(False)
    End Sub

    ''' <summary>
    ''' The image is disposed before the PictureBox that holds it, so the bitmap's resources are
    ''' released with the part.
    ''' </summary>
    Protected Overrides Sub DisposeFunc()
        If Not pictureBox1.Image Is Nothing Then
            pictureBox1.Image.Dispose()
        End If
        pictureBox1.Dispose()

    End Sub
#End Region

    '------------------------------------
    'メニュー　更新
    '------------------------------------
    Private Sub UpdatePicture_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' When the layout manager accepts this picture, position and size as the background image,
        ' the part removes itself, since the picture now lives in the background.
        If LayManager.ChangeBackGroundImage(pictureBox1.Text, pictureBox1.Location, pictureBox1.Size) = True Then
            Me.Dispose()
        End If
    End Sub


    '------------------------------------------------------------
    'メニュー クリック時　イメージ変更
    '------------------------------------------------------------
    Private Sub ChangePicture_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim Pict As String
        ' An empty result from the file dialog leaves the current picture and path untouched.
        Pict = ClassLayoutManager.OpenPictureFileDialog()

        If Pict = "" Then Exit Sub

        ' The new path is stored first so that saving the layout writes it as the main image.
        _imageFilePath = Pict
        changePicture(Pict)
    End Sub

    ''' <summary>
    ''' Releases the current image, copies the file through the layout manager unless directDraw is
    ''' set, records the path in Tag, then draws it and updates Text.
    ''' </summary>
    Private Sub changePicture(ByVal a_imageFileFullPath As String, Optional ByVal a_directDraw As Boolean = False)
        'イメージの解放
        LayManager.DrawImageFile(pictureBox1, Nothing, New Point, New Size, False)

        'イメージコピー
        If False = a_directDraw Then
            LayManager.CopyImageFile(a_imageFileFullPath)
        End If
        pictureBox1.Tag = a_imageFileFullPath

        DrawImageFile(a_imageFileFullPath, a_directDraw)
    End Sub


    ''' <summary>
    ''' Applies the auto refresh dialog's results, and shows the second image at once when auto
    ''' refresh is turned on. Turning it off only clears the flag, leaving the current image and
    ''' counter as they are.
    ''' </summary>
    Private Sub ConfigAutoRefresh_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim a_dlg As New DialogLayoutPictureSetting(_autoRefresh, _refreshIntervalSec, _changeimageFilePath)
        a_dlg.ShowDialog()
        If a_dlg.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Me._autoRefresh = a_dlg.chkAutoRefresh.Checked
            Me._refreshIntervalSec = a_dlg.IntervalSec
            Me._changeimageFilePath = a_dlg.TextFile.Text

            If _autoRefresh = True Then
                changePicture(_changeimageFilePath, False)
                autoRefreshEnabled = True
            End If
        End If
        ' The dialog is disposed only after its checkbox, interval and text box have been read.
        a_dlg.Dispose()
    End Sub

    ''' <summary>
    ''' Countdown of timer calls until the next swap; -1 means the next call only reloads the
    ''' interval.
    ''' </summary>
    Private refresh_counter As Integer = 0
    Private Property autoRefreshEnabled() As Boolean
        Get
            Return _autoRefresh
        End Get
        Set(ByVal value As Boolean)
            ' Enabling sets -1 so the first timer call starts a fresh countdown instead of
            ' swapping at once.
            If (value = True) Then
                refresh_counter = -1
            Else
                refresh_counter = _refreshIntervalSec
            End If
            _autoRefresh = value

        End Set
    End Property

    ''' <summary>
    ''' Example with an interval of 3 after enabling: the first call sets 3, the next calls give 2
    ''' and 1, and the fourth gives 0, which swaps and reloads 3, so swaps follow every third call.
    ''' With an interval of 0 or 1, every call after the first swaps.
    ''' </summary>
    Public Overrides Sub RefreshTimerFunc()
        If _autoRefresh = True Then
            If refresh_counter < 0 Then
                refresh_counter = _refreshIntervalSec
            Else
                refresh_counter -= 1
                If refresh_counter < 1 Then
                    refresh_counter = _refreshIntervalSec
                    ' Tag holds the path on show: the second image switches back to the main one,
                    ' the main one switches to the second, and an empty or other Tag restores the
                    ' main image.
                    If Not pictureBox1.Tag Is Nothing AndAlso DirectCast(pictureBox1.Tag, String) = _changeimageFilePath Then
                        changePicture(_imageFilePath, True)
                    ElseIf Not pictureBox1.Tag Is Nothing AndAlso DirectCast(pictureBox1.Tag, String) = _imageFilePath Then
                        changePicture(_changeimageFilePath, True)
                    Else
                        changePicture(_imageFilePath, True)
                    End If
                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' Main image path; it is saved and is the one shown when auto refresh starts.
    ''' </summary>
    Private _imageFilePath As String
    ''' <summary>
    ''' Second image path alternated with the main one; an empty string when never set.
    ''' </summary>
    Private _changeimageFilePath As String
    Private _autoRefresh As Boolean
    Private _refreshIntervalSec As Integer

    '---------------------------------------------------------------
    ' 再描画時　ファイル名チェック
    '---------------------------------------------------------------
    Private Sub DrawImageFile(ByVal fileName As String, Optional ByVal a_directDraw As Boolean = False)
        LayManager.DrawImageFile(pictureBox1, fileName, New Point, New Size, a_directDraw)
        If (pictureBox1.Image Is Nothing) Then
            pictureBox1.Text = ""
        Else
            pictureBox1.Text = Path.GetFileName(fileName)
        End If
    End Sub


    ''' <summary>
    ''' A fresh PictureItem is always written, so reloading this layout takes the PictureItem branch
    ''' of the constructor.
    ''' </summary>
    Protected Overrides Sub ToControlSaveEach(ByVal c As ControlSave)
        c.PictureItem = New PictureItem
        Dim item As PictureItem = c.PictureItem
        item.AutoRefresh = _autoRefresh
        item.RefreshIntervalSec = _refreshIntervalSec
        item.ImageFileFullPath = _imageFilePath
        item.changeImageFileFullPath = _changeimageFilePath
    End Sub


End Class

''' <summary>
''' Layout part showing one of two images, an image from an extended list, or one of two colours,
''' depending on whether any linked measurement object is ON.
''' </summary>
Public Class ClassIoPicture
    Inherits ClassFormControl

    '---------------------------------------
    'フィールド
    '---------------------------------------
    Private PictureBox1 As New PictureBox
    Private Tool As New ToolTip
    ''' <summary>
    ''' Holds images, colours mode, border, alarm display flag and extended image list; its contents
    ''' are what gets saved.
    ''' </summary>
    Private Setting As IoPictureItem

    '----------------------------------------------------------------------
    'インスタンス生成 
    '----------------------------------------------------------------------
    Public Sub New(ByVal CreateData As Object, ByVal SaveData As ControlSave, ByVal Pos As Point, ByVal a_Parent As Control, ByVal LayoutManager As ClassLayoutManager)

        MyBase.New(LayoutManager)

        Dim AttributeBase As EnumAttribute
        Dim I As Integer

        ' Each image of a saved setting is registered with the layout manager before drawing; a
        ' saved Images array is expected here.
        If (Not SaveData Is Nothing) AndAlso (Not SaveData.IoPicture Is Nothing) Then
            Setting = SaveData.IoPicture
            For I = 0 To Setting.Images.GetUpperBound(0)
                LayManager.InitSetupImageFile(Setting.Images(I))
            Next

        Else
            Setting = New IoPictureItem
        End If

        With PictureBox1
            If SaveData Is Nothing Then
                ' New parts start at 32 by 32; restored parts take their size from the save data
                ' through Init.
                .Size = New Size(32, 32)
            End If
            .Location = Pos
            .SizeMode = PictureBoxSizeMode.StretchImage
            .BorderStyle = Setting.BorderStyle
        End With

        a_Parent.Controls.Add(PictureBox1)

        AttributeBase = EnumAttribute.MoveEnabled Or _
                    EnumAttribute.DeleteEnabled Or _
                    EnumAttribute.SetImageEnabled

        ' Without images the part is a plain colour block, so auto size is disabled to keep its
        ' set size.
        If Setting.UseImage = False Then
            AttributeBase = AttributeBase Or EnumAttribute.DisableAutoSize
        End If
        Init(PictureBox1, _
             EnumLayoutPartsType.IoPicture, _
             CreateData, _
             SaveData, _
             AttributeBase)

        Dim mnuDispSetting As New MenuItem(My.Resources.Res_ClassLayout.Res_PartsSetting, _
            New EventHandler(AddressOf PartsSetting_Click))
        Context.MenuItems.Add(0, mnuDispSetting)

        DispMenuFont(False)
        DispMenuForeColor(False)
        DispMenuBackColor(False)
        DispMenuColorBar(False)

        'ToolTip表示設定
        SetToolTip_MeasMember()

        'Event Handler
        SetEventHandler()

        ' Draws the initial state only after members, tooltip and alarm hooks are in place.
        ov_UpdateMeasValue()

    End Sub

    '----------------------------------------------------------------------
    ' Dispose
    '----------------------------------------------------------------------
    Protected Overrides Sub DisposeFunc()
        ' Tooltip and box are released and set to Nothing; the alarm handlers are detached so the
        ' alarm manager stops calling into this part.
        Tool.Dispose()
        Tool = Nothing

        If Not PictureBox1.Image Is Nothing Then
            PictureBox1.Image.Dispose()
        End If
        PictureBox1.Dispose()
        PictureBox1 = Nothing

        'イベントの切り離し
        RemoveHandler SysManager.GetAlarmManager.AlarmOccur, AddressOf AlarmStatusChanged
        RemoveHandler SysManager.GetAlarmManager.AlarmRecognized, AddressOf AlarmStatusChanged

    End Sub

    '----------------------------------------------------------------------
    'EventHandler 登録  20090924
    '----------------------------------------------------------------------
    Private Sub SetEventHandler()

        'アラームステータス表示を行っている場合にEventHandler追加
        RemoveHandler SysManager.GetAlarmManager.AlarmOccur, AddressOf AlarmStatusChanged
        ' Removing first keeps repeated calls from adding duplicate handlers; removing a handler
        ' that was never added does nothing.
        RemoveHandler SysManager.GetAlarmManager.AlarmRecognized, AddressOf AlarmStatusChanged
        ' Alarm events only matter when the alarm status, not the raw value, decides ON.
        If Setting.fDispAlarmStatus = True Then
            AddHandler SysManager.GetAlarmManager.AlarmOccur, AddressOf AlarmStatusChanged
            AddHandler SysManager.GetAlarmManager.AlarmRecognized, AddressOf AlarmStatusChanged
        End If

    End Sub

    '----------------------------------------------------------------------
    '異常状態にするメンバが発生！！ 20090924
    ' or 異常が認識された/全てのアラームが認識された
    '----------------------------------------------------------------------
    Private Sub AlarmStatusChanged(ByVal sender As MainObject.ClassAlarmManager, ByVal aList() As MainObject.ClassAlarmData)

        ' One redraw is enough: the loop stops at the first measurement alarm whose member is
        ' linked to this part.
        For Each alarm As ClassAlarmData In aList
            If alarm.AlarmType = ClassAlarmData.AlarmTypeItem.MEAS Then
                If MeasMemberList.IndexOf(CType(alarm.AlarmMember, SysDefine.ISaveLoadObject)) >= 0 Then
                    Call ov_UpdateMeasValue()
                    Exit For
                End If
            End If
        Next

    End Sub

    '----------------------------------------------------------------------
    'Tool Tipsの表示
    '----------------------------------------------------------------------
    Private Sub SetToolTip_MeasMember()

        ' Member full names are joined by line breaks, so members A and B give a two-line tip "A"
        ' and "B".
        If MeasMemberList.Count > 0 Then
            Dim a_Msg As String = MeasMemberList(0).FullName
            For I As Integer = 1 To MeasMemberList.Count - 1
                a_Msg = a_Msg & vbCrLf & MeasMemberList(I).FullName
            Next
            Tool.SetToolTip(PictureBox1, a_Msg)
        Else
            Tool.SetToolTip(PictureBox1, My.Resources.Res_ClassLayout.Res_MemberNothing)
        End If

    End Sub

    '----------------------------------------------------------------------
    ' メニュー設定クリック
    '----------------------------------------------------------------------
    Private Sub PartsSetting_Click(ByVal sender As Object, ByVal e As EventArgs)

        ' The dialog gets a callback that copies chosen image files through the layout manager.
        Dim DlgBox As New DialogIoPicture(SysManager, AddressOf CallBack_CopyImageFile)
        With DlgBox
            .DispAlarmStatus = Setting.fDispAlarmStatus
            ' Colour and image index 0 is used when nothing is ON and index 1 when anything is,
            ' matching mode in ov_UpdateMeasValue.
            .Colors = (New Color() {ForeColor(0), ForeColor(1)})
            .Images = (New String() {Setting.Images(0), Setting.Images(1)})
            .UseImage = Setting.UseImage
            .Style = Setting.BorderStyle
            .ImageExMode = Setting.ImageExMode
            .ImageExList = Setting.ImageExList
            .MemberList = MeasMemberList
            ' Values are copied back only on OK; the extended list is kept unchanged when extended
            ' mode is turned off.
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                Setting.fDispAlarmStatus = .DispAlarmStatus
                ForeColor = .Colors
                Setting.Images = .Images
                Setting.UseImage = .UseImage
                Setting.BorderStyle = .Style
                PictureBox1.BorderStyle = .Style
                Setting.ImageExMode = .ImageExMode
                If Setting.ImageExMode Then
                    Setting.ImageExList = .ImageExList
                End If
            End If

            'イメージ設定されていない場合のオートサイズ設定
            UpdateAttributeAutoSize()

            'SetEventHandlerの実行　20090924
            SetEventHandler() 'Dispboxにアラームステータスを使用するかまたはアラーム解除したか
            ov_UpdateMeasValue() 'Dispboxのイメージを更新する

            .Dispose()
        End With
    End Sub

    '----------------------------------------------------------------------
    ' コントロール クリック 20090924
    '----------------------------------------------------------------------
    Protected Overrides Sub ControlClickFunc()
        ' Clicking acknowledges the alarm only when exactly one linked object exists, it is a
        ' measurement member, and alarm display is on.
        If MeasMemberList.Count = 1 Then
            Dim a_measMember As MainObject.ClassMeasMember = TryCast(MeasMemberList(0), MainObject.ClassMeasMember)
            If a_measMember Is Nothing = False Then
                If True = Setting.fDispAlarmStatus Then
                    '異常認識付き！
                    SysManager.GetAlarmManager.AlarmRecognize(a_measMember)
                End If
            End If
        End If
    End Sub

    '----------------------------------------------------------------------
    ' イメージ設定なしの場合 オートサイズで表示サイズ決定
    '----------------------------------------------------------------------
    Private Sub UpdateAttributeAutoSize()
        ' Auto size is turned off and DisableAutoSize set again, because auto size can be switched
        ' on from elsewhere; with images, the flag is cleared.
        If (Setting.UseImage = False) Then
            SetAutoSize(False, True)
            'あらゆる場所からのオートサイズ指定で　AutoSizeがtrueになってしまうためここでも対応
            SetEnumAttribute(EnumAttribute.DisableAutoSize)
        Else
            ClearEnumAttribute(EnumAttribute.DisableAutoSize)
        End If
    End Sub

    '----------------------------------------------------------------------
    ' メニュー項目  イメージコピー用
    '----------------------------------------------------------------------
    Private Function CallBack_CopyImageFile(ByVal Image As String) As Boolean
        ' An empty image name counts as success with nothing copied.
        If String.IsNullOrEmpty(Image) = True Then
            Return True
        End If

        ' The displayed image is released first so its file can be replaced by the copy.
        LayManager.DrawImageFile(PictureBox1, "", New Point, New Size, False) '元の画像メモリの解放
        Return LayManager.CopyImageFile(Image)
    End Function

    '------------------------------------
    ' メンバ変更時　Toolチップの設定
    '------------------------------------
    Protected Overrides Sub ov_ChangedMeasMember()
        SetToolTip_MeasMember()
    End Sub

    '---------------------------------------------------------------
    ' メンバデータセット時　コントロール更新
    '---------------------------------------------------------------
    Protected Overrides Sub ov_UpdateMeasValue()
        ' A Static local in an instance method is kept per instance, so each part remembers the
        ' last image name it drew.
        Static preImage As String

        ' mode is 0 when no linked object is ON and 1 when at least one is; it indexes Images and
        ' ForeColor.
        Dim mode As Integer = 0
        Dim i As Integer
        For i = 0 To MeasMemberList.Count - 1
            If IsON(MeasMemberList(i)) = True Then
                mode = 1
                Exit For
            End If
        Next

        If Setting.UseImage Then
            'イメージ設定あり
            Dim NextImage As String = Nothing
            ' In extended mode the first list entry whose object is ON supplies the image; when
            ' none is ON, NextImage stays Nothing.
            If ((mode = 1) AndAlso (Setting.ImageExMode = True)) Then
                '拡張モード
                For Each a_Image As IoPictureItem.ImageEx In Setting.ImageExList

                    Dim measObj As MainObject.SysDefine.ISaveLoadObject = _
                            SysManager.GetSaveLoadObject(a_Image.ObjSL)

                    If IsON(measObj) = True Then
                        'On!
                        NextImage = a_Image.Image
                        Exit For
                    End If
                Next

            Else
                ' Names are upper-cased, so a change in letter case alone does not force a redraw.
                NextImage = Setting.Images(mode).ToUpper
            End If

            ' Redraws when the name changed, or when an image is wanted but none is loaded. VB
            ' string comparison treats Nothing and "" as equal.
            If (NextImage <> preImage) OrElse _
              ((NextImage <> "") AndAlso (PictureBox1.Image Is Nothing)) Then
                'イメージ更新 または　再描画　'LayoutConstruction.vbからの起動　とりあえず対応
                Dim size As Size = PictureBox1.Size
                preImage = NextImage

                ' If the file gives no image while auto size is on, auto size is switched off and
                ' the old size restored, so the part does not shrink to nothing.
                LayManager.DrawImageFile(PictureBox1, NextImage, New Point, New Size, False)
                If PictureBox1.Image Is Nothing Then
                    If PictureBox1.AutoSize = True Then
                        SetAutoSize(False, True)
                        PictureBox1.Size = size
                    End If
                End If
            End If
            ' In image mode the box takes the parent's background behind the picture.
            PictureBox1.BackColor = PictureBox1.Parent.BackColor
        Else
            'イメージ設定無し
            LayManager.DrawImageFile(PictureBox1, "", New Point, New Size, False) '元の画像メモリの解放
            ' Without images the ON state is shown by colour: mode 1 uses ForeColor(1), otherwise
            ' ForeColor(0).
            PictureBox1.BackColor = ForeColor(mode)
        End If

    End Sub

    ''' <summary>
    ''' Decides ON per object type. With alarm display the alarm manager's Occur bit decides,
    ''' otherwise the object's own state. Any other type, or Nothing, is OFF.
    ''' </summary>
    Private Function IsON(ByVal o As MainObject.SysDefine.ISaveLoadObject) As Boolean
        If TypeOf o Is MainObject.ClassMeasMember Then
            '対象がメンバー
            Dim m As MainObject.ClassMeasMember = CType(o, MainObject.ClassMeasMember)

            If (Setting.fDispAlarmStatus = True) Then
                Return CBool(SysManager.GetAlarmManager.GetAlarmStatus(m) And ClassAlarmManager.EnumAlarmStatus.Occur)

            Else
                ' A logic member is ON only at exactly 1, so 2 or 0.5 counts as OFF.
                If m.IsLogic = True Then
                    'ロジックメンバーはデータがONであること(1)
                    Return (m.MeasValue = 1)
                Else
                    ' A non-logic member is ON while it is in alarm.
                    Return m.IsAlarm
                End If
            End If

        ElseIf TypeOf o Is MainObject.ClassMeasModule Then
            '対象がモジュール
            Dim m As MainObject.ClassMeasModule = CType(o, MainObject.ClassMeasModule)

            If (Setting.fDispAlarmStatus = True) Then
                Return CBool(SysManager.GetAlarmManager.GetErrorStatus(m) And ClassAlarmManager.EnumAlarmStatus.Occur)
            Else
                'モジュールが存在しない場合をアラーム
                Return (m.IsExist = False)
            End If

        ElseIf TypeOf o Is MainObject.ClassComModule Then
            '通信モジュール用 20100201追加
            Dim m As MainObject.ClassComModule = CType(o, MainObject.ClassComModule)

            If (Setting.fDispAlarmStatus = True) Then
                Return CBool(SysManager.GetAlarmManager.GetErrorStatus(m) And ClassAlarmManager.EnumAlarmStatus.Occur)
            Else
                'モジュールが存在しない場合をアラーム
                Return m.IsInCommError
            End If

        Else
            'その他では今のところなし
            Return False
        End If

    End Function


    'セッティングが変更された場合
    Protected Overrides Sub ov_UpdateSetting(ByVal sender As MainObject.ClassMeasMember)
        SetToolTip_MeasMember()
    End Sub



#Region "DB アクセス関連"

    '------------------------------------
    'セーブデータの作成
    '------------------------------------
    Protected Overrides Sub ToControlSaveEach(ByVal c As ControlSave)
        ' The save data gets the setting's ClonePublicObject result rather than the Setting object
        ' itself.
        c.IoPicture = Setting.ClonePublicObject
    End Sub


#End Region


    Public Overrides Sub MaskLayoutItem(ByVal data As ControlSave)
        MyBase.MaskLayoutItem(data)
        ' Masking keeps the base behaviour and sets a black background.
        data.BackgroundColor = Color.Black.ToArgb
    End Sub


    ''' <summary>
    ''' 動作方法の設定（DI表示・アラーム表示）を変更する
    ''' </summary>
    Public Sub SetOperationMode(ByVal fDispAlarmStatus As Boolean)

        ' The display rule changes and the alarm event hooks are set again to match it.
        Setting.fDispAlarmStatus = fDispAlarmStatus
        SetEventHandler()
        ' The redraw is needed because IsON depends on the flag just changed.
        ov_UpdateMeasValue()
    End Sub
End Class

Public Class ClassTrendGraph

End Class

''' <summary>
''' Layout part showing one item of a display object looked up by ID, as text label, colour patch or
''' button.
''' </summary>
Public Class ClassDispObject
    Inherits ClassFormControl


#Region "フィールド"
    '------------------------------------
    '　フィールド
    '------------------------------------
    Private Const PARTS_TEXT As Integer = 0
    Private Const PARTS_COLOR As Integer = 1
    Private Const PARTS_BUTTON As Integer = 2

    Private Parts As Control
    Private PartsButton As Button
    Private PartsLabel As Label

    Private MenuChange As MenuItem

    Private Setting As DispObjectItem
    Private Tool As New ToolTip

#End Region

    '------------------------------------------------------------------
    'インスタンス生成
    '------------------------------------------------------------------
    Public Sub New(ByVal CreateData As DispObjectItem, ByVal SaveData As ControlSave, ByVal Pos As Point, ByVal a_Parent As Control, ByVal LayoutManager As ClassLayoutManager)
        MyBase.New(LayoutManager)

        ' CreateData wins for a new part; otherwise the saved DispObject is used, so one of them
        ' must be set.
        If (CreateData Is Nothing = False) Then
            Setting = CreateData
        Else
            Setting = SaveData.DispObject
        End If

        Dim AttributeBase As EnumAttribute = EnumAttribute.NA

        ' Only type 2 builds a Button; types 0 and 1 build a Label, and the colour label disables
        ' auto size.
        If (Setting.ControlType = PARTS_BUTTON) Then
            PartsButton = New Button
            Parts = PartsButton
            PartsButton.TextAlign = ContentAlignment.MiddleCenter
        Else
            PartsLabel = New Label
            Parts = PartsLabel
            PartsLabel.TextAlign = ContentAlignment.MiddleCenter
            If (Setting.ControlType = PARTS_COLOR) Then
                AttributeBase = EnumAttribute.DisableAutoSize
            End If
        End If

        With Parts
            .Size = New Size(32, 32)
            .Location = Pos

            ' Double click opens the settings, though Control_DoubleClick passes it on only for
            ' labels.
            AddHandler .DoubleClick, New EventHandler(AddressOf Control_DoubleClick)
        End With

        a_Parent.Controls.Add(Parts)
        ' Click events are enabled on top of the type's attributes, which ControlClickFunc relies
        ' on for buttons.
        Init(Parts, _
             EnumLayoutPartsType.DispObject, _
             CreateData, _
             SaveData, _
             AttributeBase Or EnumAttribute.EnableClickEvent)

        MenuChange = New MenuItem(My.Resources.Res_ClassLayout.Res_DispSetting, New EventHandler(AddressOf Change_Click))
        Context.MenuItems.Add(0, MenuChange)

        ' A colour patch shows no text, so text, font and colour menus are switched off.
        If (Setting.ControlType = PARTS_COLOR) Then
            DispMenuAutoSize(False)
            DispMenuTextAlign(False)
            DispMenuFont(False)
            DispMenuForeColor(False)
            DispMenuBackColor(False)
            DispMenuColorBar(False)
        End If

        SetControl()
    End Sub

    Protected Overrides Sub DisposeFunc()
        If (PartsButton Is Nothing = False) Then
            PartsButton.Dispose()
            PartsButton = Nothing
        End If
        If (PartsLabel Is Nothing = False) Then
            PartsLabel.Dispose()
            PartsLabel = Nothing
        End If
        Tool.Dispose()
        Tool = Nothing

        Setting = Nothing
        Parts = Nothing
    End Sub

    '------------------------------------
    'セーブデータの作成
    '------------------------------------
    Protected Overrides Sub ToControlSaveEach(ByVal c As ControlSave)
        ' The Setting object itself goes into the save data.
        c.DispObject = Setting
    End Sub

    '------------------------------------------------------------
    'メニュー　変更
    '------------------------------------------------------------
    Private Sub Change_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Settings can change only while the part is movable and the application is in manage
        ' mode.
        If (MoveEnabled = True) Then
            If ModuleAppSetting.IsManageMode = True Then
                Dim Nm As String = LayoutControl.Text

                Dim DlgBox As New DialogLayoutDispObject(SysManager, Setting)
                If DlgBox.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' The dialog's setting replaces the current one, and tooltip, border and
                    ' display are rebuilt from it.
                    Setting = DlgBox.GetSetting()
                    SetControl()
                End If
                DlgBox.Dispose()
            End If
        End If
    End Sub

    '------------------------------------
    '　状態の設定
    '------------------------------------
    Private Sub SetControl()
        Dim obj As MainObject.IDispObject = SysManager.GetDispObject(Setting.ObjectID)
        If Not obj Is Nothing Then
            ' Tooltip reads "object name - item name" for the set item, or a no-object message
            ' when the ID is not found.
            Tool.SetToolTip(Parts, (obj.ObjectName & " - " & obj.ItemName(Setting.ItemIndex)))
        Else
            Tool.SetToolTip(Parts, My.Resources.Res_ClassLayout.Res_NoSetObj)
        End If

        If Not (PartsLabel Is Nothing) Then
            PartsLabel.BorderStyle = Setting.BorderStyle
        End If

        DispItem()
    End Sub

    '------------------------------------
    '　アイテムの表示
    '------------------------------------
    Private Sub DispItem()

        Dim obj As MainObject.IDispObject = SysManager.GetDispObject(Setting.ObjectID)

        ' An unknown object shows "? Obj" in default colours; a button keeps system control
        ' colour, a label blends with its parent.
        If obj Is Nothing Then
            Parts.Text = "? Obj"
            Parts.ForeColor = SystemColors.ControlText
            If (PartsButton Is Nothing) = False Then
                Parts.BackColor = SystemColors.Control
            Else
                Parts.BackColor = Parts.Parent.BackColor
            End If
            Exit Sub
        End If

        ' Fore and back colour are both set to the item colour, so the patch is solid.
        If (Setting.ControlType = PARTS_COLOR) Then
            Parts.ForeColor = obj.ItemColor(Setting.ItemIndex)
            Parts.BackColor = obj.ItemColor(Setting.ItemIndex)

        ElseIf (Setting.ControlType = PARTS_BUTTON) Then
            'PartsButtonのみ可能性のある処理
            If ModuleString.IsNullOrEmpty(Setting.Text) = False Then
                Parts.Text = Setting.Text
            Else
                Parts.Text = obj.ItemName(Setting.ItemIndex)
            End If

        Else
            ' A text label shows the item's current text.
            Parts.Text = obj.ItemText(Setting.ItemIndex)

        End If
    End Sub


    '-----------------------------------------------------------------------------------
    'レイアウトマスク用
    '-----------------------------------------------------------------------------------
    Public Overrides Sub MaskLayoutItem(ByVal data As ControlSave)
        ' Type 1 is the colour patch: its font and background colours are masked to black. Other
        ' types lose their link name and, with auto size, their size is reset to zero.
        If (Setting.ControlType = 1) Then
            'スイッチ
            data.FontColor = Color.Black.ToArgb()
            data.BackgroundColor = Color.Black.ToArgb()

        Else
            'PictureBox、Label、Buttom
            data.LinkName = ""
            If data.AutoSize = True Then
                data.Size.Width = 0
                data.Size.Height = 0
            End If
        End If

    End Sub

    '------------------------------------------------------------
    '表示更新
    '------------------------------------------------------------
    Public Overrides Sub RefreshTimerFunc()
        ' Every timer call reads the object again, so labels and colours follow the item's current
        ' value.
        DispItem()

    End Sub

    '------------------------------------------------------------
    '内部メソッドを実行
    '------------------------------------------------------------
    Protected Overrides Sub ControlClickFunc()
        ' Only a button runs the item's method, and nothing happens when the object ID is not
        ' found.
        If PartsButton Is Nothing Then Exit Sub

        Dim obj As MainObject.IDispObject = SysManager.GetDispObject(Setting.ObjectID)
        If obj Is Nothing Then Exit Sub
        obj.ItemMethod(Setting.ItemIndex)
    End Sub

    '------------------------------------------------------------
    ' ダブル左クリック：設定
    '------------------------------------------------------------
    Private Sub Control_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
        ' Only labels open settings on double click; buttons use clicks to run the item method.
        If (PartsLabel Is Nothing = False) Then
            Change_Click(sender, e)
        End If
    End Sub
End Class
