' Picks the reader class for a record path from its extension and checks first that the path
' exists. The extension is compared in upper case, so "data.hrp2" and "DATA.HRP2" match alike. A
' path with no extension is treated as a folder. Unknown extensions and missing paths give
' Nothing, so callers must check the result.
Option Strict On
Option Explicit On

Imports System.IO
Public Module ModuleDataReader
    ''' <summary>
    ''' ファイル拡張子からDataReaderを生成します。
    ''' </summary>
    ''' <param name="RecName"></param>
    Public Function CreateDataReader(ByVal RecName As String) As IDataReader
        Select Case Path.GetExtension(RecName).ToUpper
            Case ".HRP"
                If File.Exists(RecName) = False Then
                    Return Nothing
                End If
                Return New ClassDataReader2300(RecName)
            Case ".HRP2"
                If File.Exists(RecName) = False Then
                    Return Nothing
                End If
                Return New ClassDataReaderHrp2(RecName)
            Case ".HLB"
                If File.Exists(RecName) = False Then
                    Return Nothing
                End If
                Return New ClassDataReaderDataMini(RecName)
            Case ".CSV"
                If File.Exists(RecName) = False Then
                    Return Nothing
                End If
                Return New ClassDataReaderCSV(RecName)
            Case ""
                If Directory.Exists(RecName) = False Then
                    Return Nothing
                End If
                Return New ClassDataReader2354Bin(RecName)
            Case Else
                Return Nothing
        End Select
    End Function

    Public Function IsExistRecFile(ByVal RecName As String) As Boolean

        ' Same split as CreateDataReader: a path without an extension is checked as a folder, and
        ' anything else as a file, whatever its extension.
        If Path.GetExtension(RecName) = "" Then
            Return Directory.Exists(RecName)
        Else
            Return File.Exists(RecName)
        End If

    End Function


End Module
