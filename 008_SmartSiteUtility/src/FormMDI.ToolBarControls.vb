' Declares a label and a toolbar button as WithEvents fields, so event handlers in any part of
' this partial form class can attach to them with Handles clauses.
Partial Public Class FormMDI
    Inherits System.Windows.Forms.Form
    Implements GENNECTXHelper.IView

#Region "メンバー変数宣言"

#Region "機器接続時表示"
#Region "メニュー"
#End Region
#Region "ラベル"
    Private WithEvents LabelMonitor As System.Windows.Forms.Label
#End Region
#End Region

#End Region

#Region "ステータスバーに機器接続・切断変更通知領域を表示する"
#End Region

#Region "ツールバー用（自動接続用）"
    Private WithEvents BUTTON_AUTO As System.Windows.Forms.ToolBarButton
#End Region

End Class
