''' <summary>
''' Base of the toolbox's own exceptions: the message says what the screen was doing, the inner
''' exception keeps the original failure.
''' </summary>
Public Class cECMToolboxException
    Inherits Exception

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

    Public Sub New(ByVal message As String, ByVal innerException As Exception)
        MyBase.New(message, innerException)
    End Sub

End Class

''' <summary>A configuration screen failed to read or show the motor memory.</summary>
Public Class CustomerConfigException
    Inherits cECMToolboxException

    Public Sub New(ByVal message As String, ByVal innerException As Exception)
        MyBase.New(message, innerException)
    End Sub

End Class

''' <summary>The memory image asks for a feature this screen cannot show.</summary>
Public Class FeatureNotSupportedException
    Inherits cECMToolboxException

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

End Class

''' <summary>The link to the motor or test box is missing or busy.</summary>
Public Class CommException
    Inherits cECMToolboxException

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

End Class

''' <summary>The lab parameter grid failed.</summary>
Public Class LabEditorException
    Inherits cECMToolboxException

    Public Sub New(ByVal message As String, ByVal innerException As Exception)
        MyBase.New(message, innerException)
    End Sub

End Class

''' <summary>The byte editor failed.</summary>
Public Class MemoryEditorException
    Inherits cECMToolboxException

    Public Sub New(ByVal message As String, ByVal innerException As Exception)
        MyBase.New(message, innerException)
    End Sub

End Class
