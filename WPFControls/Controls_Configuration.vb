' Defines enumerations only; none of them has code acting on it here. The three OptoGroup2
' variants each pack four two-bit selections (cool, heat, adjust, delay) into one byte, one bit in
' phase and one out of phase. Every position A to D is named as the sum of those bits, and the
' variants differ only in which bit each signal occupies. The other enums give byte masks for
' further opto groups, field-select taps and positions, mains frequency, box mode and thermostat
' lines.
Option Strict On

#Region "Enums"
''' <summary>
''' Each signal owns two bits: an in-phase bit in the low nibble and an out-of-phase bit in the high
''' nibble. Positions combine them, e.g. Cool_D = CoolInPhase (1) + CoolOutOfPhase (16) = 17, and
''' Adj_Test = 4 + 64 = 68.
''' </summary>
<Flags()> _
Public Enum OptoGroup2Flags As Byte
    None = CByte(0)
    CoolInPhase = CByte(1)
    HeatInPhase = CByte(2)
    AdjInPhase = CByte(4)
    DelayInPhase = CByte(8)
    CoolOutOfPhase = CByte(16)
    HeatOutOfPhase = CByte(32)
    AdjOutOfPhase = CByte(64)
    DelayOutOfPhase = CByte(128)
    ''' <summary>
    ''' The _A and Adj_Norm positions are zero, so they equal None. They are recognised by both of a
    ''' signal's bits being clear after masking, not by a bit test, since Enum.HasFlag with a zero
    ''' value always returns True.
    ''' </summary>
    Cool_A = CByte(0)
    Cool_B = CByte(1)
    Cool_C = OptoGroup2Flags.CoolOutOfPhase
    Cool_D = CByte(17)
    Heat_A = CByte(0)
    Heat_B = CByte(2)
    Heat_C = OptoGroup2Flags.HeatOutOfPhase
    Heat_D = CByte(34)
    Delay_A = CByte(0)
    Delay_B = CByte(8)
    Delay_C = OptoGroup2Flags.DelayOutOfPhase
    Delay_D = CByte(136)
    Adj_Norm = CByte(0)
    Adj_Plus = CByte(4)
    Adj_Minus = OptoGroup2Flags.AdjOutOfPhase
    Adj_Test = CByte(68)
End Enum
''' <summary>
''' This is the same scheme with each nibble bit-reversed: cool sits at 8 and 128, delay at 1 and
''' 16. So Cool_D = 8 + 128 = 136 and Delay_D = 1 + 16 = 17, and a byte in this layout is not
''' interchangeable with an OptoGroup2Flags value by a plain cast.
''' </summary>
Public Enum OptoGroup2ReceivedFlags As Byte
    None = CByte(0)
    CoolInPhase = CByte(8)
    HeatInPhase = CByte(4)
    AdjInPhase = CByte(2)
    DelayInPhase = CByte(1)
    CoolOutOfPhase = CByte(128)
    HeatOutOfPhase = CByte(64)
    AdjOutOfPhase = CByte(32)
    DelayOutOfPhase = CByte(16)
    Cool_A = CByte(0)
    Cool_B = CByte(8)
    Cool_C = OptoGroup2ReceivedFlags.CoolOutOfPhase
    Cool_D = CByte(136)
    Heat_A = CByte(0)
    Heat_B = CByte(4)
    Heat_C = OptoGroup2ReceivedFlags.HeatOutOfPhase
    Heat_D = CByte(68)
    Delay_A = CByte(0)
    Delay_B = CByte(1)
    Delay_C = CByte(16)
    Delay_D = CByte(17)
    Adj_Norm = CByte(0)
    Adj_Plus = CByte(2)
    Adj_Minus = OptoGroup2ReceivedFlags.AdjOutOfPhase
    Adj_Test = CByte(34)
End Enum
''' <summary>
''' Values match OptoGroup2Flags bit for bit, so a value converts between the two with a plain byte
''' cast.
''' </summary>
Public Enum OptoGroup2X13ReceivedFlags As Byte
    None = CByte(0)
    CoolInPhase = CByte(1)
    HeatInPhase = CByte(2)
    AdjInPhase = CByte(4)
    DelayInPhase = CByte(8)
    CoolOutOfPhase = CByte(16)
    HeatOutOfPhase = CByte(32)
    AdjOutOfPhase = CByte(64)
    DelayOutOfPhase = CByte(128)
    Cool_A = CByte(0)
    Cool_B = CByte(1)
    Cool_C = OptoGroup2X13ReceivedFlags.CoolOutOfPhase
    Cool_D = CByte(17)
    Heat_A = CByte(0)
    Heat_B = CByte(2)
    Heat_C = OptoGroup2X13ReceivedFlags.HeatOutOfPhase
    Heat_D = CByte(34)
    Delay_A = CByte(0)
    Delay_B = CByte(8)
    Delay_C = OptoGroup2X13ReceivedFlags.DelayOutOfPhase
    Delay_D = CByte(136)
    Adj_Norm = CByte(0)
    Adj_Plus = CByte(4)
    Adj_Minus = OptoGroup2X13ReceivedFlags.AdjOutOfPhase
    Adj_Test = CByte(68)
End Enum

<Flags()> Public Enum X13OptoGroupFlags As Byte
    None = 0
    T1 = &H44&
    T2 = &H1&
    T3 = &H22&
    T4 = &H8&
    T5 = &H88&
End Enum
''' <summary>
''' S4 and S5 are unions of earlier members: S4 = S3 Or S1 (136 Or 4 = 140), and S5 = S3 Or S2 (136
''' Or 68 = 204).
''' </summary>
<Flags()> Public Enum _142ROptoGroupFlags As Byte
    None = 0
    S1 = CByte(4)
    S2 = CByte(68)
    S3 = CByte(136)
    S4 = CByte(140)
    S5 = CByte(204)
End Enum

<Flags()> _
Public Enum OptoGroup1Flags As Byte
    None = 0
    Y2 = &H1&
    Y1 = &H2&
    O = &H4&
    EM = &H8&
    R = &H10&
    W = &H20&
    BK = &H40&
    G = &H80&
    ''' <summary>
    ''' The _Off members are single-bit complements for And-masking. BK_Off = &amp;H40 Xor &amp;HFF
    ''' = &amp;HBF, so value And BK_Off clears only BK and keeps the other seven bits.
    ''' </summary>
    BK_Off = OptoGroup1Flags.BK Xor &HFF&
    Y2_Off = OptoGroup1Flags.Y2 Xor &HFF&
    G_Off = OptoGroup1Flags.G Xor &HFF&
End Enum
''' <summary>
''' Tap flags and multipliers use the same power of two per signal, so a multiplier value doubles as
''' the matching tap flag.
''' </summary>
<Flags()> Public Enum FieldSelectTapFlags
    None = 0
    Cool = 1
    Heat = 2
    Adjust = 4
    Delay = 8
End Enum
Public Enum FieldSelectMultiplier
    Cool = 1
    Heat = 2
    Adjust = 4
    Delay = 8
End Enum
''' <summary>
''' OFF is zero and A to D run 1 to 4, so a position can be used directly as a one-based index.
''' </summary>
Public Enum FieldSelectPosition
    OFF = 0
    A = 1
    B = 2
    C = 3
    D = 4
End Enum
Public Enum Frequency
    Freq50Hz
    Freq60Hz
End Enum
#End Region

Public Enum DevBoxMode
    None
    VSPD
    TSTAT
End Enum

<Flags()> Public Enum TStatLineFlags
    None = 0
    Line0 = &H1
    Line1 = &H2
    Line2 = &H4
    Line3 = &H8
    Line4 = &H10
    Line5 = &H20
    Line6 = &H40
    Line7 = &H80
    ''' <summary>
    ''' Line0 to Line7 fill the low byte, and LineSpecial takes bit 8 (&amp;H100). That value does
    ''' not fit in a Byte, which is why this enum keeps the default Integer type. Line8 is an alias
    ''' with the same value.
    ''' </summary>
    LineSpecial = &H100
    Line8 = LineSpecial
End Enum
