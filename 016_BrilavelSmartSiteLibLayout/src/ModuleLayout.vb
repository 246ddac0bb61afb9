' Converts member lists in both directions for layout use: measurement members with a parent are
' looked up from record members, and enabled measurement members become new record members. Record
' indices are one-based and measurement indices zero-based, so each direction shifts the index by
' one.
Imports Brilavel.SmartSite.Data
Imports Brilavel.SmartSite.MainObject
Imports Brilavel.SmartSite.Lib
Imports Brilavel.SmartSite.Data.ClassConvert
Friend Module ModuleLayout

    ''' <summary>
    ''' Layout用に作成する
    ''' </summary>
    ''' <param name="rec"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function RecMemberToMeasMemeber(ByVal rec As List(Of ClassRecMember)) As List(Of ClassMeasMember)
        Dim ret As New List(Of ClassMeasMember)
        ' A Nothing input gives an empty list, not Nothing.
        If rec Is Nothing Then Return ret
        For Each it As ClassRecMember In rec
            If it.Parent IsNot Nothing Then
                Dim md As ClassMeasModule = TryCast(it.Parent, ClassMeasModule)
                ' ID_Lower is one-based, so a value of 1 selects MeasMember(0).
                ret.Add(md.MeasMember(it.ID_Lower - 1))
            End If
        Next
        Return ret
    End Function
    ''' <summary>
    ''' Layout用一時オブジェクトをここで作成する
    '''  Unit, UnitText, Exp, DistanceDigit 等、情報を含めない
    '''  Meas をもとにしてRecオブジェクトを作成するだけ
    ''' </summary>
    ''' <param name="meas"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function MeasMemberToRecMember(ByVal meas As List(Of ClassMeasMember)) As List(Of ClassRecMember)
        Dim ret As New List(Of ClassRecMember)
        If meas Is Nothing Then Return ret

        For Each it As ClassMeasMember In meas
            ' Disabled members are skipped, so the result can be shorter than the input.
            If it.Enabled Then
                ' The index passed is MeasMemberIndex plus one, so measurement index 0 becomes 1.
                Dim rec As New ClassRecMember(Nothing, it.Parent, it.Parent.ComID, it.Parent.ModuleID, it.MeasMemberIndex + 1)
                ' The type text is "LOGIC" for logic members and "INST" otherwise.
                rec.SetMemberInfo(1, it.Parent.ModuleComment, it.Comment, it.UnitWithoutExp, it.DigitNumber, ModuleValue.ToExpReal(it.DgtExpIndex) _
                                  , CStr(IIf(it.IsLogic, "LOGIC", "INST")), -1, 0, Date.MinValue)

                ret.Add(rec)
            End If
        Next
        Return ret

    End Function

End Module
