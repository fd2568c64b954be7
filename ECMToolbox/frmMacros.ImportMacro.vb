' Turns ICM2 sheet values into an ordered chain of helper calls for one macro: it picks sheet
' cells from the thermostat mode, tap and delay profile, works out low and high demand factors,
' then runs setup setters, optional delay-and-demand blocks, one or two stage demands with user
' delays, an optional slew-rate step and a final motor stop. Every helper gets the same Address,
' Size, Start and ReturnArray, and the text in cell F31 ("4" or "5") picks the airflow helpers or
' the torque helpers at each demand step. ErrorCode starts at 5, and each setter and demand call
' runs only while it is still 5, so the first other result skips the rest of those calls;
' StartMotor, StopMotor and the delay calls run whatever ErrorCode holds. Along the way it writes
' form-level state: FileContents is cleared, FloorDemand and FullDemand are set, and MaxDemand is
' set on the torque path. The function returns the ErrorCode it ends with, or 3 if anything
' throws.
Partial Public Class frmMacros
    Inherits System.Windows.Forms.Form

#Region " Import Macro "

    '*****************************************************************************************
    'Procedure:     MakeMacro
    'Type:          Function
    'Variables:     None
    'Returns:       Returns integer: 1(Error),3(Exception),5(Success)
    'Explanation:   Function builds the import macro from the ICM2 sheet
    '*****************************************************************************************
    Private Function MakeMacro(ByVal TstatMode As dlg23ImportMacroGen.TstatModeOptions, _
        ByVal CoolingTap As dlg23ImportMacroGen.CTOrDelayProfileOptions, _
        ByVal AdjustFactor As dlg23ImportMacroGen.AdjustFactorOptions, _
        ByVal DelayProfile As dlg23ImportMacroGen.CTOrDelayProfileOptions, _
        ByVal Stage1Length As Double, ByVal Stage2Length As Double) As Integer
        ' Sheet lookups, CDbl conversions, the DirectCast below and every helper call sit inside
        ' this block, so any exception from them ends the function with 3.
        Try
            ' These hold sheet cell names, not values; the Select blocks below fill them and the
            ' helpers read the cells through them.
            Dim TargetTapCell, DelayCell, PostDelayCell As String
            Dim PreRampDelayCell, MainRampDelayCell As String
            Dim PostRampDelayCell, PostStopDelayCell As String
            Dim PreDelayCell, PostDelayCell2, StopRampCell As String

            ' Low and high demand factors worked out in the mode Select further down; the low pair
            ' drives the first-stage demand and the CFM or torque calculation, and the high pair
            ' is used only for the second stage of two-stage modes.
            Dim LowPreDelayPoint As Double
            Dim HighPreDelayPoint As Double
            ' Filled from column G rows 57 to 62 just below, before any mode-specific work.
            Dim LowTargetTapPoint As Double
            Dim HighTargetTapPoint As Double
            Dim LowHumidityMultiplier As Double
            Dim HighHumidityMultiplier As Double
            Dim LowDelayPostPoint As Double
            Dim HighDelayPostPoint As Double
            ' Starts False and is passed to CalculateCFM or CalculateTorque. After that call it
            ' decides whether a successful ErrorCode stays 5 or becomes 1.
            Dim CustomTransferMode As Boolean

            'Declare Variables
            Dim Address As Integer
            ' Handed to every helper and delay call in order, so each step works with the array
            ' the one before it used.
            Dim ReturnArray() As Integer
            Dim RPMCell As String
            Dim RotationCommand As Integer
            Dim RotationLength As Integer
            Dim SlewRateCommand As Integer
            Dim SlewRateLength As Integer
            Dim CutbackSpeedCommand As Integer
            Dim CutbackSpeedLength As Integer
            Dim CutbackSlopeCommand As Integer
            Dim CutbackSlopeLength As Integer
            Dim BlowerConstantCell1 As String
            Dim BlowerConstantCell2 As String
            Dim BlowerConstantCell3 As String
            Dim BlowerConstantCell4 As String
            Dim BlowerConstantCell5 As String
            Dim MaxCFMCell As String
            Dim StartCommand As Integer
            Dim StartLength As Integer
            Dim StopCommand As Integer
            Dim StopLength As Integer
            Dim BlowerConstantCommand As Integer
            Dim BlowerConstantLength As Integer
            Dim MaxCFMCommand As Integer
            Dim MaxCFMLength As Integer
            Dim StartMotorCommand As Integer
            Dim StartMotorLength As Integer
            Dim StopMotorCommand As Integer
            Dim StopMotorLength As Integer
            Dim StartRampCell As String
            ' Start and Size, like Address, are set once below and this function never reassigns
            ' them.
            Dim Start, Size As Integer
            ' Set only when the start-delay block runs StartMotor, so the motor is not started a
            ' second time after the main demand.
            Dim DelayCheck As Boolean

            'Initialize Variables
            Dim ErrorCode As Integer = 5
            Dim GetMaxDemand As Boolean = False

            'Setup Parent Communication Variable Set
            Address = 97
            ' Address, Size and Start go unchanged into every helper call in this function.
            Size = 2
            Start = 0

            ' Each value goes through Format and then CDbl; text that CDbl cannot parse throws,
            ' and the function returns 3. The low tap and delay points come from the higher rows
            ' (G60, G62) and the high ones from the lower rows (G59, G61), while the humidity
            ' multipliers run the other way (G57 low, G58 high).
            LowTargetTapPoint = CDbl(Format(ICM2SheetCells("G60"), ""))
            HighTargetTapPoint = CDbl(Format(ICM2SheetCells("G59"), ""))
            LowHumidityMultiplier = CDbl(Format(ICM2SheetCells("G57"), ""))
            HighHumidityMultiplier = CDbl(Format(ICM2SheetCells("G58"), ""))
            LowDelayPostPoint = CDbl(Format(ICM2SheetCells("G62"), ""))
            HighDelayPostPoint = CDbl(Format(ICM2SheetCells("G61"), ""))

            ' Each command and length pair below goes to exactly one helper along with its cell;
            ' several commands share a value and only the lengths tell them apart.
            RPMCell = "F42"
            RotationCommand = 9
            RotationLength = 82
            SlewRateCommand = 9
            SlewRateLength = 70
            ' G53 feeds SetCutbackSpeed, and G54 (PostDelayCell2) feeds SetCutbackSlope together
            ' with B26.
            PreDelayCell = "G53"
            CutbackSpeedCommand = 9
            CutbackSpeedLength = 76
            PostDelayCell2 = "G54"
            CutbackSlopeCommand = 9
            CutbackSlopeLength = 80
            ' B26 is the blower value read as text: the torque path matches it against fixed
            ' strings, and it also goes to SetCutbackSlope, CalculateTorque and SetTorqueDemand.
            BlowerConstantCell1 = "B26"
            ' F31 picks the path: "4" uses the airflow helpers, "5" the torque helpers, and any
            ' other text skips every demand call while the delays and motor calls still run.
            BlowerConstantCell2 = "F31"
            ' G63 goes to SetMaxCFM and is the cell every SetAirflowDemand call receives.
            BlowerConstantCell3 = "G63"


            ' The torque path's SetTorqueDemand calls use this Start pair.
            StartCommand = 10
            StartLength = 40

            ' The airflow path's SetAirflowDemand calls use this Stop pair, not the Start pair.
            StopCommand = 10
            StopLength = 68
            BlowerConstantCommand = 13
            BlowerConstantLength = 65
            MaxCFMCommand = 10
            MaxCFMLength = 77
            ' G64, G65, G66 and G67 go together to SetBlowerConstants on the airflow path;
            ' SetMaxCFM itself reads G63.
            MaxCFMCell = "G64"
            BlowerConstantCell4 = "G65"
            StartRampCell = "G66"
            BlowerConstantCell5 = "G67"

            ' StartMotor runs once, either inside the start-delay block or after the main demand.
            StartMotorCommand = 8
            StartMotorLength = 71

            ' StopMotor runs last, even when ErrorCode is no longer 5.
            StopMotorCommand = 8
            StopMotorLength = 81
            ' The tap cell's column comes from the mode (D for cooling and fan only, F for
            ' heating, E for heat pump) and its row from CoolingTap, A to D giving rows 77 to 80.
            ' For example, TwoStageHeating with ProfileC gives F79.
            Select Case TstatMode
                Case dlg23ImportMacroGen.TstatModeOptions.SingleStageCoolingLowHumidity, dlg23ImportMacroGen.TstatModeOptions.TwoStageCoolingLowHumidity, dlg23ImportMacroGen.TstatModeOptions.SingleStageCoolingHighHumidity, dlg23ImportMacroGen.TstatModeOptions.TwoStageCoolingHighHumidity
                    Select Case CoolingTap
                        Case dlg23ImportMacroGen.CTOrDelayProfileOptions.ProfileA
                            TargetTapCell = "D77"
                        Case dlg23ImportMacroGen.CTOrDelayProfileOptions.ProfileB
                            TargetTapCell = "D78"
                        Case dlg23ImportMacroGen.CTOrDelayProfileOptions.ProfileC
                            TargetTapCell = "D79"
                        Case dlg23ImportMacroGen.CTOrDelayProfileOptions.ProfileD
                            TargetTapCell = "D80"
                    End Select
                Case dlg23ImportMacroGen.TstatModeOptions.SingleStageHeating, dlg23ImportMacroGen.TstatModeOptions.TwoStageHeating
                    Select Case CoolingTap
                        Case dlg23ImportMacroGen.CTOrDelayProfileOptions.ProfileA
                            TargetTapCell = "F77"
                        Case dlg23ImportMacroGen.CTOrDelayProfileOptions.ProfileB
                            TargetTapCell = "F78"
                        Case dlg23ImportMacroGen.CTOrDelayProfileOptions.ProfileC
                            TargetTapCell = "F79"
                        Case dlg23ImportMacroGen.CTOrDelayProfileOptions.ProfileD
                            TargetTapCell = "F80"
                    End Select
                Case dlg23ImportMacroGen.TstatModeOptions.SingleStageHeatPump, dlg23ImportMacroGen.TstatModeOptions.TwoStageHeatPump
                    Select Case CoolingTap
                        Case dlg23ImportMacroGen.CTOrDelayProfileOptions.ProfileA
                            TargetTapCell = "E77"
                        Case dlg23ImportMacroGen.CTOrDelayProfileOptions.ProfileB
                            TargetTapCell = "E78"
                        Case dlg23ImportMacroGen.CTOrDelayProfileOptions.ProfileC
                            TargetTapCell = "E79"
                        Case dlg23ImportMacroGen.CTOrDelayProfileOptions.ProfileD
                            TargetTapCell = "E80"
                    End Select
                Case dlg23ImportMacroGen.TstatModeOptions.FanOnly
                    Select Case CoolingTap
                        Case dlg23ImportMacroGen.CTOrDelayProfileOptions.ProfileA
                            TargetTapCell = "D77"
                        Case dlg23ImportMacroGen.CTOrDelayProfileOptions.ProfileB
                            TargetTapCell = "D78"
                        Case dlg23ImportMacroGen.CTOrDelayProfileOptions.ProfileC
                            TargetTapCell = "D79"
                        Case dlg23ImportMacroGen.CTOrDelayProfileOptions.ProfileD
                            TargetTapCell = "D80"
                    End Select
            End Select

            ' The delay row comes from mode plus the text in F46. Cooling or fan only with "0"
            ' uses rows 90 to 93 by DelayProfile, and with "1" always row 94. Heating with "0"
            ' always uses row 98, and with "1" rows 90 to 93. Heat pump with "0" uses rows 94 to
            ' 97, and with "1" always row 95. Columns B to H of the chosen row give the seven
            ' delay and ramp cells.
            If ((ICM2SheetCells("F46") = "0")) And (TstatMode = dlg23ImportMacroGen.TstatModeOptions.SingleStageCoolingLowHumidity Or TstatMode = dlg23ImportMacroGen.TstatModeOptions.SingleStageCoolingHighHumidity Or TstatMode = dlg23ImportMacroGen.TstatModeOptions.TwoStageCoolingLowHumidity Or TstatMode = dlg23ImportMacroGen.TstatModeOptions.TwoStageCoolingHighHumidity Or TstatMode = dlg23ImportMacroGen.TstatModeOptions.FanOnly) Then
                Select Case DelayProfile
                    Case dlg23ImportMacroGen.CTOrDelayProfileOptions.ProfileA
                        DelayCell = "B90"
                        PostDelayCell = "C90"
                        PreRampDelayCell = "D90"
                        MainRampDelayCell = "E90"
                        PostRampDelayCell = "F90"
                        PostStopDelayCell = "G90"
                        StopRampCell = "H90"
                    Case dlg23ImportMacroGen.CTOrDelayProfileOptions.ProfileB
                        DelayCell = "B91"
                        PostDelayCell = "C91"
                        PreRampDelayCell = "D91"
                        MainRampDelayCell = "E91"
                        PostRampDelayCell = "F91"
                        PostStopDelayCell = "G91"
                        StopRampCell = "H91"
                    Case dlg23ImportMacroGen.CTOrDelayProfileOptions.ProfileC
                        DelayCell = "B92"
                        PostDelayCell = "C92"
                        PreRampDelayCell = "D92"
                        MainRampDelayCell = "E92"
                        PostRampDelayCell = "F92"
                        PostStopDelayCell = "G92"
                        StopRampCell = "H92"
                    Case dlg23ImportMacroGen.CTOrDelayProfileOptions.ProfileD
                        DelayCell = "B93"
                        PostDelayCell = "C93"
                        PreRampDelayCell = "D93"
                        MainRampDelayCell = "E93"
                        PostRampDelayCell = "F93"
                        PostStopDelayCell = "G93"
                        StopRampCell = "H93"
                End Select
            ElseIf (((ICM2SheetCells("F46") = "1") _
                        And TstatMode = dlg23ImportMacroGen.TstatModeOptions.SingleStageCoolingLowHumidity) _
                        Or (ICM2SheetCells("F46") = "1" _
                            And TstatMode = dlg23ImportMacroGen.TstatModeOptions.SingleStageCoolingHighHumidity) _
                        Or (ICM2SheetCells("F46") = "1" _
                            And TstatMode = dlg23ImportMacroGen.TstatModeOptions.TwoStageCoolingLowHumidity) _
                        Or (ICM2SheetCells("F46") = "1" _
                            And TstatMode = dlg23ImportMacroGen.TstatModeOptions.TwoStageCoolingHighHumidity) _
                        Or (ICM2SheetCells("F46") = "1" _
                            And TstatMode = dlg23ImportMacroGen.TstatModeOptions.FanOnly)) Then
                ' DelayProfile is ignored here: every profile gets row 94.
                DelayCell = "B94"
                PostDelayCell = "C94"
                PreRampDelayCell = "D94"
                MainRampDelayCell = "E94"
                PostRampDelayCell = "F94"
                PostStopDelayCell = "G94"
                StopRampCell = "H94"
            ElseIf (ICM2SheetCells("F46") = "0" _
                        And TstatMode = dlg23ImportMacroGen.TstatModeOptions.SingleStageHeating) _
                        Or (ICM2SheetCells("F46") = "0" _
                            And TstatMode = dlg23ImportMacroGen.TstatModeOptions.TwoStageHeating) Then
                ' Heating with F46 "0" uses row 98 for every DelayProfile.
                DelayCell = "B98"
                PostDelayCell = "C98"
                PreRampDelayCell = "D98"
                MainRampDelayCell = "E98"
                PostRampDelayCell = "F98"
                PostStopDelayCell = "G98"
                StopRampCell = "H98"
            ElseIf ((ICM2SheetCells("F46") = "1") _
                        And TstatMode = dlg23ImportMacroGen.TstatModeOptions.SingleStageHeating) _
                        Or (ICM2SheetCells("F46") = "1" _
                            And TstatMode = dlg23ImportMacroGen.TstatModeOptions.TwoStageHeating) Then
                ' Same rows 90 to 93 as cooling with F46 "0", selected the same way.
                Select Case DelayProfile
                    Case dlg23ImportMacroGen.CTOrDelayProfileOptions.ProfileA
                        DelayCell = "B90"
                        PostDelayCell = "C90"
                        PreRampDelayCell = "D90"
                        MainRampDelayCell = "E90"
                        PostRampDelayCell = "F90"
                        PostStopDelayCell = "G90"
                        StopRampCell = "H90"
                    Case dlg23ImportMacroGen.CTOrDelayProfileOptions.ProfileB
                        DelayCell = "B91"
                        PostDelayCell = "C91"
                        PreRampDelayCell = "D91"
                        MainRampDelayCell = "E91"
                        PostRampDelayCell = "F91"
                        PostStopDelayCell = "G91"
                        StopRampCell = "H91"
                    Case dlg23ImportMacroGen.CTOrDelayProfileOptions.ProfileC
                        DelayCell = "B92"
                        PostDelayCell = "C92"
                        PreRampDelayCell = "D92"
                        MainRampDelayCell = "E92"
                        PostRampDelayCell = "F92"
                        PostStopDelayCell = "G92"
                        StopRampCell = "H92"
                    Case dlg23ImportMacroGen.CTOrDelayProfileOptions.ProfileD
                        DelayCell = "B93"
                        PostDelayCell = "C93"
                        PreRampDelayCell = "D93"
                        MainRampDelayCell = "E93"
                        PostRampDelayCell = "F93"
                        PostStopDelayCell = "G93"
                        StopRampCell = "H93"
                End Select
            ElseIf (ICM2SheetCells("F46") = "0" _
                        And TstatMode = dlg23ImportMacroGen.TstatModeOptions.SingleStageHeatPump) _
                        Or (ICM2SheetCells("F46") = "0" _
                            And TstatMode = dlg23ImportMacroGen.TstatModeOptions.TwoStageHeatPump) Then
                ' Heat pump rows are shifted: ProfileA starts at row 94, so ProfileC gives B96 to
                ' H96.
                Select Case DelayProfile
                    Case dlg23ImportMacroGen.CTOrDelayProfileOptions.ProfileA
                        DelayCell = "B94"
                        PostDelayCell = "C94"
                        PreRampDelayCell = "D94"
                        MainRampDelayCell = "E94"
                        PostRampDelayCell = "F94"
                        PostStopDelayCell = "G94"
                        StopRampCell = "H94"
                    Case dlg23ImportMacroGen.CTOrDelayProfileOptions.ProfileB
                        DelayCell = "B95"
                        PostDelayCell = "C95"
                        PreRampDelayCell = "D95"
                        MainRampDelayCell = "E95"
                        PostRampDelayCell = "F95"
                        PostStopDelayCell = "G95"
                        StopRampCell = "H95"
                    Case dlg23ImportMacroGen.CTOrDelayProfileOptions.ProfileC
                        DelayCell = "B96"
                        PostDelayCell = "C96"
                        PreRampDelayCell = "D96"
                        MainRampDelayCell = "E96"
                        PostRampDelayCell = "F96"
                        PostStopDelayCell = "G96"
                        StopRampCell = "H96"
                    Case dlg23ImportMacroGen.CTOrDelayProfileOptions.ProfileD
                        DelayCell = "B97"
                        PostDelayCell = "C97"
                        PreRampDelayCell = "D97"
                        MainRampDelayCell = "E97"
                        PostRampDelayCell = "F97"
                        PostStopDelayCell = "G97"
                        StopRampCell = "H97"
                End Select
            ElseIf ((ICM2SheetCells("F46") = "1" _
                         And TstatMode = dlg23ImportMacroGen.TstatModeOptions.SingleStageHeatPump) _
                         Or (ICM2SheetCells("F46") = "1" _
                            And TstatMode = dlg23ImportMacroGen.TstatModeOptions.TwoStageHeatPump)) Then
                ' Heat pump with F46 "1" always uses row 95, the same row ProfileB picks when F46
                ' is "0".
                DelayCell = "B95"
                PostDelayCell = "C95"
                PreRampDelayCell = "D95"
                MainRampDelayCell = "E95"
                PostRampDelayCell = "F95"
                PostStopDelayCell = "G95"
                StopRampCell = "H95"
            End If


            ' Reset on every call before the first helper runs; nothing else in this function
            ' touches FileContents.
            FileContents = Nothing

            'Check for Error Code
            If ErrorCode = 5 Then ErrorCode = SetRotation(RPMCell, Address, Size, Start, RotationCommand, RotationLength, ReturnArray)

            'Check for Error Code
            If ErrorCode = 5 Then ErrorCode = SetCutbackSpeed(PreDelayCell, Address, Size, Start, CutbackSpeedCommand, CutbackSpeedLength, ReturnArray)

            'Check for Error Code
            If ErrorCode = 5 Then ErrorCode = SetCutbackSlope(PostDelayCell2, BlowerConstantCell1, Address, Size, Start, CutbackSlopeCommand, CutbackSlopeLength, ReturnArray)

            'Check for Error Code
            If ErrorCode = 5 Then ErrorCode = SetSlewRate(StopRampCell, Address, Size, Start, SlewRateCommand, SlewRateLength, ReturnArray)

            'Check for Error Code
            If ICM2SheetCells(BlowerConstantCell2) = "4" Then
                'Do work
                If ErrorCode = 5 Then ErrorCode = SetBlowerConstants(MaxCFMCell, BlowerConstantCell4, StartRampCell, BlowerConstantCell5, Address, Size, Start, BlowerConstantCommand, BlowerConstantLength, ReturnArray)
                'Check for Error Code
                If ErrorCode = 5 Then ErrorCode = SetMaxCFM(BlowerConstantCell3, Address, Size, Start, MaxCFMCommand, MaxCFMLength, ReturnArray)
            ElseIf ICM2SheetCells(BlowerConstantCell2) = "5" Then
                ' Torque path only: B26's text must match exactly, so "0.33", "0.5", "0.75" and
                ' "1" give MaxDemand 28, 42, 66 and 80, and any other spelling such as "0.50"
                ' falls to Else with 0. DirectCast throws if the cell value is not a String, which
                ' sends the function to the Catch. No setup helper runs on this path, unlike the
                ' airflow branch.
                Select Case DirectCast(ICM2SheetCells(BlowerConstantCell1), String)
                    Case "0.33"
                        MaxDemand = 28.0
                        GetMaxDemand = True
                    Case "0.5"
                        MaxDemand = 42.0
                        GetMaxDemand = True
                    Case "0.75"
                        MaxDemand = 66.0
                        GetMaxDemand = True
                    Case "1"
                        MaxDemand = 80.0
                        GetMaxDemand = True
                    Case Else
                        MaxDemand = 0.0
                        GetMaxDemand = False
                End Select
            End If
            ' Val reads only the leading number and gives 0 for non-numeric text instead of
            ' throwing, unlike the CDbl reads above; for example "12 abc" gives 12.
            FloorDemand = Val(ICM2SheetCells("G68"))

            ' Row 84 is the High factor and row 86 the Low factor; Normal uses 1 in place of a
            ' sheet factor. The column depends on the mode: C for fan only, D for low-humidity
            ' cooling, E for high-humidity cooling, F for heat pump and G for heating.
            Select Case TstatMode
                ' Both factors are the same, because single-stage cooling has one demand level.
                Case dlg23ImportMacroGen.TstatModeOptions.SingleStageCoolingLowHumidity
                    Select Case AdjustFactor
                        Case dlg23ImportMacroGen.AdjustFactorOptions.High
                            LowPreDelayPoint = CDbl(Format(ICM2SheetCells("D84"), ""))
                            HighPreDelayPoint = CDbl(Format(ICM2SheetCells("D84"), ""))

                        Case dlg23ImportMacroGen.AdjustFactorOptions.Normal
                            LowPreDelayPoint = 1
                            HighPreDelayPoint = 1

                        Case dlg23ImportMacroGen.AdjustFactorOptions.Low
                            LowPreDelayPoint = CDbl(Format(ICM2SheetCells("D86"), ""))
                            HighPreDelayPoint = CDbl(Format(ICM2SheetCells("D86"), ""))
                    End Select
                ' For example, with E84 = 1.1, High gives 1.1 for both factors, and multiplying by
                ' G58 = 0.9 leaves 0.99.
                Case dlg23ImportMacroGen.TstatModeOptions.SingleStageCoolingHighHumidity
                    Select Case AdjustFactor
                        Case dlg23ImportMacroGen.AdjustFactorOptions.High
                            LowPreDelayPoint = CDbl(Format(ICM2SheetCells("E84"), ""))
                            HighPreDelayPoint = CDbl(Format(ICM2SheetCells("E84"), ""))

                        Case dlg23ImportMacroGen.AdjustFactorOptions.Normal
                            LowPreDelayPoint = 1
                            HighPreDelayPoint = 1

                        Case dlg23ImportMacroGen.AdjustFactorOptions.Low
                            LowPreDelayPoint = CDbl(Format(ICM2SheetCells("E86"), ""))
                            HighPreDelayPoint = CDbl(Format(ICM2SheetCells("E86"), ""))
                    End Select
                    ' The high-humidity multiplier applies only to the two high-humidity cooling
                    ' modes.
                    LowPreDelayPoint *= HighHumidityMultiplier
                    HighPreDelayPoint *= HighHumidityMultiplier
                ' Two-stage factors scale the tap points: with G60 = 0.6, G59 = 1.0 and Normal,
                ' the low factor is 0.6 and the high factor 1.0.
                Case dlg23ImportMacroGen.TstatModeOptions.TwoStageCoolingLowHumidity
                    Select Case AdjustFactor
                        Case dlg23ImportMacroGen.AdjustFactorOptions.High
                            LowPreDelayPoint = LowTargetTapPoint * CDbl(Format(ICM2SheetCells("D84"), ""))
                            HighPreDelayPoint = HighTargetTapPoint * CDbl(Format(ICM2SheetCells("D84"), ""))

                        Case dlg23ImportMacroGen.AdjustFactorOptions.Normal
                            LowPreDelayPoint = LowTargetTapPoint
                            HighPreDelayPoint = HighTargetTapPoint

                        Case dlg23ImportMacroGen.AdjustFactorOptions.Low
                            LowPreDelayPoint = LowTargetTapPoint * CDbl(Format(ICM2SheetCells("D86"), ""))
                            HighPreDelayPoint = HighTargetTapPoint * CDbl(Format(ICM2SheetCells("D86"), ""))
                    End Select
                ' For example, High with G60 = 0.6, G59 = 1.0, E84 = 1.1 and G58 = 0.9 gives a low
                ' factor of 0.594 and a high factor of 0.99.
                Case dlg23ImportMacroGen.TstatModeOptions.TwoStageCoolingHighHumidity
                    Select Case AdjustFactor
                        Case dlg23ImportMacroGen.AdjustFactorOptions.High
                            LowPreDelayPoint = LowTargetTapPoint * CDbl(Format(ICM2SheetCells("E84"), ""))
                            HighPreDelayPoint = HighTargetTapPoint * CDbl(Format(ICM2SheetCells("E84"), ""))

                        Case dlg23ImportMacroGen.AdjustFactorOptions.Normal
                            LowPreDelayPoint = LowTargetTapPoint
                            HighPreDelayPoint = HighTargetTapPoint

                        Case dlg23ImportMacroGen.AdjustFactorOptions.Low
                            LowPreDelayPoint = LowTargetTapPoint * CDbl(Format(ICM2SheetCells("E86"), ""))
                            HighPreDelayPoint = HighTargetTapPoint * CDbl(Format(ICM2SheetCells("E86"), ""))
                    End Select
                    LowPreDelayPoint *= HighHumidityMultiplier
                    HighPreDelayPoint *= HighHumidityMultiplier
                ' In heating modes only the high factor is scaled by LowDelayPostPoint (G62); for
                ' example, Normal with G62 = 0.8 gives a low factor of 1 and a high factor of 0.8.
                Case dlg23ImportMacroGen.TstatModeOptions.SingleStageHeating, dlg23ImportMacroGen.TstatModeOptions.TwoStageHeating
                    Select Case AdjustFactor
                        Case dlg23ImportMacroGen.AdjustFactorOptions.High
                            LowPreDelayPoint = CDbl(Format(ICM2SheetCells("G84"), ""))
                            ' The same G84 factor is applied to both, with G62 added on the high
                            ' side only.
                            HighPreDelayPoint = LowDelayPostPoint * CDbl(Format(ICM2SheetCells("G84"), ""))

                        Case dlg23ImportMacroGen.AdjustFactorOptions.Normal
                            LowPreDelayPoint = 1
                            HighPreDelayPoint = LowDelayPostPoint

                        Case dlg23ImportMacroGen.AdjustFactorOptions.Low
                            LowPreDelayPoint = CDbl(Format(ICM2SheetCells("G86"), ""))
                            HighPreDelayPoint = LowDelayPostPoint * CDbl(Format(ICM2SheetCells("G86"), ""))
                    End Select
                ' Single-stage heat pump works like single-stage low-humidity cooling, but reads
                ' column F.
                Case dlg23ImportMacroGen.TstatModeOptions.SingleStageHeatPump
                    Select Case AdjustFactor
                        Case dlg23ImportMacroGen.AdjustFactorOptions.High
                            LowPreDelayPoint = CDbl(Format(ICM2SheetCells("F84"), ""))
                            HighPreDelayPoint = CDbl(Format(ICM2SheetCells("F84"), ""))

                        Case dlg23ImportMacroGen.AdjustFactorOptions.Normal
                            LowPreDelayPoint = 1
                            HighPreDelayPoint = 1

                        Case dlg23ImportMacroGen.AdjustFactorOptions.Low
                            LowPreDelayPoint = CDbl(Format(ICM2SheetCells("F86"), ""))
                            HighPreDelayPoint = CDbl(Format(ICM2SheetCells("F86"), ""))
                    End Select
                ' Works like two-stage low-humidity cooling, but reads F84 or F86 as the factor.
                Case dlg23ImportMacroGen.TstatModeOptions.TwoStageHeatPump
                    Select Case AdjustFactor
                        Case dlg23ImportMacroGen.AdjustFactorOptions.High
                            LowPreDelayPoint = LowTargetTapPoint * CDbl(Format(ICM2SheetCells("F84"), ""))
                            HighPreDelayPoint = HighTargetTapPoint * CDbl(Format(ICM2SheetCells("F84"), ""))

                        Case dlg23ImportMacroGen.AdjustFactorOptions.Normal
                            LowPreDelayPoint = LowTargetTapPoint
                            HighPreDelayPoint = HighTargetTapPoint

                        Case dlg23ImportMacroGen.AdjustFactorOptions.Low
                            LowPreDelayPoint = LowTargetTapPoint * CDbl(Format(ICM2SheetCells("F86"), ""))
                            HighPreDelayPoint = HighTargetTapPoint * CDbl(Format(ICM2SheetCells("F86"), ""))
                    End Select

                ' Fan only is the one mode that uses the low-humidity multiplier (G57); for
                ' example, Low with G57 = 0.8 and C86 = 0.5 gives 0.4 for both factors.
                Case dlg23ImportMacroGen.TstatModeOptions.FanOnly
                    Select Case AdjustFactor
                        Case dlg23ImportMacroGen.AdjustFactorOptions.High
                            LowPreDelayPoint = LowHumidityMultiplier * CDbl(Format(ICM2SheetCells("C84"), ""))
                            HighPreDelayPoint = LowHumidityMultiplier * CDbl(Format(ICM2SheetCells("C84"), ""))

                        Case dlg23ImportMacroGen.AdjustFactorOptions.Normal
                            LowPreDelayPoint = LowHumidityMultiplier
                            HighPreDelayPoint = LowHumidityMultiplier

                        Case dlg23ImportMacroGen.AdjustFactorOptions.Low
                            LowPreDelayPoint = LowHumidityMultiplier * CDbl(Format(ICM2SheetCells("C86"), ""))
                            HighPreDelayPoint = LowHumidityMultiplier * CDbl(Format(ICM2SheetCells("C86"), ""))
                    End Select
            End Select


            'Check for Error Code
            If ICM2SheetCells(BlowerConstantCell2) = "4" Then
                'Do work
                If ErrorCode = 5 Then
                    ' Only the low factor is passed, even in two-stage modes, together with Val of
                    ' the target tap cell (0 for non-numeric text). FullDemand is passed in and
                    ' then replaced by the result.
                    FullDemand = CalculateCFM(CustomTransferMode, 0, LowPreDelayPoint, Val(ICM2SheetCells(TargetTapCell)), FullDemand)
                End If
            ElseIf ICM2SheetCells(BlowerConstantCell2) = "5" Then
                'Do work
                If ErrorCode = 5 Then FullDemand = CalculateTorque(CustomTransferMode, 0, LowPreDelayPoint, Val(ICM2SheetCells(TargetTapCell)), FullDemand, ICM2SheetCells(BlowerConstantCell1))
            End If

            ' This replaces ErrorCode only when the setters above all succeeded. A True here makes every
            ' ErrorCode-gated step below skip and the function return 1.
            If ErrorCode = 5 Then
                If CustomTransferMode = False Then
                    ErrorCode = 5
                Else
                    ErrorCode = 1
                End If
            End If

            ' Check for error code
            If ICM2SheetCells(DelayCell) <> "0" Then
                'Check for Error Code
                If ICM2SheetCells(BlowerConstantCell2) = "4" Then
                    'Do work
                    If ErrorCode = 5 Then
                        ' Start-delay block: the demand level comes from PostDelayCell with a
                        ' factor of 1, the motor is started, and then the delay time comes from
                        ' DelayCell. StartMotor is not gated by ErrorCode.
                        ErrorCode = SetAirflowDemand(1, BlowerConstantCell3, 1, PostDelayCell, Address, Size, Start, StopCommand, StopLength, ReturnArray, False)
                    End If
                ElseIf ICM2SheetCells(BlowerConstantCell2) = "5" Then
                    'Do work
                    If ErrorCode = 5 Then ErrorCode = SetTorqueDemand(1, 1, PostDelayCell, BlowerConstantCell1, Address, Size, Start, StartCommand, StartLength, ReturnArray, False)
                End If
                'Check for Error Code
                StartMotor(Address, StartMotorCommand, Size, Start, StartMotorLength, ReturnArray)
                ' Blocks the second StartMotor further down, so with a start delay the motor
                ' starts before the pre-ramp and main demands.
                DelayCheck = True

                ' The delay runs whether or not the demand call before it succeeded.
                SetICM2Delay(ReturnArray, DelayCell)
            End If

            'Check  for error code
            If ICM2SheetCells(PreRampDelayCell) <> "0" Then
                'Check for Error Code
                If ICM2SheetCells(BlowerConstantCell2) = "4" Then
                    'Do work
                    If ErrorCode = 5 Then ErrorCode = SetAirflowDemand(1, BlowerConstantCell3, 1, MainRampDelayCell, Address, Size, Start, StopCommand, StopLength, ReturnArray, False)
                ElseIf ICM2SheetCells(BlowerConstantCell2) = "5" Then
                    'Do work
                    If ErrorCode = 5 Then ErrorCode = SetTorqueDemand(1, 1, MainRampDelayCell, BlowerConstantCell1, Address, Size, Start, StartCommand, StartLength, ReturnArray, False)
                End If

                ' Pre-ramp block: the demand level comes from MainRampDelayCell and the delay from
                ' PreRampDelayCell. It does not start the motor, so without a start delay the
                ' motor starts only after the main demand below.
                SetICM2Delay(ReturnArray, PreRampDelayCell)
            End If
            'Check for Error Code
            If ICM2SheetCells(BlowerConstantCell2) = "4" Then
                'Do work
                If ErrorCode = 5 Then ErrorCode = SetAirflowDemand(0, BlowerConstantCell3, LowPreDelayPoint, TargetTapCell, Address, Size, Start, StopCommand, StopLength, ReturnArray, False)
            ElseIf ICM2SheetCells(BlowerConstantCell2) = "5" Then
                'Do work
                If ErrorCode = 5 Then ErrorCode = SetTorqueDemand(0, LowPreDelayPoint, TargetTapCell, BlowerConstantCell1, Address, Size, Start, StartCommand, StartLength, ReturnArray, False)
            End If

            ' Reached with DelayCheck False only when DelayCell held "0", so the motor starts
            ' after the main low-factor demand has been sent.
            If DelayCheck = False Then
                'Check for Error Code
                StartMotor(Address, StartMotorCommand, Size, Start, StartMotorLength, ReturnArray)
            End If

            ' The two-stage modes send the low-factor demand, wait Stage1Length, send the
            ' high-factor demand, and then wait Stage2Length. Single-stage and fan-only modes wait
            ' Stage1Length only, so HighPreDelayPoint and Stage2Length have no effect there.
            If TstatMode = dlg23ImportMacroGen.TstatModeOptions.TwoStageCoolingHighHumidity Or TstatMode = dlg23ImportMacroGen.TstatModeOptions.TwoStageCoolingLowHumidity Or TstatMode = dlg23ImportMacroGen.TstatModeOptions.TwoStageHeating Or TstatMode = dlg23ImportMacroGen.TstatModeOptions.TwoStageHeatPump Then

                ' User delays are not gated by ErrorCode.
                SetUserDefinedDelay(ReturnArray, Stage1Length)

                If ICM2SheetCells(BlowerConstantCell2) = "4" Then
                    'Do work
                    If ErrorCode = 5 Then ErrorCode = SetAirflowDemand(0, BlowerConstantCell3, HighPreDelayPoint, TargetTapCell, Address, Size, Start, StopCommand, StopLength, ReturnArray, False)
                ElseIf ICM2SheetCells(BlowerConstantCell2) = "5" Then
                    'Do work
                    If ErrorCode = 5 Then ErrorCode = SetTorqueDemand(0, HighPreDelayPoint, TargetTapCell, BlowerConstantCell1, Address, Size, Start, StartCommand, StartLength, ReturnArray, False)
                End If
                ' The second stage demand uses the same target tap cell with the high factor.
                SetUserDefinedDelay(ReturnArray, Stage2Length)
            Else
                ' Single-stage modes hold the main demand for Stage1Length only.
                SetUserDefinedDelay(ReturnArray, Stage1Length)
            End If



            If ErrorCode = 5 Then
                ' F47 is compared with the number 1, while F46 above is compared with text. The
                ' fixed "60" goes through the same command pair SetSlewRate used during setup, and
                ' the step runs only while ErrorCode is still 5.
                If ICM2SheetCells("F47") = 1 Then
                    ErrorCode = SetSpecificSlewRate("60", Address, Size, Start, SlewRateCommand, SlewRateLength, ReturnArray)
                End If
            End If


            'Check for error code
            If ICM2SheetCells(PostRampDelayCell) <> "0" Then
                'Check for Error Code
                If ICM2SheetCells(BlowerConstantCell2) = "4" Then
                    'Do work
                    If ErrorCode = 5 Then ErrorCode = SetAirflowDemand(1, BlowerConstantCell3, 1, PostStopDelayCell, Address, Size, Start, StopCommand, StopLength, ReturnArray, True)
                ElseIf ICM2SheetCells(BlowerConstantCell2) = "5" Then
                    'Do work
                    If ErrorCode = 5 Then ErrorCode = SetTorqueDemand(1, 1, PostStopDelayCell, BlowerConstantCell1, Address, Size, Start, StartCommand, StartLength, ReturnArray, True)
                End If

                ' Post-ramp block: the level comes from PostStopDelayCell and the delay from
                ' PostRampDelayCell. These are the only demand calls whose last argument is True;
                ' all earlier ones pass False.
                SetICM2Delay(ReturnArray, PostRampDelayCell)
            End If

            'Check for Error Code
            StopMotor(Address, StopMotorCommand, Size, Start, StopMotorLength, ReturnArray)

            'Set output variable to return value
            MakeMacro = ErrorCode

            'Errorhandling
        Catch ex As Exception
            ' Any exception, including one thrown partway through the helper chain, returns 3, and
            ' steps already reached are not undone here.
            MakeMacro = 3
        End Try
    End Function

#End Region

End Class
