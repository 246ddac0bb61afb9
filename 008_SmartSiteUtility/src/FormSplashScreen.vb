' Splash form that shows the application title and version above a progress bar that loops from 0
' to 100 on a timer. CloseWindow only sets a flag, and the next timer tick sees it and closes the
' form on the form's own thread. When the option check returns true, the title label is hidden and
' the background becomes opening.png from the application folder, if that file loads. FormClosing
' stops the timer and disposes whatever background image is set.
Imports Brilavel.SmartSite.Lib

Public Class FormSplashScreen

    ' Splash画面用プログラム
    Dim fClose As Boolean                                                       ' クローズフラグ

    ''' <summary>
    ''' 初期化
    ''' </summary>
    Public Sub New()

        ModuleFormTool.AutoScaleModeSetting(Me)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ModuleFormTool.DefaultFontSetting(Me)
    End Sub

    ''' <summary>
    ''' フォームクローズ時の処理
    ''' </summary>
    Private Sub FormSplashScreen_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Timer1.Enabled = False                                                  ' タイマー無効
        ProgressBar1.Enabled = False                                            ' プログレスバー無効

        ' Releases the bitmap, including one loaded from opening.png, since a Bitmap built from a
        ' file keeps that file open until disposed.
        If Me.BackgroundImage IsNot Nothing Then
            Me.BackgroundImage.Dispose()
        End If
    End Sub


    ''' <summary>
    ''' フォームロード時の処理
    ''' </summary>
    Private Sub FormSplashScreen_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Dim ProgressBar As ProgressBar = ProgressBar1                           ' プログレスバー

        ' プログレスバー設定
        ProgressBar.Style = ProgressBarStyle.Continuous
        ProgressBar.Minimum = 0
        ProgressBar.Maximum = 100
        ProgressBar.Value = 0
        ProgressBar.Enabled = True
        ' Timer1 スタート
        Timer1.Enabled = True

        'Form上の製品名とバージョンを表示する
        lblAppName.Text = My.Application.Info.Title
        lblVersion.Text = "  Version " & SysMain.VersionNumberString

        lblAppName.BackColor = System.Drawing.Color.Transparent
        lblVersion.BackColor = System.Drawing.Color.Transparent
        Label2.BackColor = System.Drawing.Color.Transparent

        Dim target9768 As Boolean = Module9768Option.IsOptionBMS()
        If target9768 Then
            lblAppName.Visible = False
            ' Cleared first so that a missing or unreadable opening.png leaves no background
            ' image; a load failure is swallowed below and the form still opens.
            Me.BackgroundImage = Nothing
            Dim prpFilename As String = ModuleSystem.AppPathYen & "opening.png"
            If System.IO.File.Exists(prpFilename) Then
                Try
                    Me.BackgroundImage = New System.Drawing.Bitmap(prpFilename)
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' クローズ要求
    ''' </summary>
    ''' <remarks>当ポップアップを閉じる</remarks>
    Public Sub CloseWindow()
        ' Touches no controls, so it can be called from another thread; the form closes on the
        ' next timer tick while the timer runs.
        fClose = True
    End Sub

    ''' <summary>
    ''' タイマー発生時の処理
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        With ProgressBar1
            ' Steps of 2 from 0 land exactly on 100 after 50 ticks, and the following tick resets
            ' to 0, so the bar loops without Value passing Maximum.
            If .Value = .Maximum Then                           ' 0%再描画
                .Value = 0
            Else
                .Value += 2                                     ' 2%昇順
            End If
        End With
        'クローズ指示があればクローズする
        If fClose Then
            Me.Close()
        End If
    End Sub

End Class
