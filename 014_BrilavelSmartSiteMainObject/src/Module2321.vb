' Models a two-channel waveform module in two forms: fixed-layout records that match a 2300 binary
' parameter block, and a serializable settings tree, plus the enumerations both sides use.
' Class2300WaveParameter and Class2300WaveChParameter each report a class code through
' I2300ClassData and reverse the byte order of their multi-byte fields in ConvEndian.
' ClassSetting2321 holds two of each measurement, save, trigger and comparison setting, fills
' their defaults in its constructor, and deep-copies itself through serialization.
' StructTriggerLevel and StructTriggerLogic convert between the block's bit codes and the enums in
' both directions. StructSave2321 bundles one settings object with identity, record and member
' settings.
Option Strict On

Imports Brilavel.SmartSite.MainObject.Module2321.Enum2321Sampling
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.H2300
Imports System.Runtime.InteropServices

Public Module Module2321

    ''' <summary>
    ''' Equals the element count of Meas, Save, Trigger and Comp in ClassSetting2321 and the default
    ''' ch_number, though each of those uses its own literal rather than this constant.
    ''' </summary>
    Public Const CH_COUNT_2321 As Integer = 2
    ''' <summary>
    ''' Sizes AreaFile to 16 entries, indexes 0 to 15.
    ''' </summary>
    Public Const MAX_AREA_DATA As Integer = 16

#Region "Post define of this module"
    ''' <summary>
    ''' Sets both the managed length and the marshalled SizeConst of calc_judge_setting and
    ''' calc_level, so the two stay equal; a ByValArray that is shorter than its SizeConst cannot be
    ''' marshalled.
    ''' </summary>
    Private Const CALC_MAX As Integer = 4
#End Region


#Region "WaveParameter"

    ''' <summary>
    ''' Sequential layout keeps the field order equal to the binary block: a 44-character comment,
    ''' then single bytes. ClassID reports &amp;H9C, while ch_class_id defaults to &amp;H9D, the
    ''' code that Class2300WaveChParameter reports.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Class Class2300WaveParameter
        Implements I2300ClassData

        ''' <summary>
        ''' Comment
        ''' </summary>
        ''' <remarks></remarks>
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=44)> _
        Public Comment As String

        ''' <summary>
        ''' Channel Number
        ''' </summary>
        ''' <remarks></remarks>
        Public ch_number As Byte = 2

        ''' <summary>
        ''' Module Code
        ''' </summary>
        ''' <remarks></remarks>
        Public ch_class_id As Byte = &H9D

        ''' <summary>
        ''' Neither the version bytes nor the reserved bytes take part in Compare, so two blocks
        ''' that differ only there compare equal.
        ''' </summary>
        Public version_nios As Byte
        Public version_fpga As Byte

        Public reserved3 As Byte
        Public reserved4 As Byte
        Public reserved5 As Byte
        Public reserved6 As Byte

        Public ReadOnly Property ClassID() As Byte _
            Implements I2300ClassData.ClassID

            Get
                Return &H9C
            End Get

        End Property

        ''' <summary>
        ''' Left empty because every field after Comment is a single byte, so byte order does not
        ''' apply to any of them.
        ''' </summary>
        Public Sub ConvEndian() _
            Implements I2300ClassData.ConvEndian
        End Sub

        ''' <summary>
        ''' Compares only the comment text; a Nothing Dest throws when Dest.Comment is read.
        ''' </summary>
        Public Function Compare(ByVal Dest As Class2300WaveParameter) As Boolean
            Return Comment = Dest.Comment
        End Function


    End Class

    ''' <summary>
    ''' The field order, widths and fixed-size strings and arrays define the binary image, so
    ''' moving, resizing or inserting a field shifts every later field, and each new Short, Integer
    ''' or Single field also needs a line in ConvEndian. The nested z2321Scale and z2321Level
    ''' declarations take no space themselves; only the fields that use them do.
    ''' </summary>
    <Serializable()> _
    <StructLayout(LayoutKind.Sequential)> _
    Public Class Class2300WaveChParameter
        Implements I2300ClassData

        ' 2300
        ''' <summary>
        ''' Comment
        ''' </summary>
        ''' <remarks></remarks>
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=44)> _
        Public Comment As String

        ' 2300
        ''' <summary>
        ''' CH Use=0, Not Use=1
        ''' </summary>
        ''' <remarks></remarks>
        Public ch_not_use As Byte
        ' 2300
        ''' <summary>
        ''' __Logic Rec. 0=on 1=off
        ''' </summary>
        ''' <remarks></remarks>
        Public not_rec_logic As Byte

        ' 2300
        ''' <summary>
        ''' __Analog Rec. 0=on 1=off
        ''' </summary>
        ''' <remarks></remarks>
        Public not_rec_analog As Byte

        ' 2300
        ''' <summary>
        ''' Set off=0
        ''' </summary>
        ''' <remarks></remarks>
        Public scale_exp As Byte

        <Serializable()> _
        <StructLayout(LayoutKind.Sequential)> _
        Public Structure z2321Scale
            Public A As Single
            Public B As Single
        End Structure

        ' 2300
        ''' <summary>
        ''' Scaling
        ''' </summary>
        ''' <remarks></remarks>
        Public scaling As z2321Scale

        ''' <summary>
        ''' Used only as the element type of calc_level, which stores four High/Low pairs back to
        ''' back.
        ''' </summary>
        <Serializable()> _
        <StructLayout(LayoutKind.Sequential)> _
        Public Structure z2321Level
            Public High As Single
            Public Low As Single
        End Structure


        ' 2300
        ''' <summary>
        ''' Scaling unit
        ''' </summary>
        ''' <remarks></remarks>
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=24)> _
        Public unit_str As String

        ' 2300
        ''' <summary>
        ''' Range
        ''' </summary>
        ''' <remarks></remarks>
        Public range As Byte
        ' 2300
        ''' <summary>
        ''' Sampling (2.5us-100ms)
        ''' </summary>
        ''' <remarks></remarks>
        Public sampling As Byte
        ' 2300
        ''' <summary>
        ''' Analog AAF Filter
        ''' </summary>
        ''' <remarks></remarks>
        Public analog_filter As Byte
        ' 2300
        ''' <summary>
        ''' Memory division
        ''' </summary>
        ''' <remarks></remarks>
        Public memory_division As Byte
        ' 2300
        ''' <summary>
        ''' Record length
        ''' </summary>
        ''' <remarks></remarks>
        Public record_length As Integer
        ' 2300
        ''' <summary>
        ''' Trig filter
        ''' </summary>
        ''' <remarks></remarks>
        Public trig_analog_filter As Short
        ' 2300
        ''' <summary>
        ''' Logic trig filter
        ''' </summary>
        ''' <remarks></remarks>
        Public trig_logic_filter As Short
        ' 2300
        ''' <summary>
        ''' Pre trg
        ''' </summary>
        ''' <remarks></remarks>
        Public pre_trg As Integer
        ' 2300
        ''' <summary>
        ''' Start trg HL High Level
        ''' </summary>
        ''' <remarks></remarks>
        Public start_trig_level_high As Single
        ' 2300
        ''' <summary>
        ''' Start trg HL Low Level
        ''' </summary>
        ''' <remarks></remarks>
        Public start_trig_level_low As Single
        ' 2300
        ''' <summary>
        ''' Analog trig condition
        ''' </summary>
        ''' <remarks></remarks>
        Public start_trg_condition As Short
        ' 2300
        ''' <summary>
        ''' Logic trig condition
        ''' </summary>
        ''' <remarks></remarks>
        Public start_trg_logic As Short
        ' 2300
        ''' <summary>
        ''' Stop trg delay
        ''' </summary>
        ''' <remarks></remarks>
        Public stop_trg_delay As Integer
        ' 2300
        ''' <summary>
        ''' Stop trg HL High
        ''' </summary>
        ''' <remarks></remarks>
        Public stop_trg_level_high As Single
        ' 2300
        ''' <summary>
        ''' Stop trg HL Low
        ''' </summary>
        ''' <remarks></remarks>
        Public stop_trg_level_low As Single
        ' 2300
        ''' <summary>
        ''' Analog trig condition
        ''' </summary>
        ''' <remarks></remarks>
        Public stop_trg_condition As Short
        ' 2300
        ''' <summary>
        ''' Logic trig condition
        ''' </summary>
        ''' <remarks></remarks>
        Public stop_trg_logic As Short
        ' 2300
        ''' <summary>
        ''' Trg timer time in scan
        ''' </summary>
        ''' <remarks></remarks>
        Public trg_timer_interval As Byte
        ' 2300
        ''' <summary>
        ''' Trg time
        ''' </summary>
        ''' <remarks></remarks>
        Public trg_timer_time As Byte
        ' 2300
        ''' <summary>
        ''' Calc trg item
        ''' </summary>
        ''' <remarks></remarks>
        Public calcu_trg_item As Byte
        ' 2300
        ''' <summary>
        ''' Single trigger
        ''' </summary>
        ''' <remarks></remarks>
        Public single_trg As Byte
        ' 2300
        ''' <summary>
        ''' Calc trg level Hi
        ''' </summary>
        ''' <remarks></remarks>
        Public calcu_trg_level_high As Single
        ' 2300
        ''' <summary>
        ''' Calc trg level Low
        ''' </summary>
        ''' <remarks></remarks>
        Public calcu_trg_level_low As Single
        ' 2300
        ''' <summary>
        ''' Trigger out mode
        ''' </summary>
        ''' <remarks></remarks>
        Public trg_out_mode As Byte
        ' 2300
        ''' <summary>
        ''' Trigger width(in scan)
        ''' </summary>
        ''' <remarks></remarks>
        Public trg_out_time As Byte

        ' 2300
        ''' <summary>
        ''' Memory coupling 0=off,1=on
        ''' </summary>
        ''' <remarks></remarks>
        Public coupling As Byte

        ' 2300
        ''' <summary>
        ''' Trg mode level=0,area=1
        ''' </summary>
        ''' <remarks></remarks>
        Public trg_mode As Byte

        ' 2300
        ''' <summary>
        ''' num_event
        ''' </summary>
        ''' <remarks></remarks>
        Public num_event As Short

        ' 2300
        ''' <summary>
        ''' reserved4
        ''' </summary>
        ''' <remarks></remarks>
        Public reserved4 As Short

        ' 2300
        ''' <summary>
        ''' option_level_high
        ''' </summary>
        ''' <remarks></remarks>
        Public option_level_high As Single


        ' 2300
        ''' <summary>
        ''' option_level_low
        ''' </summary>
        ''' <remarks></remarks>
        Public option_level_low As Single

        ' 2300
        ''' <summary>
        ''' meas_mode 0:normal
        ''' </summary>
        ''' <remarks></remarks>
        Public mode As Byte

        ' 2300
        ''' <summary>
        ''' judgment selection(ok=0,ng=1,off=2) wave
        ''' </summary>
        ''' <remarks></remarks>
        Public wave_judge_setting As Byte

        ' 2300
        ''' <summary>
        ''' comp trig filter
        ''' </summary>
        ''' <remarks></remarks>
        Public wave_cmp_trigfilter As Short

        ' 2300
        ''' <summary>
        ''' calc judgment selection(ok=0,ng=1,off=2)
        ''' </summary>
        ''' <remarks></remarks>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=Module2321.CALC_MAX)> _
        Public calc_judge_setting(Module2321.CALC_MAX - 1) As Short

        ' 2300
        ''' <summary>
        ''' calc comp level
        ''' </summary>
        ''' <remarks></remarks>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=Module2321.CALC_MAX)> _
        Public calc_level(Module2321.CALC_MAX - 1) As z2321Level


        ' 2321
        Public start_data As Short
        Public end_data As Short

        ''' <summary>
        ''' Use only Header.
        ''' </summary>
        ''' <remarks></remarks>
        Public header_only As Byte

        ''' <summary>
        ''' SizeConst 19 matches the bound 18, which gives 19 elements, so the two numbers must
        ''' change together.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=19)> _
        Public reserved(18) As Byte

        Public ReadOnly Property ClassID() As Byte _
            Implements I2300ClassData.ClassID

            Get
                Return &H9D
            End Get

        End Property

        ''' <summary>
        ''' Reverses the byte order of the multi-byte fields in place, leaving the single bytes and
        ''' the fixed strings alone. Integers go through Conv4ByteEndian, Shorts through
        ''' Conv2ByteEndian and the named Single fields through Conv4ByteEndianMC.
        ''' </summary>
        Public Sub ConvEndian() _
            Implements I2300ClassData.ConvEndian

            With scaling
                .A = Conv4ByteEndianMC(.A)
                .B = Conv4ByteEndianMC(.B)
            End With

            record_length = Conv4ByteEndian(record_length)

            trig_analog_filter = Conv2ByteEndian(trig_analog_filter)
            trig_logic_filter = Conv2ByteEndian(trig_logic_filter)

            pre_trg = Conv4ByteEndian(pre_trg)

            start_trig_level_high = Conv4ByteEndianMC(start_trig_level_high)
            start_trig_level_low = Conv4ByteEndianMC(start_trig_level_low)

            start_trg_condition = Conv2ByteEndian(start_trg_condition)
            start_trg_logic = Conv2ByteEndian(start_trg_logic)

            stop_trg_delay = Conv4ByteEndian(stop_trg_delay)

            stop_trg_level_high = Conv4ByteEndianMC(stop_trg_level_high)
            stop_trg_level_low = Conv4ByteEndianMC(stop_trg_level_low)

            stop_trg_condition = Conv2ByteEndian(stop_trg_condition)
            stop_trg_logic = Conv2ByteEndian(stop_trg_logic)

            calcu_trg_level_high = Conv4ByteEndianMC(calcu_trg_level_high)
            calcu_trg_level_low = Conv4ByteEndianMC(calcu_trg_level_low)

            option_level_high = Conv4ByteEndianMC(option_level_high)
            option_level_low = Conv4ByteEndianMC(option_level_low)

            num_event = Conv2ByteEndian(num_event)

            wave_cmp_trigfilter = Conv2ByteEndian(wave_cmp_trigfilter)

            ' GetUpperBound ties the loop to the array length, indexes 0 to 3 for a CALC_MAX of 4.
            For i = 0 To calc_judge_setting.GetUpperBound(0)
                calc_judge_setting(i) = Conv2ByteEndian(calc_judge_setting(i))
            Next i

            ' The Singles in calc_level take a different route: the swapped value is held in an
            ' Integer, and CopyMemory writes its 4 bytes back over the Single, so the field
            ' receives the swapped bit pattern rather than a numeric conversion.
            For i = 0 To calc_level.GetUpperBound(0)
                Dim buf As Integer = Conv4ByteEndian(calc_level(i).High)
                CopyMemory(calc_level(i).High, buf, 4)
                buf = Conv4ByteEndian(calc_level(i).Low)
                CopyMemory(calc_level(i).Low, buf, 4)
            Next i

            start_data = Conv2ByteEndian(start_data)
            end_data = Conv2ByteEndian(end_data)

        End Sub

        ''' <summary>
        ''' Tests for equality while ignoring coupling and trg_mode, and also unit_str when both
        ''' sides have scaling off. It copies Dest through serialization and overwrites those fields
        ''' on the copy with this object's values. Dest itself stays unchanged, and
        ''' CompMemory_SerializableObject then compares this object with the adjusted copy.
        ''' </summary>
        Public Function Compare(ByVal Dest As Class2300WaveChParameter) As Boolean
            Dim DestComp As Class2300WaveChParameter
            DestComp = CType(CloneSerializableObject(Dest), Class2300WaveChParameter)

            With DestComp
                .coupling = coupling
                .trg_mode = trg_mode

                ' And evaluates both IsScaleOff calls; if only one side has scaling off, unit_str
                ' still counts in the comparison.
                If Class2321.IsScaleOff(Me) And Class2321.IsScaleOff(Dest) Then
                    .unit_str = unit_str
                End If

            End With

            Return CompMemory_SerializableObject(Me, DestComp)
        End Function

    End Class

#End Region


#Region "Module 2321 Setting"
    ''' <summary>
    ''' The constructor fills the defaults for both channels, and Clone returns a deep copy made
    ''' through CloneSerializableObject, which is why every nested type here is marked
    ''' &lt;Serializable()&gt;.
    ''' </summary>
    <Serializable()> _
    Public Class ClassSetting2321
        Public Comment As String

        Public VersionNIOS As Integer
        Public VersionFPGA As Integer

        ''' <summary>
        ''' ModeComp keeps its False default because the settings constructor never sets it.
        ''' </summary>
        <Serializable()> _
        Public Structure StructMeas
            Public ModeComp As Boolean
            Public Range As Enum2321Range
            Public Sampling As Enum2321Sampling
            Public Filter As Enum2321Filter
            Public MemoryDIV As Enum2321MemoryDIV
            Public RecordLength As Integer

        End Structure
        ''' <summary>
        ''' Bound 1 gives two elements, indexed 0 and 1; Save, Trigger and Comp are sized the same
        ''' way.
        ''' </summary>
        Public Meas(1) As StructMeas

        ''' <summary>
        ''' ArrayCalc lists the eight flags in the order of Enum2321MemberInCH, Inst=0 to CF=7, so
        ''' an enum value can index it, and ArrayLogic lists CH1 to CH4. Each getter returns a new
        ''' array, so changing an element has no effect until the array is assigned back. Each
        ''' setter needs at least 8 or 4 elements or throws IndexOutOfRangeException; extra elements
        ''' are ignored.
        ''' </summary>
        <Serializable()> _
        Public Structure StructRecordSave

            Public Inst As Boolean
            Public Mean As Boolean
            Public Peak As Boolean
            Public Buttom As Boolean
            Public RMS As Boolean
            Public p_p As Boolean
            Public Ap As Boolean
            Public CF As Boolean
            Public CH1 As Boolean
            Public CH2 As Boolean
            Public CH3 As Boolean
            Public CH4 As Boolean
            Public Property ArrayCalc() As Boolean()
                Get
                    Return New Boolean() {Inst, Mean, Peak, Buttom, RMS, p_p, Ap, CF}
                End Get
                Set(ByVal Value As Boolean())
                    Inst = Value(0)
                    Mean = Value(1)
                    Peak = Value(2)
                    Buttom = Value(3)
                    RMS = Value(4)
                    p_p = Value(5)
                    Ap = Value(6)
                    CF = Value(7)
                End Set
            End Property
            Public Property ArrayLogic() As Boolean()
                Get
                    Return New Boolean() {CH1, CH2, CH3, CH4}
                End Get
                Set(ByVal Value As Boolean())
                    CH1 = Value(0)
                    CH2 = Value(1)
                    CH3 = Value(2)
                    CH4 = Value(3)
                End Set
            End Property
        End Structure
        Public Save(1) As StructRecordSave

        ''' <summary>
        ''' A class, not a structure, so a Trigger element stays Nothing until the settings
        ''' constructor creates one. Clone gives an independent deep copy through serialization.
        ''' </summary>
        <Serializable()> _
        Public Class StructTrigger

            '2300 Trig branch
            Public fTriggerAnd As Boolean


            Public fReduceWave As Boolean = False
            Public ReduceWaveCount As Integer = 2
            ''' <summary>
            ''' Run once and stop if True
            ''' </summary>
            ''' <remarks></remarks>
            Public SingleTigger As Boolean


            'start trigger
            Public fStartAnalog As Boolean
            Public fStartAnalogEx As Boolean
            Public fStartCalc As Boolean
            Public fStartLogic As Boolean
            Public fStartExt As Boolean
            Public fStartTimer As Boolean
            Public fStartChSync As Boolean
            Public StartAnalog As StructTriggerLevel

            ''' <summary>
            ''' For userEX
            ''' </summary>
            ''' <remarks></remarks>
            Public StartAnalogEx As StructTriggerLevel

            Public StartCalcMember As Enum2321MemberInCH
            Public StartCalc As StructTriggerLevel


            Public StartLogic As StructTriggerLogic

            Public StartExt As Enum2321TriggerType

            Public StartTimerInterval As Enum2321TimerInterval
            Public StartTimerDate As Integer

            'stop trigger
            Public fStopAnalog As Boolean
            Public fStopLogic As Boolean

            Public fStopExt As Boolean
            Public StopAnalog As StructTriggerLevel

            Public StopLogic As StructTriggerLogic


            Public StopExt As Enum2321TriggerType

            Public PreTrigger As Integer
            Public PostTrigger As Integer
            Public FilterAnalog As Integer
            Public FilterLogic As Integer

            Public TriggerOut As Enum2321TriggerOut
            Public TriggerOutSec As Integer

            Public SaveOnCompMode As Integer
            Public OutOnCompMode As Integer

            Public HeaderOnlyAtNormal As Boolean
            Public HeaderOnlyAtOK As Boolean
            Public HeaderOnlyAtNG As Boolean

            ''' <summary>
            ''' StartAnalog and the other level and logic fields are fields, not properties, so Init
            ''' works on them in place rather than on a copy. Every level starts as Up with both
            ''' limits at 5, every logic pattern as pX, and PreTrigger at 3200. No fStart or fStop
            ''' flag is set, so no start or stop source is enabled by default.
            ''' </summary>
            Public Sub New()
                StartAnalog.Init()
                StartAnalogEx.Init()
                StartCalc.Init()
                StartCalcMember = Enum2321MemberInCH.RMS
                StartLogic.Init()
                StartExt = Enum2321TriggerType.Up
                StartTimerDate = 0
                StartTimerInterval = Enum2321TimerInterval.t1Day
                StopAnalog.Init()
                StopLogic.Init()
                StopExt = Enum2321TriggerType.Up
                PreTrigger = 3200
                PostTrigger = 0
                FilterAnalog = 0
                FilterLogic = 0
                TriggerOut = Enum2321TriggerOut.WaveExist
                TriggerOutSec = 1
            End Sub

            Public Function Clone() As StructTrigger

                Return CType(CloneSerializableObject(Me), StructTrigger)

            End Function
        End Class

        <Serializable()> _
        Public Structure StructTriggerLevel

            Public Type As Enum2321TriggerType
            Public LoValue As Single
            Public HiValue As Single

            ''' <summary>
            ''' The index is the 2-bit condition code and the element is the enum value: 0
            ''' WindowOut, 1 Down, 2 WindowIn, 3 Up. The enum's own numbers differ (Up is 0), so a
            ''' code cannot be cast straight to Enum2321TriggerType. Because the array is Shared,
            ''' all instances use this one array, and it is not serialized.
            ''' </summary>
            Private Shared ConvTypeArray() As Enum2321TriggerType = New Enum2321TriggerType() { _
                Enum2321TriggerType.WindowOut, _
                Enum2321TriggerType.Down, _
                Enum2321TriggerType.WindowIn, _
                Enum2321TriggerType.Up}

            Public Sub Init()
                Type = Enum2321TriggerType.Up
                LoValue = 5
                HiValue = 5
            End Sub

            ''' <summary>
            ''' Takes the two bits starting at position rshift; the mask keeps the index within 0 to
            ''' 3, so any input maps to an entry. Example: trg_condition &amp;H0C with rshift 2
            ''' gives 3, so Type becomes Up.
            ''' </summary>
            Public Sub ConvTriggerType(ByVal trg_condition As Integer, ByVal rshift As Integer)
                trg_condition = trg_condition >> rshift
                trg_condition = trg_condition And &H3
                Type = ConvTypeArray(trg_condition)
            End Sub

            ''' <summary>
            ''' Reverse lookup of ConvTypeArray; every defined value, aliases included, is in the
            ''' array. A Type outside 0 to 3 finishes the loop without a Return, and the function
            ''' then gives Integer's default of 0. Example: Down returns 1 and Up returns 3.
            ''' </summary>
            Public Function Conv2300TriggerType() As Integer

                For i = 0 To ConvTypeArray.GetUpperBound(0)
                    If ConvTypeArray(i) = Type Then
                        Return i
                    End If
                Next

            End Function

        End Structure

        ''' <summary>
        ''' In the 2300 pattern word, bit 8+i marks channel i as significant and bit i gives its
        ''' level, for four channels. fAnd is not part of that word, and neither conversion touches
        ''' it.
        ''' </summary>
        <Serializable()> _
        Public Structure StructTriggerLogic

            Public fAnd As Boolean

            Public ptnCH1 As Enum2321LogicPattern
            Public ptnCH2 As Enum2321LogicPattern
            Public ptnCH3 As Enum2321LogicPattern
            Public ptnCH4 As Enum2321LogicPattern

            Public Sub Init()
                fAnd = False
                ptnCH1 = Enum2321LogicPattern.pX
                ptnCH2 = Enum2321LogicPattern.pX
                ptnCH3 = Enum2321LogicPattern.pX
                ptnCH4 = Enum2321LogicPattern.pX
            End Sub

            Public Property ArrayPattern() As Enum2321LogicPattern()
                Get
                    Return New Enum2321LogicPattern() {ptnCH1, ptnCH2, ptnCH3, ptnCH4}
                End Get
                Set(ByVal Value() As Enum2321LogicPattern)
                    ptnCH1 = Value(0)
                    ptnCH2 = Value(1)
                    ptnCH3 = Value(2)
                    ptnCH4 = Value(3)
                End Set
            End Property

            ''' <summary>
            ''' Decodes into a copy taken from ArrayPattern. Example: &amp;H0301 gives CH1 p1 (bits
            ''' 8 and 0 set), CH2 p0 (bit 9 set, bit 1 clear), and CH3 and CH4 pX. The level bit of
            ''' a channel whose enable bit is clear is dropped, and so is every bit above 11.
            ''' </summary>
            Public Sub ConvPattern(ByVal data2300 As Integer)
                Dim buf() As Enum2321LogicPattern = ArrayPattern

                Dim mask As Integer = &H1
                Dim maskX As Integer = &H100

                For i = 0 To buf.GetUpperBound(0)
                    If (data2300 And maskX) = 0 Then
                        buf(i) = Enum2321LogicPattern.pX
                    ElseIf (data2300 And mask) = 0 Then
                        buf(i) = Enum2321LogicPattern.p0
                    Else
                        buf(i) = Enum2321LogicPattern.p1
                    End If
                    mask <<= 1
                    maskX <<= 1
                Next

                ' Writes the decoded copy back; without this step the structure would keep its old
                ' patterns.
                ArrayPattern = buf

            End Sub

            ''' <summary>
            ''' Inverse of ConvPattern: pX adds nothing, p0 adds only the enable bit, and p1 adds
            ''' both bits. The largest result, all p1, is &amp;H0F0F, which fits in a Short.
            ''' Example: CH1 p1, CH2 p0 and the rest pX give &amp;H100 + &amp;H1 + &amp;H200 =
            ''' &amp;H0301.
            ''' </summary>
            Public Function Conv2300Pattern() As Short

                Dim buf() As Enum2321LogicPattern = ArrayPattern

                Dim data2300 As Integer = 0
                Dim mask As Integer = &H1
                Dim maskX As Integer = &H100

                For i = 0 To buf.GetUpperBound(0)

                    If buf(i) <> Enum2321LogicPattern.pX Then
                        data2300 += maskX
                        If buf(i) = Enum2321LogicPattern.p1 Then
                            data2300 += mask
                        End If
                    End If
                    mask <<= 1
                    maskX <<= 1
                Next

                Return CType(data2300, Short)
            End Function

        End Structure

        ''' <summary>
        ''' Its four comparison values match CALC_MAX and the element count of calc_level and
        ''' calc_judge_setting.
        ''' </summary>
        <Serializable()> _
        Public Class ClassComp

            <Serializable()> _
            Public Class ClassCompValue
                Public Parameter As Integer
                Public Level As StructTriggerLevel
                Public fUse As Boolean

                Public Sub New()
                    Level.Init()
                End Sub
            End Class

            <Serializable()> _
            Public Class ClassCompArea
                Public fUse As Boolean
                Public UseFileNo As Integer = 1
                Public fSelectByLogic As Boolean
                Public Filter As Integer
            End Class

            Public CompValue(3) As ClassCompValue
            Public Area As ClassCompArea

            ''' <summary>
            ''' Creates every ClassCompValue, so no element is Nothing. Each starts from Level.Init
            ''' (Up, limits 5 and 5). When the option is on, each is instead turned on with
            ''' Parameter 3 and limits 0.0 to 1.0.
            ''' </summary>
            Public Sub New()

                For i = 0 To CompValue.GetUpperBound(0)
                    CompValue(i) = New ClassCompValue

                    If Module9768Option.IsOptionDravoNorEnabled() Then
                        CompValue(i).fUse = True
                        CompValue(i).Parameter = 3
                        CompValue(i).Level.HiValue = 1.0F
                        CompValue(i).Level.LoValue = 0.0F
                    End If

                Next i
                Area = New ClassCompArea
            End Sub

            Public Function Clone() As ClassComp

                Return CType(CloneSerializableObject(Me), ClassComp)

            End Function

        End Class

        Public Trigger(1) As StructTrigger
        Public Comp(1) As ClassComp
        ''' <summary>
        ''' The constructor does not fill these 16 entries, so each stays Nothing until set.
        ''' </summary>
        Public AreaFile(MAX_AREA_DATA - 1) As String


        ''' <summary>
        ''' Gives both channels the same defaults, and creates a separate StructTrigger and
        ''' ClassComp for each, so the channels start without sharing an object.
        ''' </summary>
        Public Sub New()
            Comment = SysDefine.GetDefaultModuleName(14)

            For i = 0 To Meas.GetUpperBound(0)

                With Meas(i)
                    .Range = Enum2321Range.R5V
                    .Filter = Enum2321Filter.OFF
                    .Sampling = Enum2321Sampling.s1ms
                    .RecordLength = 32000

                    If Module9768Option.IsOptionDravoNorEnabled Then
                        .MemoryDIV = Enum2321MemoryDIV.Div4
                    Else
                        .MemoryDIV = Enum2321MemoryDIV.Div2
                    End If

                End With

                ' Save(i) is an array element, so the With block works on the stored structure,
                ' and assigning .ArrayCalc and .ArrayLogic back updates it.
                With Save(i)
                    Dim buf() As Boolean = .ArrayCalc

                    For k = 0 To buf.GetUpperBound(0)
                        buf(k) = True

                        ' With the option on, indexes 5 to 7 (p_p, Ap, CF) start off, giving
                        ' {True, True, True, True, True, False, False, False}; with it off, all
                        ' eight are True.
                        If Module9768Option.IsOptionDravoNorEnabled AndAlso (k >= 5 And k <= 7) Then
                            buf(k) = False
                        End If
                    Next k
                    .ArrayCalc = buf

                    buf = .ArrayLogic
                    For k = 0 To buf.GetUpperBound(0)
                        buf(k) = True
                    Next k
                    .ArrayLogic = buf
                End With

                Trigger(i) = New StructTrigger
                Comp(i) = New ClassComp
            Next i
        End Sub

        Public Function Clone() As ClassSetting2321
            Return CType(CloneSerializableObject(Me), ClassSetting2321)
        End Function

    End Class
#End Region


#Region "Enumuration"

    Public Enum Enum2321Range
        R50mV = 0
        R100mV = 1
        R200mV = 2
        R500mV = 3
        R1V = 4
        R2V = 5
        R5V = 6
        R10V = 7
        R20V = 8
        R50V = 9
    End Enum

    ''' <summary>
    ''' Values 0 to 18 run from 2.5 us to 100 ms, the span noted on the sampling byte.
    ''' </summary>
    Public Enum Enum2321Sampling
        s2_5us = 0
        s5us = 1
        s10us = 2
        s20us = 3
        s25us = 4
        s50us = 5
        s100us = 6
        s200us = 7
        s250us = 8
        s500us = 9
        s1ms = 10
        s2ms = 11
        s2_5ms = 12
        s5ms = 13
        s10ms = 14
        s20ms = 15
        s25ms = 16
        s50ms = 17
        s100ms = 18
    End Enum

    Public Enum Enum2321Filter
        OFF = 0
        f5Hz = 1
        f50Hz = 2
        f500Hz = 3
        f5kHz = 4
    End Enum

    ''' <summary>
    ''' Each step doubles the division: value n divides by 2^(n+1). Example: Div8 = 2 gives 2^3 = 8.
    ''' </summary>
    Public Enum Enum2321MemoryDIV
        Div2 = 0
        Div4 = 1
        Div8 = 2
        Div16 = 3
        Div32 = 4
    End Enum

    ''' <summary>
    ''' Level_High and Level_Low share the numbers of Up and Down, 0 and 1; the 2-bit codes come
    ''' from ConvTypeArray, not from these numbers.
    ''' </summary>
    Public Enum Enum2321TriggerType
        Up = 0
        Down = 1
        WindowOut = 2
        WindowIn = 3
        Level_High = Up
        Level_Low = Down
    End Enum

    ''' <summary>
    ''' The order equals ArrayCalc in StructRecordSave; Analog is another name for Inst at 0.
    ''' </summary>
    Public Enum Enum2321MemberInCH
        Inst = 0
        Mean = 1
        Peak = 2
        Buttom = 3
        RMS = 4
        p_p = 5
        Ap = 6
        CF = 7
        Analog = Inst
    End Enum

    ''' <summary>
    ''' These numbers are not the bit values, since p1 is 0 and p0 is 1, so patterns go through
    ''' ConvPattern and Conv2300Pattern.
    ''' </summary>
    Public Enum Enum2321LogicPattern
        p1 = 0
        p0 = 1
        pX = 2
    End Enum

    Public Enum Enum2321TriggerOut
        Continuous = 0
        Timer = 1
        WaveExist = 2
        ''' <summary>
        ''' Extend is another name for Timer, value 1.
        ''' </summary>
        Extend = Timer
    End Enum

    Public Enum Enum2321TimerInterval
        t1Min = 0
        t2Min = 1
        t5Min = 2
        t10Min = 3
        t15Min = 4
        t20Min = 5
        t30Min = 6
        t1Hour = 7
        t1Day = 8
        ''' <summary>
        ''' Day is another name for t1Day, value 8, which is the default StartTimerInterval.
        ''' </summary>
        Day = t1Day
    End Enum

#End Region


#Region "Save data structure setting"

    ''' <summary>
    ''' Groups one module's identity, record data, settings and member settings into one
    ''' serializable unit. MemberSetting has no size here, so it stays Nothing until it is assigned.
    ''' </summary>
    <Serializable()> _
    Public Structure StructSave2321
        Public Identity As ClassModuleIdentity
        Public Record As ClassRecord
        Public Setting2321 As ClassSetting2321
        Public MemberSetting() As ModuleMeasMember.ClassMeasMemberSetting
    End Structure

#End Region

End Module
