Imports System.Windows.Forms
Imports Brilavel.SmartSite.MainObject
Partial Class FormMonitor2332_2

    '''<summary>
    '''Windows フォーム デザイナーで必要です。
    '''</summary>
    Private components As System.ComponentModel.IContainer

    'ノート: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'FormMonitor2332_2
        '
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "FormMonitor2332_2"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
