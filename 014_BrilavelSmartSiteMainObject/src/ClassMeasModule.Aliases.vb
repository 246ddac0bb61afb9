Partial Public MustInherit Class ClassMeasModule

    ''' <summary>モジュール種別の別名(TW4NV は 2342 アラーム監視モジュール)</summary>
    Public Enum MearModuleKind As Integer
        TW4NV = SysDefine.MODULE_2342
    End Enum

    ''' <summary>記録モードごとの記録メンバー(RecMember と同じ)</summary>
    Default Public ReadOnly Property Item(ByVal RecordMode As Integer) As ClassMeasMember()
        Get
            ' Indexing the module by record mode gives the same array that RecMember returns, so
            ' m(mode) and m.RecMember(mode) can be used in place of each other.
            Return RecMember(RecordMode)
        End Get
    End Property

    ''' <summary>
    ''' 記録チャンネルが対応する測定チャンネル。記録メンバーは測定メンバーそのものなので、
    ''' メンバー自身を返す。
    ''' </summary>
    Public Shared Function ChoiceCorrespondCH(ByVal Member As ClassMeasMember) As ClassMeasMember
        ' This is an identity mapping: the caller gets back the very object it passed, and Nothing
        ' comes back as Nothing.
        Return Member
    End Function

End Class
