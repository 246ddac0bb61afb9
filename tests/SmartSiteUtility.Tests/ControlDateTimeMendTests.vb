Imports SmartSiteUtility
Imports Xunit

Partial Public Class MainWindowTests

    ''' <summary>
    ''' The start/stop time boxes (ControlDateTime) only list the years 2000 to 2037. A date outside them, shown
    ''' after another date, reads back as no value, not as the old year with the new month, day and time.
    ''' </summary>
    <Fact>
    Public Sub DateTimeWithAYearOutOfTheListReadsBackAsNoValue()
        Using c As New ControlDateTime
            c.DateTime = New Date(2024, 5, 6, 7, 8, 0)
            Assert.Equal(New Date(2024, 5, 6, 7, 8, 0), c.DateTime)
            c.DateTime = New Date(1999, 2, 3, 4, 5, 0)
            Assert.Equal(Date.MinValue, c.DateTime)
        End Using
    End Sub

End Class
