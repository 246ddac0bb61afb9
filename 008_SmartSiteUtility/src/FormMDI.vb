' Holds the state of the main multi-document form: the menu items it binds through WithEvents,
' references to its monitor, module list, alarm, wave and debug forms, its two controllers, the
' inter-process dispatcher members, full-screen restore values and application-wide flags. The
' class also implements IView and raises ModuleListChanged. Option Strict Off lets the rest of the
' class use late binding and implicit narrowing conversions, so type mismatches there surface only
' at run time, not at compile time.
Option Strict Off
Option Explicit On

Imports System.Threading

Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.MainObject.ModuleMeasMember
Imports Brilavel.SmartSite.LibLayout
Imports Brilavel.SmartSite.Lib.Communication
Imports Brilavel.SmartSite.Lib.ModuleBase
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.Lib.Define
Imports Brilavel.SmartSite.Lib.ErrorHandle
Imports Brilavel.SmartSite.Lib.AlarmSystem
Imports Brilavel.SmartSite.Lib.CommunicationModule
Imports Brilavel.SmartSite.Lib.ModuleSystem
Imports Brilavel.SmartSite.Lib.FileSystem
Imports Brilavel.SmartSite.Lib.Methods
Imports Brilavel.SmartSite.Lib.DataBase


Imports MonitoringLibrary.XAccess
Imports MonitoringLibrary.XController
Imports System.Xml.Serialization
Imports System.ComponentModel
Imports System.Data.Common
Imports Brilavel.SmartSite.Lib.Lang
Imports GENNECTXHelper
Imports BRILAVEL.GENNECT.One.Common.IpcCommunication
Imports BRILAVEL.GENNECT.One.Common.IpcCommunication.Guids
Imports BRILAVEL.GENNECT.One.Common.IpcCommunication.Dispatchers
Imports GENNECTXHelper.Xcontracts
Imports BRILAVEL.GENNECT.One.Common.CommonLogic
Imports BRILAVEL.GENNECT.CommunicationLib
Imports BRILAVEL.GENNECT.One.Common
Imports System.IO.File
Imports SmartSiteUtility.Utility
Imports Brilavel.SmartSite.Lib.Methods.ModuleClass
Imports GENNECTXHelper.XContacts

Partial Public Class FormMDI
    Inherits System.Windows.Forms.Form
    Implements GENNECTXHelper.IView

    ' FormMDIは単一インスタンス
    Public Event ModuleListChanged As ModuleListChangedEventHandler 'フォームを閉じる直前
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Declaring the menu items WithEvents lets event handlers attach through Handles clauses, and
    ''' assigning a new instance to one of these fields moves those handlers onto the new item
    ''' automatically.
    ''' </summary>
    Friend WithEvents MenuRecOptBar As System.Windows.Forms.MenuItem
    Friend WithEvents MenuRecOpt9688 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuRecOptMail As System.Windows.Forms.MenuItem
    Friend WithEvents MenuRecMultiRecord As System.Windows.Forms.MenuItem
    Friend WithEvents MenuRecMultiRecordBar As System.Windows.Forms.MenuItem
    Friend WithEvents MenuRecOptCsv As System.Windows.Forms.MenuItem
    Friend WithEvents MenuTokuBravirex As System.Windows.Forms.MenuItem
    Friend WithEvents MenuTestCondition As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuCustomer As System.Windows.Forms.MenuItem
    Friend WithEvents MenuManagerPost As System.Windows.Forms.MenuItem
    Friend WithEvents MenuDataSave As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuToolLogout As System.Windows.Forms.MenuItem
    Friend WithEvents MenuToolBar1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuToolBar2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuToolDispLog As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuListBackUp As System.Windows.Forms.MenuItem
    Friend WithEvents MenuListRestore As System.Windows.Forms.MenuItem
    Friend WithEvents MenuDemandHelpOpen As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' The tray icon and its context strip are also WithEvents fields, so their open, close and
    ''' finish items can be handled by Handles clauses in the same way as the main menu.
    ''' </summary>
    Friend WithEvents NotifySSUIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents IconContextStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuFinish As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuAllAlarmSetting As System.Windows.Forms.MenuItem


#Region "フォームメンバー定義"
    'サービスサーバークラス
    Private SystemManager As ClassSystemManager 'システム定義クラス
    Private LayoutManager As ClassLayoutManager
    Private fMonitorList As FormMonitorList     'モニター表示フォーム
    Private FormMainView As FormModuleList          '各モジュールアクセス用のフォーム
    Private frmAlarmList As FormAlarmList      'アラームリストフォーム
    Private DebugWindow As FormDebugMsg       'デバック用のフォーム
    Private frmWaveList As FormWaveList       'リアルタイム波形表示フォーム
    Private mMainController As MainViewController
    Private mController As RealTimeLoggingMainController

    '各メニューの表示・非表示用
    Private Const ITEM_VISIBLE_FALSE As Integer = 0
    Private Const ITEM_VISIBLE_TRUE As Integer = 1

    'リスト切替用
    Private Before_AllMeasmember() As ClassMeasMemberSetting
    Private BeforeCombineTable As SSUCombine
#End Region

#Region "GennectX制御用メンバー(フォームメンバー)"
    '▼2017/12/11 イベントビューア対応

    ''' <summary>
    ''' IPCメッセージ送信用
    ''' </summary>
    ''' <remarks></remarks>
    Private mDispatcherId As IpcGuidDispatcher
    ''' <summary>
    ''' IPCディスパッチャ
    ''' </summary>
    ''' <remarks></remarks>
    Private mDispatcher As Dispatcher
    ''' <summary>
    ''' アラーム時のモニタ値をロギングデータにしてIPCで通知(IPC起動時のみ)
    ''' </summary>
    ''' <remarks></remarks>
    Private mMonitorBuffer As ClassFuncMonitorBuffer

    ''' <summary>
    ''' フォーム終了処理中(終了時にGennect*コンポーネントをnothing)
    ''' </summary>
    ''' <remarks></remarks>
    Private fFormClosingByLogout As Boolean

    '▲追記終わり

#End Region

    ''' <summary>
    ''' Every one of these fields starts as Nothing or False.
    ''' </summary>
    Private NewListName As String
    Private Source As String
    Private Target As String
    ''' <summary>
    ''' Func and CompletedCallBack are delegate fields; invoking either one while it is still
    ''' Nothing throws a NullReferenceException, so a Nothing check is needed before calling.
    ''' </summary>
    Private Func As Delegate_ArgumentIsNothing
    Private CompletedCallBack As DelegateCompletedCallBack
    Private m_AllControlDisable As Boolean

#Region "システムメニュー申請"

    ' 追加
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem

#End Region

#Region " FullScreen "
    ''' <summary>
    ''' Size and Point are structures, so these fields keep copies of the values taken at the moment
    ''' of assignment rather than live links to the form's properties. Later changes to the form do
    ''' not alter what they hold.
    ''' </summary>
    Private _IsFullScreen As Boolean
    Private prevFormState As FormWindowState
    Private prevFormSize As System.Drawing.Size
    Private prevFormLocation As System.Drawing.Point

#End Region

#Region "NotifyIconManagement"

    '====向き合わせ用メンバー==========================================================
    Dim isListVisible As Boolean
    '==============================================================================
#End Region

    ''' <summary>
    ''' The delegate array is Nothing until it is sized, and each element stays Nothing until a
    ''' delegate is stored in it.
    ''' </summary>
    Private ButtonFunc() As Delegate_ArgumentIsNothing

#Region "アプリケーション設定"

    'アプリケーション終了用フラグ
    Private fAppClosing As Boolean

    ''' <summary>
    ''' The Boolean array is Nothing until it is sized. Elements that have not been set default to
    ''' False.
    ''' </summary>
    Private MenuVisible() As Boolean   'メニューアイテムごとの表示・非表示

    Private fEdit As Boolean '対象リスト内容編集状態

#End Region

    ''' <summary>
    ''' The list field is Nothing until a List instance is constructed and assigned to it.
    ''' </summary>
    Private SendList As List(Of BRILAVEL.SmartSite.MainObject.ClassComModule)
    ''' <summary>
    ''' Unlike the other menu fields, this one is not declared WithEvents, so Handles clauses cannot
    ''' bind to it and its Click event would need AddHandler instead.
    ''' </summary>
    Private MenuEvtFile As System.Windows.Forms.MenuItem
End Class
