''' <summary>
''' Pairs a line label with its OptoGroup2Flags value and a flag, true by default, for showing the
''' generic name.
''' </summary>
Public Class FieldSelectLineInfo
    Public Label As String = String.Empty
    Public OptoGroup2Flag As OptoGroup2Flags = OptoGroup2Flags.None
    Public ShowGenericName As Boolean = True
    Public Sub New(ByVal label As String, ByVal lineFlag As OptoGroup2Flags, Optional showGeneric As Boolean = True)
        Me.Label = label
        Me.OptoGroup2Flag = lineFlag
        Me.ShowGenericName = showGeneric
    End Sub
End Class
