' Holds the serializable settings of a serial-link module: model type, communication parameters,
' free-format parsing settings, and Melsec read and write lists. The constructor creates the
' Melsec lists first. It then calls InitData with MODEL_ANY, which fills the defaults and clears
' those lists. Clone deep-copies the whole object through binary serialization. Nested classes
' describe the read, write and parse entries. The read and write entries expose their Index
' through I2343DataIndex.
Imports System.Runtime.InteropServices


Partial Module Module2343
    <Serializable()> _
    Public Class ClassSetting2343

        Public Comment As String

        Public Model_Type As Integer
        ''' <summary>
        ''' These three fields are structures, so assigning one copies its value fields. The lists
        ''' and arrays inside are still shared references.
        ''' </summary>
        Public Comm As StructComm
        Public SettingAny As StructSettingAny
        Public SettingMelsec As StructSettingMelsec

        <Serializable()> _
        Public Structure StructComm
            Public BaudRate As Integer
            Public Parity As Integer
            Public Length As Integer
            Public StopBit As Integer
            Public SendDelimiter As Integer
            Public ReceiveDelimiter As Integer
            Public TimeOut As Integer
            Public ByteTimeOut As Integer
            Public Interval As Integer
            Public CommandWait As Integer
        End Structure

        <Serializable()> _
        Public Structure StructSettingAny
            Public AnalyzeType As Integer
            Public SeparateChar As Char
            Public fInputBinHex As Boolean
            Public CommandList() As String
            Public ReadList As List(Of ClassSetting2343.Class2343_Any)
            Public UsedMemberBitOnAsciiFloat() As Byte 'その項目を使うかどうかの設定値Onのもの　本体の使用設定と共有
            Public InitCommandList As List(Of String) '初期化コマンドリスト
            Public ModbusCommandList As List(Of Byte())
        End Structure

        <Serializable()> _
        Public Structure StructSettingMelsec
            Public AgencyCode As Integer
            Public PCCode As String
            Public DeviceFigure As Integer
            Public ReadList As List(Of Class2343_Read)
            Public WriteList As List(Of Class2343_Write)
        End Structure

        ''' <summary>
        ''' The lists must exist before InitData runs, because InitData calls Clear on them.
        ''' CommandList, ReadList, UsedMemberBitOnAsciiFloat, InitCommandList and ModbusCommandList
        ''' of SettingAny are left Nothing here.
        ''' </summary>
        Public Sub New()
            'Melsec
            With SettingMelsec
                .ReadList = New List(Of Class2343_Read)
                .WriteList = New List(Of Class2343_Write)
            End With

            Comment = SysDefine.GetDefaultModuleName(12)

            ' The default model is MODEL_ANY (5), so the link starts with CRLF delimiters.
            Call InitData(enModelType.MODEL_ANY)

        End Sub

        ''' <summary>
        ''' Resets the communication, Any and Melsec defaults for the given model. The Melsec lists
        ''' must already exist.
        ''' </summary>
        Private Sub InitData(ByVal Model As Integer)

            Me.Model_Type = Model

            With Me.Comm
                .BaudRate = BPS_9600
                .Parity = NO_PARITY

                .Length = LENGTH_8BIT
                .StopBit = STOPBIT_1BIT
                ' Only MODEL_MELSEC uses no delimiters. Every other model, including MODEL_ANY,
                ' sends and receives with CRLF.
                If Model = enModelType.MODEL_MELSEC Then
                    .SendDelimiter = DELIMITER_NONE
                    .ReceiveDelimiter = DELIMITER_NONE
                Else
                    .SendDelimiter = DELIMITER_CRLF
                    .ReceiveDelimiter = DELIMITER_CRLF
                End If

                ' The only branch is Case Else, so every model gets the same timing: TimeOut 300,
                ' ByteTimeOut 50, Interval 1, CommandWait 0.
                Select Case Model_Type

                Case Else
                    .TimeOut = INIT_COMMAND_END_TIME
                    .ByteTimeOut = INIT_INTERVAL_BYTE
                    .Interval = 1
                    .CommandWait = 0

                End Select

            End With

            'Any
            With SettingAny
                ' Parsing defaults to AsciiFloat (0), with fields separated by a space character.
                .AnalyzeType = enAnalyze.AsciiFloat
                .SeparateChar = " "c '&H20
                .fInputBinHex = False
            End With

            'Melsec
            With SettingMelsec
                .AgencyCode = 0
                ' Melsec defaults are agency code 0, PC code "FF" and a device figure of 4. Any
                ' existing read or write entries are dropped.
                .PCCode = "FF"
                .DeviceFigure = 4
                .ReadList.Clear()
                .WriteList.Clear()
            End With

        End Sub

        ''' <summary>
        ''' Unlike ClassSetting2342.Clone, nothing is restored after deserializing. MeasMember
        ''' references in the read entries come back as Nothing in the copy.
        ''' </summary>
        Public Function Clone() As ClassSetting2343
            Dim ms As New System.IO.MemoryStream
            Dim f As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            f.Serialize(ms, Me)
            ms.Position() = 0
            Clone = DirectCast(f.Deserialize(ms), ClassSetting2343)
        End Function


#Region "設定管理用"

        ''' <summary>
        ''' Lets the read and write entry types be handled alike by their Index value.
        ''' </summary>
        Public Interface I2343DataIndex
            ReadOnly Property DataIndex() As Integer
        End Interface


        <Serializable()> _
        Public Class Class2343_Any
            Public ItemPosition As Integer '用途に応じて変わる

            '解析して使用するデータ Separateすると　項目位置 = 読み込み位置
            Public ReadPosition As Integer
            Public DataType As Integer
            Public BitPosition As String = ""
            Public Comment As String = ""
            Public Unit As String = ""

            ''' <summary>
            ''' Excluded from binary and XML serialization, so cloning or saving drops this link.
            ''' </summary>
            <NonSerialized(), Xml.Serialization.XmlIgnore()> Public MeasMember As ModuleMeasMember.ClassMeasMemberSetting

        End Class

        <Serializable()> _
        Public Class Class2343_Write

            Implements I2343DataIndex

            Public Index As Integer
            Public Device As Integer
            Public DeviceCode As String = ""
            Public CharLength As Integer
            Public WriteData As String = ""

            Public ReadOnly Property DataIndex() As Integer Implements I2343DataIndex.DataIndex
                Get
                    Return Index
                End Get
            End Property
        End Class

        <Serializable()> _
        Public Class Class2343_Read
            Implements I2343DataIndex

            Public Index As Integer
            Public Device As Integer
            Public DeviceCode As String = ""
            Public DataType As Integer
            Public Comment As String = ""
            Public Unit As String = ""

            Public ReadOnly Property DataIndex() As Integer Implements I2343DataIndex.DataIndex
                Get
                    Return Index
                End Get
            End Property
            <NonSerialized(), Xml.Serialization.XmlIgnore()> Public MeasMember As ModuleMeasMember.ClassMeasMemberSetting
        End Class

#End Region

    End Class

End Module
