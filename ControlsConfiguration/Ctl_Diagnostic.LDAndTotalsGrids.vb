' Fills two diagnostic grids from the EE object. The LD grid holds readings for the latest data
' point and the three before it. Each row's parameter name in column 2 picks the value written
' into column 1. The totals grid is rebuilt from scratch with lifetime durations and event
' counters, one tab-separated label, value and parameter name per row. m_MotorProductType decides
' which rows exist and which EE subtype is cast to, and DisplayInDiagnosticGUI with InternalUser
' decides which rows are shown. Both routines turn Redraw off and restore the selected row
' afterwards, so the rewrite repaints once.
Option Explicit On
Imports ECM_Objects.AppGlobals
Imports ECM_Toolbox_Exception_Lib.ExceptionHelper
Imports ECM_Objects

Partial Public Class Ctl_Diagnostic
    Inherits System.Windows.Forms.UserControl

#Region "Member Variables"

    ''' <summary>
    ''' Each row added by InitializeTotalsGrid carries its label, value and EE parameter name in
    ''' that column order, and the visibility pass reads the name back from column 2.
    ''' </summary>
    Friend WithEvents gTotals As C1.Win.C1FlexGrid.C1FlexGrid

    ''' <summary>
    ''' Set to True only at the end of InitializeTotalsGrid, after every row has been added and its
    ''' visibility set.
    ''' </summary>
    Private gTotalsInitialized As Boolean

    'Members to keep track of the current product type ( changes according to the used motor at runtime)
#End Region

#Region "Populate Grid Official Sub"
    ''' <summary>
    ''' Walks every data row of gLD and writes the EE reading that matches the row's parameter name.
    ''' Names ending in _0 read the latest data point, and _1 to _3 read that many slots back.
    ''' </summary>
    Private Sub PopulateLDGrid()
        Dim RowNum As Integer
        Dim ParameterName As String
        Dim ValueToAssign As Object = Nothing
        Dim originalRow As Integer
        ' The grid is rebuilt before filling when it was never initialized or when the motor's
        ' product type differs from the one it was last built for, since the row set depends on
        ' the product type.
        If gLDInitialized = False Or m_MotorProductType <> m_CurrentProductType Then InitializeLDGrid()
        originalRow = gLD.Row
        gLD.Redraw = False
        ' Row 0 holds column labels, so filling starts at row 1.
        For RowNum = 1 To gLD.Rows.Count - 1
            ParameterName = CStr(gLD.Item(RowNum, 2))
            ' Reset on every row so a name matching no Case, or a DC3Phase-only row on another
            ' product type, shows "N/A" rather than the previous row's value.
            ValueToAssign = "N/A"
            Select Case ParameterName
                Case "eeLast_pout_0"
                    ValueToAssign = Me.EE.ShaftWattsLastDataPoint
                Case "eeLast_busV_0"
                    ValueToAssign = Me.EE.BusVoltageLastDataPoint
                Case "eeLast_temp_0"
                    ValueToAssign = Me.EE.TemperatureLastDataPoint
                Case "speed_0"
                    ValueToAssign = Me.EE.SpeedLastDataPoint
                ' Input watts and flags exist only on the SecondaryUserMemory3P0 form of EE, so
                ' the cast is guarded by the DC3Phase check. The flags value is converted to Int16
                ' and shown as a binary string via DecToBin.
                Case "eeLast_inpwr_0"
                    'SN17371/SN11682
                    If m_MotorProductType = UserMemory.ProductTypes.DC3Phase Then ValueToAssign = CType(Me.EE, SecondaryUserMemory3P0).InputWattsLastDataPoint
                    'End SN17371/SN11682
                Case "eeLast_Flags_0"
                    'SN17371/SN11682
                    If m_MotorProductType = UserMemory.ProductTypes.DC3Phase Then ValueToAssign = SecondaryUserMemory.DecToBin(Convert.ToInt16(CType(Me.EE, SecondaryUserMemory3P0).FlagsLastDataPoint))
                    'End SN17371/SN11682
                Case "eeLast_time0_L"
                    ValueToAssign = Me.EE.TimestampLastDataPoint
                Case "eeLast_torque_0"
                    ValueToAssign = Me.EE.DemandLastDataPoint

                Case "eeLast_pout_1"
                    ' Older points are reached by subtracting from LastDataPointSlot. For example,
                    ' with LastDataPointSlot = 5, the _1 rows read slot 4 and the _3 rows read
                    ' slot 2. No wrap-around is applied, so the accessor receives whatever index
                    ' results.
                    ValueToAssign = Me.EE.ShaftWattsLastDataPoint(Me.EE.LastDataPointSlot - 1)
                Case "eeLast_busV_1"
                    ValueToAssign = Me.EE.BusVoltageLastDataPoint(Me.EE.LastDataPointSlot - 1)
                Case "eeLast_temp_1"
                    ValueToAssign = Me.EE.TemperatureLastDataPoint(Me.EE.LastDataPointSlot - 1)
                Case "speed_1"
                    ValueToAssign = Me.EE.SpeedLastDataPoint(Me.EE.LastDataPointSlot - 1)
                Case "eeLast_inpwr_1"
                    'SN17371/SN11682
                    If m_MotorProductType = UserMemory.ProductTypes.DC3Phase Then ValueToAssign = CType(Me.EE, SecondaryUserMemory3P0).InputWattsLastDataPoint(Me.EE.LastDataPointSlot - 1)
                    'End SN17371/SN11682
                Case "eeLast_Flags_1"
                    'SN17371/SN11682
                    If m_MotorProductType = UserMemory.ProductTypes.DC3Phase Then ValueToAssign = SecondaryUserMemory.DecToBin(Convert.ToInt16(CType(Me.EE, SecondaryUserMemory3P0).FlagsLastDataPoint(Me.EE.LastDataPointSlot - 1)))
                    'End SN17371/SN11682
                Case "eeLast_time1_L"
                    ValueToAssign = Me.EE.TimestampLastDataPoint(Me.EE.LastDataPointSlot - 1)
                Case "eeLast_torque_1"
                    ValueToAssign = Me.EE.DemandLastDataPoint(Me.EE.LastDataPointSlot - 1)

                Case "eeLast_pout_2"
                    ValueToAssign = Me.EE.ShaftWattsLastDataPoint(Me.EE.LastDataPointSlot - 2)
                Case "eeLast_busV_2"
                    ValueToAssign = Me.EE.BusVoltageLastDataPoint(Me.EE.LastDataPointSlot - 2)
                Case "eeLast_temp_2"
                    ValueToAssign = Me.EE.TemperatureLastDataPoint(Me.EE.LastDataPointSlot - 2)
                Case "speed_2"
                    ValueToAssign = Me.EE.SpeedLastDataPoint(Me.EE.LastDataPointSlot - 2)
                Case "eeLast_inpwr_2"
                    'SN17371/SN11682
                    If m_MotorProductType = UserMemory.ProductTypes.DC3Phase Then ValueToAssign = CType(Me.EE, SecondaryUserMemory3P0).InputWattsLastDataPoint(Me.EE.LastDataPointSlot - 2)
                    'End SN17371/SN11682
                Case "eeLast_Flags_2"
                    'SN17371/SN11682
                    If m_MotorProductType = UserMemory.ProductTypes.DC3Phase Then ValueToAssign = SecondaryUserMemory.DecToBin(Convert.ToInt16(CType(Me.EE, SecondaryUserMemory3P0).FlagsLastDataPoint(Me.EE.LastDataPointSlot - 2)))
                    'End SN17371/SN11682
                Case "eeLast_time2_L"
                    ValueToAssign = Me.EE.TimestampLastDataPoint(Me.EE.LastDataPointSlot - 2)
                Case "eeLast_torque_2"
                    ValueToAssign = Me.EE.DemandLastDataPoint(Me.EE.LastDataPointSlot - 2)

                Case "eeLast_pout_3"
                    ValueToAssign = Me.EE.ShaftWattsLastDataPoint(Me.EE.LastDataPointSlot - 3)
                Case "eeLast_busV_3"
                    ValueToAssign = Me.EE.BusVoltageLastDataPoint(Me.EE.LastDataPointSlot - 3)
                Case "eeLast_temp_3"
                    ValueToAssign = Me.EE.TemperatureLastDataPoint(Me.EE.LastDataPointSlot - 3)
                Case "speed_3"
                    ValueToAssign = Me.EE.SpeedLastDataPoint(Me.EE.LastDataPointSlot - 3)
                Case "eeLast_inpwr_3"
                    'SN17371/SN11682
                    If m_MotorProductType = UserMemory.ProductTypes.DC3Phase Then ValueToAssign = CType(Me.EE, SecondaryUserMemory3P0).InputWattsLastDataPoint(Me.EE.LastDataPointSlot - 3)
                    'End SN17371/SN11682
                Case "eeLast_Flags_3"
                    'SN17371/SN11682
                    If m_MotorProductType = UserMemory.ProductTypes.DC3Phase Then ValueToAssign = SecondaryUserMemory.DecToBin(Convert.ToInt16(CType(Me.EE, SecondaryUserMemory3P0).FlagsLastDataPoint(Me.EE.LastDataPointSlot - 3)))
                    'End SN17371/SN11682
                Case "eeLast_time3_L"
                    ValueToAssign = Me.EE.TimestampLastDataPoint(Me.EE.LastDataPointSlot - 3)
                Case "eeLast_torque_3"
                    ValueToAssign = Me.EE.DemandLastDataPoint(Me.EE.LastDataPointSlot - 3)
            End Select
            ' Column 1 is the value column; column 2 keeps the parameter name used for the lookup
            ' above.
            gLD.Item(RowNum, 1) = ValueToAssign
        Next
        ' The selection is put back after the rewrite, and Redraw is re-enabled last so all cell
        ' changes appear in a single repaint.
        gLD.Row = originalRow
        gLD.Redraw = True
    End Sub
#End Region

#Region "Main Initialization Subs"

    ''' <summary>
    ''' Discards every data row of gTotals and appends a fresh set in a fixed order. The product
    ''' type and BlakBoxType decide which rows exist, then a final pass hides rows the EE does not
    ''' allow InternalUser to see.
    ''' </summary>
    Private Sub InitializeTotalsGrid()

        Dim rowNumber As Integer
        Dim ParameterName As String

        ' Captured before the rows are removed so the same row index can be selected again once
        ' the grid is rebuilt.
        Dim originalRow As Integer = gTotals.Row
        gTotals.Redraw = False

        'Clear out all but the first row used for labels.
        If gTotals.Rows.Count > 1 Then gTotals.Rows.RemoveRange(1, gTotals.Rows.Count - 1)

        ' Each AddItem string is split on tabs into label, current EE value and parameter name, so
        ' every new row needs all three parts in that order.
        Me.gTotals.AddItem("Powered Time (Yrs-Dys hrs:min:sec)" & vbTab & Me.EE.TotalTimePowered & vbTab & "eeTime_pwrd_L")

        Me.gTotals.AddItem("Run Time (Yrs-Dys hrs:min:sec)" & vbTab & Me.EE.TotalRunTime & vbTab & "eeTime_run_L")

        ' Some rows are only added when the parameter is displayable and BlakBoxType is 1 or 2.
        ' Otherwise the row is left out rather than hidden.
        If Me.EE.DisplayInDiagnosticGUI(Me.EE.GetIDForParameter("eeTiminband1_L"), InternalUser) AndAlso (Me.EE.BlakBoxType = 1 OrElse Me.EE.BlakBoxType = 2) Then
            Me.gTotals.AddItem("Run Time over 100% power (Yrs-Dys hrs:min:sec)" & vbTab & Me.EE.TotalTimeOver100PctPower & vbTab & "eeTiminband1_L")
        End If

        Me.gTotals.AddItem("Run Time over 80% power (Yrs-Dys hrs:min:sec)" & vbTab & Me.EE.TotalTimeOver80PctPower & vbTab & "eeTime_p80_L")

        If Me.EE.DisplayInDiagnosticGUI(Me.EE.GetIDForParameter("eeTiminband2_L"), InternalUser) AndAlso (Me.EE.BlakBoxType = 1 OrElse Me.EE.BlakBoxType = 2) Then
            Me.gTotals.AddItem("Run Time over 60% power (Yrs-Dys hrs:min:sec)" & vbTab & Me.EE.TotalTimeOver60PctPower & vbTab & "eeTiminband2_L")
        End If

        Me.gTotals.AddItem("Time in Cutback Region (Yrs-Dys hrs:min:sec)" & vbTab & Me.EE.TotalTimeInCutbackRegion & vbTab & "eeTime_cutb_L")

        ' DC3Phase motors get an input-power cutback row plus a module trip row, while every other
        ' product type gets a temperature cutback row. Both cutback rows use eeTime_tcutb_L, so
        ' the same parameter governs their visibility.
        Select Case m_MotorProductType 'SN17371/SN11682
            Case UserMemory.ProductTypes.DC3Phase
                Me.gTotals.AddItem("Time in Input Power Cutback (Yrs-Dys hrs:min:sec)" & vbTab & Me.EE.TotalTimeInCutbackInputPower & vbTab & "eeTime_tcutb_L")
                Me.gTotals.AddItem("Module Trip Events" & vbTab & Me.EE.TotalModuleTripEvents & vbTab & "eeTime_mxtmp_L")
            Case Else
                Me.gTotals.AddItem("Time in Temperature Cutback (Yrs-Dys hrs:min:sec)" & vbTab & Me.EE.TotalTimeInCutbackTemperature & vbTab & "eeTime_tcutb_L")
        End Select

        Me.gTotals.AddItem("Good Starts" & vbTab & Me.EE.TotalGoodStarts & vbTab & "eeRun_Cycles_L")

        ' Motors in the 5P0 family read this counter through SecondaryUserMemory5P0 and use the
        ' "_L" parameter name. Others use the base EE property with eeOOP_count, so visibility is
        ' checked against a different parameter per family.
        If Globals.MotorFamily_5P0.Contains(m_MotorProductType) Then
            Me.gTotals.AddItem("Out-Of-Position Events" & vbTab & CType(Me.EE, SecondaryUserMemory5P0).TotalOutOfPositionEvents(0) & vbTab & "eeOOP_count_L")
        Else 'SN17382/SN11682
            Me.gTotals.AddItem("Out-Of-Position Events" & vbTab & Me.EE.TotalOutOfPositionEvents(0) & vbTab & "eeOOP_count")
        End If

        Me.gTotals.AddItem("Reset" & vbTab & Me.EE.TotalTimesThruInitialization & vbTab & "eeReset_count_L")

        Me.gTotals.AddItem("Stall Events" & vbTab & Me.EE.TotalStallEvents & vbTab & "eeStall_count_L")

        ' The oscillator stop counter row is added only for motors outside the 5P0 family.
        If Not Globals.MotorFamily_5P0.Contains(m_MotorProductType) Then
            Me.gTotals.AddItem("Oscillator Stop Events" & vbTab & Me.EE.TotalOscillatorStopEvents & vbTab & "eeOsc_count")
        End If

        Me.gTotals.AddItem("UL Lockouts" & vbTab & Me.EE.TotalULLockouts & vbTab & "eeLockout_count")

        Me.gTotals.AddItem("Bad Serial Packets" & vbTab & Me.EE.TotalBadSerialPackets & vbTab & "eeNak_count_L")

        ' These four counters are added only for BlakBoxType 1, each one also gated on its own
        ' parameter's display setting.
        If Me.EE.BlakBoxType = 1 Then
            If Me.EE.DisplayInDiagnosticGUI(Me.EE.GetIDForParameter("eeWwdg_count_L"), InternalUser) Then
                Me.gTotals.AddItem("Window Watchdog Shutdown Count" & vbTab & Me.EE.TotalWindowWatchdogShutdownEvents & vbTab & "eeWwdg_count_L")
            End If

            If Me.EE.DisplayInDiagnosticGUI(Me.EE.GetIDForParameter("eeThm_shock_L"), InternalUser) Then
                Me.gTotals.AddItem("Thermal Shock Count" & vbTab & Me.EE.ThermalShockCount & vbTab & "eeThm_shock_L")
            End If


            If Me.EE.DisplayInDiagnosticGUI(Me.EE.GetIDForParameter("eeOpenP_count"), InternalUser) Then
                Me.gTotals.AddItem("Open Phase Detect Count" & vbTab & Me.EE.OpenPhaseDetectCount & vbTab & "eeOpenP_count")
            End If

            If Me.EE.DisplayInDiagnosticGUI(Me.EE.GetIDForParameter("eeRev_count"), InternalUser) Then
                Me.gTotals.AddItem("Reverse Start Attempt Count" & vbTab & Me.EE.ReverseStartAttemptCount & vbTab & "eeRev_count")
            End If
        End If

        Dim tmpStr As String = ""
        ' Second pass over all data rows: visibility comes from the parameter name stored in
        ' column 2. Rows already gated on display when added are checked again here, and the
        ' outcome is the same for the same parameter.
        For rowNumber = 1 To gTotals.Rows.Count - 1
            tmpStr = CStr(gTotals.Item(rowNumber, 2))
            gTotals.Rows(rowNumber).Visible = Me.EE.DisplayInDiagnosticGUI(Me.EE.GetIDForParameter(tmpStr), InternalUser)
        Next

        ' Marks the grid as built only after rows and visibility are complete.
        Me.gTotalsInitialized = True

        ' Restores the index saved before the rebuild. If fewer rows exist now, that index may
        ' point elsewhere than before.
        gTotals.Row = originalRow
        gTotals.Redraw = True
    End Sub

#End Region

End Class
