' Abstract base for a server-level module that stores its module type and server ID and exposes
' them through the shared module interface. Saving, loading, the settings form and disposal are
' left to subclasses. Remove runs the subclass Dispose before raising Removed, so listeners are
' notified only after cleanup.
Option Strict On
Option Explicit On

Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.Lib.ModuleSystem

Public MustInherit Class ClassComServer
    Implements SysDefine.IModule


    '
    '   メンバ変数
    '

    Public Event Removed(ByVal sender As Object)


    Private m_ServerID As Integer
    Private m_ModuleType As Integer

    '
    '   コンストラクタ
    '
    Public Sub New( _
       ByVal arg_ModuleType As Integer _
       , ByVal arg_ServerID As Integer _
       )
        m_ModuleType = arg_ModuleType
        m_ServerID = arg_ServerID
    End Sub

    Public MustOverride Function ShowSettingForm() As DialogResult Implements SysDefine.IModule.ShowSettingForm

    Public Sub Remove()
        Dispose()
        RaiseEvent Removed(Me)
    End Sub

    Public MustOverride Function SaveFile() As Boolean Implements SysDefine.IModule.SaveFile
    Public MustOverride Sub Load(ByVal fNewCreate As Boolean)
    Public MustOverride ReadOnly Property ModuleComment() As String Implements SysDefine.IModule.ModuleComment

    Public ReadOnly Property FullName() As String Implements SysDefine.IModule.FullName
        Get
            ' The display text is built by SysDefine.MakeViewText from this object rather than
            ' formatted here.
            Return SysDefine.MakeViewText(Me)
        End Get
    End Property
    Protected MustOverride Sub Dispose()

    Public ReadOnly Property ID() As Integer Implements SysDefine.IModule.ID
        Get
            Return m_ServerID
        End Get
    End Property
    Public ReadOnly Property ModuleType() As Integer Implements SysDefine.IModule.ModuleType
        Get
            Return m_ModuleType
        End Get
    End Property

    ''' <summary>
    ''' ID and ServerID read the same field, so setting ServerID also changes the value reported
    ''' through the module interface.
    ''' </summary>
    Public Property ServerID() As Integer
        Get
            Return m_ServerID
        End Get
        Set(ByVal value As Integer)
            m_ServerID = value
        End Set
    End Property
End Class
