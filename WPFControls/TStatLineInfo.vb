''' <summary>
''' Holds a label, an OptoGroup1Flags value and a show-generic-name switch as public fields, which
''' the constructor sets together; the switch defaults to True.
''' </summary>
Public Class TStatLineInfo
    Public Label As String = String.Empty
    Public OptoGroup1Flag As OptoGroup1Flags = OptoGroup1Flags.None
    Public ShowGenericName As Boolean = True

    Public Sub New(ByVal label As String, ByVal lineFlag As OptoGroup1Flags, Optional ByVal showGeneric As Boolean = True)
        Me.Label = label
        OptoGroup1Flag = lineFlag
        ShowGenericName = showGeneric
    End Sub
End Class
