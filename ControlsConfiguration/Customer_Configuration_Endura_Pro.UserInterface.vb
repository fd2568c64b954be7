' Fills a speed-controller configuration screen from the shared EE memory object and switches the
' screen between discrete-speed and variable-speed layouts. UpdateUserInterface reads raw byte
' values from EE, turns them into percentages and display-unit demands, writes them to text boxes
' and labels, and then redraws the chart. It is guarded by the EnableUIUpdates flag, and it holds
' EE.GUIDAutoUpdateAllowed off while it runs, restoring the saved value at the end. The
' line-geometry helpers only forward to shared UserMemory functions, and DisableInteraction locks
' every editing control for read-only use.
Imports ECM_Objects

Partial Public Class Customer_Configuration_Endura_Pro
    Inherits Controls_Configuration.CustomerConfigurationBase

#Region " Globals "

#End Region

#Region " Controls "

#End Region


#Region "Constructor"

    ''' <summary>
    ''' Sets _interactionDisabled and then disables each input control; the taps grid is locked
    ''' through AllowEditing rather than Enabled.
    ''' </summary>
    Public Overrides Sub DisableInteraction()
        _interactionDisabled = True
        cboBraking.Enabled = False
        cboHP.Enabled = False
        cboInputType.Enabled = False
        cboMode.Enabled = False
        cboNumTaps.Enabled = False
        cboOutputType.Enabled = False
        cboPgmVolts.Enabled = False
        cboReportSpeedOutput.Enabled = False
        cboRotDir.Enabled = False
        rbSpecPct.Enabled = False
        rbSpecTq.Enabled = False

        tapsgrid.AllowEditing = False
        txtHelp.Enabled = False
        txtMaxOffDelay.Enabled = False
        txtOffSlew.Enabled = False
        txtOnSlew.Enabled = False
        cboLowSpdLim.Enabled = False

        txtOffDC.Enabled = False
        txtOffSpeed.Enabled = False
        txtHelp.Enabled = False
        txtMaxDC.Enabled = False
        txtMaxDemand.Enabled = False
        txtMinDC.Enabled = False
        txtMinDemand.Enabled = False
        txtOffDC.Enabled = False
        txtOffSpeed.Enabled = False
        txtOnDC.Enabled = False
        txtOnDemand.Enabled = False
    End Sub

    ''' <summary>
    ''' Updates are switched off while grid styles are added, so style changes cannot start a screen
    ''' refresh. The "Locked" style copies "Normal" and changes only the back colour.
    ''' </summary>
    Private Sub SetUIDefaults()
        EnableUIUpdates = False
        tapsgrid.Styles.Add("Locked", tapsgrid.Styles("Normal")).BackColor = System.Drawing.Color.LightSteelBlue
        tapsgrid.Styles.Add("MyList")
        EnableUIUpdates = True
    End Sub

    Protected Overrides Sub UpdateUserInterface(Optional ByVal guidAutoUpdateAllowed As Boolean = True, Optional ByVal objOpMode As UserMemory.OperatingMode = UserMemory.OperatingMode.Current)
        Dim GUIDUpdateAllowed As Boolean

        ' The flag is cleared at once, so control change events raised by the assignments below
        ' cannot re-enter this method.
        If EnableUIUpdates Then
            EnableUIUpdates = False
            ' Saves the current GUID auto-update setting and turns it off while the screen is
            ' rebuilt; the saved value is written back after the chart update.
            If EE IsNot Nothing Then
                GUIDUpdateAllowed = EE.GUIDAutoUpdateAllowed
                EE.GUIDAutoUpdateAllowed = False
            End If

            ' A True low-speed-limit flag shows 400 RPM, and False shows 600 RPM.
            If CType(EE, UserMemoryEnduraPro).LowSpeedLimitFlag = True Then cboLowSpdLim.Text = "400 RPM" Else cboLowSpdLim.Text = "600 RPM"

            ' Only the discrete branch writes OutputState back to EE. The active mode's tab is
            ' inserted at index 0 and the other tab is removed, and any other mode text leaves the
            ' tabs unchanged.
            Select Case cboMode.Text
                Case "Discrete Speeds"
                    EE.OutputState = UserMemoryEnduraPro.Output_Mode.Discrete_Speeds
                    UpdateUIForDiscreteSpeedMode()
                    If _tabsCtl.TabPages.Contains(_tabDescrete) = False Then _tabsCtl.TabPages.Insert(0, _tabDescrete)
                    If _tabsCtl.TabPages.Contains(_tabVariable) Then _tabsCtl.TabPages.Remove(_tabVariable)
                Case "Variable Speed"
                    UpdateUIForVariableSpeedMode()
                    If _tabsCtl.TabPages.Contains(_tabVariable) = False Then _tabsCtl.TabPages.Insert(0, _tabVariable)
                    If _tabsCtl.TabPages.Contains(_tabDescrete) Then _tabsCtl.TabPages.Remove(_tabDescrete)
            End Select
            ' Updates are re-enabled here, so the field assignments below run with EnableUIUpdates
            ' set to True.
            EnableUIUpdates = True

            ' Converts the byte turn-off point to a percentage with two decimals, for example 51
            ' gives 20.00, which the off field then shows as "<20.00".
            Original_MinDutyCycle = Format(ValueAsPct(EE.PWMTurnOffPoint), "0.00")
            txtMinDC.Text = Original_MinDutyCycle
            txtOffDC.Text = "<" & txtMinDC.Text
            If Convert.ToDouble(txtMinDC.Text) = 100 Then txtOffDC.Text = "=100"
            txtOnDC.Text = Format(ValueAsPct(EE.PWMTurnOnPoint), "0.00")


            Original_MaxDemand = DemandInDisplay(EE.PWMDemand(UserMemory.PWMDemandLevel.Variable_Max))
            txtMaxDC.Text = "100"
            txtMaxDemand.Text = CType(Original_MaxDemand, String)
            ' Passes (0, Fixed_1 demand) and (MaxDutyCycle, max demand) as the two points and the
            ' minimum duty cycle as x3, then rounds the result to a whole number.
            txtMinDemand.Text = CStr(Math.Round(GetIntercetion(0, DemandInDisplay(EE.PWMDemand(UserMemory.PWMDemandLevel.Fixed_1)), MaxDutyCycle, Original_MaxDemand, Original_MinDutyCycle), 0))



            ' Metric pressure keeps two decimals, while every other unit and mode combination is
            ' rounded to a whole number.
            If EE.DemandUnits = UserMemory.UnitsType.Metric AndAlso EE.RegMode = UserMemory.RegulationMode.Pressure Then
                txtOnDemand.Text = FormatNumber(GetIntercetion(Convert.ToDouble(txtMinDC.Text), Convert.ToDouble(txtMinDemand.Text), MaxDutyCycle, Convert.ToDouble(txtMaxDemand.Text), Convert.ToDouble(txtOnDC.Text)), 2)
            Else
                txtOnDemand.Text = CStr(Math.Round(GetIntercetion(Convert.ToDouble(txtMinDC.Text), Convert.ToDouble(txtMinDemand.Text), MaxDutyCycle, Convert.ToDouble(txtMaxDemand.Text), Convert.ToDouble(txtOnDC.Text))))
            End If


            ' Any value other than Clockwise is shown as CCW.
            If EE.PWMRotation = UserMemory.Rotation_Direction.Clockwise Then
                cboRotDir.Text = "CW"
            Else
                cboRotDir.Text = "CCW"
            End If

            lblLBSpeedUnits1.Text = DemandUnitsString
            lblLBSpeedUnitsOff.Text = DemandUnitsString
            lblLBSpeedUnitsOn.Text = DemandUnitsString
            lblUBSpeedUnits1.Text = DemandUnitsString

            Call UpdateChart()
            If EE IsNot Nothing Then EE.GUIDAutoUpdateAllowed = GUIDUpdateAllowed
        End If
    End Sub




    ''' <summary>
    ''' Maps the 0–255 byte scale to a percentage, for example 128 gives about 50.196.
    ''' </summary>
    Private Function ValueAsPct(ByVal Value As Short) As Double
        ValueAsPct = (Value / 255) * 100
    End Function

    ''' <summary>
    ''' Inverse of ValueAsPct; Convert.ToInt16 rounds half to even, so 50% gives 127.5, which
    ''' becomes 128.
    ''' </summary>
    Private Function ValueFromPct(ByVal Pct As Double) As Short
        ValueFromPct = Convert.ToInt16((Pct / 100) * 255)
    End Function

    ''' <summary>
    ''' Rounds the proper demand to a Short, converts it from English units to the current demand
    ''' units, and rounds the result to a Short again.
    ''' </summary>
    Private Function DemandInDisplay(ByVal demandInByte As Short) As Short
        Dim demand As Short = CType(Math.Round(EE1.ProperDemand(demandInByte)), Short)
        Return Convert.ToInt16(CSng(EE1.ConvertDemand(demand, UserMemory.UnitsType.English, EE.DemandUnits)))  'convert it for display
    End Function


    ''' <summary>
    ''' These wrappers add no logic of their own; each one forwards its arguments unchanged to the
    ''' shared UserMemory function of the same name.
    ''' </summary>
    Private Function GetIntercetion(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal x3 As Double) As Double
        Return UserMemory.GetIntercetion(x1, y1, x2, y2, x3)
    End Function
    Private Function GetYAxisIntercept(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Double
        Return UserMemory.GetYAxisIntercept(x1, y1, x2, y2)
    End Function
    Private Function GetYIntercept(ByVal x1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Double
        Return UserMemory.GetYIntercept(x1, x2, y2)
    End Function
    Private Function GetXAxisIntercept(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal y3 As Double) As Double
        Return UserMemory.GetXAxisIntercept(x1, y1, x2, y2, y3)
    End Function
    Private Function GetSlope(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Double
        Return UserMemory.GetSlope(x1, y1, x2, y2)
    End Function

    ''' <summary>
    ''' Chooses the units label from the demand units and the regulation mode. In English pressure
    ''' mode the torque radio button picks "oz-ft" over percent, and any combination not matched
    ''' returns an empty string.
    ''' </summary>
    Private ReadOnly Property DemandUnitsString() As String
        Get
            Select Case EE.DemandUnits
                Case UserMemory.UnitsType.Percent
                    If cboMode.Text = "Variable Speed" Then
                        Return "% Full Out-Put"
                    Else
                        Return "%"
                    End If
                Case UserMemory.UnitsType.English
                    If EE.RegMode = UserMemory.RegulationMode.Speed Then
                        Return "ft^3/min"
                    ElseIf EE.RegMode = UserMemory.RegulationMode.Pressure Then
                        If rbSpecTq.Checked Then
                            Return "oz-ft"
                        Else
                            Return "% Full Out-Put"
                        End If
                    End If
                Case UserMemory.UnitsType.Metric
                    If EE.RegMode = UserMemory.RegulationMode.Speed Then
                        Return "m^3/hr"
                    ElseIf EE.RegMode = UserMemory.RegulationMode.Pressure Then
                        Return "Nm"
                    End If
            End Select
            Return String.Empty
        End Get
    End Property

    ''' <summary>
    ''' Hides the tap count, input and output type, slew, off-delay controls and the taps grid,
    ''' which the variable-speed layout does not use.
    ''' </summary>
    Private Sub UpdateUIForVariableSpeedMode()
        lblNumTaps.Visible = False
        cboNumTaps.Visible = False
        lblInputType.Visible = False
        cboInputType.Visible = False
        lblOutputType.Visible = False
        cboOutputType.Visible = False
        lblOnSlew.Visible = False
        txtOnSlew.Visible = False
        lblOffSlew.Visible = False
        txtOffSlew.Visible = False
        lblMaxOffDelay.Visible = False
        txtMaxOffDelay.Visible = False
        lblInTypeExpl.Visible = False
        lblOutTypeExpl.Visible = False
        tapsgrid.Visible = False
    End Sub

#End Region
End Class
