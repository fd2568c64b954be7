' Stands in for the serial devices behind ECM_ComPort_IO_Lib: the programming interface module
' (which is also the test interface box) and the motor connected to it. It keeps the motor's
' memory image, takes the module's letter commands and the motor's V1, V2 and ClimateTalk frames,
' and computes speed, torque and readings from the demands it was given.

''' <summary>The module and motor state; every command of every connection goes through Handle.</summary>
Public Class Device

    Public Const ImageSize As Integer = 16384
    ' Identity block at the end of the image, out of the way of programs written from offset 0.
    Public Const ProductTypeOffset As Integer = ImageSize - 64  ' word
    Public Const RevisionOffset As Integer = ProductTypeOffset + 2      ' word
    Public Const ControlTypeOffset As Integer = ProductTypeOffset + 4   ' word
    Public Const ProtocolOffset As Integer = ProductTypeOffset + 6      ' 1 = V1, 2 = V2, 3 = ClimateTalk
    Public Const ProfileCountOffset As Integer = ProductTypeOffset + 7
    Public Const Ccfm2Offset As Integer = ProductTypeOffset + 8
    Public Const MapTypeOffset As Integer = ProductTypeOffset + 9
    Public Const SerialOffset As Integer = ProductTypeOffset + 10       ' 16 ASCII
    Public Const FirmwareOffset As Integer = ProductTypeOffset + 26     ' 16 ASCII
    Public Const ModuleVersionOffset As Integer = ProductTypeOffset + 42
    Public Const BlakBoxTypeOffset As Integer = ProductTypeOffset + 43

    Private Const MaxSpeed As Double = 1300
    Private Const FullTorqueNm As Double = 2.7

    Public ReadOnly Image(ImageSize - 1) As Byte
    Public MotorPresent As Boolean = True
    Public MotorCount As Integer = 1

    ' module / test box
    Private m_Vac24 As Boolean
    Private m_Frequency As Byte = 60
    Private m_Group1, m_Group2 As Byte
    Private m_PwmTenths As Integer
    Private m_Pulses As Integer
    ' motor
    Private m_Running As Boolean
    Private m_Mode As Char = "T"c        ' T torque, A airflow, S speed
    Private m_TorqueTenths As Integer
    Private m_Airflow, m_MaxAirflow, m_SpeedDemand, m_CutbackSpeed As Integer
    ''' <summary>The blower constants last written: A1-A4 (V2 "A"), or A0-A6 (CCFM2 "a").</summary>
    Public Constants() As Double = {}
    Private ReadOnly m_Lock As New Object

    Public Sub New()
        For i As Integer = 0 To ImageSize - 1
            Image(i) = 255
        Next
        PutWord(ProductTypeOffset, 229)
        PutWord(RevisionOffset, &H21)
        PutWord(ControlTypeOffset, 3)
        Image(ProtocolOffset) = 2
        Image(ProfileCountOffset) = 3
        Image(Ccfm2Offset) = 1
        Image(MapTypeOffset) = 1
        Image(BlakBoxTypeOffset) = 1
        PutText(SerialOffset, "SN0000000001", 16)
        PutText(FirmwareOffset, "ECM 2.05", 16)
        Image(ModuleVersionOffset) = 24
    End Sub

    Public Sub PutWord(ByVal offset As Integer, ByVal value As Integer)
        Image(offset) = CByte(value And 255)
        Image(offset + 1) = CByte((value >> 8) And 255)
    End Sub

    Public Sub PutText(ByVal offset As Integer, ByVal text As String, ByVal size As Integer)
        For i As Integer = 0 To size - 1
            Image(offset + i) = If(i < text.Length, CByte(AscW(text(i))), CByte(0))
        Next
    End Sub

    Private Function Slice(ByVal offset As Integer, ByVal size As Integer) As Byte()
        Return Image.Skip(offset).Take(size).ToArray()
    End Function

    Private Shared Function WordBytes(ByVal value As Double) As Byte()
        Dim v As Integer = CInt(Math.Round(value)) And &HFFFF
        Return New Byte() {CByte(v And 255), CByte(v >> 8)}
    End Function

    Private Shared Function Word(ByVal data() As Byte, ByVal index As Integer) As Integer
        Return data(index) + 256 * data(index + 1)
    End Function

#Region " Readings computed from the demands "

    Public Function Speed() As Double
        If m_Running Then
            Select Case m_Mode
                Case "T"c : Return MaxSpeed * Math.Sqrt(Math.Max(0, m_TorqueTenths) / 1000.0)
                Case "A"c
                    Dim cfm As Integer = If(m_MaxAirflow > 0, Math.Min(m_Airflow, m_MaxAirflow), m_Airflow)
                    If Constants.Length <> 4 OrElse m_MaxAirflow <= 0 Then Return Math.Min(MaxSpeed, cfm * 1.2)
                    ' The speed where the constants' airflow A2*S + A3*S^A4*T^A1 (airflow and torque on 0-65535),
                    ' with the fan law's torque T, meets the demand.
                    Dim lo As Double = 0, hi As Double = MaxSpeed
                    For i As Integer = 1 To 40
                        Dim s As Double = (lo + hi) / 2
                        Dim t As Double = 65535 * (s / MaxSpeed) ^ 2
                        If Constants(1) * s + Constants(2) * s ^ Constants(3) * t ^ Constants(0) < cfm * 65535.0 / m_MaxAirflow Then lo = s Else hi = s
                    Next
                    Return lo
                Case Else : Return Math.Min(MaxSpeed, m_SpeedDemand)
            End Select
        End If
        ' A PWM motor runs on line voltage: its speed follows the duty alone.
        If m_PwmTenths > 0 Then Return MaxSpeed * Math.Min(1000, m_PwmTenths) / 1000.0
        Return 0
    End Function

    ''' <summary>Percent of full torque: the demand in torque mode, else the fan law.</summary>
    Public Function TorquePercent() As Double
        If m_Running AndAlso m_Mode = "T"c Then Return m_TorqueTenths / 10.0
        Return 100 * (Speed() / MaxSpeed) ^ 2
    End Function

    Private Function ShaftWatts() As Double
        Return TorquePercent() / 100 * FullTorqueNm * Speed() * 2 * Math.PI / 60
    End Function

    Private Function InputWatts() As Double
        Return If(Speed() > 0, ShaftWatts() / 0.8 + 5, 0)
    End Function

    Private Function Temperature() As Double
        Return 25 + InputWatts() / 20
    End Function

#End Region

#Region " Module letter commands "

    ''' <summary>Argument bytes each letter takes; -1: not a letter command. W takes 3 plus its count.</summary>
    Public Shared Function LetterArguments(ByVal letter As Byte) As Integer
        Select Case ChrW(letter)
            Case "A"c, "H"c, "J"c, "c"c, "f"c, "t"c : Return 0
            Case "G"c, "P"c, "Y"c : Return 1
            Case "N"c, "T"c, "X"c : Return 2
            Case "R"c, "W"c : Return 3
            Case "e"c : Return 4
            Case Else : Return -1
        End Select
    End Function

    ''' <summary>Returns the reply's data bytes.</summary>
    Public Function Letter(ByVal cmd As Char, ByVal args() As Byte) As Byte()
        SyncLock m_Lock
            Select Case cmd
                Case "H"c : Return {Image(ModuleVersionOffset)}
                Case "A"c
                    m_Vac24 = False : m_PwmTenths = 0 : m_Group1 = 0 : m_Group2 = 0
                    Return {}
                Case "t"c
                    m_Pulses = 0
                    Return {}
                Case "G"c : m_Vac24 = args(0) <> 0 : Return {}
                Case "N"c : m_Frequency = args(0) : Return {}
                Case "T"c : m_Group1 = args(0) : m_Group2 = args(1) : Return {}
                Case "X"c : m_PwmTenths = Word(args, 0) : Return {}
                Case "Y"c : m_PwmTenths = args(0) * 10 : Return {}
                Case "e"c
                    m_Frequency = args(0) : m_Group1 = args(1) : m_Group2 = args(2)
                    Return {}
                Case "c"c
                    ' The motor echoes the lines it sees while it has power.
                    If Not m_Vac24 OrElse Not MotorPresent Then Return {0, 0, 0}
                    Return {1, m_Group1, m_Group2}
                Case "f"c
                    Dim g1 As Byte = If(m_Vac24 AndAlso MotorPresent, m_Group1, CByte(0))
                    Dim g2 As Byte = If(m_Vac24 AndAlso MotorPresent, m_Group2, CByte(0))
                    Return New Byte() {1, CByte(g1 And &HF), g2, CByte(g1 And &HF0)}.Concat(WordBytes(Speed())).Concat(WordBytes(Speed() / 1.2)).ToArray()
                Case "J"c
                    If Not MotorPresent Then Return {255, 255, 0, 0, 0, 0}
                    Return Slice(ProductTypeOffset, 6)
                Case "P"c : Return {If(MotorPresent, CByte(1), CByte(0))}
                Case "R"c
                    Dim offset As Integer = Word(args, 0)
                    Return Slice(offset, Math.Min(args(2), ImageSize - offset))
                Case "W"c
                    Dim offset As Integer = Word(args, 0)
                    For i As Integer = 0 To args(2) - 1
                        If offset + i < ImageSize Then Image(offset + i) = args(3 + i)
                    Next
                    Return {1}
                Case Else
                    Return Nothing
            End Select
        End SyncLock
    End Function

#End Region

#Region " Motor frames "

    ''' <summary>Answers a motor command; Nothing: the motor stays silent.</summary>
    Public Function Motor(ByVal address As Byte, ByVal cmd As Byte, ByVal data() As Byte) As Byte()
        If Not MotorPresent OrElse address > MotorCount Then Return Nothing
        SyncLock m_Lock
            Select Case ChrW(cmd)
                Case "V"c : Return {Image(ProtocolOffset)}
                Case "v"c : Return Slice(RevisionOffset, 2)
                Case "y"c : Return Slice(ControlTypeOffset, 2)
                Case "S"c : Return Slice(SerialOffset, 16)
                Case "f"c : Return Slice(FirmwareOffset, 16)
                Case "h"c : Return Slice(ProductTypeOffset, 44)
                Case "p"c : Return {Image(ProfileCountOffset)}
                Case "c"c : Return {Image(Ccfm2Offset)}
                Case "s"c : Return WordBytes(Speed())
                Case "q"c : Return WordBytes(TorquePercent() * 10)
                Case "T"c : Return WordBytes(Temperature())
                Case "U"c : Return WordBytes(230)
                Case "z"c
                    Return {If(m_CutbackSpeed > 0 AndAlso Speed() >= m_CutbackSpeed, CByte(16), CByte(0))}
                Case "m"c
                    Return WordBytes(Speed()).Concat(WordBytes(TorquePercent() * 10)).Concat(WordBytes(230)).Concat(WordBytes(Temperature())) _
                        .Concat(WordBytes(InputWatts())).Concat(WordBytes(ShaftWatts() * 10)).Concat(WordBytes(Speed() / 1.2)).ToArray()
                Case "("c : m_TorqueTenths = Word(data, 0) : m_Mode = "T"c
                Case "D"c : m_Airflow = Word(data, 0) : m_Mode = "A"c
                Case "K"c : m_SpeedDemand = Word(data, 0) : m_Mode = "S"c
                Case "M"c : m_MaxAirflow = Word(data, 0)
                Case "L"c : m_CutbackSpeed = data(0) * 256 \ 22
                Case "A"c ' (A1-1)*255, A2*255, log2(1/A3)/2*4096 (high, low), A4*255/2
                    Constants = {1 + data(0) / 255, data(1) / 255, 2 ^ (-2 * Word({data(3), data(2)}, 0) / 4096), data(4) * 2 / 255}
                Case "a"c : Constants = Enumerable.Range(0, 7).Select(Function(i) CDbl(BitConverter.ToSingle(data, 4 * i))).ToArray()
                Case "k"c, "P"c, "F"c, "R"c, "X"c
                Case "G"c : m_Running = True
                Case "Q"c : m_Running = False
                Case "O"c : m_Running = data(0) <> 0
                Case "W"c : Image(Word(data, 0) Mod ImageSize) = 0
                Case Else : Return Nothing
            End Select
            Return {}
        End SyncLock
    End Function

#End Region

End Class
