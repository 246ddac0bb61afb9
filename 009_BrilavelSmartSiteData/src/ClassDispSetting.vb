' Stores the display settings recorded for one unit in an XML file: the unit comment, and
' per-channel lists of comments, digit counts and exponent indexes. Each ComID/ModuleID pair gets
' its own file under a ModuleDispSetting subfolder of a record folder. SaveDispSetting writes the
' current instance and RestoreMemberDispSetting reads one back. Both build the path through
' GetSettingFileName, so the file name format must stay the same for reading and writing.
Imports Brilavel.SmartSite.Lib

''' <summary>
''' HiDataViewer用(AnalyzingRule.xml)
''' チャンネルに対する記録時設定をまとめたデータ
''' </summary>
''' <remarks></remarks>
<Serializable()>
Public Class ClassDispSetting
    Public ComID As Integer
    Public ModuleID As Integer
    Public ModuleComment As String = "" 'ユニットコメント
    ''' <summary>
    ''' Per-channel lists. SaveDispSetting writes nothing and returns False unless CHComment, DgtNum
    ''' and DgtExpIndex each hold at least one entry.
    ''' </summary>
    Public CHComment As New List(Of String)
    Public DgtNum As New List(Of Integer)
    Public DgtExpIndex As New List(Of Integer)

    ''' <summary>
    ''' 記録フォルダのファイルに記載された記録時設定を個々のユニットに渡す
    ''' </summary>
    ''' <param name="folderPath"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SaveDispSetting(folderPath As String) As Boolean
        If CHComment.Count = 0 OrElse DgtNum.Count = 0 OrElse DgtExpIndex.Count = 0 Then
            Return False
        End If
        Return ObjectSerialize(GetSettingFileName(folderPath, ComID, ModuleID), Me, False)
    End Function

    ''' <summary>
    ''' 記録フォルダ内の記録時設定の格納先を返す
    ''' </summary>
    ''' <param name="RecFolder">記録フォルダ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetSettingFileName(RecFolder As String, ComID As Integer, ModuleID As Integer) As String
        ' Example: ComID 3 and ModuleID 12 give RecFolder\ModuleDispSetting\03_12.xml. A value of
        ' 100 or more prints all its digits, so 100 becomes "100".
        Return IO.Path.Combine(IO.Path.Combine(RecFolder, "ModuleDispSetting"), ComID.ToString("00") & "_" & ModuleID.ToString("00") & ".xml")
    End Function


    'ユニットごと記録時設定の読込
    Friend Shared Function RestoreMemberDispSetting(folderPath As String, RecModule As ClassRecModule) As ClassDispSetting
        Dim r As ClassDispSetting
        Dim s As String = GetSettingFileName(folderPath, RecModule.ComID, RecModule.ModuleID)
        Dim o As Object = Nothing
        ' A missing file leaves o as Nothing, so the caller gets Nothing rather than an error and
        ' must treat that as "no saved setting".
        If IO.File.Exists(s) Then
            o = ObjectDeserialize(s, GetType(ClassDispSetting), 3)
        End If
        If o IsNot Nothing Then
            r = DirectCast(o, ClassDispSetting)
        Else
            r = Nothing
        End If
        Return r
    End Function
End Class
