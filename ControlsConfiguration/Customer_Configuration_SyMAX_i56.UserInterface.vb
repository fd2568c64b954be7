' Lets a user view and edit one motor configuration through form controls whose values come from
' and go back to EE. UpdateUserInterface reads EE and picks a panel: UpdateUIForVariableSpeedMode
' shows the PWM duty-cycle and demand fields, and UpdateUIForDiscreteSpeedMode fills the per-tap
' grid. Edits to the demand boxes pass through Enter, Validating and Validated in that order.
' Enter records the old value, Validating rejects bad input by cancelling, and Validated calls
' StoreValues to write EE and then refreshes the whole screen. The EnableUIUpdates flag stops a
' refresh from starting again while one is already running.
Imports ECM_Objects
Imports ECM_Objects.UserMemory
Imports ECM_Toolbox_Exception_Lib
Imports ECM_Toolbox_Application
Imports C1.Win.C1Chart
Imports C1.Win.C1FlexGrid
Imports System.Math

Partial Public Class Customer_Configuration_SyMAX_i56
    Inherits CustomerConfigurationBase

    ''' <summary>
    ''' Sets _interactionDisabled first because the refresh paths check it before they enable
    ''' cboRegulationMode again. Without the flag, the next UpdateUserInterface would unlock that
    ''' combo even though this method turned it off.
    ''' </summary>
    Public Overrides Sub DisableInteraction()
        _interactionDisabled = True

        cboMode.Enabled = False
        cboRegulationMode.Enabled = False
        chkEnableAnalogInversion.Enabled = False
        cboPgmVolts.Enabled = False
        cboNumTaps.Enabled = False
        tapsgrid.AllowEditing = False
        cboPWMRotDir.Enabled = False
        cboSignalType.Enabled = False
        txtMinDutyCycle.Enabled = False
        txtMinSpeed.Enabled = False
        txtOnDutyCycle.Enabled = False
        txtMaxSpeed.Enabled = False
        chkInvertedSignal.Enabled = False
        chkMotorOff.Enabled = False

        cmbPresets.Enabled = False
        txtPCoeff.Enabled = False
        txtICoeff.Enabled = False
        txtDCoeff.Enabled = False
        cboReportSpeedOutput.Enabled = False
        txtMaxAirflow.Enabled = False
        ctlAirflowConstants.ctlEnabled() = False
        btnPasteConstants.Enabled = False
    End Sub

#Region " Initialization "

    ''' <summary>
    ''' EnableUIUpdates is off while the grid styles are built, so any handler that runs in the
    ''' meantime cannot start a refresh with half-built styles.
    ''' </summary>
    Private Sub SetUIDefaults()
        EnableUIUpdates = False

        Dim tempStyle As CellStyle

        tempStyle = tapsgrid.Styles("Normal")
        tempStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
        tempStyle.ImageAlign = ImageAlignEnum.LeftCenter

        ' "Locked" is based on "Normal" but has a steel-blue background. The discrete-speed
        ' refresh gives it to every cell in the column of a disabled tap.
        tapsgrid.Styles.Add("Locked", tapsgrid.Styles("Normal")).BackColor = Color.LightSteelBlue
        ' Each list gets its own named style because SetCellAsCombo puts the ComboList on the
        ' shared style object. Every cell with that style therefore offers the same choices, so
        ' slew rates and off delays must not share one.
        tapsgrid.Styles.Add("SlewRateList", tapsgrid.Styles("Normal"))
        tapsgrid.Styles.Add("OffDelayList", tapsgrid.Styles("Normal"))

        EnableUIUpdates = True
    End Sub

    ''' <summary>
    ''' The items are cleared before they are added, so calling this again does not create
    ''' duplicates. "Airflow" is offered only when the license flag allows it.
    ''' </summary>
    Private Sub SetUIDropdowns()
        cboRegulationMode.Items.Clear()
        cboRegulationMode.Items.Add("Torque")
        cboRegulationMode.Items.Add("Speed")
        If currentLicense.AllowAirflowFunctions_SyMAX_i56 Then cboRegulationMode.Items.Add("Airflow")
    End Sub

#End Region

#Region " Update UI "

    ''' <summary>
    ''' Does nothing while EnableUIUpdates is False. It clears the flag at once because setting
    ''' combo text and control values below can raise events that would call this method again. The
    ''' flag is set back just before GUIDAutoUpdateAllowed is restored.
    ''' </summary>
    Protected Overrides Sub UpdateUserInterface(Optional ByVal guidAutoUpdateAllowed As Boolean = True, Optional ByVal objOpMode As ECM_Objects.UserMemory.OperatingMode = UserMemory.OperatingMode.noRun)
        If EnableUIUpdates Then
            EnableUIUpdates = False

            Dim fullOutput As Single
            Dim rptSpeed As Double
            Dim rptHP As Double

            Dim prevGUIDAutoUpdate As Boolean

            If Not EE Is Nothing Then
                fullOutput = CType(EE, UserMemorySyMAXi56).GetFullOutputTorque
                rptHP = DirectCast(EE, UserMemorySyMAXi56).RptHorsepower

                ' Both PID modes appear as "Variable Speed", so they follow the same UI path as
                ' plain variable speed.
                Select Case EE.OpMode
                    Case UserMemory.OperatingMode.variableSpeed, UserMemory.OperatingMode.PID_Follower, UserMemory.OperatingMode.PID_Leader
                        cboMode.Text = "Variable Speed"
                    Case UserMemory.OperatingMode.discreteSpeed
                        cboMode.Text = "Discrete Speed"
                    Case Else
                        cboMode.Text = "No Run"
                End Select

                If EE.RegMode = UserMemory.RegulationMode.torque Then
                    cboRegulationMode.Text = "Torque"
                ElseIf EE.RegMode = UserMemory.RegulationMode.airflow Then
                    cboRegulationMode.Text = "Airflow"
                    ReadConstantAirflowFromEE()
                Else
                    cboRegulationMode.Text = "Speed"
                End If

                ' Visibility follows the combo text that was just set, not EE.RegMode directly.
                If cboRegulationMode.Text = "Airflow" Then
                    gbConstantAirflow.Visible = True
                Else
                    gbConstantAirflow.Visible = False
                End If

                ' StoreValues writes a first demand level above the second only for an inverted
                ' signal. In that case the reported speed comes from the "_nvVspdMin" byte;
                ' otherwise it comes from "_nvVspdMax". The chosen byte is converted to RPM.
                If EE.PWMDemand(UserMemory.PWMDemandLevel.First) > EE.PWMDemand(UserMemory.PWMDemandLevel.Second) Then
                    rptSpeed = DirectCast(EE, UserMemorySyMAXi56).SpeedInRPM(EE.ByteValueAt("_nvVspdMin"), True)
                Else
                    rptSpeed = DirectCast(EE, UserMemorySyMAXi56).SpeedInRPM(EE.ByteValueAt("_nvVspdMax"), True)
                End If

                ' Auto-update is turned off for the rest of the refresh, which includes
                ' WriteSpeedstoEE. It is restored at the end only when EE exists.
                prevGUIDAutoUpdate = EE.GUIDAutoUpdateAllowed
                EE.GUIDAutoUpdateAllowed = False

                ' A full output of zero or less shows "n/a" in all three rating boxes instead of
                ' values computed from it.
                If fullOutput > 0 Then
                    txtMaxTorque.Text = Format(fullOutput, "#0.#") & " in-lb"
                    txtSpeed.Text = rptSpeed.ToString & " RPM"
                    txtHP.Text = Format(rptHP, "#0.#") & " HP"
                Else
                    txtMaxTorque.Text = "n/a"
                    txtSpeed.Text = "n/a"
                    txtHP.Text = "n/a"
                End If

            End If

            ' Branches on the combo text set above. When EE is Nothing, the branch uses whatever
            ' text the combo already had.
            Select Case cboMode.Text
                Case "Discrete Speed"
                    UpdateUIForDiscreteSpeedMode()

                Case "Variable Speed"
                    UpdateUIForVariableSpeedMode()

                Case "No Run"
                    ' In No Run mode regulation cannot be chosen. The guard leaves the combo alone
                    ' when interaction is already disabled.
                    If Not _interactionDisabled Then cboRegulationMode.Enabled = False
            End Select

            If EE IsNot Nothing Then UpdateTabVisibilities(DirectCast(EE, UserMemorySyMAXi56).OpMode)

            ' Runs while EnableUIUpdates is still False, so changes this causes cannot trigger a
            ' nested refresh.
            If EE IsNot Nothing Then WriteSpeedstoEE()

            EnableUIUpdates = True

            If EE IsNot Nothing Then EE.GUIDAutoUpdateAllowed = prevGUIDAutoUpdate
        End If
    End Sub

    ''' <summary>
    ''' Shows the airflow maximum with no decimals (for example 1234.6 shows as "1235"). It then
    ''' loads the four airflow demand constants, passing False as the second argument for each.
    ''' </summary>
    Private Sub ReadConstantAirflowFromEE()
        Dim toolboxEE As ECM_Objects.UserMemorySyMAXi56 = DirectCast(EE, ECM_Objects.UserMemorySyMAXi56)

        txtMaxAirflow.Text = toolboxEE.AirflowDemandMax.ToString("F0")

        ctlAirflowConstants.ConstantA1 = toolboxEE.DemandConstant_Airflow(ConstantLetter.One, False)
        ctlAirflowConstants.ConstantA2 = toolboxEE.DemandConstant_Airflow(ConstantLetter.Two, False)
        ctlAirflowConstants.ConstantA3 = toolboxEE.DemandConstant_Airflow(ConstantLetter.Three, False)
        ctlAirflowConstants.ConstantA4 = toolboxEE.DemandConstant_Airflow(ConstantLetter.Four, False)
    End Sub

    ''' <summary>
    ''' In No Run mode all tabs are removed. For the other modes the wanted tabs are inserted at
    ''' positions 0 and 1 only if they are missing, and the tab for the other mode is removed, so
    ''' repeated calls leave the same set.
    ''' </summary>
    Private Sub UpdateTabVisibilities(ByVal objOpMode As ECM_Objects.UserMemory.OperatingMode)
        If objOpMode = OperatingMode.noRun Then
            For Each tp As TabPage In tabOptionsDisplay.TabPages
                tabOptionsDisplay.TabPages.Remove(tp)
            Next
        ElseIf objOpMode = OperatingMode.discreteSpeed Then
            If Not tabOptionsDisplay.TabPages.Contains(Me.tabDiscrete) Then tabOptionsDisplay.TabPages.Insert(0, Me.tabDiscrete)
            If Not tabOptionsDisplay.TabPages.Contains(Me.tabMultipliers) Then tabOptionsDisplay.TabPages.Insert(1, Me.tabMultipliers)
            If tabOptionsDisplay.TabPages.Contains(Me.tabPWM) Then tabOptionsDisplay.TabPages.Remove(Me.tabPWM)
        Else
            If Not tabOptionsDisplay.TabPages.Contains(Me.tabPWM) Then tabOptionsDisplay.TabPages.Insert(0, Me.tabPWM)
            If Not tabOptionsDisplay.TabPages.Contains(Me.tabMultipliers) Then tabOptionsDisplay.TabPages.Insert(1, Me.tabMultipliers)
            If tabOptionsDisplay.TabPages.Contains(Me.tabDiscrete) Then tabOptionsDisplay.TabPages.Remove(Me.tabDiscrete)
        End If

    End Sub

    ''' <summary>
    ''' Shows the variable-speed PWM settings. Units and number format depend on the regulation
    ''' mode: torque uses "%" with up to two decimals, while airflow (CFM) and speed (RPM) use whole
    ''' numbers.
    ''' </summary>
    Private Sub UpdateUIForVariableSpeedMode()
        Dim strFormat As String = String.Empty
        If Not _interactionDisabled Then cboRegulationMode.Enabled = True

        'Hide all discrete mode controls
        lblOnSlew.Visible = False
        txtOnSlew.Visible = False
        lblOffSlew.Visible = False
        txtOffSlew.Visible = False
        lblMaxOffDelay.Visible = False
        txtMaxOffDelay.Visible = False

        ' The labels and format chosen here are used by every demand box filled in below.
        If EE.RegMode = UserMemory.RegulationMode.torque Then
            lblSpeed1.Text = "Torque"
            strFormat = "0.##"
            lblMaxSpeedUnits.Text = "%"
            lblMinSpeedUnits.Text = "%"
            lblOffSpeedUnits.Text = "%"
            lblOnSpeedUnits.Text = "%"
        ElseIf EE.RegMode = UserMemory.RegulationMode.airflow Then
            lblSpeed1.Text = "Airflow"
            strFormat = "0"
            lblMaxSpeedUnits.Text = "CFM"
            lblMinSpeedUnits.Text = "CFM"
            lblOffSpeedUnits.Text = "CFM"
            lblOnSpeedUnits.Text = "CFM"
        Else
            lblSpeed1.Text = "Speed"
            strFormat = "0"
            lblMaxSpeedUnits.Text = "RPM"
            lblMinSpeedUnits.Text = "RPM"
            lblOffSpeedUnits.Text = "RPM"
            lblOnSpeedUnits.Text = "RPM"
        End If

        chkMotorOff.Visible = False

        ' The signal counts as inverted when the second PWM demand level is below the first,
        ' matching the order StoreValues writes for an inverted signal. Only then is the motor-off
        ' option shown.
        If DirectCast(m_EE, UserMemory).PWMDemand(PWMDemandLevel.Second) < DirectCast(m_EE, UserMemory).PWMDemand(PWMDemandLevel.First) Then
            chkInvertedSignal.Checked = True
            chkMotorOff.Visible = True
            If CType(EE, UserMemorySyMAXi56).MotorOffAtZeroDC Then
                chkMotorOff.Checked = True
            Else
                chkMotorOff.Checked = False
            End If
        Else
            chkInvertedSignal.Checked = False
        End If

        ' These names follow the demand levels, not their meaning. For an inverted signal the
        ' first level holds the maximum demand, which is why the inverted branch shows
        ' TurnOffDemand as the max speed.
        Dim TurnOffDemand As Double = CType(EE, UserMemorySyMAXi56).DemandFromByteValueByRegMode(EE.PWMDemand(PWMDemandLevel.First))
        Dim TurnOnDemand As Double = CType(EE, UserMemorySyMAXi56).DemandFromByteValueByRegMode(EE.PWMDemand(PWMDemandLevel.Second))

        If chkInvertedSignal.Checked Then
            ' PWM points are bytes from 0 to 255, and an inverted signal is measured from the top.
            ' Example: a turn-off point of 51 shows as (255-51)*100/255 = 80, and the off field
            ' reads ">80".
            txtMinDutyCycle.Text = (((255 - DirectCast(m_EE, UserMemory).PWMTurnOffPoint) * 100) / 255).ToString("0.##")
            txtOffDC.Text = ">" & txtMinDutyCycle.Text
            txtOnDutyCycle.Text = (((255 - DirectCast(m_EE, UserMemory).PWMTurnOnPoint) * 100) / 255).ToString("0.##")
            ' The duty cycle at maximum demand is 0% when inverted and 100% otherwise.
            txtMaxDutyCycle.Text = "0"

            ' GetIntercetion receives the demands at PWM bytes 0 and 255 plus the turn-off or
            ' turn-on point, and gives the demand shown at that point. Inverted signals pass the
            ' two demands in swapped order.
            txtMinSpeed.Text = Format(UserMemory.GetIntercetion(0, TurnOnDemand, 255, TurnOffDemand, DirectCast(m_EE, UserMemory).PWMTurnOffPoint), strFormat)
            txtOnSpeed.Text = Format(UserMemory.GetIntercetion(0, TurnOnDemand, 255, TurnOffDemand, DirectCast(m_EE, UserMemory).PWMTurnOnPoint), strFormat)
            txtMaxSpeed.Text = Format(TurnOffDemand, strFormat)

        Else
            ' Not inverted: a turn-off point of 51 shows as 51*100/255 = 20, and the off field
            ' reads "<20".
            txtMinDutyCycle.Text = ((DirectCast(m_EE, UserMemory).PWMTurnOffPoint * 100) / 255).ToString("0.##")
            txtOffDC.Text = "<" & txtMinDutyCycle.Text
            txtOnDutyCycle.Text = ((DirectCast(m_EE, UserMemory).PWMTurnOnPoint * 100) / 255).ToString("0.##")
            txtMaxDutyCycle.Text = "100"

            txtMinSpeed.Text = Format(UserMemory.GetIntercetion(0, TurnOffDemand, 255, TurnOnDemand, DirectCast(m_EE, UserMemory).PWMTurnOffPoint), strFormat)
            txtOnSpeed.Text = Format(UserMemory.GetIntercetion(0, TurnOffDemand, 255, TurnOnDemand, DirectCast(m_EE, UserMemory).PWMTurnOnPoint), strFormat)
            txtMaxSpeed.Text = Format(TurnOnDemand, strFormat)

        End If

        If DirectCast(m_EE, UserMemory).PWMRotation = UserMemory.Rotation_Direction.CW Then
            cboPWMRotDir.Text = "CW"
        Else
            cboPWMRotDir.Text = "CCW"
        End If

        UpdatePWMChart()
    End Sub


    ''' <summary>
    ''' Discrete mode always uses speed regulation. The combo is forced to "Speed" and disabled even
    ''' when interaction is not disabled.
    ''' </summary>
    Private Sub UpdateUIForDiscreteSpeedMode()

        Try
            cboRegulationMode.SelectedIndex = cboRegulationMode.FindStringExact("Speed")
            cboRegulationMode.Enabled = False

            lblOnSlew.Visible = False
            txtOnSlew.Visible = False
            lblOffSlew.Visible = False
            txtOffSlew.Visible = False
            lblMaxOffDelay.Visible = False
            txtMaxOffDelay.Visible = False

            'Update the number of taps
            If IsNumeric(cboNumTaps.Text) Then
                numtaps = Convert.ToInt16(cboNumTaps.Text)
            Else
                cboNumTaps.SelectedIndex = 0
                numtaps = Convert.ToInt16(cboNumTaps.Text)
            End If

            ' Column 0 and row 0 hold labels, so they are never editable. Rows 1 to 3 of column 0
            ' name the speed, slew and off-delay rows.
            tapsgrid.Cols(0).AllowEditing = False
            tapsgrid.Rows(0).AllowEditing = False

            tapsgrid.Item(0, 0) = "Parameters"
            tapsgrid.Item(1, 0) = "Speed (RPM)"
            tapsgrid.Item(2, 0) = "Slew Rate (secs)"
            tapsgrid.Item(3, 0) = "Off Delay (secs)"

            Dim Index As Integer
            Dim c As Integer
            Dim r As Integer
            Dim tap As UserMemory.Tap
            Dim slewrate As String
            Dim slewList As String
            Dim offdelay As Int16
            Dim offdelayString As String
            Dim offdelayList As String

            If Not IsNothing(EE) Then
                ' Checks taps T0 to T8 (i - 1 for i from 1 to 9). Settings for every tap disabled
                ' under the current tap count are cleared in EE before the grid is filled.
                For i As Integer = 1 To 9
                    If EE.TapActive(CType(i - 1, Tap), numtaps) = UserMemory.TapState.disabled Then
                        ClearEETapSpecificSettings(i - 1)
                    End If
                Next
            End If

            slewList = DirectCast(EE, UserMemorySyMAXi56).GetSlewRates()
            offdelayList = DirectCast(EE, UserMemorySyMAXi56).GetOffDelays()

            For Index = 1 To tapsgrid.Cols.Count - 1
                ' Grid column Index stands for tap "T" + (Index - 1), so column 1 is T0. If the
                ' grid has more columns than Tap has members, Enum.Parse throws, and the Catch
                ' below wraps that error.
                tap = CType(System.Enum.Parse(GetType(Tap), "T" & (Index - 1).ToString), Tap)
                If EE.TapActive(tap, numtaps) = UserMemory.TapState.enabled Then
                    For r = 1 To tapsgrid.Rows.Count - 1
                        SetCellStyleToNormal(r, Index)
                        Select Case r
                            Case 1  'Speed values
                                ' Enabled taps get normal styling. Row 1 shows the stored demand
                                ' converted to RPM.
                                tapsgrid.Item(r, Index) = EE.SpeedInRPM(EE.Demand(tap)).ToString
                            Case 2  'Slew values
                                ' The slew time is converted to a string and looked up in the
                                ' pipe-separated list. If it is not found, the cell shows the
                                ' first list entry instead of a value the combo cannot offer.
                                slewrate = CType(GetSlewTime(CType(EE, UserMemorySyMAXi56).SlewRate(tap)), String)
                                SetCellAsCombo(r, Index, slewList, "SlewRateList")
                                If InStr(slewList, slewrate) > 0 Then
                                    tapsgrid.Item(r, Index) = slewrate
                                Else
                                    tapsgrid.Item(r, Index) = slewList.Split(New Char() {"|"c}, StringSplitOptions.RemoveEmptyEntries)(0)
                                End If
                            Case 3  'Off Delay values
                                ' Off delays work the same way as slew rates. InStr returns a
                                ' position, and any non-zero position counts as True.
                                offdelay = CType(EE, UserMemorySyMAXi56).OffDelay(tap)
                                offdelayString = offdelay.ToString
                                SetCellAsCombo(r, Index, offdelayList, "OffDelayList")
                                If InStr(offdelayList, offdelayString) Then
                                    'Set the value
                                    tapsgrid.Item(r, Index) = offdelayString
                                Else
                                    'Set the first value in the combobox
                                    tapsgrid.Item(r, Index) = offdelayList.Split(New Char() {"|"c}, StringSplitOptions.RemoveEmptyEntries)(0)
                                End If
                        End Select
                    Next
                ElseIf EE.TapActive(tap, numtaps) = UserMemory.TapState.disabled Then
                    ' Disabled taps have their whole column locked in style and emptied.
                    For c = 1 To tapsgrid.Rows.Count - 1
                        SetCellStyleToLocked(c, Index)
                        tapsgrid.Item(c, Index) = ""
                    Next
                End If
            Next

            'Lock tap 2+ if is it is not active
            For Index = 1 To tapsgrid.Cols.Count - 1
                tap = CType(System.Enum.Parse(GetType(Tap), "T" & (Index - 1).ToString), Tap)
                If EE.TapActive(tap, numtaps) = UserMemory.TapState.enabled Then
                    tapsgrid.Cols(Index).AllowEditing = True
                End If
            Next

            For Index = 1 To tapsgrid.Cols.Count - 1
                tap = CType(System.Enum.Parse(GetType(Tap), "T" & (Index - 1).ToString), Tap)
                If EE.TapActive(tap, numtaps) = UserMemory.TapState.disabled Then
                    tapsgrid.Cols(Index).AllowEditing = False
                End If
            Next

            For Index = 1 To tapsgrid.Rows.Count - 1
                tapsgrid.Rows(Index).AllowEditing = True
            Next

            tapsgrid.Refresh()
            ' Any failure while building the grid or chart is rethrown as a
            ' CustomerConfigException, with the original error as its inner exception.
            UpdateChart()

        Catch ex As Exception
            Throw New CustomerConfigException("Customer Configuration Update User Interface Error", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Puts the list on the named style and gives that style to the cell. Because the style is
    ''' shared, this changes the choices for every cell that uses it.
    ''' </summary>
    Private Sub SetCellAsCombo(ByVal row As Integer, ByVal col As Integer, ByVal list As String, ByVal setting As String)
        Dim rng As CellRange = tapsgrid.GetCellRange(row, col)
        Dim style As CellStyle
        style = tapsgrid.Styles(setting)
        style.ComboList = list
        rng.Style = style
    End Sub

    Private Sub SetCellStyleToLocked(ByVal row As Integer, ByVal col As Integer)
        'Create an instance of the cell range
        Dim rng As CellRange = tapsgrid.GetCellRange(row, col)
        rng.Style = tapsgrid.Styles("Locked")
    End Sub

    Private Sub SetCellStyleToNormal(ByVal row As Integer, ByVal col As Integer)
        'Create an instance of the cell range
        Dim rng As CellRange = tapsgrid.GetCellRange(row, col)
        'Set the style
        rng.Style = tapsgrid.Styles("Normal")
    End Sub

    ''' <summary>
    ''' Converts a display value from EE.DemandUnits to count units and then to a stored byte value.
    ''' Convert.ToInt16 rounds to the nearest whole number and throws if the value is outside the
    ''' Int16 range.
    ''' </summary>
    Private Function DemandInByte(ByVal demandInDisp As Double) As Int16
        Dim valueInUnits As Single

        valueInUnits = CType(EE, UserMemorySyMAXi56).ConvertDemand(CSng(demandInDisp), EE.DemandUnits, UserMemory.UnitsType.count)
        DemandInByte = CType(EE, UserMemorySyMAXi56).ProperDemandInByte(Convert.ToInt16(valueInUnits))
    End Function

#End Region

#Region " Store to Eeprom "

    ''' <summary>
    ''' Does nothing while _IsLoading is set. Double.Parse throws if a box holds text that is not a
    ''' number, which is why the speed boxes are checked in Validating before Validated calls this
    ''' method.
    ''' </summary>
    Public Sub StoreValues()
        If _IsLoading Then Exit Sub

        Dim DemMin As Int16 = DemandInByte(Double.Parse(txtMinSpeed.Text))
        Dim DemMax As Int16 = DemandInByte(Double.Parse(txtMaxSpeed.Text))
        Dim DemTurnOffByte As Double

        If Not chkInvertedSignal.Checked Then
            ' Turns duty-cycle percentages into PWM bytes; CShort rounds. Example: 20% gives
            ' 20*255/100 = 51. The demand byte at the turn-off point is computed and clamped to 0
            ' when it is not positive.
            EE.PWMTurnOffPoint = CShort(Double.Parse(txtMinDutyCycle.Text) * 255 / 100)
            EE.PWMTurnOnPoint = CShort(Double.Parse(txtOnDutyCycle.Text) * 255 / 100)

            DemTurnOffByte = UserMemory.GetYAxisIntercept(EE.PWMTurnOffPoint, DemMin, 255, DemMax)

            ' Not inverted: the first level holds the turn-off demand and the second the maximum.
            ' UpdateUIForVariableSpeedMode reads this order as a normal signal.
            EE.PWMDemand(PWMDemandLevel.First) = CShort(If(DemTurnOffByte > 0, DemTurnOffByte, 0))
            EE.PWMDemand(PWMDemandLevel.Second) = DemMax
        Else
            ' An inverted signal measures its percentages from 100. Example: 80% gives
            ' (100-80)*255/100 = 51.
            EE.PWMTurnOffPoint = CShort((100 - Double.Parse(txtMinDutyCycle.Text)) * 255 / 100)
            EE.PWMTurnOnPoint = CShort((100 - Double.Parse(txtOnDutyCycle.Text)) * 255 / 100)

            DemTurnOffByte = UserMemory.GetYAxisIntercept(EE.PWMTurnOffPoint, DemMin, 255, DemMax)

            ' The levels are swapped when inverted, so the first level is above the second.
            ' UpdateUIForVariableSpeedMode detects inversion from exactly that.
            EE.PWMDemand(PWMDemandLevel.First) = DemMax
            EE.PWMDemand(PWMDemandLevel.Second) = CShort(If(DemTurnOffByte > 0, DemTurnOffByte, 0))
        End If
    End Sub

#End Region

#Region " Validation "

    ''' <summary>
    ''' A previous value is kept so Validating checks only real changes. After a cancelled
    ''' validation, focus comes back and this event fires again. Skipping the update then keeps the
    ''' original value, so the same bad text still counts as changed and is checked again.
    ''' </summary>
    Private Sub txtMinSpeed_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMinSpeed.Enter
        If _MinDemandCancelled Then
            _MinDemandCancelled = False
            Exit Sub
        Else
            _MinDemandPreviousValue = 0

            ' TryParse sets the previous value to 0 if the text cannot be parsed.
            Double.TryParse(Me.txtMinSpeed.Text.Trim, _MinDemandPreviousValue)
        End If
    End Sub

    ''' <summary>
    ''' A non-numeric value is always rejected. The range checks run only when the value differs
    ''' from the one recorded on Enter.
    ''' </summary>
    Private Sub txtMinSpeed_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMinSpeed.Validating
        Dim MinDemandValue, MaxDemandValue, MinDutyCycleValue, MaxDutyCycleValue As Double

        If Not IsNumeric(txtMinSpeed.Text) Then
            MessageBox.Show("Min demand must be a numeric value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _MinDemandCancelled = True
            e.Cancel = True
            Exit Sub
        End If

        MinDutyCycleValue = Convert.ToDouble(txtMinDutyCycle.Text)
        MaxDutyCycleValue = Convert.ToDouble(txtOnDutyCycle.Text)
        MinDemandValue = Convert.ToDouble(txtMinSpeed.Text)
        MaxDemandValue = Convert.ToDouble(txtMaxSpeed.Text)

        If _MinDemandPreviousValue <> MinDemandValue Then
            If MinDemandValue < 0 Then
                MessageBox.Show("Min demand must be > 0.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                _MinDemandCancelled = True
                e.Cancel = True
            ElseIf MinDemandValue >= (MaxDemandValue - MaxDemandValue * 0.004) Then
                MessageBox.Show("Min demand must be less than max demand by 0.4%", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                _MinDemandCancelled = True
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs only after validation passes. It writes the values to EE and then rebuilds every field
    ''' from what was stored.
    ''' </summary>
    Private Sub txtMinSpeed_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMinSpeed.Validated
        StoreValues()
        UpdateUserInterface(True, UserMemory.OperatingMode.noRun)

    End Sub

    Private Sub txtMaxSpeed_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMaxSpeed.Enter
        If _MaxDemandCancelled Then
            _MaxDemandCancelled = False
            Exit Sub
        Else
            _MaxDemandPreviousValue = 0

            Double.TryParse(Me.txtMaxSpeed.Text.Trim, _MaxDemandPreviousValue)
        End If
    End Sub

    ''' <summary>
    ''' Follows the same Enter, Validating and Validated pattern as the minimum box, with two
    ''' checks: the maximum may not exceed the full output, and it must stay 0.4% above the minimum.
    ''' </summary>
    Private Sub txtMaxSpeed_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMaxSpeed.Validating
        Dim MinDemandValue, MaxDemandValue, MinDutyCycleValue As Double

        If Not IsNumeric(txtMaxSpeed.Text) Then
            MessageBox.Show("Speed must be a numeric value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _MaxDemandCancelled = True
            e.Cancel = True
            Exit Sub
        End If

        MinDemandValue = Convert.ToDouble(txtMinSpeed.Text)
        MaxDemandValue = Convert.ToDouble(txtMaxSpeed.Text)
        MinDutyCycleValue = Convert.ToDouble(txtMinDutyCycle.Text)

        If _MaxDemandPreviousValue <> MaxDemandValue Then
            ' Full output is given in count units and converted to the display units before the
            ' comparison. The same converted number appears in the error message.
            Dim maxTorque As Double = CType(EE, UserMemorySyMAXi56).ConvertDemand(CSng(CType(EE, UserMemorySyMAXi56).GetFullOutput), UnitsType.count, EE.DemandUnits)
            If MaxDemandValue > maxTorque Then
                MessageBox.Show("Max demand must be a number <= " & maxTorque, "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                _MaxDemandCancelled = True
                e.Cancel = True
            ElseIf MinDemandValue >= (MaxDemandValue - MaxDemandValue * 0.004) Then
                MessageBox.Show("Max demand must be greater than min demand by 0.4%", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                _MaxDemandCancelled = True
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stores the values and refreshes, exactly as the minimum box does after it validates.
    ''' </summary>
    Private Sub txtMaxSpeed_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMaxSpeed.Validated
        StoreValues()
        UpdateUserInterface(True, UserMemory.OperatingMode.noRun)
    End Sub

    ''' <summary>
    ''' Records the previous duty-cycle value using the same cancel-flag pattern as the demand
    ''' boxes.
    ''' </summary>
    Private Sub txtMinDutyCycle_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMinDutyCycle.Enter
        If _MinDCCancelled Then
            _MinDCCancelled = False
            Exit Sub
        Else
            _MinDCPreviousValue = 0

            Double.TryParse(Me.txtMinDutyCycle.Text.Trim, _MinDCPreviousValue)
        End If
    End Sub


#End Region


End Class
