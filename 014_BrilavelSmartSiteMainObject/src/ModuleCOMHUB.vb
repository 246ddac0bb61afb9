' Defines the saveable settings of a COM hub module, holding only a comment that the constructor
' sets to empty. Clone deep-copies the object by binary-serializing it into a memory stream and
' reading it back. StructSaveCOMHUB bundles this setting with a module type, a module identity and
' an array of measurement module types for saving.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

Public Module ModuleCOMHUB

    Public Const CH_COUNT_COMHUB As Integer = 1

    ''' <summary>
    ''' 計算データ保存の定義（インスタンス）
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Class ClassCOMHUBSetting

        Public Comment As String

        ''' <summary>
        ''' 設定クラス定義
        ''' </summary>
        Public Sub New()
            Comment = ""
        End Sub

        Public Function Clone() As ClassCOMHUBSetting
            Dim Stream As MemoryStream = New MemoryStream()
            Dim Formatter As BinaryFormatter = New BinaryFormatter()
            Formatter.Serialize(Stream, Me)
            ' Rewinding lets Deserialize read from the start of what Serialize just wrote.
            Stream.Position = 0
            Clone = CType(Formatter.Deserialize(Stream), ClassCOMHUBSetting)
        End Function

    End Class

    ''' <summary>
    ''' プロジェクトデータのヘッダ部
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Structure StructSaveCOMHUB

        Dim ModuleType As Integer
        Dim COMHUBSetting As ClassCOMHUBSetting
        Dim Identity As H2300.ClassModuleIdentity
        Dim MeasModuleType() As Integer

    End Structure

End Module
