' Base class that gives bound rows IDataErrorInfo through reflection over the subclass's own
' members. A column's error text comes from calling a public parameterless method named Error plus
' that property's name. The row error is reported when any public method whose name starts with
' Error returns something. So a subclass with a writable property Price supplies ErrorPrice, which
' returns Nothing when the value is valid.
Imports System.ComponentModel
Imports System.Reflection

Public MustInherit Class ClassGridViewData
    Implements IDataErrorInfo
    Private Const METHOD_HEADER As String = "Error" 'エラーを返すメソッド名のヘッダー

    '全体のエラーをチェックするメソッド
    Public ReadOnly Property [Error]() As String Implements System.ComponentModel.IDataErrorInfo.[Error]
        Get
            For Each method As MethodInfo In Me.GetType.GetMethods
                ' The name must be longer than the prefix, so a method named exactly Error is
                ' skipped; the match ignores case.
                If method.Name.Length > METHOD_HEADER.Length AndAlso String.Compare(Left(method.Name, METHOD_HEADER.Length), METHOD_HEADER, True) = 0 Then
                    If Me.GetType.InvokeMember(method.Name, BindingFlags.InvokeMethod, Nothing, Me, Nothing) IsNot Nothing Then
                        ' Returns the fixed text Error rather than any method's own message.
                        Return METHOD_HEADER
                    End If
                End If
            Next
            Return Nothing
        End Get
    End Property

    '指定した列名のエラーをチェックする関数
    Default Public ReadOnly Property Item(ByVal columnName As String) As String Implements System.ComponentModel.IDataErrorInfo.Item
        Get
            Dim tmpType As System.Type = Me.GetType
            For Each tmpProperty As PropertyInfo In tmpType.GetProperties
                With tmpProperty
                    If .CanWrite AndAlso
                                String.Compare(.Name, columnName, True) = 0 Then
                        ' A writable property with no matching Error method makes InvokeMember
                        ' throw, so every such property needs one; read-only or unknown columns
                        ' get Nothing.
                        Return CStr(tmpType.InvokeMember(METHOD_HEADER & .Name, BindingFlags.InvokeMethod, Nothing, Me, Nothing))
                    End If
                End With
            Next
            Return Nothing
        End Get
    End Property

End Class
