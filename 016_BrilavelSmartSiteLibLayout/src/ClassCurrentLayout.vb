' Stores the name of the current layout as JSON in a file under the shared application-data
' folder. Load reads and deserializes that file. If the file is absent or cannot be read or
' parsed, Load returns a new instance set to ClassLayoutManager.TOP_LAYOUT_VIEW. Save overwrites
' the file with the serialized current instance.
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Text

<DataContract>
Public Class ClassCurrentLayout

    Private Const CURRENT_LAYOUT_SETTING_FILE_NAME As String = "CURRENT_LAYOUT.json"

    ''' <summary>
    ''' Private, so instances come from Load. The data-contract deserializer does not run this
    ''' constructor, so a loaded instance's name comes only from the JSON.
    ''' </summary>
    Private Sub New()
        _currentLayoutName = String.Empty
    End Sub

    <DataMember(Order:=1)>
    Public Property CurrentLayoutName As String
        Get
            Return _currentLayoutName
        End Get
        Set(value As String)
            _currentLayoutName = value
        End Set
    End Property
    Private _currentLayoutName As String

    Public Shared Function Load() As ClassCurrentLayout
        Dim setting As ClassCurrentLayout = Nothing
        Dim fileName As String = Path.Combine(ClassLayoutUtility.CommonAppDataPath(),
                                              CURRENT_LAYOUT_SETTING_FILE_NAME)
        ' A missing file is the first-run case and gets the default layout without calling the
        ' serializer.
        If Not File.Exists(fileName) Then
            setting = New ClassCurrentLayout()
            setting.CurrentLayoutName = ClassLayoutManager.TOP_LAYOUT_VIEW
            Return setting
        End If

        Try
            Using sr As StreamReader = New StreamReader(fileName)
                Dim json As String = String.Empty
                json = sr.ReadToEnd()
                setting = ClassJsonSerializer.Deserialize(Of ClassCurrentLayout)(json, Encoding.UTF8)
            End Using
        Catch ex As Exception
            ' A read or parse failure gets the same default as a missing file, so a corrupt file
            ' behaves as if it were absent.
            setting = New ClassCurrentLayout()
            setting.CurrentLayoutName = ClassLayoutManager.TOP_LAYOUT_VIEW
            Return setting
        End Try

        Return setting

    End Function

    Public Sub Save()

        Dim fileName As String = Path.Combine(ClassLayoutUtility.CommonAppDataPath(),
                                              CURRENT_LAYOUT_SETTING_FILE_NAME)

        ' Exceptions from opening or writing the file are caught here and are not passed to the
        ' caller.
        Try

            ' Passing False for append truncates any existing file, so each Save replaces all
            ' previous content.
            Using sw As StreamWriter = New StreamWriter(fileName, False, Encoding.UTF8)
                Dim json As String = String.Empty
                json = ClassJsonSerializer.Serialize(Of ClassCurrentLayout)(Me, Encoding.UTF8)
                sw.Write(json)
            End Using
        Catch ex As Exception

        End Try

    End Sub

End Class
