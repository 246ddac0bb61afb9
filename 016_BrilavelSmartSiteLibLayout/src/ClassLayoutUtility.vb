' Builds three data folder paths: per-machine, per-user roaming and per-user local. Each is
' suffixed with the application's company and product names. The folder is created on first
' access, so callers such as ClassCurrentLayout can open files in it directly.
Imports System.IO

Public Class ClassLayoutUtility

    Private Shared _locker As Object = New Object()

    Public Shared ReadOnly Property CommonAppDataPath As String
        Get
            Return GetFileSystemPath(Environment.SpecialFolder.CommonApplicationData)
        End Get
    End Property

    Public Shared ReadOnly Property UserAppDataPath As String
        Get
            Return GetFileSystemPath(Environment.SpecialFolder.ApplicationData)
        End Get
    End Property

    Public Shared ReadOnly Property UserLocalAppDataPath As String
        Get
            Return GetFileSystemPath(Environment.SpecialFolder.LocalApplicationData)
        End Get
    End Property

    Private Shared Function GetFileSystemPath(ByVal folder As Environment.SpecialFolder) As String
        Dim ret As String = String.Format("{0}\{1}\{2}",
                                          Environment.GetFolderPath(folder),
                                          Application.CompanyName,
                                          Application.ProductName)

        ' The lock makes the existence check and the creation one step across threads that use
        ' these properties.
        SyncLock _locker
            If Not Directory.Exists(ret) Then
                Directory.CreateDirectory(ret)
            End If
        End SyncLock

        Return ret

    End Function

End Class
