' Shows a progress indicator window on its own thread while the calling thread keeps working, then
' closes it on request. The constructor passes the caller's UI culture to a new thread. That
' thread applies the culture, builds the indicator form and runs a message loop for it. Dispose
' runs CloseWindow on the given form's thread. CloseWindow blocks until the indicator's handle
' exists, which is signalled through a shared ManualResetEvent, then asks the indicator's thread
' to close the form, ending its message loop.
Imports Brilavel.SmartSite.Lib
Imports MonitoringLibrary.XViews

Public Class ClassSplash
    Private mProgressIndicator As ProgressIndicatorFrm
    ''' <summary>
    ''' Stays unset until the indicator's window handle exists, because Invoke on the form needs
    ''' that handle; being manual-reset, it stays set once signalled.
    ''' </summary>
    Private mIndicatorReady As New Threading.ManualResetEvent(False)


    Public Sub New()
        Dim _ParamDic As New Dictionary(Of String, Object)
        ' A new thread does not take the caller's UI culture, so it is handed over here to keep
        ' resource text in the same language.
        _ParamDic.Add("culture", Threading.Thread.CurrentThread.CurrentUICulture)
        Dim _Thread As Threading.Thread
        _Thread = New System.Threading.Thread(AddressOf ThreadSplash)
        _Thread.Start(_ParamDic)
    End Sub


    Public Sub Dispose(ByVal _FormMDI As System.Windows.Forms.Form)
        Dim _Method As New Delegate_ArgumentIsNothing(AddressOf CloseWindow)
        _FormMDI.Invoke(_Method)
    End Sub


    ''' <summary>
    ''' Splashウィンドウ作成
    ''' </summary>
    Private Sub ThreadSplash(ByVal _parameter As Object)
        If _parameter IsNot Nothing Then
            Dim _ParamDic As Dictionary(Of String, Object)
            _ParamDic = DirectCast(_parameter, Dictionary(Of String, Object))
            ' 別スレッドに対してカルチャを設定する
            If _ParamDic.ContainsKey("culture") Then
                Dim _Culture As System.Globalization.CultureInfo
                _Culture = DirectCast(_ParamDic("culture"), System.Globalization.CultureInfo)
                If _Culture IsNot Nothing Then
                    If Not Threading.Thread.CurrentThread.CurrentUICulture.Equals(_Culture) Then
                        Threading.Thread.CurrentThread.CurrentUICulture = _Culture
                    End If
                End If
            End If
        End If
        mProgressIndicator = New MonitoringLibrary.XViews.ProgressIndicatorFrm(My.Resources.Res_ClassSplash.Txt_Indicator)
        mProgressIndicator.StartPosition = FormStartPosition.CenterScreen
        AddHandler mProgressIndicator.HandleCreated, AddressOf Indicator_HandleCreated
        ' Blocks this thread in the form's message loop until the form is closed through
        ' CloseWindow.
        Application.Run(mProgressIndicator)
    End Sub


    ''' <summary>
    ''' Splashウィンドウ終了
    ''' </summary>
    Private Sub CloseWindow()
        mIndicatorReady.WaitOne()
        mProgressIndicator.Invoke(New MethodInvoker(AddressOf mProgressIndicator.Close))
        mProgressIndicator = Nothing
    End Sub

    Private Sub Indicator_HandleCreated(ByVal sender As Object, ByVal e As EventArgs)
        mIndicatorReady.Set()
    End Sub
End Class
