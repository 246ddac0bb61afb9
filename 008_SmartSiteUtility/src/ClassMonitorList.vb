''' <summary>データクラス</summary>
Public Class ClassMonitorList

    ''' <summary>
    ''' One row of monitor data, with public fields set by the caller and read back through the ml
    ''' properties below.
    ''' </summary>
    Public ComID As Integer
    Public ModuleID As Integer
    Public ModuleComment As String
    Public CHComment As String
    Public Monitor As String
    Public Unit As String
    Public Low As String
    Public Hi As String

    ''' <summary>
    ''' Builds a bracketed key from the two IDs; ComID 5 and ModuleID 7 give [05]-[07].
    ''' </summary>
    Public ReadOnly Property mlID As String
        Get
            Return "[" & ComID.ToString("00") & "]-[" & ModuleID.ToString("00") & "]"
        End Get
    End Property

    Public ReadOnly Property mlMComment As String
        Get
            Return ModuleComment
        End Get
    End Property

    Public ReadOnly Property mlComment As String
        Get
            Return CHComment
        End Get
    End Property

    ''' <summary>
    ''' The only writable wrapper; the read-only ones still expose fields that can be assigned
    ''' directly.
    ''' </summary>
    Public Property mlValue As String
        Get
            Return Monitor
        End Get
        Set(ByVal value As String)
            Monitor = value
        End Set
    End Property

    Public ReadOnly Property mlUnit As String
        Get
            Return Unit
        End Get
    End Property

    Public ReadOnly Property mlLow As String
        Get
            Return Low
        End Get
    End Property

    Public ReadOnly Property mlHi As String
        Get
            Return Hi
        End Get
    End Property

End Class
