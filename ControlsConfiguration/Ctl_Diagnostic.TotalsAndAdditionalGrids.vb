' Fills two diagnostic grids on the Ctl_Diagnostic control with values read from the EE memory
' object. PopulateTotalsGrid walks the rows already in gTotals, reads each row's parameter ID and
' writes the matching EE counter into the value column, rebuilding the rows first when needed.
' InitializeAdditionalGrid clears gAdditional and rebuilds it from tab-separated label, value and
' parameter ID rows, chosen partly by motor product type, then sets each row's visibility from its
' parameter ID. DecodeULFault turns the UL fault field into readable text for one of those rows.
' Both grid methods turn Redraw off during the update and restore the selected row afterwards.
#Region " Option Statements "

Option Explicit On
Option Infer On

#End Region

#Region " Imports "

Imports System.Text
Imports System.Threading
Imports ECM_Objects
Imports ECM_Toolbox_Exception_Lib
Imports ECM_Toolbox_Application
Imports ECM_Toolbox_Application.WinAppConstants
Imports ECM_Toolbox_Application.Ctl_Base
Imports ECM_Toolbox_Application.Frmx_Main
Imports EcmMath.Half
Imports System.Windows.Forms
Imports System.Drawing
Imports C1.Win.C1FlexGrid
#End Region

Partial Public Class Ctl_Diagnostic
    Inherits System.Windows.Forms.UserControl

#Region " Members "
    ''' <summary>
    ''' Set True only at the very end of InitializeAdditionalGrid, after every row has been added
    ''' and its visibility set.
    ''' </summary>
    Private gAdditionalInitialized As Boolean                                      '   Specifies initialization status of additional parameters grid
    ''' <summary>
    ''' Rows are added with AddItem as three tab-separated pieces that land in successive columns.
    ''' The visibility pass reads the third piece back through COL_PARAMETER_ID and overwrites
    ''' values through COL_VALUE, so those constants must line up with that piece order.
    ''' </summary>
    Friend WithEvents gAdditional As C1.Win.C1FlexGrid.C1FlexGrid
#End Region


    ''' <summary>
    ''' Fills in values only and never adds or removes rows, so the rows and their parameter IDs
    ''' must already be in the grid.
    ''' </summary>
    Private Sub PopulateTotalsGrid()
        'Purpose: Populate total diagnostics grid with specified data

        Dim tRow As Integer
        Dim tParamCode As String
        Dim tData As Object = Nothing
        Dim tOriginalRow As Integer

        ' The rows are rebuilt first when the grid was never initialized or the motor product type
        ' differs from the current one, so the IDs read below belong to the right row set. Or
        ' evaluates both sides, which is harmless here.
        If (Not gTotalsInitialized) Or (m_MotorProductType <> m_CurrentProductType) Then InitializeTotalsGrid()

        ' The selected row is saved and put back after the loop, and Redraw stays off meanwhile,
        ' so the grid repaints once instead of once per cell.
        tOriginalRow = Me.gTotals.Row
        Me.gTotals.Redraw = False

        ' Starts at 1 so row 0, the header row, is never overwritten.
        For tRow = 1 To (Me.gTotals.Rows.Count - 1)
            tParamCode = Me.gTotals.Item(tRow, COL_PARAMETER_ID)
            ' Reset on every row, so any parameter ID not matched below shows "N/A" rather than
            ' the previous row's value.
            tData = "N/A"

            Select Case tParamCode
                Case PARAM_ID_TOTAL_TIME_POWERED : tData = Me.EE.TotalTimePowered
                Case PARAM_ID_TOTAL_RUN_TIME : tData = Me.EE.TotalRunTime
                Case PARAM_ID_TOTAL_TIME_OVER_100_PERCENT_POWER : tData = Me.EE.TotalTimeOver100PctPower
                Case PARAM_ID_TOTAL_TIME_OVER_80_PERCENT_POWER : tData = Me.EE.TotalTimeOver80PctPower
                Case PARAM_ID_TOTAL_TIME_OVER_60_PERCENT_POWER : tData = Me.EE.TotalTimeOver60PctPower

                Case PARAM_ID_TOTAL_TIME_IN_CUTBACK_TEMP_REGION : tData = Me.EE.TotalTimeInCutbackRegion
                Case PARAM_ID_TOTAL_TIME_IN_CUTBACK_TEMP : tData = Me.EE.TotalTimeInCutbackTemperature
                Case PARAM_ID_TOTAL_TIME_IN_CUTBACK_INPUT_POWER : tData = Me.EE.TotalTimeInCutbackInputPower

                Case PARAM_ID_TOTAL_MODULE_TRIP_EVENTS : tData = Me.EE.TotalModuleTripEvents
                Case PARAM_ID_TOTAL_GOOD_STARTS : tData = Me.EE.TotalGoodStarts

                Case PARAM_ID_TOTAL_OUT_OF_POSITION_EVENTS : tData = Me.EE.TotalOutOfPositionEvents(0)
                Case PARAM_ID_TOTAL_OUT_OF_POSITION_EVENTS_LATCHED : tData = Me.EE.TotalOutOfPositionEvents(0)
                Case PARAM_ID_TOTAL_TIMES_THROUGH_INITIALIZATION : tData = Me.EE.TotalTimesThruInitialization

                Case PARAM_ID_TOTAL_STALL_EVENTS : tData = Me.EE.TotalStallEvents
                Case PARAM_ID_TOTAL_OSCILLATOR_STOP_EVENTS : tData = Me.EE.TotalOscillatorStopEvents
                Case PARAM_ID_TOTAL_UNDERLOAD_LOCKOUTS : tData = Me.EE.TotalULLockouts
                Case PARAM_ID_TOTAL_COMM_NAKS : tData = Me.EE.TotalBadSerialPackets
                Case PARAM_ID_TOTAL_WINDOW_WATCHDOG_SHUTDOWNS : tData = Me.EE.TotalWindowWatchdogShutdownEvents
                Case PARAM_ID_THERMAL_SHOCK_COUNT : tData = Me.EE.ThermalShockCount
                Case PARAM_ID_OPEN_PHASE_DETECT_COUNT : tData = Me.EE.OpenPhaseDetectCount
                Case PARAM_ID_REVERSE_START_ATTEMPT_COUNT : tData = Me.EE.ReverseStartAttemptCount

                Case PARAM_ID_SLOT0_DP_TIMESTAMP : tData = Me.EE.Slot0DataPointTimestamp
                Case PARAM_ID_SLOT1_DP_TIMESTAMP : tData = Me.EE.Slot1DataPointTimestamp
                Case PARAM_ID_SLOT2_DP_TIMESTAMP : tData = Me.EE.Slot2DataPointTimestamp
                Case PARAM_ID_SLOT3_DP_TIMESTAMP : tData = Me.EE.Slot3DataPointTimestamp

            End Select

            ' The raw value object goes into the cell, so how it looks (number, timestamp) depends
            ' on the grid's formatting of that type.
            Me.gTotals.Item(tRow, COL_VALUE) = tData
        Next
        Me.gTotals.Row = tOriginalRow

        Me.gTotals.Redraw = True
    End Sub

    ''' <summary>
    ''' Despite the name, each call discards and rebuilds all data rows from the current EE values,
    ''' so it also works as a refresh.
    ''' </summary>
    Private Sub InitializeAdditionalGrid()
        'Purpose: Initialize additional diagnostics grid with specified rows and row data

        Dim tRow As Integer
        Dim tParamCode As String
        Dim tOriginalRow As Integer

        ' Saved here and restored at the end because removing and re-adding rows would otherwise
        ' leave the selection somewhere else.
        tOriginalRow = gAdditional.Row
        gAdditional.Redraw = False

        'Remove existing additional data rows
        If gAdditional.Rows.Count > 1 Then gAdditional.Rows.RemoveRange(1, gAdditional.Rows.Count - 1)

        'Add additional ECM data info to grid
        If ECM_Objects.Globals.MotorFamily_5P0.Contains(m_MotorProductType) Then
            gAdditional.AddItem("Max Module Temperature Seen(ºC)" & ControlChars.Tab & Me.EE.TemperatureMaxRecorded & ControlChars.Tab & "eeMax_temp")
            gAdditional.AddItem("Time Max Module Temperature Recorded (Yrs-Dys hrs:min:sec)" & ControlChars.Tab & Me.EE.TemperatureMaxRecordedTime & ControlChars.Tab & "eeTime_mxtmp_L")
        Else
            Select Case m_MotorProductType
                Case UserMemory.ProductTypes.TacomaEv
                    ' The CType casts throw InvalidCastException unless EE really is a
                    ' SecondaryUserMemory3P0, so TacomaEv needs that memory type to be loaded.
                    gAdditional.AddItem("Max Input Watts Seen" & ControlChars.Tab & CType(EE, SecondaryUserMemory3P0).InputWattsMaxRecorded & ControlChars.Tab & "eeMax_temp")
                    gAdditional.AddItem("Time Max Input Watts Recorded (Yrs-Dys hrs:min:sec)" & ControlChars.Tab & CType(EE, SecondaryUserMemory3P0).InputWattsMaxRecordedTime & ControlChars.Tab & "eeTime_mxtmp_L")
                    gAdditional.AddItem("Time Last Module Trip Event Recorded (Yrs-Dys hrs:min:sec)" & ControlChars.Tab & EE.ModuleTripLastRecordedTime & ControlChars.Tab & "eeTime_mntmp_L")
                Case Else
                    gAdditional.AddItem("Max Module Temperature Seen(ºC)" & ControlChars.Tab & Me.EE.TemperatureMaxRecorded & ControlChars.Tab & "eeMax_temp")
                    gAdditional.AddItem("Time Max Module Temperature Recorded (Yrs-Dys hrs:min:sec)" & ControlChars.Tab & Me.EE.TemperatureMaxRecordedTime & ControlChars.Tab & "eeTime_mxtmp_L")
                    gAdditional.AddItem("Min Module Temperature Seen(ºC)" & ControlChars.Tab & EE.TemperatureMinRecorded & ControlChars.Tab & "eeMin_temp")
                    gAdditional.AddItem("Time Min Module Temperature Recorded (Yrs-Dys hrs:min:sec)" & ControlChars.Tab & EE.TemperatureMinRecordedTime & ControlChars.Tab & "eeTime_mntmp_L")
            End Select
        End If

        ' The rows from here to the end are added for every product type.
        gAdditional.AddItem("Max Bus Voltage Seen(V)" & ControlChars.Tab & Me.EE.BusVoltageMaxRecorded & ControlChars.Tab & "eeMax_busV")
        gAdditional.AddItem("Time Max Bus Voltage Recorded (Yrs-Dys hrs:min:sec)" & ControlChars.Tab & Me.EE.BusVoltageMaxRecordedTime & ControlChars.Tab & "eeTime_mxbusv_L")
        gAdditional.AddItem("Last Programmed By" & ControlChars.Tab & Me.EE.LastProgrammedBy & ControlChars.Tab & "eeProgBy")
        gAdditional.AddItem("Control Manufacturing Date" & ControlChars.Tab & Me.EE.ControlManufacturedDate & ControlChars.Tab & "eeMfrDate0")
        gAdditional.AddItem("Motor Test Fixture" & ControlChars.Tab & Me.EE.TestCellNumberMotor & ControlChars.Tab & "eeMotrFixt")
        gAdditional.AddItem("Number of times Motor was tested" & ControlChars.Tab & Me.EE.TestCountMotor & ControlChars.Tab & "eeTestCountMotor")
        gAdditional.AddItem("Control Test Fixture" & ControlChars.Tab & Me.EE.TestCellNumberControl & ControlChars.Tab & "eeContFixt")
        gAdditional.AddItem("Number of times Control was tested" & ControlChars.Tab & Me.EE.TestCountControl & ControlChars.Tab & "eeTestCountControl")
        gAdditional.AddItem("ICT Fixture" & ControlChars.Tab & Me.EE.TestCellNumberICT & ControlChars.Tab & "eeICT_Fixt")
        ' Convert.ToInt16 throws OverflowException if PassMarks is outside the Int16 range.
        ' DecToBin then shows the value in binary.
        gAdditional.AddItem("Passmarks" & ControlChars.Tab & SecondaryUserMemory.DecToBin(Convert.ToInt16(EE.PassMarks)) & ControlChars.Tab & "eePassmarks")
        ' Each individual pass flag has its own parameter ID, so its visibility is decided
        ' separately in the Case Else branch below.
        gAdditional.AddItem("Burned-In" & ControlChars.Tab & EE.BurnedIn & ControlChars.Tab & "eePassmarksNew_6")
        gAdditional.AddItem("Passed Burn-In" & ControlChars.Tab & EE.PassedBurnIn & ControlChars.Tab & "eePassmarksNew_0")
        gAdditional.AddItem("Passed Control Test Initial Read" & ControlChars.Tab & EE.PassedControlTestInitialRead & ControlChars.Tab & "eePassmarksNew_1")
        gAdditional.AddItem("Passed Control Hipot Test" & ControlChars.Tab & EE.PassedControlTestHipot & ControlChars.Tab & "eePassmarksNew_2")
        gAdditional.AddItem("Passed Motor Test Initial Read" & ControlChars.Tab & EE.PassedMotorTestInitialRead & ControlChars.Tab & "eePassmarksNew_3")
        gAdditional.AddItem("Passed Motor Test After Burn-in" & ControlChars.Tab & EE.PassedMotorTestAfterBurnIn & ControlChars.Tab & "eePassmarksNew_4")
        gAdditional.AddItem("Passed Motor Hipot Test" & ControlChars.Tab & EE.PassedMotorTestHipot & ControlChars.Tab & "eePassmarksNew_7")
        gAdditional.AddItem("Passed Customer Test Initial Read" & ControlChars.Tab & EE.PassedCustomerInitialRead & ControlChars.Tab & "eePassmarksNew_5")

        ' DecodeULFault can return several lines, so this row's height is auto-sized right after
        ' adding it, while it is still the last row.
        gAdditional.AddItem("UL Fault(s)" & ControlChars.Tab & DecodeULFault(EE) & ControlChars.Tab & "eeUL_fault")
        gAdditional.AutoSizeRow(gAdditional.Rows.Count - 1)

        ' Each of these four rows gets its value replaced by "N/A" in the visibility pass when the
        ' major version is 0 or 255.
        gAdditional.AddItem("Toolbox/Factory Programmer major value" & ControlChars.Tab & Me.EE.ECMToolboxVersionMajor & ControlChars.Tab & "eeTB_ver_major")
        gAdditional.AddItem("Toolbox/Factory Programmer minor value" & ControlChars.Tab & Me.EE.ECMToolboxVersionMinor & ControlChars.Tab & "eeTB_ver_minor")
        gAdditional.AddItem("Toolbox/Factory Programmer build value" & ControlChars.Tab & Me.EE.ECMToolboxVersionBuild & ControlChars.Tab & "eeTB_ver_build")
        gAdditional.AddItem("Toolbox/Factory Programmer rev value" & ControlChars.Tab & Me.EE.ECMToolboxVersionRevision & ControlChars.Tab & "eeTB_ver_rev")

        '   Visibility check
        For tRow = 1 To (Me.gAdditional.Rows.Count - 1)
            tParamCode = Me.gAdditional.Item(tRow, COL_PARAMETER_ID)
            Select Case tParamCode
                Case "eeTestCountMotor", "eeTestCountControl"
                    ' Both test-count rows share the visibility of the single "eeTestCount"
                    ' parameter, so they are always shown or hidden together.
                    Me.gAdditional.Rows.Item(tRow).Visible = EE.DisplayInDiagnosticGUI(EE.GetIDForParameter("eeTestCount"), InternalUser)

                Case "eePassmarks"
                    ' For the 5P0 family, visibility of the binary Passmarks row follows the
                    ' "eePassmarksNew" parameter. Other families look up the row's own
                    ' "eePassmarks" ID.
                    If ECM_Objects.Globals.MotorFamily_5P0.Contains(m_MotorProductType) Then
                        Me.gAdditional.Rows.Item(tRow).Visible = EE.DisplayInDiagnosticGUI(EE.GetIDForParameter("eePassmarksNew"), InternalUser)

                    Else
                        Me.gAdditional.Rows.Item(tRow).Visible = EE.DisplayInDiagnosticGUI(EE.GetIDForParameter(Me.gAdditional.Item(tRow, COL_PARAMETER_ID)), InternalUser)
                    End If

                Case "eeMin_temp", "eeTime_mntmp_L"
                    'CRT 813: parameter not used on regal
                    If (Me.m_MotorProductType = UserMemory.ProductTypes.Regal) Then
                        ' Hidden no matter what DisplayInDiagnosticGUI says. On other types the
                        ' row follows the normal visibility lookup.
                        Me.gAdditional.Rows.Item(tRow).Visible = False
                    Else
                        Me.gAdditional.Rows.Item(tRow).Visible = EE.DisplayInDiagnosticGUI(EE.GetIDForParameter(Me.gAdditional.Item(tRow, COL_PARAMETER_ID)), InternalUser)
                    End If

                Case "eeTB_ver_major", "eeTB_ver_minor", "eeTB_ver_build", "eeTB_ver_rev"
                    '   Results for these parameters are only shown during/after ICT and Temp Proof
                    Me.gAdditional.Rows.Item(tRow).Visible = True
                    With EE
                        ' Only the major version is tested, yet the result applies to all four
                        ' rows. For example, major 255 with minor 3 shows "N/A" in the minor row
                        ' too.
                        If .ECMToolboxVersionMajor = 0 OrElse .ECMToolboxVersionMajor = 255 Then _
                            Me.gAdditional.Item(tRow, COL_VALUE) = "N/A"
                    End With
                Case Else
                    ' Every other row is shown or hidden by DisplayInDiagnosticGUI, using the ID
                    ' looked up from the row's own parameter code and the InternalUser setting.
                    Me.gAdditional.Rows.Item(tRow).Visible = EE.DisplayInDiagnosticGUI(EE.GetIDForParameter(Me.gAdditional.Item(tRow, COL_PARAMETER_ID)), InternalUser)
            End Select
        Next

        Me.gAdditionalInitialized = True

        gAdditional.Row = tOriginalRow
        gAdditional.Redraw = True
    End Sub


    ''' <summary>
    ''' Decodes the value passed in into UL fault messages
    ''' </summary>
    ''' <returns>String with each UL fault on a separate line</returns>
    Private Function DecodeULFault(eeMemory As SecondaryUserMemory) As Object
        ' Each fault is reported when its bit is clear (0), not when it is set. The low five bits
        ' mean the same thing for every box type, while bits &H20 and up depend on BlakBoxType.
        ' For example, ULFault "4093" (&HFFD) has only bit &H2 clear, so a BlackBOx1 unit reports
        ' only "CPU register pattern test fail". Returns a String through an Object return type.
        Dim sb As New StringBuilder
        Dim temp As UInt32

        ' If the value can't be parsed as an unsigned 32-bit number, no bits are checked and the
        ' function falls through to "None".
        If UInt32.TryParse(eeMemory.ULFault, temp) Then

            If ((temp And &H1UL) = 0) Then
                sb.Append("RAM pattern test fail" & Environment.NewLine)
            End If

            If ((temp And &H2UL) = 0) Then
                sb.Append("CPU register pattern test fail" & Environment.NewLine)
            End If

            If ((temp And &H4UL) = 0) Then
                sb.Append("Firmware CRC check fail" & Environment.NewLine)
            End If

            If ((temp And &H8UL) = 0) Then
                sb.Append("Memory Map checksum fail" & Environment.NewLine)
            End If

            If ((temp And &H10UL) = 0) Then
                sb.Append("A/D check fail" & Environment.NewLine)
            End If

            ' For a box type not listed here, only the five common bits above are decoded.
            Select Case eeMemory.BlakBoxType
                Case Class3P0.BlakBoxtypes.BlackBOx1
                    If ((temp And &H20UL) = 0) Then
                        sb.Append("I/O check fail" & Environment.NewLine)
                    End If
                    If ((temp And &H40UL) = 0) Then
                        sb.Append("Clock check fail" & Environment.NewLine)
                    End If

                    If ((temp And &H80UL) = 0) Then
                        sb.Append("Interrupt rate check fail" & Environment.NewLine)
                    End If

                    If ((temp And &H100UL) = 0) Then
                        sb.Append("Q5 node fault" & Environment.NewLine)
                    End If

                    If ((temp And &H200UL) = 0) Then
                        sb.Append("Iref+ fault" & Environment.NewLine)
                    End If

                    If ((temp And &H400UL) = 0) Then
                        sb.Append("No-load trip fault" & Environment.NewLine)
                    End If

                    If ((temp And &H800UL) = 0) Then
                        ' This is the last check for this type, so it has no trailing newline and
                        ' the text never ends with an empty line when this fault is present.
                        sb.Append("A/D check timeout fault")
                    End If


                ' Uses a sparser layout than BlackBOx1. Bits &H100 and &H200 are ignored, and the
                ' checks jump from &H400 to &H40000 and go up to &H800000.
                Case Class3P0.BlakBoxtypes.BlackBOx2
                    If ((temp And &H20UL) = 0) Then
                        sb.Append("Runtime Control flow fault" & Environment.NewLine)
                    End If

                    If ((temp And &H40UL) = 0) Then
                        sb.Append("Clock check fail" & Environment.NewLine)
                    End If
                    If ((temp And &H80UL) = 0) Then
                        sb.Append("Stack fault" & Environment.NewLine)
                    End If

                    If ((temp And &H400UL) = 0) Then
                        sb.Append("No load trip fault" & Environment.NewLine)
                    End If
                    If ((temp And &H40000UL) = 0) Then
                        sb.Append("Sine Table CRC check fault" & Environment.NewLine)
                    End If

                    If ((temp And &H80000UL) = 0) Then
                        sb.Append("Internal Vref check fault" & Environment.NewLine)
                    End If

                    If ((temp And &H100000UL) = 0) Then
                        sb.Append("Interrupt rate check fail" & Environment.NewLine)
                    End If

                    If ((temp And &H200000UL) = 0) Then
                        sb.Append("Init table CRC check fault " & Environment.NewLine)
                    End If

                    If ((temp And &H400000UL) = 0) Then
                        sb.Append("Phase lead open fault" & Environment.NewLine)
                    End If
                    If ((temp And &H800000UL) = 0) Then
                        sb.Append("A/D check timeout fault")
                    End If


                ' Checks the same bits as BlackBOx1 (up to &H800), but &H20 means A/D check
                ' timeout and &H800 means clock check timeout here.
                Case Class3P0.BlakBoxtypes.BlackBox2A
                    If ((temp And &H20UL) = 0) Then
                        sb.Append("A/D check timeout fault" & Environment.NewLine)
                    End If
                    If ((temp And &H40UL) = 0) Then
                        sb.Append("Clock check fail" & Environment.NewLine)
                    End If
                    If ((temp And &H80UL) = 0) Then
                        sb.Append("Interrupt rate check fail" & Environment.NewLine)
                    End If

                    If ((temp And &H100UL) = 0) Then
                        sb.Append("Q5 node fault" & Environment.NewLine)
                    End If

                    If ((temp And &H200UL) = 0) Then
                        sb.Append("Iref+ fault" & Environment.NewLine)
                    End If

                    If ((temp And &H400UL) = 0) Then
                        sb.Append("No load trip fault" & Environment.NewLine)
                    End If

                    If ((temp And &H800UL) = 0) Then
                        sb.Append("Clock check timeout fault")
                    End If
                ' Checks the same bits as BlackBOx2. Only the top bit, &H800000, differs,
                ' reporting a line open phase instead of an A/D timeout.
                Case Class3P0.BlakBoxtypes.BlackBox3
                    If ((temp And &H20UL) = 0) Then
                        sb.Append("Runtime Control flow fault" & Environment.NewLine)
                    End If
                    If ((temp And &H40UL) = 0) Then
                        sb.Append("Clock check fail" & Environment.NewLine)
                    End If
                    If ((temp And &H80UL) = 0) Then
                        sb.Append("Stack fault" & Environment.NewLine)
                    End If

                    If ((temp And &H400UL) = 0) Then
                        sb.Append("No load trip fault" & Environment.NewLine)
                    End If

                    If ((temp And &H40000UL) = 0) Then
                        sb.Append("Sine Table CRC check fault" & Environment.NewLine)
                    End If

                    If ((temp And &H80000UL) = 0) Then
                        sb.Append("Internal Vref check fault" & Environment.NewLine)
                    End If

                    If ((temp And &H100000UL) = 0) Then
                        sb.Append("Interrupt rate check fail" & Environment.NewLine)
                    End If

                    If ((temp And &H200000UL) = 0) Then
                        sb.Append("Init table CRC check fault " & Environment.NewLine)
                    End If

                    If ((temp And &H400000UL) = 0) Then
                        sb.Append("Phase lead open fault" & Environment.NewLine)
                    End If

                    If ((temp And &H800000UL) = 0) Then
                        sb.Append("Line open phase fault")
                    End If

            End Select
        End If

        ' An empty builder means either every decoded bit was set or the parse failed. Both cases
        ' show "None" in the grid.
        If sb.Length > 0 Then
            Return sb.ToString()

        Else
            Return "None"
        End If
    End Function

End Class
