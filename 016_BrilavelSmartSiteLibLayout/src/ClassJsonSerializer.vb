Imports System.IO
Imports System.Runtime.Serialization.Json
Imports System.Text

''' <summary>
''' Wraps DataContractJsonSerializer. Both methods work on UTF-8 bytes, whatever encoding is given.
''' </summary>
Public Class ClassJsonSerializer

    ''' <summary>
    ''' インスタンスオブジェクトをJSON文字列に変換する
    ''' </summary>
    ''' <typeparam name="T">任意の型</typeparam>
    ''' <param name="obj">object</param>
    ''' <param name="encoding">エンコーディングを指定する場合は設定する。省略可</param>
    ''' <returns>JSON文字列</returns>
    Public Shared Function Serialize(Of T)(obj As T, Optional encoding As System.Text.Encoding = Nothing) As String

        Dim ret As String = String.Empty

        Dim ser As DataContractJsonSerializer = New DataContractJsonSerializer(GetType(T))

        Using ms As MemoryStream = New MemoryStream()
            ser.WriteObject(ms, obj)
            ' WriteObject emits UTF-8 bytes, so decoding them with any other encoding garbles
            ' non-ASCII text.
            ret = System.Text.Encoding.UTF8.GetString(ms.ToArray())
        End Using

        Return ret

    End Function

    ''' <summary>
    ''' JSON文字列をインスタンスオブジェクトに変換する
    ''' </summary>
    ''' <typeparam name="T">任意の型</typeparam>
    ''' <param name="str">JSON文字列</param>
    ''' <param name="encoding">エンコーディングを指定する場合は設定する。省略可</param>
    ''' <returns>任意の型</returns>
    Public Shared Function Deserialize(Of T)(str As String, Optional encoding As System.Text.Encoding = Nothing) As T

        Dim ser As DataContractJsonSerializer = New DataContractJsonSerializer(GetType(T))

        ' The string is turned back into bytes because ReadObject reads only from a stream.
        ' Malformed JSON throws, and the caller has to handle it.
        Using ms As MemoryStream = New MemoryStream(System.Text.Encoding.UTF8.GetBytes(str))
            Return CType(ser.ReadObject(ms), T)
        End Using

    End Function

End Class
