' Keeps a shared per-instrument probe-count table, builds measurement-module objects from an
' integer module type code, and routes model, serial, full-name and setting access to the concrete
' class for that code. CreateMeasModule picks the class from the code and passes the code into its
' constructor. The name accessors later switch on m.ModuleType and DirectCast by that same code,
' so each object's ModuleType must match its class. GetSetting and SetSetting dispatch on the
' runtime type instead. DeepClone copies any serializable object graph through an in-memory binary
' round trip, which ClassAlarmOptionSoltetia is marked to support.
Imports System.Runtime.Serialization.Formatters.Binary

Public Module ModuleGENNECTSetting
    ''' <summary>
    ''' Maps instrument ID to probe count. It is one module-level dictionary shared by every caller
    ''' in the process. It uses the default ordinal comparer, so "A1" and "a1" are separate keys.
    ''' </summary>
    Public ChCountModelSerial As New Dictionary(Of String, Integer)
    ''' <summary>
    ''' 取得記錄在此module內的探頭數目
    ''' </summary>
    ''' <param name="_InstrumentID">GENNECT設備的ID</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetChCountModel(ByVal _InstrumentID As String) As Integer
        ' An unknown ID is read as a new instrument with 0 probes rather than an error. A Nothing
        ' ID makes ContainsKey throw ArgumentNullException.
        If ChCountModelSerial.ContainsKey(_InstrumentID) Then
            Return ChCountModelSerial(_InstrumentID)
        Else
            'GENNECT設備不存在,全新的,所以探頭數目為0
            Return 0
        End If
    End Function
    ''' <summary>
    ''' 設定記錄在此module內的探頭數目
    ''' </summary>
    ''' <param name="_InstrumentID">GENNECT設備的ID</param>
    ''' <param name="ChCount">探頭數目</param>
    ''' <remarks></remarks>
    Public Sub SetChCountModel(ByVal _InstrumentID As String, ByVal ChCount As Integer)
        ' Works as an upsert, so repeated calls never raise a duplicate-key error. For example,
        ' Set("A", 4) then Set("A", 6) leaves one entry "A" = 6.
        If ChCountModelSerial.ContainsKey(_InstrumentID) Then
            ChCountModelSerial(_InstrumentID) = ChCount
        Else
            ChCountModelSerial.Add(_InstrumentID, ChCount)
        End If
    End Sub
    ''' <summary>
    ''' 刪除紀錄在的探頭數目內容
    ''' </summary>
    ''' <param name="_InstrumentID">若給null表示刪除全部,否則只刪除特定設備的內容</param>
    ''' <remarks></remarks>
    Public Sub DeleteChCountModel(Optional ByVal _InstrumentID As String = Nothing)
        ' Nothing, "" and whitespace-only IDs all clear the whole table. An instrument stored
        ' under a blank or whitespace ID can only be removed by clearing everything.
        If String.IsNullOrWhiteSpace(_InstrumentID) Then
            ChCountModelSerial.Clear()
        Else
            ' Removing an ID that was never stored is a silent no-op.
            If ChCountModelSerial.ContainsKey(_InstrumentID) Then
                ChCountModelSerial.Remove(_InstrumentID)
            End If
        End If
    End Sub

End Module
Public Module ModuleHelper
    ''' <summary>
    ''' Factory that turns a module type code into its concrete ClassMeasModule subclass. Every
    ''' constructor takes the same arguments in the same order: manager, type code, module ID, com
    ''' object, new-create flag.
    ''' </summary>
    Public Function CreateMeasModule(ByVal _c As ClassComModule, ByVal _Manager As ClassModuleManager, ByVal _ModuleType As Integer, ByVal _ModuleID As Integer, ByVal _fNewCreate As Boolean) As ClassMeasModule
        Dim ret As ClassMeasModule = Nothing
        Select Case _ModuleType
            Case 102
                ret = New ClassVirtualCalcModule(_Manager, _ModuleType, _ModuleID, _c, _fNewCreate)
            ' Five codes share one class and differ only by the code passed in. For example, code
            ' 3 builds a Class230x whose constructor receives _ModuleType = 3.
            Case 0, 1, 2, 3, 4
                ret = New Class230x(_Manager, _ModuleType, _ModuleID, _c, _fNewCreate)
            Case 15
                ret = New Class2306(_Manager, _ModuleType, _ModuleID, _c, _fNewCreate)
            Case 14
                ret = New Class2321(_Manager, _ModuleType, _ModuleID, _c, _fNewCreate)
            Case 5
                ret = New Class2331(_Manager, _ModuleType, _ModuleID, _c, _fNewCreate)
            Case 13
                ret = New Class2332(_Manager, _ModuleType, _ModuleID, _c, _fNewCreate)
            Case 10
                ret = New Class2341(_Manager, _ModuleType, _ModuleID, _c, _fNewCreate)
            Case 11
                ret = New Class2342(_Manager, _ModuleType, _ModuleID, _c, _fNewCreate)
            Case 12
                ret = New Class2343(_Manager, _ModuleType, _ModuleID, _c, _fNewCreate)
            Case 110
                ret = New Class_LR8400(_Manager, _ModuleType, _ModuleID, _c, _fNewCreate)
            Case 121
                ret = New Class_LR8401(_Manager, _ModuleType, _ModuleID, _c, _fNewCreate)
            Case 122
                ret = New Class_LR8402(_Manager, _ModuleType, _ModuleID, _c, _fNewCreate)
            Case 111
                ret = New Class_LR8410(_Manager, _ModuleType, _ModuleID, _c, _fNewCreate)
            Case 123
                ret = New Class_LR8416(_Manager, _ModuleType, _ModuleID, _c, _fNewCreate)
            Case 124
                ret = New Class_LR8450(_Manager, _ModuleType, _ModuleID, _c, _fNewCreate)
            Case 113
                ret = New Class_PW3360(_Manager, _ModuleType, _ModuleID, _c, _fNewCreate)
            Case 114
                ret = New Class_PW3365(_Manager, _ModuleType, _ModuleID, _c, _fNewCreate)
            Case 112
                ret = New Class_PQ3100(_Manager, _ModuleType, _ModuleID, _c, _fNewCreate)
            Case 115
                ret = New Class_PW3390(_Manager, _ModuleType, _ModuleID, _c, _fNewCreate)
            Case 116
                ret = New Class_3390(_Manager, _ModuleType, _ModuleID, _c, _fNewCreate)
            Case 117
                ret = New Class_PW6001(_Manager, _ModuleType, _ModuleID, _c, _fNewCreate)
            Case 118
                ret = New Class_PQ3198(_Manager, _ModuleType, _ModuleID, _c, _fNewCreate)
            Case 119
                ret = New Class_MR6000(_Manager, _ModuleType, _ModuleID, _c, _fNewCreate)
            Case 120
                ret = New Class_MR8875(_Manager, _ModuleType, _ModuleID, _c, _fNewCreate)
            ' Any code not listed returns Nothing, so callers must check for Nothing before using
            ' the result.
            Case Else
                Return Nothing
        End Select
        ' Reached only when one of the listed cases assigned ret, so the value here is never
        ' Nothing.
        Return ret
    End Function
    ''' <summary>
    ''' module設定功能不寫在這裡是因為有太多檔案都呼叫該函式,不太好修改檔名,所以暫時寫在這,未來有時間再慢慢修改
    ''' </summary>
    ''' <param name="m"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetModelName(ByVal m As ClassMeasModule) As String
        ' Starts as "" so that codes without a case fall through with an empty string. These
        ' include 0–5, 10–15 and 102, which CreateMeasModule can still build.
        Dim Model As String = ""

        ' Dispatches on the stored type code, not the runtime type. If ModuleType disagrees with
        ' the object's class, DirectCast throws InvalidCastException. A Nothing m throws
        ' NullReferenceException here.
        Select Case m.ModuleType
            Case 110
                Model = DirectCast(m, Class_LR8400).Model
            Case 121
                Model = DirectCast(m, Class_LR8401).Model
            Case 122
                Model = DirectCast(m, Class_LR8402).Model
            Case 111
                Model = DirectCast(m, Class_LR8410).Model
            Case 123
                Model = DirectCast(m, Class_LR8416).Model
            Case 124
                Model = DirectCast(m, Class_LR8450).Model
            Case 112
                Model = DirectCast(m, Class_PQ3100).Model
            Case 113
                Model = DirectCast(m, Class_PW3360).Model
            Case 114
                Model = DirectCast(m, Class_PW3365).Model
            Case 115
                Model = DirectCast(m, Class_PW3390).Model
            Case 116
                Model = DirectCast(m, Class_3390).Model
            Case 117
                Model = DirectCast(m, Class_PW6001).Model
            Case 118
                Model = DirectCast(m, Class_PQ3198).Model
            Case 119
                Model = DirectCast(m, Class_MR6000).Model
            Case 120
                Model = DirectCast(m, Class_MR8875).Model
            Case Else
        End Select

        Return Model
    End Function
    ''' <summary>
    ''' module設定功能不寫在這裡是因為有太多檔案都呼叫該函式,不太好修改檔名,所以暫時寫在這,未來有時間再慢慢修改
    ''' </summary>
    ''' <param name="m"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SetModelName(ByVal m As ClassMeasModule, ByVal _model As String) As Boolean
        ' Covers the same fifteen codes as GetModelName, so a value set here can be read back
        ' there. For any other code nothing is assigned.
        Select Case m.ModuleType
            Case 110
                DirectCast(m, Class_LR8400).Model = _model
            Case 121
                DirectCast(m, Class_LR8401).Model = _model
            Case 122
                DirectCast(m, Class_LR8402).Model = _model
            Case 111
                DirectCast(m, Class_LR8410).Model = _model
            Case 123
                DirectCast(m, Class_LR8416).Model = _model
            Case 124
                DirectCast(m, Class_LR8450).Model = _model
            Case 112
                DirectCast(m, Class_PQ3100).Model = _model
            Case 113
                DirectCast(m, Class_PW3360).Model = _model
            Case 114
                DirectCast(m, Class_PW3365).Model = _model
            Case 115
                DirectCast(m, Class_PW3390).Model = _model
            Case 116
                DirectCast(m, Class_3390).Model = _model
            Case 117
                DirectCast(m, Class_PW6001).Model = _model
            Case 118
                DirectCast(m, Class_PQ3198).Model = _model
            Case 119
                DirectCast(m, Class_MR6000).Model = _model
            Case 120
                DirectCast(m, Class_MR8875).Model = _model
            Case Else
        End Select
        ' Returns True for every code, including those where no assignment happened.
        Return True
    End Function
    ''' <summary>
    ''' module設定功能不寫在這裡是因為有太多檔案都呼叫該函式,不太好修改檔名,所以暫時寫在這,未來有時間再慢慢修改
    ''' </summary>
    ''' <param name="m"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetSerialName(ByVal m As ClassMeasModule) As String
        ' Same dispatch as GetModelName but reads Serial; unlisted codes yield "".
        Dim Serial As String = ""

        Select Case m.ModuleType
            Case 110
                Serial = DirectCast(m, Class_LR8400).Serial
            Case 121
                Serial = DirectCast(m, Class_LR8401).Serial
            Case 122
                Serial = DirectCast(m, Class_LR8402).Serial
            Case 111
                Serial = DirectCast(m, Class_LR8410).Serial
            Case 123
                Serial = DirectCast(m, Class_LR8416).Serial
            Case 124
                Serial = DirectCast(m, Class_LR8450).Serial
            Case 112
                Serial = DirectCast(m, Class_PQ3100).Serial
            Case 113
                Serial = DirectCast(m, Class_PW3360).Serial
            Case 114
                Serial = DirectCast(m, Class_PW3365).Serial
            Case 115
                Serial = DirectCast(m, Class_PW3390).Serial
            Case 116
                Serial = DirectCast(m, Class_3390).Serial
            Case 117
                Serial = DirectCast(m, Class_PW6001).Serial
            Case 118
                Serial = DirectCast(m, Class_PQ3198).Serial
            Case 119
                Serial = DirectCast(m, Class_MR6000).Serial
            Case 120
                Serial = DirectCast(m, Class_MR8875).Serial
            Case Else
        End Select

        Return Serial
    End Function
    ''' <summary>
    ''' module設定功能不寫在這裡是因為有太多檔案都呼叫該函式,不太好修改檔名,所以暫時寫在這,未來有時間再慢慢修改
    ''' </summary>
    ''' <param name="m"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SetSerialName(ByVal m As ClassMeasModule, ByVal _serial As String) As Boolean
        ' Mirrors GetSerialName's cases, so a serial written here is the one GetSerialName returns
        ' for the same object.
        Select Case m.ModuleType
            Case 110
                DirectCast(m, Class_LR8400).Serial = _serial
            Case 121
                DirectCast(m, Class_LR8401).Serial = _serial
            Case 122
                DirectCast(m, Class_LR8402).Serial = _serial
            Case 111
                DirectCast(m, Class_LR8410).Serial = _serial
            Case 123
                DirectCast(m, Class_LR8416).Serial = _serial
            Case 124
                DirectCast(m, Class_LR8450).Serial = _serial
            Case 112
                DirectCast(m, Class_PQ3100).Serial = _serial
            Case 113
                DirectCast(m, Class_PW3360).Serial = _serial
            Case 114
                DirectCast(m, Class_PW3365).Serial = _serial
            Case 115
                DirectCast(m, Class_PW3390).Serial = _serial
            Case 116
                DirectCast(m, Class_3390).Serial = _serial
            Case 117
                DirectCast(m, Class_PW6001).Serial = _serial
            Case 118
                DirectCast(m, Class_PQ3198).Serial = _serial
            Case 119
                DirectCast(m, Class_MR6000).Serial = _serial
            Case 120
                DirectCast(m, Class_MR8875).Serial = _serial
            Case Else
        End Select
        ' True in every case, whether or not the code had a Serial to set.
        Return True
    End Function
    ''' <summary>
    ''' module設定功能不寫在這裡是因為有太多檔案都呼叫該函式,不太好修改檔名,所以暫時寫在這,未來有時間再慢慢修改
    ''' </summary>
    ''' <param name="m"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetFullName(ByVal m As ClassMeasModule) As String
        ' Returns straight from each case instead of using a local variable. Unlisted codes give
        ' "", matching the other getters. The same ModuleType-to-class match is required for the
        ' DirectCast.
        Select Case m.ModuleType
            Case 110
                Return DirectCast(m, Class_LR8400).FullName
            Case 121
                Return DirectCast(m, Class_LR8401).FullName
            Case 122
                Return DirectCast(m, Class_LR8402).FullName
            Case 111
                Return DirectCast(m, Class_LR8410).FullName
            Case 123
                Return DirectCast(m, Class_LR8416).FullName
            Case 124
                Return DirectCast(m, Class_LR8450).FullName
            Case 112
                Return DirectCast(m, Class_PQ3100).FullName
            Case 113
                Return DirectCast(m, Class_PW3360).FullName
            Case 114
                Return DirectCast(m, Class_PW3365).FullName
            Case 115
                Return DirectCast(m, Class_PW3390).FullName
            Case 116
                Return DirectCast(m, Class_3390).FullName
            Case 117
                Return DirectCast(m, Class_PW6001).FullName
            Case 118
                Return DirectCast(m, Class_PQ3198).FullName
            Case 119
                Return DirectCast(m, Class_MR6000).FullName
            Case 120
                Return DirectCast(m, Class_MR8875).FullName
            Case Else
                Return ""
        End Select
    End Function
    ''' <summary>
    ''' module設定功能不寫在這裡是因為有太多檔案都呼叫該函式,不太好修改檔名,所以暫時寫在這,未來有時間再慢慢修改
    ''' </summary>
    ''' <param name="_mm"></param>
    ''' <param name="r"></param>
    ''' <param name="l"></param>
    ''' <param name="m"></param>
    ''' <remarks></remarks>
    Public Sub GetSetting(ByVal _mm As ClassMeasModule, ByRef r As H2300.ClassRecord, ByRef l As Module230x.ClassLowPower, ByRef m() As ModuleMeasMember.ClassMeasMemberSetting)
        ' Dispatches on the object's runtime class with TypeOf, so ModuleType is not consulted
        ' here. Every If is evaluated in turn, with no ElseIf. Because r, l and m are ByRef, the
        ' matched class's GetSetting can replace the caller's objects and array. For a class not
        ' listed, all three are left exactly as passed in.
        If TypeOf _mm Is Class_PW3360 Then DirectCast(_mm, Class_PW3360).GetSetting(r, l, m)
        If TypeOf _mm Is Class_PW3365 Then DirectCast(_mm, Class_PW3365).GetSetting(r, l, m)
        If TypeOf _mm Is Class_PQ3100 Then DirectCast(_mm, Class_PQ3100).GetSetting(r, l, m)
        If TypeOf _mm Is Class_LR8400 Then DirectCast(_mm, Class_LR8400).GetSetting(r, l, m)
        If TypeOf _mm Is Class_LR8401 Then DirectCast(_mm, Class_LR8401).GetSetting(r, l, m)
        If TypeOf _mm Is Class_LR8402 Then DirectCast(_mm, Class_LR8402).GetSetting(r, l, m)
        If TypeOf _mm Is Class_LR8410 Then DirectCast(_mm, Class_LR8410).GetSetting(r, l, m)
        If TypeOf _mm Is Class_LR8416 Then DirectCast(_mm, Class_LR8416).GetSetting(r, l, m)
        If TypeOf _mm Is Class_LR8450 Then DirectCast(_mm, Class_LR8450).GetSetting(r, l, m)
        If TypeOf _mm Is Class_PW3390 Then DirectCast(_mm, Class_PW3390).GetSetting(r, l, m)
        If TypeOf _mm Is Class_3390 Then DirectCast(_mm, Class_3390).GetSetting(r, l, m)
        If TypeOf _mm Is Class_PW6001 Then DirectCast(_mm, Class_PW6001).GetSetting(r, l, m)
        If TypeOf _mm Is Class_PQ3198 Then DirectCast(_mm, Class_PQ3198).GetSetting(r, l, m)
        If TypeOf _mm Is Class_MR6000 Then DirectCast(_mm, Class_MR6000).GetSetting(r, l, m)
        If TypeOf _mm Is Class_MR8875 Then DirectCast(_mm, Class_MR8875).GetSetting(r, l, m)
    End Sub

    ''' <summary>
    ''' module設定功能不寫在這裡是因為有太多檔案都呼叫該函式,不太好修改檔名,所以暫時寫在這,未來有時間再慢慢修改
    ''' </summary>
    ''' <param name="_mm"></param>
    ''' <param name="r"></param>
    ''' <param name="l"></param>
    ''' <param name="m"></param>
    ''' <remarks></remarks>
    Public Sub SetSetting(ByVal _mm As ClassMeasModule, ByVal r As H2300.ClassRecord, ByVal l As Module230x.ClassLowPower, ByVal m() As ModuleMeasMember.ClassMeasMemberSetting, ByVal _ModuleID As Integer)
        ' Forwards to the matched class's SetSetting, along with _ModuleID. The arguments here are
        ' ByVal, so the callee can change the objects' contents but cannot rebind the caller's
        ' variables. An unlisted class makes this a no-op.
        If TypeOf _mm Is Class_PW3360 Then DirectCast(_mm, Class_PW3360).SetSetting(r, l, m, _ModuleID)
        If TypeOf _mm Is Class_PW3365 Then DirectCast(_mm, Class_PW3365).SetSetting(r, l, m, _ModuleID)
        If TypeOf _mm Is Class_PQ3100 Then DirectCast(_mm, Class_PQ3100).SetSetting(r, l, m, _ModuleID)
        If TypeOf _mm Is Class_LR8400 Then DirectCast(_mm, Class_LR8400).SetSetting(r, l, m, _ModuleID)
        If TypeOf _mm Is Class_LR8401 Then DirectCast(_mm, Class_LR8401).SetSetting(r, l, m, _ModuleID)
        If TypeOf _mm Is Class_LR8402 Then DirectCast(_mm, Class_LR8402).SetSetting(r, l, m, _ModuleID)
        If TypeOf _mm Is Class_LR8410 Then DirectCast(_mm, Class_LR8410).SetSetting(r, l, m, _ModuleID)
        If TypeOf _mm Is Class_LR8416 Then DirectCast(_mm, Class_LR8416).SetSetting(r, l, m, _ModuleID)
        If TypeOf _mm Is Class_LR8450 Then DirectCast(_mm, Class_LR8450).SetSetting(r, l, m, _ModuleID)
        If TypeOf _mm Is Class_PW3390 Then DirectCast(_mm, Class_PW3390).SetSetting(r, l, m, _ModuleID)
        If TypeOf _mm Is Class_3390 Then DirectCast(_mm, Class_3390).SetSetting(r, l, m, _ModuleID)
        If TypeOf _mm Is Class_PW6001 Then DirectCast(_mm, Class_PW6001).SetSetting(r, l, m, _ModuleID)
        If TypeOf _mm Is Class_PQ3198 Then DirectCast(_mm, Class_PQ3198).SetSetting(r, l, m, _ModuleID)
        If TypeOf _mm Is Class_MR6000 Then DirectCast(_mm, Class_MR6000).SetSetting(r, l, m, _ModuleID)
        If TypeOf _mm Is Class_MR8875 Then DirectCast(_mm, Class_MR8875).SetSetting(r, l, m, _ModuleID)
    End Sub

    ''' <summary>
    ''' 深拷貝一個class,可複製對象內的list
    ''' </summary>
    ''' <typeparam name="T"></typeparam>
    ''' <param name="src"></param>
    ''' <returns></returns>
    ''' <remarks>物件需序列化[Serializable]</remarks>
    Public Function DeepClone(Of T)(ByVal src As T) As T
        ' Copies src by serializing it into a memory stream and deserializing a new graph from it.
        ' Lists and nested objects become independent copies, not shared references. Every type
        ' reachable from src must be marked Serializable, or Serialize throws
        ' SerializationException. The Using block disposes the stream after the return value has
        ' been built.
        Using ms As New IO.MemoryStream
            Dim bf As New BinaryFormatter
            bf.Serialize(ms, src)
            ' Serialize leaves the position at the end of the written bytes. Without rewinding to
            ' 0, Deserialize would start at the end with nothing to read and fail.
            ms.Seek(0, IO.SeekOrigin.Begin)
            Return CType(bf.Deserialize(ms), T)
        End Using
    End Function

End Module

''' <summary>
''' Marked Serializable so BinaryFormatter, and so DeepClone, can copy it.
''' </summary>
<Serializable()>
Public Class ClassAlarmOptionSoltetia
    Public OutputFolder As String
    ''' <summary>
    ''' Created empty with the object, so EventList is never Nothing on a fresh instance, while
    ''' OutputFolder starts as Nothing.
    ''' </summary>
    Public EventList As New List(Of ClassEvent)
    ''' <summary>
    ''' The nested class needs its own Serializable attribute because BinaryFormatter serializes
    ''' each element held in EventList. Member's type, SysDefine.MeasMemberSaveLoad, must also be
    ''' serializable for a clone of this class to succeed.
    ''' </summary>
    <Serializable()>
    Public Class ClassEvent
        Public Member As SysDefine.MeasMemberSaveLoad
        Public PID As Integer
        Public EVTOccur As Integer
        Public EVTRecovery As Integer
    End Class
End Class
