''' <summary>
''' Declares one CSV export call over a start/stop date range, returning success and optionally
''' filling an error message.
''' </summary>
Public Interface IFileOutListCSV

    Function OutCSV(ByVal FileName As String, _
                ByVal StartDate As Date, _
                ByVal StopDate As Date, _
                ByVal IsOutAlarm As Boolean, _
                ByVal ItemVisible() As Integer, _
                Optional ByRef ErrMsg As String = Nothing) As Boolean


End Interface
