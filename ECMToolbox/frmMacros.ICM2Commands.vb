Option Strict Off

Imports System.IO
Imports System.IO.Ports
Imports Microsoft.Win32
Imports System.Diagnostics.Process
Imports System.Math
Imports ZALVOLOR.NumericConversion
Imports ZALVOLOR.MacroObjects
Imports ECM_Objects
Imports ECM_Objects.ECM2
Imports ECM_Objects.ECM3
Imports ECM_Objects.ECM1
Imports EcmMath.EcmMath
Imports EcmMath.EcmStrings
Imports FentaFen.Reports.Import.AmpsTo3PhasePowers
Imports ECM_ComPort_IO_Lib

Partial Public Class frmMacros
    Inherits System.Windows.Forms.Form

    'Characterized Import Sheet Variables
    'Converted Import Sheet Variables

#Region "SaveMacroTextile"

    ''' <summary>
    ''' Any name except the text "False" is written. File.CreateText replaces an existing file of
    ''' that name.
    ''' </summary>
    Private Sub SaveMacro(ByVal Filename As String)
        If Filename <> "False" Then
            Dim SW As StreamWriter = File.CreateText(Filename)
            For i = 0 To UBound(FileContents)
                ' Entries are written from the last element to the first, so the newest command
                ' line comes first in the file and FileContents(0) comes last.
                SW.WriteLine(FileContents(UBound(FileContents) - i))
            Next
            SW.Flush()
            SW.Close()
        End If

    End Sub
#End Region

#Region "ICM 2.0 Specific"
#Region "SetRotation"
    ''' <summary>
    ''' Return codes: 1 means the sheet value was rejected, 5 means the frame and the macro command
    ''' were both produced.
    ''' </summary>
    Private Function SetRotation(ByVal Flag16_loc As String, _
                       ByVal Preamble As Integer, _
                       ByVal ProtocolVer As Integer, _
                       ByVal Addr As Integer, _
                       ByVal MsgLength As Integer, _
                       ByVal CmdCode As Integer, _
                       ByRef InputArray As Integer()) As Integer

        SerialArrayInitialization(InputArray, Preamble, MsgLength, ProtocolVer, _
                                  Addr, CmdCode)
        ' Only the exact values 0 and 1 get through. Anything else returns before FileContents
        ' grows or a command is added.
        If ICM2SheetCells.Item(Flag16_loc) <> "0" And _
                    ICM2SheetCells.Item(Flag16_loc) <> "1" Then
            Return 1
        End If  'Value out of range, so don't send command.
        InputArray(5) = CInt(Int(Val(ICM2SheetCells.Item(Flag16_loc))))
        ' Checksum is called only after every payload byte is set. Keep any new payload writes
        ' above it, here and in the other Set routines.
        Checksum(InputArray)
        If FileContents Is Nothing Then 'This is the first time executing.
            ReDim FileContents(0)
        Else
            ReDim Preserve FileContents(UBound(FileContents) + 1)
        End If

        'Grab the right command
        Dim MyCommand As Command = GetV2OrMetaCommandByKeyword("set", "dir", "", "rsp")
        'Add it to the fileContents array
        FileContents(UBound(FileContents)) = """Rotation is "
        If InputArray(5) = 0 Then
            FileContents(UBound(FileContents)) &= "CCW."
            MyCommand.Arguments(0).Value = 0
        ElseIf InputArray(5) = 1 Then
            FileContents(UBound(FileContents)) &= "CW."
            MyCommand.Arguments(0).Value = 1
        Else
            Return 2
        End If
        importmacro.Commands.Add(MyCommand)
        FileContents(UBound(FileContents)) &= ArrayToCommaDelimitedString(InputArray)
        Return 5
    End Function
#End Region
#Region "SetSlewRate"
    Private Function SetSlewRate(ByVal Rate_loc As String, _
                       ByVal Preamble As Integer, _
                       ByVal ProtocolVer As Integer, _
                       ByVal Addr As Integer, _
                       ByVal MsgLength As Integer, _
                       ByVal CmdCode As Integer, _
                       ByRef InputArray As Integer()) As Integer

        SerialArrayInitialization(InputArray, Preamble, MsgLength, ProtocolVer, _
                                  Addr, CmdCode)

        Dim MyCommand As Command = GetV2OrMetaCommandByKeyword("set", "slew", "rate", "rsp")

        ' The division gives a Double, and the Integer assignment rounds it. For example, 30
        ' seconds gives 3276 / 30 = 109.2, which becomes 109. A rate of 0 gives Infinity, and the
        ' conversion throws OverflowException. A non-numeric cell throws InvalidCastException.
        Dim TempVal As Integer = 3276 / ICM2SheetCells.Item(Rate_loc)
        InputArray(5) = TempVal
        MyCommand.Arguments(0).Value = ICM2SheetCells.Item(Rate_loc)
        Checksum(InputArray)
        importmacro.Commands.Add(MyCommand)
        ReDim Preserve FileContents(UBound(FileContents) + 1)
        FileContents(UBound(FileContents)) = """Slew Rate is " & _
            ICM2SheetCells.Item(Rate_loc) & " seconds." & _
            ArrayToCommaDelimitedString(InputArray)
        Return 5
    End Function

#End Region
    ''' <summary>
    ''' Same frame as SetSlewRate, but the rate is passed in directly instead of being read from the
    ''' sheet. It has the same zero-rate and non-numeric failures.
    ''' </summary>
    Private Function SetSpecificSlewRate(ByVal Rate As String, _
                       ByVal Preamble As Integer, _
                       ByVal ProtocolVer As Integer, _
                       ByVal Addr As Integer, _
                       ByVal MsgLength As Integer, _
                       ByVal CmdCode As Integer, _
                       ByRef InputArray As Integer()) As Integer

        SerialArrayInitialization(InputArray, Preamble, MsgLength, ProtocolVer, _
                                  Addr, CmdCode)

        Dim MyCommand As Command = GetV2OrMetaCommandByKeyword("set", "slew", "rate", "rsp")

        Dim TempVal As Integer = 3276 / Rate
        InputArray(5) = TempVal
        MyCommand.Arguments(0).Value = Convert.ToString(Rate)
        Checksum(InputArray)
        importmacro.Commands.Add(MyCommand)
        ReDim Preserve FileContents(UBound(FileContents) + 1)
        FileContents(UBound(FileContents)) = """Slew Rate is " & _
            Rate & " seconds." & _
            ArrayToCommaDelimitedString(InputArray)
        Return 5
    End Function

#Region "SetCutbackSpeed"
    Private Function SetCutbackSpeed(ByVal CutBackSpeed_loc As String, _
                       ByVal Preamble As Integer, _
                       ByVal ProtocolVer As Integer, _
                       ByVal Addr As Integer, _
                       ByVal MsgLength As Integer, _
                       ByVal CmdCode As Integer, _
                       ByRef InputArray As Integer()) As Integer
        SerialArrayInitialization(InputArray, Preamble, MsgLength, ProtocolVer, _
                                  Addr, CmdCode)

        Dim MyCommand As Command = GetV2OrMetaCommandByKeyword("set", "cut", "sp", "rsp")

        ' The 2967 RPM ceiling keeps the scaled byte at 254 or below: 2967 * 22 / 256 = 254.97,
        ' which floors to 254.
        If Val(ICM2SheetCells.Item(CutBackSpeed_loc)) >= 0 And _
            Val(ICM2SheetCells.Item(CutBackSpeed_loc)) <= 2967 Then
            ' Int floors the result. For example, 1200 RPM * 22 / 256 = 103.125, which goes out as
            ' 103.
            InputArray(5) = Int(Val(ICM2SheetCells.Item(CutBackSpeed_loc)) * 22 / 256)   'predefined conversion factor
            MyCommand.Arguments(0).Value = Val(ICM2SheetCells.Item(CutBackSpeed_loc))
        Else
            Return 1            'Value out of range, so don't send command.
        End If
        Checksum(InputArray)
        importmacro.Commands.Add(MyCommand)
        ReDim Preserve FileContents(UBound(FileContents) + 1)
        FileContents(UBound(FileContents)) = """Cutback Speed is " & _
            ICM2SheetCells.Item(CutBackSpeed_loc) & " RPM." & _
            ArrayToCommaDelimitedString(InputArray)
        Return 5
    End Function
#End Region
#Region "SetCutbackSlope"
    'Comments:  Slope = Slewrate * RPM DEmand
    '           3 Slewrates.
    '           1 CUtbackRPM
    ' So, Slope = 4 times the slew rate times the RPM demand.
    Private Function SetCutbackSlope(ByVal CutBackSlope_loc As String, ByVal HP_loc As String, _
                       ByVal Preamble As Integer, _
                       ByVal ProtocolVer As Integer, _
                       ByVal Addr As Integer, _
                       ByVal MsgLength As Integer, _
                       ByVal CmdCode As Integer, _
                       ByRef InputArray As Integer()) As Integer
        SerialArrayInitialization(InputArray, Preamble, MsgLength, ProtocolVer, _
                                  Addr, CmdCode)

        Dim MyCommand As Command = GetV2OrMetaCommandByKeyword("set", "cut", "sl", "rsp")

        ' Option Strict Off compares the cell with the Double value of each fraction. The cell has
        ' to equal exactly 1/3, 1/2, 3/4 or 1; text such as "0.33" falls to Case Else.
        Select Case ICM2SheetCells.Item(HP_loc)
            Case 1 / 3
                If ICM2SheetCells.Item(CutBackSlope_loc) = "28" Then
                    InputArray(5) = 60  'This value corresponds to a slope of 15 Oz-FT/RPM.
                ElseIf ICM2SheetCells.Item(CutBackSlope_loc) >= "0" And _
                    ICM2SheetCells.Item(CutBackSlope_loc) <= "0.78" Then
                    ' The assignment rounds to the nearest integer. For example, 0.56 / 0.056 * 4
                    ' = 40. Each horsepower's ceiling keeps the result near 56: 0.78 gives 55.7,
                    ' 1.18 gives 56.2, 1.85 gives 56.1 and 2.24 gives 56. So it stays below the
                    ' fixed 60 used for the special value.
                    InputArray(5) = 4 * (Val(ICM2SheetCells.Item(CutBackSlope_loc)) / 0.056)
                Else : Return 1 'Value out of range, so don't send command.
                End If
            Case 1 / 2
                If ICM2SheetCells.Item(CutBackSlope_loc) = "42" Then
                    InputArray(5) = 60  'This value corresponds to a slope of 15 Oz-FT/RPM.
                ElseIf ICM2SheetCells.Item(CutBackSlope_loc) >= "0" And _
                    ICM2SheetCells.Item(CutBackSlope_loc) <= "1.18" Then
                    InputArray(5) = 4 * (Val(ICM2SheetCells.Item(CutBackSlope_loc)) / 0.084)
                Else : Return 1 'Value out of range, so don't send command.
                End If
            Case 3 / 4
                If ICM2SheetCells.Item(CutBackSlope_loc) = "66" Then
                    InputArray(5) = 60  'This value corresponds to a slope of 15 Oz-FT/RPM.
                ElseIf ICM2SheetCells.Item(CutBackSlope_loc) >= "0" And _
                    ICM2SheetCells.Item(CutBackSlope_loc) <= "1.85" Then
                    InputArray(5) = 4 * (Val(ICM2SheetCells.Item(CutBackSlope_loc)) / 0.132)
                Else : Return 1 'Value out of range, so don't send command.
                End If
            Case 1
                If ICM2SheetCells.Item(CutBackSlope_loc) = "80" Then
                    InputArray(5) = 60  'This value corresponds to a slope of 15 Oz-FT/RPM.
                ElseIf Val(ICM2SheetCells.Item(CutBackSlope_loc)) >= 0 And _
                    Val(ICM2SheetCells.Item(CutBackSlope_loc)) <= 2.24 Then
                    InputArray(5) = 4 * (Val(ICM2SheetCells.Item(CutBackSlope_loc)) / 0.16)
                Else : Return 1 'Value out of range, so don't send command.
                End If
            Case Else 'Motor HP is not found, so command cannot be setup properly.
                Return 1
        End Select
        ' Unlike the other commands, the macro argument here is the converted frame byte, not the
        ' sheet value.
        MyCommand.Arguments(0).Value = InputArray(5)

        Checksum(InputArray)
        importmacro.Commands.Add(MyCommand)
        ReDim Preserve FileContents(UBound(FileContents) + 1)
        FileContents(UBound(FileContents)) = """Cutback Slope is " & _
            ICM2SheetCells.Item(CutBackSlope_loc) & " (Oz-ft/RPM)." & _
            ArrayToCommaDelimitedString(InputArray)
        Return 5
    End Function
#End Region

#Region "SetTorqueDemand"

    'Comments:  torque percent = int(val(A18)/15*255)
    'torque_lsb = (torque percent) mod 256
    'torque_msb = int((torque percent)/256)
    'Note that A18 value changes after setting 10% torque and 100% torque.
    Private Function SetTorqueDemand(ByVal Percent As Integer, _
                                     ByVal K_Constants As Double, _
                                     ByVal TQ_loc As String, _
                                     ByVal HP_loc As String, _
                                     ByVal Preamble As Integer, _
                                     ByVal ProtocolVer As Integer, _
                                     ByVal Addr As Integer, _
                                     ByVal SetConstTQMsgLength As Integer, _
                                     ByVal SetConstTQCmdCode As Integer, _
                                     ByRef InputArray As Integer(), _
                                     Optional ByVal SettingOffDemand As Boolean = False) As Integer

        SerialArrayInitialization(InputArray, Preamble, SetConstTQMsgLength, ProtocolVer, _
                                  Addr, SetConstTQCmdCode)

        Dim OutputOfRange As Boolean 'This boolean will tell you if the output was outside the limits of torque demand calculation.
        Dim CommandValue As Double
        Dim MyCommand As Command = GetV2OrMetaCommandByKeyword("set", "torque", "", "rsp")

        ' When SettingOffDemand is set, the torque is scaled from the previous call's result;
        ' otherwise it is scaled from FullDemand. Call order therefore changes the output.
        If SettingOffDemand = True Then
            CommandValue = (CalculateTorque(OutputOfRange, Percent, K_Constants, _
                                            Val(ICM2SheetCells.Item(TQ_loc)), MostRecentDemand, ICM2SheetCells.Item(HP_loc)))
        Else
            CommandValue = (CalculateTorque(OutputOfRange, Percent, K_Constants, _
                                            Val(ICM2SheetCells.Item(TQ_loc)), FullDemand, ICM2SheetCells.Item(HP_loc)))
        End If

        'Update the most recent demand to prepare for the next function call
        MostRecentDemand = CommandValue 'This will ultimately be the "full demand" as well because the most recent demand is
        'always used for all calculations
        If OutputOfRange = False Then
            ' The command takes tenths of a percent of the full torque MaxDemand: 21 of 42 Oz-ft is 500.
            CommandValue = Int(CommandValue * 1000 / MaxDemand + 0.5)
            ' CommandValue is split into a low byte and a high byte. For example, 1000 gives 232
            ' at index 5 and 3 at index 6. MostRecentDemand has already been overwritten at this
            ' point, even when the value is out of range.
            InputArray(5) = (CommandValue) Mod 256
            InputArray(6) = (CommandValue) \ 256
            SetTorqueDemand = 5
            Checksum(InputArray)
            MyCommand.Arguments(0).Value = CommandValue
            ReDim Preserve FileContents(UBound(FileContents) + 1)
            ' A Percent of 1 labels the line with the raw sheet value as a percentage. Any other
            ' value labels it with K_Constants times the sheet value in Oz-ft.
            If Percent = 1 Then 'Show demand as a percentage
                FileContents(UBound(FileContents)) = """Constant Torque Set At " & _
                    ICM2SheetCells.Item(TQ_loc) & " %." & _
                    ArrayToCommaDelimitedString(InputArray)
            Else 'Show demand in absolute terms.
                FileContents(UBound(FileContents)) = """Constant Torque Set At " & _
                    K_Constants * Format((ICM2SheetCells.Item(TQ_loc)), "") & _
                    " Oz-ft." & _
                    ArrayToCommaDelimitedString(InputArray)
            End If
        Else : Return 1            'Value out of range, so don't send command.
        End If
        ' This line is only reached on success, so a rejected torque adds neither a command nor a
        ' file line.
        importmacro.Commands.Add(MyCommand)
        Return 5
    End Function
#End Region
#Region "SetBlowerConstants"
    ''' <summary>
    ''' InputArray is passed ByVal, but arrays are reference types, so the bytes written here still
    ''' land in the caller's array. The same holds for SetMaxCFM, SetAirflowDemand and StartMotor.
    ''' </summary>
    Private Function SetBlowerConstants(ByVal A1_loc As String, _
                       ByVal A2_loc As String, _
                       ByVal A3_loc As String, _
                       ByVal A4_loc As String, _
                       ByVal Preamble As Integer, _
                       ByVal ProtocolVer As Integer, _
                       ByVal Addr As Integer, _
                       ByVal SetBlwrConstMsgLength As Integer, _
                       ByVal SetBlwrConstCmdCode As Integer, _
                       ByVal InputArray As Integer()) As Integer

        SerialArrayInitialization(InputArray, Preamble, SetBlwrConstMsgLength, ProtocolVer, _
                                  Addr, SetBlwrConstCmdCode)
        Dim MyCommand As Command = GetV2OrMetaCommandByKeyword("set", "bl", "const", "rsp")
        ' All four constants have to be in range, or nothing is sent. The A3 floor keeps Log(1 /
        ' A3) finite: 2.34E-10 gives log2 of about 31.99, which scales by / 2 * 4096 to about
        ' 65520 and fits in 16 bits. A3 = 1 gives 0.
        If Val(ICM2SheetCells.Item(A1_loc)) >= 1 And Val(ICM2SheetCells.Item(A1_loc)) <= 2 _
            And Val(ICM2SheetCells.Item(A2_loc)) >= 0 And Val(ICM2SheetCells.Item(A2_loc)) <= 1 _
            And Val(ICM2SheetCells.Item(A3_loc)) >= 0.000000000234 And Val(ICM2SheetCells.Item(A3_loc)) <= 1 _
            And Val(ICM2SheetCells.Item(A4_loc)) >= 0 And Val(ICM2SheetCells.Item(A4_loc)) <= 1.99 Then

            'Predefined Conversion factors from ICM 2.
            InputArray(5) = Int(Val(ICM2SheetCells.Item(A1_loc) - 1) * 255 + 0.5)
            MyCommand.Arguments(0).Value = ICM2SheetCells.Item(A1_loc)

            ' The + 0.5 and Int round half up. For example, A2 = 0.5 gives 127.5 + 0.5 = 128. A1
            ' uses the same scaling after subtracting 1, so A1 = 1.5 also gives 128.
            InputArray(6) = Int(Val(ICM2SheetCells.Item(A2_loc)) * 255 + 0.5)
            MyCommand.Arguments(1).Value = ICM2SheetCells.Item(A2_loc)

            InputArray(7) = (Int(Log(1 / Val(ICM2SheetCells.Item(A3_loc))) / Log(2) / 2 * 4096) And &HFF00) / 256
            InputArray(8) = Int(Log(1 / Val(ICM2SheetCells.Item(A3_loc))) / Log(2) / 2 * 4096) And &HFF
            MyCommand.Arguments(2).Value = ICM2SheetCells.Item(A3_loc)

            'Here, A10 DOESN'T get written to EEPROM, so you don't need it to be the 
            'final value upon calibration.  However, still make the value agree with the final
            'spreadsheet value for easy motor comparison.  The EEPROM loads the factory reset value
            'each time the motor is powered on.  This value can be obtained by the "profile motor" command.

            InputArray(9) = Int(ICM2SheetCells.Item(A4_loc) * 255 / 2 + 0.5)
            ' A4 is scaled by 255 / 2 so that its 0 to 1.99 range fits one byte. For example, 1.99
            ' gives 254.2 + 0.5, which floors to 254.
            MyCommand.Arguments(3).Value = ICM2SheetCells.Item(A4_loc)
        Else : Return 1         'Value out of range, so don't send command.
        End If

        Checksum(InputArray)
        importmacro.Commands.Add(MyCommand)
        ReDim Preserve FileContents(UBound(FileContents) + 1)
        FileContents(UBound(FileContents)) = """Blower Constants are A1 = " & _
            ICM2SheetCells.Item(A1_loc) & ", A2 = " & _
            ICM2SheetCells.Item(A2_loc) & ", A3 = " & _
            ICM2SheetCells.Item(A3_loc) & ", A4 = " & _
            ICM2SheetCells.Item(A4_loc) & "." & _
            ArrayToCommaDelimitedString(InputArray)
        Return 5
    End Function
#End Region

#Region "SetMaxCFM"
    'Comments:  max_lsb = (A20) mod 256      max_msb = int((A20)/256)
    'The above reveals the predefined conversion factor from A20, which is the maximum
    'CFM setting for the motor, for example.
    Private Function SetMaxCFM(ByVal MaxCFM_loc As String, _
                           ByVal Preamble As Integer, _
                           ByVal ProtocolVer As Integer, _
                           ByVal Addr As Integer, _
                           ByVal SetMaxCFMMsgLength As Integer, _
                           ByVal SetMaxCFMCmdCode As Integer, _
                           ByVal InputArray As Integer()) As Integer
        SerialArrayInitialization(InputArray, Preamble, SetMaxCFMMsgLength, ProtocolVer, _
                                  Addr, SetMaxCFMCmdCode)
        Dim MyCommand As Command = GetV2OrMetaCommandByKeyword("set", "max", "airflow", "rsp")
        ' MaxDemand is stored before the range check, so it keeps a rejected value.
        MaxDemand = Val(ICM2SheetCells.Item(MaxCFM_loc))

        If MaxDemand >= 0 And MaxDemand <= 2400 Then
            MyCommand.Arguments(0).Value = MaxDemand
            ' For example, 1400 CFM is sent as 120 (low byte) and 5 (high byte). The 2400 ceiling
            ' gives 96 and 9.
            InputArray(5) = MaxDemand Mod 256
            InputArray(6) = (MaxDemand) \ 256
        Else
            Return 1 'Value out of range, so don't send command.
        End If
        Checksum(InputArray)
        importmacro.Commands.Add(MyCommand)
        ReDim Preserve FileContents(UBound(FileContents) + 1)
        FileContents(UBound(FileContents)) = """Maximum Airflow is " & _
            ICM2SheetCells.Item(MaxCFM_loc) & " CFM." & _
            ArrayToCommaDelimitedString(InputArray)
        Return 5
    End Function

#End Region

#Region "SetAirflowDemand"
    'Comments:  airflow demand percent = int(val(A20)/1400*255)
    'cfm_lsb = airflow demand % mod 256
    'cfm_msb = int(airflow demand %/256)
    'Note that A20 value changes after setting 10% airflow and 100% airflow.
    Private Function SetAirflowDemand(ByVal Percent As Integer, _
                                      ByVal MaxCFM_loc As String, _
                                      ByVal K_Constants As Double, _
                                      ByVal CFM_loc As String, _
                                      ByVal Preamble As Integer, _
                                      ByVal ProtocolVer As Integer, _
                                      ByVal Addr As Integer, _
                                      ByVal SetConstCFMMsgLength As Integer, _
                                      ByVal SetConstCFMCmdCode As Integer, _
                                      ByVal InputArray As Integer(), _
                                      Optional ByVal SettingOffDemand As Boolean = False) As Integer

        SerialArrayInitialization(InputArray, Preamble, SetConstCFMMsgLength, ProtocolVer, _
                                  Addr, SetConstCFMCmdCode)
        Dim OutputOfRange As Boolean
        Dim CommandValue As Double
        Dim MyCommand As Command = GetV2OrMetaCommandByKeyword("set", "airflow", "", "max")

        ' As in SetTorqueDemand, this chooses whether the base is the previous call's result or
        ' FullDemand. MostRecentDemand is then replaced whether or not the value is in range.
        If SettingOffDemand Then
            CommandValue = (CalculateCFM(OutputOfRange, Percent, K_Constants, _
                                         Val(ICM2SheetCells.Item(CFM_loc)), MostRecentDemand))
        Else
            CommandValue = (CalculateCFM(OutputOfRange, Percent, K_Constants, _
                                         Val(ICM2SheetCells.Item(CFM_loc)), FullDemand))
        End If

        'Update the most recent demand to prepare for the next function call.
        MostRecentDemand = CommandValue 'This will ultimately be the "full demand" as well because the most recent demand is
        'always used for all calculations
        If OutputOfRange = False Then
            InputArray(5) = (CommandValue) Mod 256
            InputArray(6) = (CommandValue) \ 256
            Checksum(InputArray)
            ReDim Preserve FileContents(UBound(FileContents) + 1)
            If Percent = 1 Then
                FileContents(UBound(FileContents)) = """Airflow Demand is " & _
                    ICM2SheetCells.Item(CFM_loc) & " %." & _
                    ArrayToCommaDelimitedString(InputArray)
            Else
                FileContents(UBound(FileContents)) = """Airflow Demand is " & _
                    K_Constants * Format((ICM2SheetCells.Item(CFM_loc)), "") & _
                    " CFM." & _
                    ArrayToCommaDelimitedString(InputArray)
            End If
        Else : Return 1         'Value out of range, so don't send command.
        End If
        ' The argument is set only after the range check passes. A rejected airflow returns before
        ' this line, so the macro stays unchanged.
        MyCommand.Arguments(0).Value = CommandValue
        importmacro.Commands.Add(MyCommand)
        Return 5
    End Function

#End Region

#Region "CalculateCFM and CalculateTorque"
    ''' <summary>
    ''' Airflow demand in CFM. With Percent 0 the cell value is an airflow, scaled by K_Constants; with
    ''' Percent 1 it is a percentage of BaseDemand. The result is rounded and raised to FloorDemand
    ''' (G68), and OutputOfRange tells whether it is above MaxDemand, the maximum airflow (G63).
    ''' </summary>
    Private Function CalculateCFM(ByRef OutputOfRange As Boolean, _
                                  ByVal Percent As Integer, _
                                  ByVal K_Constants As Double, _
                                  ByVal CellValue As Double, _
                                  ByVal BaseDemand As Double) As Double
        Dim Demand As Double = Int(K_Constants * CellValue * IIf(Percent = 1, BaseDemand / 100, 1) + 0.5)
        If Demand < FloorDemand Then Demand = FloorDemand
        OutputOfRange = Demand > MaxDemand
        Return Demand
    End Function

    ''' <summary>
    ''' Torque demand in Oz-ft, worked out as in CalculateCFM without the floor. The limit is
    ''' MaxDemand, which MakeMacro has set from the same horsepower HP (B26); an unknown horsepower
    ''' leaves it at 0, so any torque is out of range.
    ''' </summary>
    Private Function CalculateTorque(ByRef OutputOfRange As Boolean, _
                                     ByVal Percent As Integer, _
                                     ByVal K_Constants As Double, _
                                     ByVal CellValue As Double, _
                                     ByVal BaseDemand As Double, _
                                     ByVal HP As String) As Double
        Dim Demand As Double = Int(K_Constants * CellValue * IIf(Percent = 1, BaseDemand / 100, 1) + 0.5)
        OutputOfRange = Demand > MaxDemand
        Return Demand
    End Function
#End Region

#End Region

#Region "CheckBoxSpecific"
    ''' <summary>
    ''' This frame carries only the header fields and the checksum, with no payload bytes. Nothing
    ''' is reported back, so there is no return code to check.
    ''' </summary>
    Private Sub StartMotor(ByVal Preamble As Integer, _
                           ByVal StartMsgLength As Integer, _
                           ByVal ProtocolVer As Integer, _
                           ByVal Addr As Integer, _
                           ByVal StartCmdCode As Integer, _
                           ByVal InputArray As Integer())
        'setup the array
        SerialArrayInitialization(InputArray, Preamble, StartMsgLength, ProtocolVer, _
                                  Addr, StartCmdCode)

        Dim MyCommand As Command = GetV2OrMetaCommandByKeyword("start", "", "", "rsp")

        Checksum(InputArray)

        importmacro.Commands.Add(MyCommand)
        ReDim Preserve FileContents(UBound(FileContents) + 1)
        FileContents(UBound(FileContents)) = """Start Motor." & _
                                        ArrayToCommaDelimitedString(InputArray)
    End Sub
#End Region


End Class
