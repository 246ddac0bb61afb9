''' <summary>
''' Holds one read batch: sample count, scaling values, ratio, sampling mode and sample arrays.
''' </summary>
Public Class Class2321ReadData

    Public DataNum As Integer
    Public ScalingA As Single
    Public ScalingB As Single
    Public Ratio As Single
    Public DtList_s() As Short
    Public DtList_f() As Single
    Public Sampling As Module2321.Enum2321Sampling

End Class
