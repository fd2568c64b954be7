''' <summary>
''' The motor inputs that changed since the last MotorInputsChanged event; Reset clears them all.
''' </summary>
Public Class MotorInputsEventArgs
    Inherits EventArgs

    Public Property PWMChanged As Boolean
    Public Property PowerChanged As Boolean
    Public Property HumidityLine As Boolean
    Public Property TStatLines As TStatLineFlags = TStatLineFlags.None
    Public Property FieldSelectTaps As FieldSelectTapFlags = FieldSelectTapFlags.None

    Public Sub Reset()
        PWMChanged = False
        PowerChanged = False
        HumidityLine = False
        TStatLines = TStatLineFlags.None
        FieldSelectTaps = FieldSelectTapFlags.None
    End Sub
End Class
