' Converts RecMemberAttribute values to and from their fixed code strings and to localized display
' names, looking both up by the enum's integer value. The enum order, _RecMemberAttributeString
' and _AttributeDispString must line up index for index.
Imports Brilavel.SmartSite.Lib
Public Module ModuleLib

    'Note: Don't change order
    Public Enum RecMemberAttribute As Integer
        Ave
        Max
        Min
        Inst
        Integ
        Logic
    End Enum

    ''' <summary>
    ''' Index equals enum value, for example "MAX" at index 1 corresponds to Max.
    ''' </summary>
    Private _RecMemberAttributeString() As String = {"AVE", "MAX", "MIN", "INST", "INTEG", "LOGIC"}
    Private _AttributeDispString() As String = {My.Resources.Res_FormBaseList.Res_AveValue, _
                                                My.Resources.Res_FormBaseList.Res_MaxValue, _
                                                My.Resources.Res_FormBaseList.Res_MinValue, _
                                                My.Resources.Res_FormBaseList.Res_InstValue, _
                                                My.Resources.Res_FormBaseList.Res_IntegValue, _
                                                My.Resources.Res_FormBaseList.Res_LogicValue}

    ''' <summary>
    ''' Values outside the array bounds give an empty string.
    ''' </summary>
    Public Function ToRecMemberAttributeString(ByVal Attr As Integer) As String
        If 0 <= Attr AndAlso Attr <= _RecMemberAttributeString.GetUpperBound(0) Then
            Return _RecMemberAttributeString(Attr)
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Matches linearly against the codes; no match, including a Nothing string, falls back to
    ''' Inst.
    ''' </summary>
    Public Function ToRecMemberAttribute(ByVal s As String) As RecMemberAttribute
        For i As Integer = 0 To _RecMemberAttributeString.GetUpperBound(0)
            If s = _RecMemberAttributeString(i) Then
                Return CType(i, RecMemberAttribute)
            End If
        Next
        Return ModuleLib.RecMemberAttribute.Inst
    End Function

    ''' <summary>
    ''' Uses the same bounds rule as ToRecMemberAttributeString, returning an empty string when out
    ''' of range.
    ''' </summary>
    Public Function AttributeDispString(ByVal attr As Integer) As String
        If 0 <= attr AndAlso attr <= _AttributeDispString.GetUpperBound(0) Then
            Return _AttributeDispString(attr)
        End If
        Return ""
    End Function

End Module
