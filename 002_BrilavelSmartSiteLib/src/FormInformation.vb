' Keeps at most one modeless, always-on-top information window that lists outline and detail pairs
' in a two-column ListView. The shared Instance field holds all of this state: the first ShowForm
' creates and shows the form, and later ShowForm calls made while it is open append rows to the
' same list instead of opening another window. Closing a modeless form disposes it, and
' Instance_Disposed then clears the field so the next ShowForm builds a fresh window. IsInstance
' and CloseForm read and act on the same field.
Option Strict On

Imports System.Windows.Forms

''' <summary>
''' 情報表示画面
''' </summary>
Public Class FormInformation

    ''' <summary>
    ''' 一覧表示クラス情報
    ''' </summary>
    Public Class ClassInfo
        ''' <summary>
        ''' Outline fills the first column of a row and Detail fills the second column as a subitem.
        ''' </summary>
        Public Outline As String
        Public Detail As String
    End Class

#Region " Property "

    ''' <summary>
    ''' ウィンドウタイトル
    ''' </summary>
    Public Property WindowTitle As String
        Get
            Return Me.Text
        End Get
        Set(value As String)
            Me.Text = value
        End Set
    End Property

    ''' <summary>
    ''' メインパネルのタイトル
    ''' </summary>
    Public Property MainTitle As String
        Get
            Return Me.Label1.Text
        End Get
        Set(value As String)
            Me.Label1.Text = value
        End Set
    End Property

    ''' <summary>
    ''' リストの概要タイトル
    ''' </summary>
    Public Property OutlineTitle As String
        Get
            Return Me.ColumnHeader1.Text
        End Get
        Set(value As String)
            Me.ColumnHeader1.Text = value
        End Set
    End Property

    ''' <summary>
    ''' リストの詳細タイトル
    ''' </summary>
    Public Property DetailTitle As String
        Get
            Return Me.ColumnHeader2.Text
        End Get
        Set(value As String)
            Me.ColumnHeader2.Text = value
        End Set
    End Property


#End Region


    ''' <summary>
    ''' Set only by ShowForm and cleared only by Instance_Disposed; Nothing means no information
    ''' window is open.
    ''' </summary>
    Private Shared Instance As FormInformation

    ''' <summary>
    ''' 1行メッセージの表示
    ''' </summary>
    ''' <param name="InfoList"></param>
    ''' <param name="MainTitle">オプション　メインタイトル</param>
    ''' <remarks></remarks>
    Public Shared Sub ShowForm(InfoList As ClassInfo, Optional ByVal MainTitle As String = Nothing)
        ' Wraps the single entry in a one-item list so both overloads share the same
        ' show-or-append logic.
        ShowForm(New List(Of ClassInfo) From {InfoList}, MainTitle)
    End Sub
    ''' <summary>
    ''' インフォーメーション表示処理
    ''' 既にインフォーメーションが起動していた場合は、リストに追加をする
    ''' </summary>
    ''' <param name="InfoList"></param>
    ''' <param name="MainTitle">オプション　メインタイトル</param>
    ''' <remarks></remarks>
    Public Shared Sub ShowForm(InfoList As List(Of ClassInfo), Optional ByVal MainTitle As String = Nothing)
        If FormInformation.Instance Is Nothing Then
            FormInformation.Instance = New FormInformation(InfoList)
            With FormInformation.Instance
                ' This subscription is what resets Instance when the window goes away, allowing a
                ' later ShowForm to open a new one.
                AddHandler .Disposed, AddressOf Instance_Disposed
                .MainTitle = MainTitle
                ' A manual start position is needed for the fixed Location of (20, 20) to take
                ' effect; TopMost keeps the window above other windows.
                .StartPosition = FormStartPosition.Manual
                .Location = New Point(20, 20)
                .TopMost = True
                ' Show is modeless, so the caller keeps running; DoEvents lets the new window
                ' paint before control returns.
                .Show()
                System.Windows.Forms.Application.DoEvents()
            End With
        Else
            ' MainTitle is ignored on this path; only the rows are appended to the open window.
            FormInformation.Instance.AddInfo(InfoList)
        End If
    End Sub

    Private Shared Sub Instance_Disposed(sender As Object, e As EventArgs)
        ' Unhooks the handler before dropping the reference, so the disposed form keeps no link to
        ' this shared method.
        RemoveHandler FormInformation.Instance.Disposed, AddressOf Instance_Disposed
        FormInformation.Instance = Nothing
    End Sub

    ''' <summary>
    ''' インフォーメーション表示中か
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function IsInstance() As Boolean
        Return (Not Instance Is Nothing)
    End Function

    ''' <summary>
    ''' インフォーメーションを閉じる
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub CloseForm()
        If Not Instance Is Nothing Then
            Instance.Close()
        End If
    End Sub

    Public Sub New(InfoList As List(Of ClassInfo))

        ' DPI scaling is set before InitializeComponent, while fonts are converted to pixel units
        ' only after the designer has created the controls.
        Call ModuleFormTool.AutoScaleModeSetting(Me)
        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()
        Call ModuleFormTool.DefaultFontSetting(Me)

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        InitResources()

        AddInfo(InfoList)

    End Sub

    Private Sub AddInfo(InfoList As List(Of ClassInfo))

        ' A Nothing list adds no rows and skips the column resizing.
        If Not InfoList Is Nothing Then
            For Each info In InfoList
                With ListView1.Items
                    Dim lvl As ListViewItem = .Add(info.Outline)
                    lvl.SubItems.Add(info.Detail)
                End With
            Next
            'リストの幅を自動調整する
            For Each col As ColumnHeader In ListView1.Columns
                ' A width of -2 asks the ListView to size the column automatically; this is
                ' repeated after every append so that longer new rows fit.
                col.Width = -2
            Next
        End If

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The form is shown modeless, so closing it also disposes it and triggers
        ' Instance_Disposed.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

#Region " Language control "

    Private Sub InitResources()

    End Sub

#End Region

End Class
