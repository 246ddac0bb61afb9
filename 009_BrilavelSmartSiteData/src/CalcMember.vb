' Stores side data for an HRP file (start and end comments, and a run/pause schedule) as XML in a
' folder named after that file, and turns a run/pause timestamp list into elapsed spans. Each
' Write/Read pair builds its path through MakeXMLFile and hands the object to
' ModuleSystem.ObjectSerialize or ObjectDeserialize. Only end comments are Base64-encoded line by
' line on write and decoded on read. CalcTotalSpan, CalcExecSpan and IsSuspendSpan each run the
' single walk in CalcSpanAndIsSuspend and return one of its outputs. The other setting classes
' only hold fields.
Imports System.IO
Imports System.Xml.Serialization
Imports Brilavel.SmartSite.Lib
Public Class ClassCalcMemberSetting
    Public Comment As String = Nothing
    Public Interval As Integer = 0
    Public UnitWithoutExp As String = Nothing
    Public DgtExpValue As Integer = 0
    ''' <summary>
    ''' Starts at Integer.MinValue, unlike ClassRecMember, whose constructor starts DgtNum at -1.
    ''' </summary>
    Public DgtNum As Integer = Integer.MinValue
    Public Attribute As ModuleLib.RecMemberAttribute = ModuleLib.RecMemberAttribute.Inst
End Class
Public Class ClassScaleSetting
    Public A As Double
    Public B As Double
    Public Exp As Double
End Class
<Serializable()> _
Public Class ClassPowerCalcSetting
    Public Name As String
    Public Wiring As Integer
    Public Volt1 As Single
    Public Volt2 As Single
    Public Pf As Single
    Public DgtExpValue As Integer
End Class
Public Class ClassOverCorrectSetting
    Public fLoConv As Boolean
    Public fHiConv As Boolean
    Public Lo As Single
    Public Hi As Single
    Public LoConv As Single
    Public HiConv As Single
End Class
Public Class ClassHrpFileEx

    ''' <summary>
    ''' Stores the comment lines as plain text exactly as passed. A Nothing list replaces the
    ''' record's default empty list.
    ''' </summary>
    Public Shared Function WriteStartComment(ByVal HrpFile As String, ByVal CommentDate As Date, ByVal Comments As List(Of String)) As Boolean
        Dim XmlRecComment As New ClassRecComment
        Dim XMLFile As String = MakeXMLFile(HrpFile, "RecComment.xml")

        XmlRecComment.CommentDate = CommentDate
        XmlRecComment.Comments = Comments

        Return ModuleSystem.ObjectSerialize(XMLFile, XmlRecComment, False)
    End Function

    ''' <summary>
    ''' TryCast turns a missing or wrongly typed result into Nothing instead of throwing.
    ''' </summary>
    Public Shared Function ReadStartComment(ByVal HrpFile As String) As ClassRecComment
        Dim XMLFile As String = MakeXMLFile(HrpFile, "RecComment.xml")

        Return TryCast(ModuleSystem.ObjectDeserialize(XMLFile, GetType(ClassRecComment)), ClassRecComment)
    End Function

    ''' <summary>
    ''' Each line is Base64-encoded before saving, so only ReadEndComment reads these back as text.
    ''' When Comments is Nothing, the new record keeps its empty list.
    ''' </summary>
    Public Shared Function WriteEndComment(ByVal HrpFile As String, ByVal CommentDate As Date, ByVal Comments As List(Of String)) As Boolean
        Dim XmlRecComment As New ClassRecComment
        Dim XMLFile As String = MakeXMLFile(HrpFile, "EndComment.xml")

        XmlRecComment.CommentDate = CommentDate
        If Comments IsNot Nothing Then
            Dim Bases64List As New List(Of String)
            For Each s As String In Comments
                Bases64List.Add(ModuleString.ToBase64(s))
            Next
            XmlRecComment.Comments = Bases64List
        End If

        Return ModuleSystem.ObjectSerialize(XMLFile, XmlRecComment, False)
    End Function

    Public Shared Function ReadEndComment(ByVal HrpFile As String) As ClassRecComment
        Dim XMLFile As String = MakeXMLFile(HrpFile, "EndComment.xml")

        Dim XmlRecComment As New ClassRecComment
        XmlRecComment = TryCast(ModuleSystem.ObjectDeserialize(XMLFile, GetType(ClassRecComment)), ClassRecComment)
        ' An absent or unreadable file ends here, before the decode loop touches Comments.
        If XmlRecComment Is Nothing Then
            Return Nothing
        End If

        If XmlRecComment.Comments IsNot Nothing Then
            Dim NotBases64List As New List(Of String)
            For Each s As String In XmlRecComment.Comments
                NotBases64List.Add(ModuleString.FromBase64(s))
            Next

            XmlRecComment.Comments = NotBases64List
        End If

        Return XmlRecComment
    End Function


    ''' <summary>
    ''' DateList is stored unchanged, in the start, pause, resume order that CalcSpanAndIsSuspend
    ''' walks, with index 0 as the first start.
    ''' </summary>
    Public Shared Function WriteSchedule(ByVal HrpFile As String, ByVal Completed As Boolean, DateList As List(Of Date)) As Boolean
        Dim XmlRecSchedule As New ClassRecSchedule
        Dim XMLFile As String = MakeXMLFile(HrpFile, "Schedule.xml")

        XmlRecSchedule.Completed = Completed
        XmlRecSchedule.ActionDateList = DateList

        Return ModuleSystem.ObjectSerialize(XMLFile, XmlRecSchedule, False)
    End Function
    Public Shared Function ReadSchedule(ByVal HrpFile As String) As ClassRecSchedule
        Dim XMLFile As String = MakeXMLFile(HrpFile, "Schedule.xml")

        Return TryCast(ModuleSystem.ObjectDeserialize(XMLFile, GetType(ClassRecSchedule)), ClassRecSchedule)
    End Function

    ''' <summary>
    ''' Puts the XML in a subfolder next to the HRP file, named after it without its extension. For
    ''' example, D:\rec\run1.hrp with RecComment.xml gives D:\rec\run1\RecComment.xml. An empty or
    ''' Nothing HrpFile yields String.Empty instead of a path.
    ''' </summary>
    Private Shared Function MakeXMLFile(ByVal HrpFile As String, ByVal xmlName As String) As String
        If ModuleString.IsNullOrEmpty(HrpFile) Then
            Return String.Empty
        End If

        Return Path.Combine(Path.Combine(System.IO.Path.GetDirectoryName(HrpFile), Path.GetFileNameWithoutExtension(HrpFile)), xmlName)
    End Function

    Public Shared Function CalcTotalSpan(ByVal d As Date, DateList As List(Of Date), ByVal Completed As Boolean) As TimeSpan
        Dim TotalSpan As TimeSpan, ExecSpan As TimeSpan, IsSuspend As Boolean
        CalcSpanAndIsSuspend(d, DateList, Completed, TotalSpan, ExecSpan, IsSuspend)
        Return TotalSpan
    End Function
    ''' <summary>
    ''' The locals are passed crosswise, so the variable named TotalSpan receives the ExecSpan
    ''' output, and the value returned is the running-only time.
    ''' </summary>
    Public Shared Function CalcExecSpan(ByVal d As Date, DateList As List(Of Date), ByVal Completed As Boolean) As TimeSpan
        Dim TotalSpan As TimeSpan, ExecSpan As TimeSpan, IsSuspend As Boolean
        CalcSpanAndIsSuspend(d, DateList, Completed, ExecSpan, TotalSpan, IsSuspend)
        Return TotalSpan
    End Function
    ''' <summary>
    ''' Completed only affects TotalSpan, so passing False leaves the IsSuspend result unchanged.
    ''' </summary>
    Public Shared Function IsSuspendSpan(ByVal d As Date, DateList As List(Of Date)) As Boolean
        Dim TotalSpan As TimeSpan, ExecSpan As TimeSpan, IsSuspend As Boolean
        CalcSpanAndIsSuspend(d, DateList, False, TotalSpan, ExecSpan, IsSuspend)
        Return IsSuspend
    End Function
    ''' <summary>
    ''' Reads DateList as alternating run and pause moments, starting with a run at index 0. Up to
    ''' StdDate it sums the whole time since the first entry (TotalSpan) and the running part of it
    ''' (ExecSpan), and IsSuspend tells whether StdDate falls in a pause. Example: entries 10:00,
    ''' 10:30, 11:00 and StdDate 11:15 give 30 min running, 30 min paused, then 15 min running after
    ''' the odd-count end, so TotalSpan is 75 min, ExecSpan 45 min and IsSuspend False.
    ''' </summary>
    Private Shared Sub CalcSpanAndIsSuspend(ByVal StdDate As Date, _
                                            ByVal DateList As List(Of Date), _
                                            ByVal Completed As Boolean, _
                                            ByRef TotalSpan As TimeSpan, ByRef ExecSpan As TimeSpan, _
                                            ByRef IsSuspend As Boolean)
        TotalSpan = TimeSpan.Zero
        ExecSpan = TimeSpan.Zero
        IsSuspend = False

        ' With an empty or Nothing list, or a StdDate before the first entry, all outputs stay
        ' zero and IsSuspend stays False. That check uses the values before truncation.
        If DateList Is Nothing OrElse DateList.Count = 0 Then
            Return
        End If
        '現在の日時がリストの先頭より古いならば0
        If StdDate < DateList(0) Then
            Return
        End If

        '秒以下を捨てる
        StdDate = New Date((StdDate.Ticks \ TimeSpan.TicksPerSecond) * TimeSpan.TicksPerSecond)
        ' The first entry is cut to whole seconds like StdDate, so sub-second parts never enter
        ' any span.
        Dim PrevStartUnixTime As DateTime = New Date((DateList(0).Ticks \ TimeSpan.TicksPerSecond) * TimeSpan.TicksPerSecond)

        Dim d As DateTime = StdDate

        For i As Integer = 1 To DateList.Count - 1
            ' The interval ending at entry i counts as paused when i is even: i=1 closes the first
            ' run and i=2 closes the first pause.
            d = New Date((DateList(i).Ticks \ TimeSpan.TicksPerSecond) * TimeSpan.TicksPerSecond)
            '奇数ならSuspend中
            IsSuspend = ((i And 1) = 0)

            '現在の時間がDate(i)より手前ならば終了。｢その時間を含めて｣の合計値を返す。
            If StdDate <= d Then
                ' StdDate lies inside this interval, so only the part up to StdDate counts. For
                ' example, with 10:00, 10:30, 11:00 and StdDate 10:45, TotalSpan ends at 45 min,
                ' ExecSpan at 30 min and IsSuspend is True.
                Dim span As TimeSpan = StdDate - PrevStartUnixTime
                TotalSpan += span
                If IsSuspend Then
                    Return
                Else
                    ExecSpan += span
                End If
                Return
            End If

            Dim span2 As TimeSpan = d - PrevStartUnixTime
            TotalSpan += span2
            If Not IsSuspend Then
                ExecSpan += span2
            End If

            PrevStartUnixTime = d
        Next
        ' Past the last entry, an odd count means the last entry started a run, so the time up to
        ' StdDate counts toward both spans. An even count means a pause, which adds to TotalSpan
        ' only while not Completed.
        IsSuspend = ((DateList.Count And 1) = 0)
        If Not IsSuspend Then
            Dim span3 As TimeSpan = StdDate - PrevStartUnixTime
            TotalSpan += span3
            ExecSpan += span3
        Else
            If Not Completed Then
                'Suspend中かつ完了していない場合
                TotalSpan += StdDate - PrevStartUnixTime
            End If
        End If
    End Sub

End Class

''' <summary>
''' Record serialized for both comment files; Comments starts as an empty list.
''' </summary>
<Serializable()> _
Public Class ClassRecComment
    Public CommentDate As Date                  'コメントを付けた時間
    Public Comments As New List(Of String)
End Class
''' <summary>
''' Schedule record read back by ReadSchedule; ActionDateList starts empty.
''' </summary>
<Serializable()> _
Public Class ClassRecSchedule
    Public Completed As Boolean                 '完了しているか
    Public ActionDateList As New List(Of Date)  '実行/一時停止した日時の配列
End Class
