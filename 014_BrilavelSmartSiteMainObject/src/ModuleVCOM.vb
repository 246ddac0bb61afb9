' Defines the saveable settings of a virtual COM module, holding only a comment that the
' constructor sets to empty. Clone deep-copies the object by binary serialization through a
' rewound memory stream. StructSaveVCOM bundles this setting with a module type, an identity and
' an array of measurement module types.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

Public Module ModuleVCOM


    <Serializable()> _
     Public Class ClassVComSetting

        Public Comment As String

        ''' <summary>
        ''' 設定クラス定義
        ''' </summary>
        Public Sub New()
            Comment = ""
        End Sub

        Public Function Clone() As ClassVComSetting
            Dim Stream As MemoryStream = New MemoryStream()
            Dim Formatter As BinaryFormatter = New BinaryFormatter()
            Formatter.Serialize(Stream, Me)
            Stream.Position = 0
            Clone = CType(Formatter.Deserialize(Stream), ClassVComSetting)
        End Function

    End Class

    ''' <summary>
    ''' プロジェクトデータのヘッダ部
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Structure StructSaveVCOM
        Dim ModuleType As Integer
        Dim VComSetting As ClassVComSetting
        Dim Identity As H2300.ClassModuleIdentity
        Dim MeasModuleType() As Integer

    End Structure

End Module
