''' <summary>
''' Event data for an error notice. It holds a SourceType naming where the error came from, such as
''' MaxFailures, ComPort or Analyzer, with Unknown as zero. It also holds a message text, which
''' falls back to a generic default when the constructor gets none.
''' </summary>
Public Class ErrorEventArgs
    Inherits EventArgs
    Public Property Source() As SourceType
        Get
            Return _source
        End Get
        Set(ByVal value As SourceType)
            _source = value
        End Set
    End Property
    Private _source As SourceType
    Public Property ErrorMsg() As String
        Get
            Return _errorMsg
        End Get
        Set(ByVal value As String)
            _errorMsg = value
        End Set
    End Property
    Private _errorMsg As String
    ' Constructors.
    Public Sub New(ByVal source As SourceType, Optional ByVal msg As String = "Error Occurred")
        MyBase.New()
        Me.Source = source
        Me.ErrorMsg = msg
    End Sub
    Public Enum SourceType
        Unknown = 0
        MaxFailures = 1
        SetPWMState = 2
        ReadMotorState = 3
        DevBox = 4
        Analyzer = 5
        ComPort = 6
    End Enum
End Class
