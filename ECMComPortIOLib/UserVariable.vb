''' <summary>
''' Holds the cutback slope choices that MotorControl.SetCutbackSlope sends to the motor as a single
''' byte with the cutback slope command.
''' </summary>
Public Module UserVariable

    ''' <summary>Cutback slope choices; the value is the byte the motor takes with the cutback slope command.</summary>
    Public Enum PercentCutBackSlope As Byte
        ''' <summary>
        ''' The members run from 1 to 24 in declaration order, and each one after this takes the
        ''' previous value plus one. No member has the value 0, so the enum's default value matches
        ''' none of them.
        ''' </summary>
        _CutBackSlope_Slow_16ms1 = 1
        _CutBackSlope_Med_32ms1
        _CutBackSlope_Fast_64ms1
        _CutBackSlope_001_004ms1
        _CutBackSlope_002_002ms1
        _CutBackSlope_004_003ms1
        _CutBackSlope_016_006ms1
        _CutBackSlope_032_007ms1
        _CutBackSlope_064_008ms1
        _CutBackSlope_1024_128ms1
        _CutBackSlope_1024_256ms1
        _CutBackSlope_1000_250ms1
        _CutBackSlope_128_020ms1
        _CutBackSlope_700_035ms1
        _CutBackSlope_500_030ms1
        _CutBackSlope_600_031ms1
        _CutBackSlope_004_044ms1
        _CutBackSlope_008_005ms1
        _CutBackSlope_900_060ms1
        _CutBackSlope_032_012ms1
        _CutBackSlope_008_073ms1
        _CutBackSlope_2000_094ms1
        _CutBackSlope_1500_093ms1
        _CutBackSlope_2500_095ms1
    End Enum

End Module
