Imports System.Windows
Imports System.Windows.Automation

Public Class SplitButtonResources

    ''' <summary>
    ''' Key to the Vista style for the SplitButton control
    ''' </summary>
    Public Shared ReadOnly Property VistaSplitButtonStyleKey() As Global.System.Windows.ComponentResourceKey
        Get
            ' Keys built by separate calls compare equal because they share type and id.
            Return New ComponentResourceKey(GetType(SplitButtonResources), "vistaSplitButtonStyle")
        End Get
    End Property
End Class
