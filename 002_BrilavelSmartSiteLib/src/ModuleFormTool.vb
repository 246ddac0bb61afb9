' Shared Windows Forms helpers for layout, sizing and enabling controls. Font sizes are turned
' from points into pixels with the fixed ratio 96 / 72, so text keeps the same pixel size whatever
' the system DPI is, while AutoScaleModeSetting lets the form layout itself scale by DPI. Forms
' call AutoScaleModeSetting before InitializeComponent and DefaultFontSetting after it, as
' FormInformation's constructor does. The twip conversions read the real screen DPI through GDI.
' ControlEnabled must be called in pairs: a False call fills the backup array that the following
' True call consumes.
Option Strict On

Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Windows.Forms


Public Module ModuleFormTool

#Region " Constants Declarations "

    ''' <summary>
    ''' Reference resolution; fonts are sized as if the display always had 96 pixels per inch.
    ''' </summary>
    Private Const DEFAULT_DPI As Single = 96.0!
    ''' <summary>
    ''' Points per inch, the divisor that turns a point size into inches.
    ''' </summary>
    Private Const DEFAULT_INCH As Single = 72.0!
    Private Const STRING_AJUSTMENT As Boolean = True
    ''' <summary>
    ''' Horizontal gap in pixels that BetweenControlWidth leaves between two controls.
    ''' </summary>
    Private Const BETWEEN_WIDTH As Integer = 5

#End Region

    ''' <summary>
    ''' GDI call that reports a device capability for a device-context handle; the twip conversions
    ''' use it to read pixels per logical inch.
    ''' </summary>
    <DllImport("gdi32.dll", EntryPoint:="GetDeviceCaps", CharSet:=CharSet.Auto)> Private Function GetDeviceCaps(Phdc As IntPtr, cIndex As Integer) As Integer
    End Function

    ''' <summary>
    ''' メニューのチェック制御
    ''' </summary>
    ''' <param name="index">チェックを入れる項目のインデックス</param>
    ''' <param name="Menu">対象メニュー</param>
    ''' <remarks></remarks>
    Public Sub MenuChecked(index As Integer, Menu As Menu)
        ' Every item is visited, so only the one at index ends up checked and all others are
        ' cleared; an index outside the range leaves every item unchecked.
        For i = 0 To Menu.MenuItems.Count - 1
            If i = index Then
                Menu.MenuItems(i).Checked = True
            Else
                Menu.MenuItems(i).Checked = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' フォームをシステム標準に応じて
    ''' 自動拡大するように設定する。
    ''' Automatic Sizingを選んだ時の処理。
    ''' </summary>
    ''' <param name="targetForm">対象フォーム</param>
    ''' <remarks>マスタページ適用の場合に使用する</remarks>
    Public Sub AutoScaleModeSetting(targetForm As Form)
        ' Dpi mode makes the form rescale its layout by the ratio of the current screen DPI to the
        ' DPI it was designed at.
        targetForm.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
    End Sub

    ''' <summary>
    ''' UserControl用 AutoScaleModeないので定義（処理なし）
    ''' </summary>
    ''' <param name="targetUserControl">対象UserControl</param>
    ''' <remarks></remarks>
    Public Sub AutoScaleModeSetting(targetUserControl As UserControl)
    End Sub

    ''' <summary>
    ''' デフォルトフォント設定
    ''' </summary>
    ''' <param name="targetForm">対象フォーム</param>
    ''' <remarks>フォントサイズは96DPI固定（明示的に設定）する</remarks>
    Public Sub DefaultFontSetting(targetForm As Form)
        ' Nested controls are handled depth-first through the Control overload before each direct
        ' child of the form is converted; the form's own Font is not changed.
        For Each targetControl As Control In targetForm.Controls
            DefaultFontSetting(targetControl)
            ' Only fonts not already in pixels are rebuilt, so a repeated call leaves sizes
            ' unchanged; for example, a 9 point font becomes 9 × 96 / 72 = 12 pixels.
            If targetControl.Font.Unit <> GraphicsUnit.Pixel Then
                targetControl.Font = New Font(targetControl.Font.Name, targetControl.Font.SizeInPoints * DEFAULT_DPI / DEFAULT_INCH, targetControl.Font.Style, GraphicsUnit.Pixel)
            End If
        Next targetControl
    End Sub

    ''' <summary>
    ''' デフォルトフォント設定
    ''' </summary>
    ''' <param name="targetControl">対象コントロール</param>
    ''' <remarks>フォントサイズは96DPI固定（明示的に設定）する</remarks>
    Public Sub DefaultFontSetting(targetControl As Control)
        For Each innerControl As Control In targetControl.Controls
            DefaultFontSetting(innerControl)
            ' Unlike the form overload, controls still using the shared Control.DefaultFont object
            ' are skipped here.
            If innerControl.Font.Unit <> GraphicsUnit.Pixel _
                AndAlso (innerControl.Font Is Control.DefaultFont) = False Then
                innerControl.Font = New Font(innerControl.Font.Name, innerControl.Font.SizeInPoints * DEFAULT_DPI / DEFAULT_INCH, innerControl.Font.Style, GraphicsUnit.Pixel)
            End If
        Next innerControl
    End Sub

    ''' <summary>
    ''' フォント新規作成
    ''' </summary>
    ''' <param name="FontName">フォント名</param>
    ''' <param name="FontSizeInPoints">フォントサイズ(ポン)</param>
    ''' <param name="FontStyle">フォントスタイル</param>
    ''' <returns>新しく作成されたフォント</returns>
    ''' <remarks>フォントサイズは96DPI固定（明示的に設定）する</remarks>
    Public Function FontSetting(FontName As String, FontSizeInPoints As Single, FontStyle As FontStyle) As Font
        ' Same point-to-pixel rule: 12 points gives 12 × 96 / 72 = 16 pixels, regardless of the
        ' screen's DPI.
        Return New Font(FontName, FontSizeInPoints * DEFAULT_DPI / DEFAULT_INCH, FontStyle, GraphicsUnit.Pixel)
    End Function

    ''' <summary>
    ''' コントロール幅間隔を一定にする。
    ''' </summary>
    ''' <param name="PreControl">前コントロール</param>
    ''' <param name="HindControl">後コントロール</param>
    ''' <returns>後コントロールの開始座標</returns>
    ''' <remarks></remarks>
    Public Function BetweenControlWidth(PreControl As Control, HindControl As Control) As Point
        ' X is the right edge of PreControl plus 5 pixels, and Y keeps HindControl's own row; a
        ' control at X 10 with width 80 gives X 95.
        Return New Point(PreControl.Location.X + PreControl.Width + BETWEEN_WIDTH, HindControl.Location.Y)
    End Function

    ''' <summary>
    ''' tipsをピクセルに変換
    ''' </summary>
    ''' <param name="frm">対象フォーム</param>
    ''' <param name="Twips">tips</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function TwipsToPixelsY(frm As Form, Twips As Integer) As Integer
        ' With no form given, a temporary Form supplies a device context and is disposed once the
        ' DPI has been read.
        Dim tempForm As Form = Nothing
        If IsNothing(frm) Then
            tempForm = New Form
            frm = tempForm
        End If

        Dim PINCH As Integer = 0
        Using g = frm.CreateGraphics()
            Dim hDC = g.GetHdc()
            ' Index 90 is the GDI LOGPIXELSY capability, the number of vertical pixels per logical
            ' inch.
            PINCH = GetDeviceCaps(hDC, 90)
            ' The HDC is released before the Using block disposes the Graphics object.
            g.ReleaseHdc(hDC)
        End Using
        If tempForm IsNot Nothing Then tempForm.Dispose()
        ' One inch is 1440 twips, so 720 twips at 96 DPI gives 720 × 96 / 1440 = 48 pixels; CInt
        ' rounds to the nearest integer, with ties going to the even one.
        Return CInt(Twips * PINCH / 1440.0!)
    End Function
    ''' <summary>
    ''' tipsをピクセルに変換
    ''' </summary>
    ''' <param name="frm">対象フォーム</param>
    ''' <param name="Twips">tips</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function TwipsToPixelsX(frm As Form, Twips As Integer) As Integer
        Dim tempForm As Form = Nothing
        If IsNothing(frm) Then
            tempForm = New Form
            frm = tempForm
        End If

        Dim PINCH As Integer = 0
        Using g = frm.CreateGraphics()
            Dim hDC = g.GetHdc()
            ' Index 88 is LOGPIXELSX, making this the horizontal counterpart of TwipsToPixelsY.
            PINCH = GetDeviceCaps(hDC, 88)
            g.ReleaseHdc(hDC)
        End Using
        If tempForm IsNot Nothing Then tempForm.Dispose()
        Return CInt(Twips * PINCH / 1440.0!)
    End Function

    ''' <summary>
    ''' コントロールの使用可能を制御する。
    ''' </summary>
    ''' <param name="Frm"></param>
    ''' <param name="b"></param>
    ''' <param name="EnabledBackup"></param>
    ''' <remarks></remarks>
    Public Sub ControlEnabled(ByVal Frm As Form, ByVal b As Boolean, ByRef EnabledBackup() As Boolean)
        'Frmフォーム上のコントロールの実行を一旦、中断する
        Frm.SuspendLayout()
        '全てのコントロールの使用を不可にする
        If b = False Then
            ' The backup is sized to the form's top-level controls only; nested controls are not
            ' recorded individually.
            ReDim EnabledBackup(Frm.Controls.Count - 1)
            For i As Integer = 0 To EnabledBackup.GetUpperBound(0)
                '元に戻すために、真偽値を記録しておく
                EnabledBackup(i) = Frm.Controls(i).Enabled
                Frm.Controls(i).Enabled = False
            Next i
        Else
            '使用不可にしていたコントロールを元に戻す
            For i As Integer = 0 To EnabledBackup.GetUpperBound(0)
                ' Restoring relies on the same controls being in the same order as when the backup
                ' was taken, so the collection must not change between the paired calls.
                Frm.Controls(i).Enabled = EnabledBackup(i)
            Next i
            ' Clearing the backup means each True call needs a fresh False call before it.
            EnabledBackup = Nothing
        End If
        'Frmフォーム上のコントロールの実行を再開する
        Frm.ResumeLayout()
        ' Layout is held off during the loop and then applied once afterwards.
        Frm.PerformLayout()
    End Sub

End Module
