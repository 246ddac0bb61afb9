' Shows the alarm settings of every measurement member as rows of a grid. The parameterised
' constructor stores the system manager. On Load the form asks that manager for all members, wraps
' each one in a ClassAlarmSettingForBind, and binds the resulting list to the grid. Each row
' object fetches its member's setting once in Create, and its properties read from that setting.
' When no setting is present, the getters fall back to False or an empty string.
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.MainObject
Public Class FormAllAlarmSetting
    ''' <summary>フォーム全体に影響する変数群や参照するためのクラス</summary>
    Private SystemManager As ClassSystemManager

    Private SingleMeasMember As ClassMeasMember

#Region " Members "

#End Region

    ''' <summary>
    '''===============================================================================
    ''' <function>
    '''     <name>New</name>
    '''     <language>VisualBasic.NET Ver.4.0</language>
    '''     <override>Nothing</override>
    ''' </function>
    ''' <overview>
    '''     コンストラクタ
    ''' </overview>
    '''-------------------------------------------------------------------------------
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub
    ''' <summary>
    '''===============================================================================
    ''' <function>
    '''     <name>New</name>
    '''     <language>VisualBasic.NET Ver.4.0</language>
    '''     <override>Nothing</override>
    ''' </function>
    ''' <overview>
    '''     コンストラクタ
    ''' </overview>
    ''' <param name="a_SystemManager">解析対象</param>
    '''-------------------------------------------------------------------------------
    Friend Sub New(a_SystemManager As ClassSystemManager, Optional ByVal a_Member As ClassMeasMember = Nothing)
        ' Scaling mode is applied before InitializeComponent lays out the designer controls, while
        ' the default font helper runs only after those controls exist.
        Call ModuleFormTool.AutoScaleModeSetting(Me)
        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()
        Call ModuleFormTool.DefaultFontSetting(Me)
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Call InitResources()
        ''---------------------------------------------------------------------------
        ''   変数初期化
        ''---------------------------------------------------------------------------
        Me.SystemManager = a_SystemManager
    End Sub

    ''' <summary>
    '''===============================================================================
    ''' <function>
    '''     <name>InitResources</name>
    '''     <language>VisualBasic.NET Ver.4.0</language>
    '''     <override>Nothing</override>
    ''' </function>
    ''' <overview>
    '''     言語切り替え時にリソースを更新するコード
    ''' </overview>
    '''-------------------------------------------------------------------------------
    Private Sub InitResources()

    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        ' キャンセルしたら何もせず閉じて終了。
        Me.Close()
    End Sub

    ''' <summary>
    ''' OK closes with no save step of its own. Any change already made through the grid went into
    ''' each row's Setting by way of the AlarmEnabled setter.
    ''' </summary>
    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Me.Close()
    End Sub


    ''' <summary>
    '''----------------------------------------------------------------------------
    ''' <function>
    '''     <name>FormAllAlarmSetting_Load</name>
    ''' </function>
    ''' <overview>
    '''     全計測メンバーのアラーム設定を一覧に表示する
    ''' </overview>
    '''----------------------------------------------------------------------------
    Private Sub FormAllAlarmSetting_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Builds one row object per member, in the order GetAllMeasMember yields them, and an
        ' empty result gives an empty grid. This relies on SystemManager having been set, which
        ' only the parameterised constructor does.
        Dim bindingList As New List(Of ClassAlarmSettingForBind)
        For Each MeasMember As ClassMeasMember In SystemManager.GetAllMeasMember()
            Dim alarmSetting = New ClassAlarmSettingForBind
            alarmSetting.Create(MeasMember)
            bindingList.Add(alarmSetting)
        Next
        ' The rows come from a plain List, so the grid's row set stays as built here. The grid can
        ' generate columns only from public properties, so the Error functions, being methods,
        ' never become columns.
        DataGridView1.DataSource = bindingList
    End Sub
End Class

''' <summary>
'''===============================================================================
''' <class>
'''     <name>ClassAlarmSettingForBind</name>
'''     <language>VisualBasic.NET Ver.4.0</language>
''' </class>
''' <summary>
'''     計測メンバーのアラーム設定をグリッドに表示するためのクラス
''' </summary>
'''===============================================================================
Class ClassAlarmSettingForBind
    Inherits ClassGridViewData
    ''' <summary>
    '''-------------------------------------------------------------------------------
    '''  <bufferlist>Setting            メンバーの設定
    '''              Member             選択されたMember
    '''  </bufferlist>
    ''' </summary>
    Private Member As ClassMeasMember
    ''' <summary>
    ''' Read once in Create and kept for the row's lifetime, so every property works from this same
    ''' object rather than asking the member again.
    ''' </summary>
    Private Setting As ModuleMeasMember.ClassMeasMemberSetting

    Public Sub New()
    End Sub

    ''' <summary>
    '''===============================================================================
    ''' <function>
    '''     <name>Create</name>
    '''     <language>VisualBasic.NET Ver.4.0</language>
    '''     <override>Nothing</override>
    ''' </function>
    ''' <overview>
    '''     メンバーとその設定を保持する
    ''' </overview>
    ''' <param name="aMember">計測メンバー</param>
    '''-------------------------------------------------------------------------------
    Public Sub Create(aMember As ClassMeasMember)
        Me.Member = aMember
        ' Create must run before the grid reads the row. A row made with only New has Setting as
        ' Nothing and shows an unchecked box and empty text.
        Me.Setting = aMember.GetMemberSetting()
    End Sub

    Public Property AlarmEnabled As Boolean
        Get
            ' Falling back to False keeps a row without a setting displayable instead of raising
            ' an error while the grid paints.
            If Setting Is Nothing Then Return False
            Return Setting.Alarm.Enabled
        End Get
        Set(value As Boolean)
            ' Writes straight into Setting.Alarm with no Nothing check, so editing this cell needs
            ' a row whose Create found a setting.
            Setting.Alarm.Enabled = value
        End Set
    End Property

    Public Function ErrorAlarmEnabled() As String
        Return Nothing
    End Function

    ''' <summary>
    ''' The Hi and Lo unit columns both read the same Setting.Unit, so the two columns always show
    ''' identical text for a row.
    ''' </summary>
    Public ReadOnly Property AlarmHiUnit As String
        Get
            If Setting Is Nothing Then Return String.Empty
            Return Setting.Unit
        End Get
    End Property

    Public ReadOnly Property AlarmLoUnit As String
        Get
            If Setting Is Nothing Then Return String.Empty
            Return Setting.Unit
        End Get
    End Property

    Public Property AlarmHiValue As String
        Get
            If Setting Is Nothing Then Return String.Empty
            ' The raw HiValue is turned into display text by the setting's own ToAlarmString, so
            ' the number format is set there and not in this class.
            Return Setting.ToAlarmString(Setting.Alarm.HiValue)
        End Get
        Set(value As String)
        End Set
    End Property

    Public Function ErrorAlarmHiValue() As String
        Return Nothing
    End Function

    Public Property AlarmLoValue As String
        Get
            If Setting Is Nothing Then Return String.Empty
            ' Formatted in the same way as AlarmHiValue, but from Alarm.LoValue.
            Return Setting.ToAlarmString(Setting.Alarm.LoValue)
        End Get
        Set(value As String)
        End Set
    End Property

    Public Function ErrorAlarmLoValue() As String
        Return Nothing
    End Function
End Class
