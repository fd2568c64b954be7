''' <summary>
''' Seven measured quantities, with fixed integer codes from 0 through 6.
''' </summary>
Public Enum LineTypes As Integer
    Speed = 0
    Torque = 1
    CFM = 2
    Power = 3
    Temperature = 4
    Voltage = 5
    Efficiency = 6
End Enum
