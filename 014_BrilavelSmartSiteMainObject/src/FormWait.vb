' Shows a centered wait dialog with a label whose width sets the form's size and a progress bar
' that Timer1 steps through again and again. In Blocks style, TimerEnd closes the form once Waitms
' milliseconds have passed. Load reads Waitms and ProgressStyle only once, so callers must set
' them before showing the form.
Option Strict On
Option Explicit On

Imports Brilavel.SmartSite.Lib

Public Class FormWait
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' HAJI is the side margin and NAKA the minimum content width, both converted from twips to
    ''' pixels for this form.
    ''' </summary>
    Dim HAJI As Integer = TwipsToPixelsX(Me, 360)
    Dim NAKA As Integer = TwipsToPixelsX(Me, 4770)
	Public Waitms As Integer '待ち時間 ms
    Dim sProgressStyle As System.Windows.Forms.ProgressBarStyle = ProgressBarStyle.Blocks


    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        Call AutoScaleModeSetting(Me)
        InitializeComponent()
        Call DefaultFontSetting(Me)

    End Sub
    Public Property ProgressStyle() As ProgressBarStyle
        Set(ByVal value As ProgressBarStyle)
            sProgressStyle = value
        End Set
        Get
            Return sProgressStyle
        End Get

    End Property

    Public Property Message() As String
        Set(ByVal value As String)
            Label1.Text = value
            ' Setting Message lays the form out again right away, so the width follows the new
            ' text.
            InitPosition()
        End Set
        Get
            Return Label1.Text
        End Get

    End Property
    Private Sub FormWait_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        With Label1
            .Text = Message
            .Refresh()
            InitPosition()
        End With

        Dim area As Rectangle
        area = Screen.GetWorkingArea(Me)
		Me.Left = area.Left + (area.Width - Me.Width) \ 2
		Me.Top = area.Top + (area.Height - Me.Height) \ 2

        ProgressBar1.Style = sProgressStyle
        ProgressBar1.Value = 1
        ' Each tick is one step of the bar, so one pass of the bar takes about Waitms. For
        ' example, Waitms 3000 with Maximum 100 gives 30 ms per step.
        Timer1.Interval = Waitms \ ProgressBar1.Maximum

        Timer1.Enabled = True
        ' In any other style only Timer1 runs, and the form stays open until it is closed
        ' elsewhere.
        If sProgressStyle = Windows.Forms.ProgressBarStyle.Blocks Then
            TimerEnd.Interval = Waitms 'Me.Close()をかけたまま
            TimerEnd.Enabled = True
        End If
	End Sub

    Private Sub TimerEnd_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TimerEnd.Tick
        TimerEnd.Enabled = False
        Timer1.Enabled = False
        Me.Close()

    End Sub

    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        With ProgressBar1
            If .Value < .Maximum Then
                .Value += 1
            Else
                ' The bar wraps back to 1, not 0, so it never shows as empty.
                .Value = 1
            End If
            .Refresh()
        End With
    End Sub


    Private Sub InitPosition()
        Dim w As Integer
        Dim py As Integer
        With Label1
            ' If the label is narrower than NAKA, the form keeps its minimum width and the label
            ' is centered. Otherwise the label sets the width and sits at the HAJI margin.
            If .Width < NAKA Then
                Me.Width = HAJI * 2 + NAKA
                .Left = (Me.Width - .Width) \ 2
                ProgressBar1.Width = NAKA
            Else
                Me.Width = HAJI * 2 + .Width
                .Left = HAJI
                ProgressBar1.Width = .Width
            End If
        End With

        w = 8

        py = w + Label1.Top + Label1.Height
        ProgressBar1.Top = py

        py += w + ProgressBar1.Height
        ' The old height minus the client height is the size of the border and title bar. Adding
        ' py makes the client area end 8 pixels below the bar.
        Me.Height = Me.Height - Me.ClientRectangle.Height + py

        Me.Refresh()

    End Sub

End Class
