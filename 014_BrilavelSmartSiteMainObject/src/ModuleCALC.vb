' Holds the saveable settings of a calculation module: a comment plus a fixed array of per-channel
' entries, each with an expression, a mode and a list of member settings. The constructor fills
' every channel slot, so no entry is Nothing after construction. Clone makes an independent deep
' copy by serializing to memory and reading it back. StructSaveCALC bundles these settings with a
' module identity and the member settings for saving.
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO

Imports Brilavel.SmartSite.Lib

Public Module ModuleCALC

    Public Const CH_COUNT_CALC As Integer = 8

    ''' <summary>
    ''' 計算データ保存の定義（インスタンス）
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Class ClassSettingCALC
        Public Const MODE_CALC As Integer = 0
        Public Const MODE_DEW_POINT As Integer = 1
        Public Const MODE_ADD As Integer = 2

        Public Comment As String
        ''' <summary>
        ''' The upper bound is CH_COUNT_CALC - 1, so with 8 channels the valid indices are 0 to 7.
        ''' </summary>
        Public CH(CH_COUNT_CALC - 1) As ClassCHSetting   'Calcチャンネル
        <Serializable()> _
        Public Class ClassCHSetting
            Public CHSettingCALCModule As List(Of MeasMemberSaveLoad)
            Public CalcExpression As String '<---うまく設定ができない時は半角で入力してください。
            Public Mode As Integer
            Public UseAdvancedCalc As Boolean
        End Class

        ''' <summary>
        ''' 設定クラス定義
        ''' </summary>
        Public Sub New()
            ' Each channel gets its own empty list, so code adding members to one channel never
            ' touches another.
            For Idx As Integer = 0 To CH.GetUpperBound(0)
                CH(Idx) = New ClassCHSetting
                CH(Idx).CHSettingCALCModule = New List(Of MeasMemberSaveLoad)
                CH(Idx).UseAdvancedCalc = False
            Next
            ' The comment starts as the default module name for the calculation kind.
            Comment = GetDefaultModuleName(KIND_CALCULATION)
        End Sub

        Public Function Clone() As ClassSettingCALC
            Dim Stream As MemoryStream = New MemoryStream()
            Dim Formatter As BinaryFormatter = New BinaryFormatter()
            Formatter.Serialize(Stream, Me)
            ' The stream must be rewound before Deserialize, or it would read from the end and
            ' fail.
            Stream.Position = 0
            Clone = CType(Formatter.Deserialize(Stream), ClassSettingCALC)
        End Function

    End Class

    ''' <summary>
    ''' プロジェクトデータのヘッダ部
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Structure StructSaveCALC
        Dim Identity As H2300.ClassModuleIdentity
        Dim SettingCALC As ClassSettingCALC
        Dim MemberSetting() As ClassMeasMemberSetting
    End Structure

End Module
