' Writes child-device settings on a worker thread, then reports back. Start launches ThreadSend,
' which opens a communication object from ComModule, has the parent form's SendSetting write
' through it, and closes it. It then passes the status and version-up flag to
' ModuleSystem.ExecMainThread, which calls the handler that raises SendCompleted. Frm and
' ComModule must be set by the constructor before Start.
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.DataBase.NogkDataBase
Imports Brilavel.SmartSite.MainObject

Partial Friend Class FormMail
    Inherits System.Windows.Forms.Form
    Partial Private Class ClassSend
        'イベントの定義
        Public Delegate Sub SendCompletedEventHandler(ByVal sender As ClassSend, ByVal fNeedVerup As Boolean, ByVal Status As Integer)

        Public Sub New(ByVal Obj As FormMail, ByVal a_ComModule As ClassComModule)
            '親クラス
            Frm = Obj
            ComModule = a_ComModule

        End Sub

        Public Sub Start()

            'スレッドを生成する
            Dim t As System.Threading.Thread
            t = New System.Threading.Thread(AddressOf ThreadSend)
            'スレッドを開始する。
            t.Start()
        End Sub

        Private Sub ThreadSend()

            Dim comOBJ As Object = ComModule.OpenComm(Nothing)
            Dim fNeedVerUp As Boolean = False
            '子機設定の書き込み完了
            Dim status As Integer = Frm.SendSetting(comOBJ, fNeedVerUp)
            ComModule.CloseComm(comOBJ)
            ' Nothing fills the unused Dummy parameter.
            ModuleSystem.ExecMainThread(AddressOf RaiseEventSendCompleted, Nothing, fNeedVerUp, status, True)
        End Sub

        ''' <summary>
        ''' Dummy is never read; the handler only forwards the flag and status, with this instance
        ''' as sender.
        ''' </summary>
        Private Sub RaiseEventSendCompleted(ByVal Dummy As String, ByVal fNeedVerup As Boolean, ByVal Status As Integer)
            RaiseEvent SendCompleted(Me, fNeedVerup, Status)
        End Sub

    End Class


End Class
