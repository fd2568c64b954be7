' Provides a configuration form for one motor's user-memory object (the EE), where the user picks
' an operating mode (discrete taps, PWM-driven variable speed, or a digital serial interface) and
' edits demands, rotation directions and rescue-mode settings for that mode. Assigning the EE
' property runs ReadFromEE, which fills the controls while ReadingFromEE is set and
' EnableUIUpdates is cleared, so nothing is written back or refreshed early, and then calls
' UpdateUserInterface once. UpdateUserInterface dispatches on the mode combo's text to a
' mode-specific routine that shows or hides controls and fills them from the EE, then redraws the
' chart. Edits travel the other way: Validating handlers clamp the text, and Validated, AfterEdit
' and SelectedValueChanged handlers write to the EE through WriteDemandsToEE,
' WriteRotationDirectionToEE or direct property sets before refreshing. Demands are stored as byte
' values and shown in the EE's demand units through DemandInByte and DemandInDisplay.
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.ComponentModel
Imports System.Drawing
Imports ECM_Objects


Partial Public Class Customer_Configuration_CR59_ICE
    Inherits CustomerConfigurationBase

#Region "    Private Enums "
    ''' <summary>
    ''' Column indexes of tapsgrid: Hdr is 0 and holds the row captions, T0 to T2 are 1 to 3 for the
    ''' "No Signal", "Tap 1" and "Tap 2" columns, and Footer is 4. A column index minus one gives
    ''' the matching UserMemory.Tap value in the loops below.
    ''' </summary>
    Private Enum GridCols
        Hdr
        T0
        T1
        T2
        Footer
    End Enum

    ''' <summary>
    ''' Row indexes of tapsgrid: Speed is 1, PctFullOutput is 2 and RotDir is 3. Several methods
    ''' address these rows by the literal numbers 1, 2 and 3, so these values must stay in step with
    ''' those literals.
    ''' </summary>
    Private Enum GridRows
        Hdr
        Speed
        PctFullOutput
        RotDir
        Footer
    End Enum
#End Region

    ''' <summary>
    ''' True only while ReadFromEE is filling the controls. WriteDemandsToEE does nothing while it
    ''' is set, so the change events raised during a read cannot overwrite the EE with half-filled
    ''' controls.
    ''' </summary>
    Private ReadingFromEE As Boolean = False
    ''' <summary>
    ''' Re-entrancy guard for UpdateUserInterface. It is cleared while the UI is being rebuilt, so
    ''' handlers fired by programmatic control changes return at once instead of nesting another
    ''' full refresh.
    ''' </summary>
    Private EnableUIUpdates As Boolean
    Private Const SP_FORMAT As String = "0"
    Private Const PCT_FORMAT As String = "0.#"
    Private Const DC_FORMAT As String = "0.##"
    'these next two constants are used to determine which speeds go in which ranges
    Const nvBscale As Integer = 3
    Const nvBshift As Integer = 2

    ''' <summary>
    ''' MinDemand and MaxDemand are in the EE's byte demand scale. They bound the rescue-mode speed
    ''' accepted by ReadFromEE and the range shown in the help text.
    ''' </summary>
    Private MinDemand As Single = 57 'This is the minimum ESC reponds to
    Private MaxDemand As Single = 206 'This is the maximum ESC outputs
    ''' <summary>
    ''' MinSpeed and MaxSpeed are in display units (RPM when regulating speed). The Validating
    ''' handlers and the tap grid editor clamp entered speeds to this range when RegMode is Speed.
    ''' </summary>
    Private MinSpeed As Single = 500 'This is a general lower speed limit, in this case its according to the motor speed/torque curve
    Private MaxSpeed As Single = 1800 ' Maximum speed at full output
    ''' <summary>
    ''' Field initializers run in declaration order, so MinSpeed and MaxSpeed are already set here:
    ''' (1800 - 500) / 100 = 13, stored as Integer 13. PercentFromValue and ValueFromPercent divide
    ''' and multiply by this step.
    ''' </summary>
    Private PercentStep As Integer = (MaxSpeed - MinSpeed) / 100   'number of RPM between each %fullspeed
    Private MinSpeedDifference As Double = 0.004 'determines the gap between lower and upper speed in variable speed
    ''' <summary>
    ''' Derived at construction from the field above: 1 + 0.004 = 1.004.
    ''' </summary>
    Private MinSpeedDifferenceMultiplier As Double = 1 + MinSpeedDifference

    ''' <summary>
    ''' When True, the next ReadFromEE in Variable Speed mode raises a lower speed below MinSpeed up
    ''' to MinSpeed. ReadFromEE clears it at the end, so the adjustment applies only to the first
    ''' read after it is set through BlankMap or at construction.
    ''' </summary>
    Private InitMMap As Boolean = True

    Private Sub New()
        'this constructor must be called by the factory for the form to work
        MyBase.New()

        ' The assignment goes through the overridable EE property setter, so it runs ReadFromEE
        ' and UpdateUserInterface like any other EE assignment.
        EE = New ECM_Objects.UserMemoryCR59ICE("")
    End Sub

    Public Sub New(ByVal EE As ECM_Objects.UserMemoryCR59ICE, ByVal app As ECM_Toolbox_Application.ECMApplication)
        ' The order matters: the controls must exist before SetUIDefaults adds the grid styles,
        ' and App must be set before EE, because the EE setter runs ReadFromEE, which reads App to
        ' decide whether to offer the serial mode. While EE is still unset, the change events
        ' fired by SetPWMDefaults find no mode text and do nothing.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        SetUIDefaults()
        SetPWMDefaults()
        Me.App = app
        Me.EE = EE

    End Sub

    ''' <summary>
    ''' The getter returns m_EE. The setter ignores Nothing, so the form keeps its previous EE. A
    ''' non-null value is stored in the CR59ICE-typed field, after which the controls are reloaded
    ''' from it and refreshed.
    ''' </summary>
    Public Overrides Property EE() As ECM_Objects.UserMemory
        Get
            Return m_EE
        End Get

        Set(ByVal value As ECM_Objects.UserMemory)
            If Not value Is Nothing Then
                m_EE = value 'value is of type ee object
                Me.ReadFromEE()
                Me.UpdateUserInterface(True, ECM_Objects.UserMemory.OperatingMode.NotSet)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only arms or disarms the first-read lower-speed adjustment described at InitMMap. It has no
    ''' effect until the next ReadFromEE.
    ''' </summary>
    Public WriteOnly Property BlankMap() As Boolean
        Set(ByVal value As Boolean)
            InitMMap = value
        End Set
    End Property

    ''' <summary>
    ''' Besides the controls locked below, ReadFromEE reads this flag so that a later reload does
    ''' not enable cboMode again when the EE offers more than one mode.
    ''' </summary>
    Private _interactionDisabled As Boolean = False
    ''' <summary>
    ''' Prevent attempts to change the UI to differ from the custom EE settings
    ''' </summary>
    ''' <remarks>When custom EE settings are in play -- for example a custom Demand map --
    ''' do not allow modification of any settings that are encoded in the cust/DEMAND_MAP_SPEED1.bin
    ''' file.</remarks>
    Public Overrides Sub DisableInteraction()
        ' Disables every editable control, including the grid's editing. Nothing in this class
        ' sets the flag back to False.
        _interactionDisabled = True
        cboHP.Enabled = False
        cboMode.Enabled = False
        cboRegMode.Enabled = False
        cboNumTaps.Enabled = False
        cboPgmVolts.Enabled = False
        cboRotDir1.Enabled = False
        chkRescueMode.Enabled = False
        gbPWMStage1.Enabled = False
        tapsgrid.AllowEditing = False
        txtHelp.Enabled = False
        txtLBDC1.Enabled = False
        txtLBSpeed1.Enabled = False
        txtOffDC.Enabled = False
        txtOffSpeed.Enabled = False
        txtRescueModeSpeed.Enabled = False
        txtUBDC1.Enabled = False
        txtUBSpeed1.Enabled = False
    End Sub

    ''' <summary>
    ''' Holds the EE with its CR59ICE type. The many DirectCast calls to UserMemoryCR59ICE in this
    ''' class rely on the setter having stored an object of that type here.
    ''' </summary>
    Protected m_EE As ECM_Objects.UserMemoryCR59ICE = Nothing
    ''' <summary>
    ''' Set by tapsgrid_ValidateEdit and consumed and cleared by tapsgrid_AfterEdit, so that only
    ''' the kind of value that was edited is written back.
    ''' </summary>
    Private SpeedUpdated As Boolean = False
    Private RotationUpdated As Boolean = False
    ''' <summary>
    ''' MinDutyCycle is the turn-on duty cycle in percent used by MinVarSpeed and MinDCSpeed. It
    ''' starts at 10 and is refreshed from EE.PWMTurnOnPoint before those formulas run in ReadFromEE
    ''' and WriteDemandsToEE.
    ''' </summary>
    Private NumStages As Integer = CInt("1")
    Private MinDutyCycle As Double = 10
    Private Const MaxDutyCycle As Double = 100
    Private MinDutyCycleDifference As Integer = 1


    ''' <summary>
    ''' Registers the grid styles used later: "Locked" is based on "Normal" with a LightSteelBlue
    ''' background, and "MyList2" is the combo style that SetCellAsCombo2 fills. EnableUIUpdates
    ''' ends True here, which is what first allows UpdateUserInterface to run.
    ''' </summary>
    Private Sub SetUIDefaults()
        EnableUIUpdates = False
        tapsgrid.Styles.Add("Locked", tapsgrid.Styles.Item("Normal")).BackColor = Color.LightSteelBlue
        tapsgrid.Styles.Add("MyList2")
        EnableUIUpdates = True
    End Sub
    ''' <summary>
    ''' Seeds the Variable Speed controls with the MinSpeed and MaxSpeed values before any EE is
    ''' loaded.
    ''' </summary>
    Private Sub SetPWMDefaults()
        cboRotDir1.SelectedIndex = 0
        txtLBSpeed1.Text = Format(500, SP_FORMAT)
        txtUBSpeed1.Text = Format(1800, SP_FORMAT)
    End Sub

    ''' <summary>
    ''' This is the central function that decides what needs to be shown/hidden
    ''' and handles all the enabling/disabling.
    ''' </summary>
    Protected Overrides Sub UpdateUserInterface(Optional ByVal guidAutoUpdateAllowed As Boolean = True, Optional ByVal objOpMode As ECM_Objects.UserMemory.OperatingMode = UserMemory.OperatingMode.NotSet)
        ' Returns at once when a refresh is already running, which is the usual case for change
        ' events raised by the code below, or when no EE is loaded. Both parameters are ignored by
        ' this body.
        If Not EnableUIUpdates OrElse EE Is Nothing Then Return
        EnableUIUpdates = False
        Dim prevAutoUpdate As Boolean = EE.GUIDAutoUpdateAllowed
        ' Cleared during the refresh and restored afterwards. Handlers such as
        ' cboPgmVolts_SelectedValueChanged assign a new GUID_ee only while this flag is True, so
        ' values the refresh writes back do not change the GUID.
        EE.GUIDAutoUpdateAllowed = False

        Select Case cboMode.Text

            Case "Discrete Speeds"
                UpdateUIForDiscreteSpeedMode()

            Case "Variable Speed"
                ' Each refresh in this mode sets OutputState to Voltage_Out, replacing the
                ' Tach_Out value that cboMode_SelectedValueChanged assigns when the mode is
                ' picked.
                UpdateUIForVariableSpeedMode()
                EE.OutputState = UserMemory.Output_Mode.Voltage_Out

            Case "Digital Serial Interface"
                UpdateUIForEVRALIXMode()

        End Select
        EE.GUIDAutoUpdateAllowed = prevAutoUpdate
        ' The unit labels are refreshed after the mode routine because DemandUnitsString depends
        ' on RegMode and DemandUnits, which the handlers may have just changed.
        lblRescueModeUnits.Text = DemandUnitsString
        lblLBSpeedUnits1.Text = DemandUnitsString
        lblLBSpeedUnitsOff.Text = DemandUnitsString
        lblUBSpeedUnits1.Text = DemandUnitsString
        lblRescueModeUnits.Text = DemandUnitsString

        ' UpdateChart runs last because the Variable Speed series is built from the text boxes
        ' that the mode routine has just filled.
        UpdateChart()
        EnableUIUpdates = True
    End Sub
    ''' <summary>
    ''' Maps the EE's unit type and regulation mode to a label. Combinations with no case, such as
    ''' Metric_Units with Speed regulation or Eng_Units with CFM under a regulation mode not listed,
    ''' fall through to String.Empty.
    ''' </summary>
    Private ReadOnly Property DemandUnitsString() As String
        Get
            Select Case EE.DemandUnits
                Case ECM_Objects.UserMemory.UnitsType.Pct_Full_Scale
                    Return "%"
                Case ECM_Objects.UserMemory.UnitsType.Eng_Units
                    Select Case EE.RegMode
                        Case UserMemory.RegulationMode.CFM
                            Return "ft^3/min"
                        Case UserMemory.RegulationMode.Torque
                            Return "oz-in"
                        Case UserMemory.RegulationMode.Speed
                            Return "RPM"
                    End Select
                Case ECM_Objects.UserMemory.UnitsType.Metric_Units
                    If EE.RegMode = UserMemory.RegulationMode.CFM Then
                        Return "m^3/hr"
                    ElseIf EE.RegMode = UserMemory.RegulationMode.Torque Then
                        Return "mN*m"
                    End If
            End Select
            Return String.Empty
        End Get
    End Property
    ''' <summary>
    ''' Converts a stored byte demand to the displayed unit in two steps: ProperDemand gives the
    ''' value in engineering units, and ConvertDemand re-expresses it in EE.DemandUnits.
    ''' DemandInByte is the reverse path.
    ''' </summary>
    Private Function DemandInDisplay(ByVal demandByte As Short) As Double
        Dim representation As Double = DirectCast(Me.EE, UserMemoryCR59ICE).ProperDemand(demandByte)
        Return (DirectCast(Me.EE, UserMemoryCR59ICE).ConvertDemand(representation, ECM_Objects.UserMemory.UnitsType.Eng_Units, EE.DemandUnits))
    End Function
    ''' <summary>
    ''' Converts a displayed value to engineering units, lets CShort round it to a whole number,
    ''' then maps it to the stored byte scale with ProperDemandInByte. Round trips through this and
    ''' DemandInDisplay can snap a typed value to the nearest value the EE can hold.
    ''' </summary>
    Private Function DemandInByte(ByVal demandInDisp As Double) As Short
        Dim representation As Double = DirectCast(Me.EE, UserMemoryCR59ICE).ConvertDemand(CSng(demandInDisp), EE.DemandUnits, ECM_Objects.UserMemory.UnitsType.Eng_Units)
        Return (DirectCast(Me.EE, UserMemoryCR59ICE).ProperDemandInByte(CShort(representation)))
    End Function
    ''' <summary>
    ''' Maps the 0 to 255 scale to percent; for example 26 gives 26 / 255 * 100 = 10.196.
    ''' </summary>
    Private Function ValueAsPct(ByVal Value As Short) As Double
        'Returns duty cycle as percent
        Return Value / 255 * 100
    End Function
    Private Sub UpdateUIForVariableSpeedMode()
        ' This local shadows Me.EE with the CR59ICE type so that RescueModeSpeed can be reached.
        ' Setting it to Nothing at the end clears only this local.
        Dim EE As UserMemoryCR59ICE = Me.EE
        Dim DEC_PLACES_SPEED As String = DC_FORMAT
        pnlRescueMode.Visible = True
        txtRescueModeSpeed.Visible = chkRescueMode.Checked
        lblRescueMode.Visible = chkRescueMode.Checked
        lblRescueModeUnits.Visible = chkRescueMode.Checked
        lblNumTaps.Visible = False
        cboNumTaps.Visible = False
        tapsgrid.Visible = False
        ChartDemand.Visible = True
        gbPWMStage1.Visible = True

        ' In Speed regulation the stored rescue speed is clamped in byte terms to the bytes for
        ' MinSpeed and MaxSpeed, and speeds are shown without decimals. Other regulation modes
        ' keep the stored value and show up to two decimals.
        If EE.RegMode = UserMemory.RegulationMode.Speed Then
            DEC_PLACES_SPEED = "0"

            'Minimum 
            If EE.RescueModeSpeed < DemandInByte(MinSpeed) Then
                EE.RescueModeSpeed = DemandInByte(MinSpeed)
                'Maximum
            ElseIf EE.RescueModeSpeed > DemandInByte(MaxSpeed) Then
                EE.RescueModeSpeed = DemandInByte(MaxSpeed)
            End If
        End If

        txtRescueModeSpeed.Text = Format(DemandInDisplay(EE.RescueModeSpeed), DEC_PLACES_SPEED)
        ' The turn-off and turn-on points are bytes on a 0 to 255 scale shown as percent of
        ' MaxDutyCycle; a turn-on point of 26 shows as "10.2".
        txtOffDC.Text = Format((MaxDutyCycle * (EE.PWMTurnOffPoint / 255)), DC_FORMAT)
        txtLBDC1.Text = Format((MaxDutyCycle * (EE.PWMTurnOnPoint / 255)), DC_FORMAT)
        Dim LBV As Object = Me.DemandInDisplay(EE.PWMDemand(UserMemory.PWMDemandLevel.Low))
        Dim UBV As Object = Me.DemandInDisplay(EE.PWMDemand(UserMemory.PWMDemandLevel.High))
        ' PWMDemand Low holds the demand extrapolated to 0% duty cycle (see WriteDemandsToEE), so
        ' MinDCSpeed turns it back into the demand at the turn-on duty cycle, which is what the
        ' lower text box shows.
        txtLBSpeed1.Text = Format(MinDCSpeed(UBV, LBV), DEC_PLACES_SPEED)
        txtUBSpeed1.Text = Format(UBV, DEC_PLACES_SPEED)

        EE = Nothing
    End Sub

    ''' <summary>
    ''' Rebuilds the tap grid for the selected tap count. Active taps get editable, normal-styled
    ''' cells filled from the EE, while inactive taps are cleared in the EE itself and shown as
    ''' blank locked cells.
    ''' </summary>
    Private Sub UpdateUIForDiscreteSpeedMode()
        pnlRescueMode.Visible = False
        Dim DEC_PLACES_SPEED As String = DC_FORMAT
        If cboRegMode.Text = "Speed" Then DEC_PLACES_SPEED = "0"
        Dim j, i, ActualNumTaps As Integer

        lblNumTaps.Visible = True
        cboNumTaps.Visible = True
        tapsgrid.Visible = True
        gbPWMStage1.Visible = False
        ChartDemand.Visible = True
        ' The combo's text wins. When it is empty or not numeric, the count comes from EE.Taps and
        ' is written back into the combo when positive.
        If IsNumeric(cboNumTaps.Text) Then
            ActualNumTaps = Convert.ToInt16(cboNumTaps.Text)
        Else
            ActualNumTaps = EE.Taps
            If ActualNumTaps > 0 Then cboNumTaps.Text = ActualNumTaps.ToString
        End If

        tapsgrid.Cols.Count = 4
        tapsgrid.Cols(GridCols.Hdr).AllowEditing = False

        tapsgrid.Cols(GridCols.Hdr).Width = 100
        tapsgrid.Cols(GridCols.T0).Width = 70
        tapsgrid.Cols(GridCols.T1).Width = 70
        tapsgrid.Cols(GridCols.T2).Width = 70

        tapsgrid.Rows(0).AllowEditing = False
        tapsgrid.Item(GridRows.Hdr, GridCols.Hdr) = "Parameters"
        tapsgrid.Item(GridRows.Hdr, GridCols.T0) = "No Signal"
        tapsgrid.Item(GridRows.Hdr, GridCols.T1) = "Tap 1"
        tapsgrid.Item(GridRows.Hdr, GridCols.T2) = "Tap 2"

        tapsgrid.Cols(GridCols.T1).Visible = True
        tapsgrid.Cols(GridCols.T2).Visible = True

        tapsgrid.Item(GridRows.Speed, GridCols.Hdr) = String.Format("Demand ({0})", DemandUnitsString)
        tapsgrid.Item(GridRows.PctFullOutput, GridCols.Hdr) = "% of Full Output (%)"
        tapsgrid.Item(GridRows.RotDir, GridCols.Hdr) = "Rot. Dir."

        tapsgrid.Rows(GridRows.PctFullOutput).Visible = False
        tapsgrid.Rows(GridRows.RotDir).Visible = True

        ' The captions above are set even with no EE. The per-tap cells below need one.
        If IsNothing(EE) Then Exit Sub

        ' j runs over grid columns 1 to 3, and j - 1 is the matching Tap value passed to
        ' TapActive, Demand and Rotation.
        For j = GridCols.T0 To tapsgrid.Cols.Count - 1
            If EE.TapActive(DirectCast(j - 1, ECM_Objects.UserMemory.Tap), ActualNumTaps) = ECM_Objects.UserMemory.TapState.active Then

                tapsgrid.Cols(j).AllowEditing = True
                For i = GridRows.Speed To tapsgrid.Rows.Count - 1
                    ' The loop also covers the hidden PctFullOutput row, which only has its style
                    ' reset because the Select has no case for it.
                    SetCellStyleToNormal(i, j)

                    Select Case i
                        Case GridRows.Speed
                            tapsgrid.Item(i, j) = Format(DemandInDisplay(EE.Demand(DirectCast((j - 1), ECM_Objects.UserMemory.Tap))), DEC_PLACES_SPEED)

                        Case GridRows.RotDir
                            ' Each active rotation cell becomes a CCW/CW drop-down and shows the
                            ' enum name of the stored direction, which appears to match the list
                            ' entries only by letter case.
                            SetCellAsCombo2(i, j, "CCW|CW")
                            tapsgrid.Item(i, j) = System.Enum.GetName(GetType(ECM_Objects.UserMemory.Rotation_Direction), EE.Rotation(DirectCast((j - 1), ECM_Objects.UserMemory.Tap)))
                    End Select
                Next
            Else
                ' A side effect of refreshing: rotation, demand and off delay of a tap that is not
                ' active are reset in the EE every time the grid is rebuilt, for example right
                ' after the tap count is lowered.
                ClearEETapSpecificSettings(j - 1) 'added to clear EE when tap not active
                tapsgrid.Cols(j).AllowEditing = False
                For i = GridRows.Speed To tapsgrid.Rows.Count - 1
                    tapsgrid.Item(i, j) = ""
                    SetCellStyleToLocked(i, j)
                Next
            End If
        Next
        tapsgrid.Refresh()
    End Sub


    ''' <summary>
    ''' Serial mode shows only the rescue-mode panel. The grid, chart and PWM group are hidden, and
    ''' the rescue speed is clamped in Speed regulation exactly as in the Variable Speed routine.
    ''' </summary>
    Private Sub UpdateUIForEVRALIXMode()
        Dim EE As UserMemoryCR59ICE = Me.EE
        Dim DEC_PLACES_SPEED As String = DC_FORMAT
        pnlRescueMode.Visible = True
        txtRescueModeSpeed.Visible = chkRescueMode.Checked
        lblRescueMode.Visible = chkRescueMode.Checked
        lblRescueModeUnits.Visible = chkRescueMode.Checked
        lblNumTaps.Visible = False
        cboNumTaps.Visible = False
        tapsgrid.Visible = False
        ChartDemand.Visible = False
        gbPWMStage1.Visible = False
        If EE.RegMode = UserMemory.RegulationMode.Speed Then
            DEC_PLACES_SPEED = "0"

            'Minimum 
            If EE.RescueModeSpeed < DemandInByte(MinSpeed) Then
                EE.RescueModeSpeed = DemandInByte(MinSpeed)
                'Maximum
            ElseIf EE.RescueModeSpeed > DemandInByte(MaxSpeed) Then
                EE.RescueModeSpeed = DemandInByte(MaxSpeed)
            End If
        End If

        txtRescueModeSpeed.Text = Format(DemandInDisplay(EE.RescueModeSpeed), DEC_PLACES_SPEED)

    End Sub

    ''' <summary>
    ''' Writes the mode-dependent EE settings for the chosen entry and then refreshes. During
    ''' ReadFromEE this also fires, writing the same values back, while the refresh call returns
    ''' early. Serial mode leaves EVRALIXTimeoutState to WriteDemandsToEE.
    ''' </summary>
    Private Sub cboMode_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMode.SelectedValueChanged
        Select Case cboMode.Text
            Case "Discrete Speeds"
                EE.OpMode = UserMemory.OperatingMode.Discrete
                DirectCast(EE, UserMemoryCR59ICE).EVRALIXTimeoutState = UserMemory.Timeout_Mode.Disable
                EE.OutputState = UserMemory.Output_Mode.PWM_Out 'may want to add mode for demo

            Case "Variable Speed"
                EE.OpMode = UserMemory.OperatingMode.Analog
                DirectCast(EE, UserMemoryCR59ICE).EVRALIXTimeoutState = UserMemory.Timeout_Mode.Disable

                EE.OutputState = UserMemory.Output_Mode.Tach_Out

            Case "Digital Serial Interface"
                EE.OpMode = UserMemory.OperatingMode.Serial
                EE.OutputState = UserMemory.Output_Mode.PWM_Out

        End Select
        Me.UpdateUserInterface(True, ECM_Objects.UserMemory.OperatingMode.NotSet)

    End Sub

    Private Sub cboPgmVolts_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPgmVolts.SelectedValueChanged

        ' Stores the combo text as the expected programming voltage and gives the EE a new GUID
        ' only when automatic GUID updates are allowed, which is not the case during ReadFromEE or
        ' a refresh.
        EE.ProgramExpectedVoltage(True, "") = cboPgmVolts.Text
        If EE.GUIDAutoUpdateAllowed Then
            EE.GUID_ee = System.Guid.NewGuid()
        End If

    End Sub

    ''' <summary>
    ''' Text other than the two listed sizes leaves Horsepower unchanged. popValue is computed but
    ''' not used by the rest of this handler.
    ''' </summary>
    Private Sub cboHP_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboHP.SelectedValueChanged
        Dim popValue As Integer
        If IsNumeric(cboNumTaps.Text) Then
            popValue = CInt(cboNumTaps.Text)
        End If
        Select Case cboHP.Text 'Program same demand or W/CFM requirements for all motors
            Case "1/10"
                EE.Horsepower = UserMemory.HP.UnavHP10 'CR59 1/10 HP Old CSA Version
            Case "1/15"
                EE.Horsepower = UserMemory.HP.CR34_0_045
        End Select
        Me.UpdateUserInterface(True, ECM_Objects.UserMemory.OperatingMode.NotSet)

    End Sub
    ''' <summary>
    ''' Only the two mode flags are written here; RegMode itself is read back from the EE by the
    ''' rest of this class. Any other text leaves both flags unchanged.
    ''' </summary>
    Private Sub cboRegMode_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRegMode.SelectedValueChanged
        'will need different checks depending on if torque or speed
        Select Case cboRegMode.Text
            Case "Speed"
                EE.Constant_CFM_Mode = False
                EE.Constant_Speed_Mode = True
            Case "Torque"
                EE.Constant_CFM_Mode = False
                EE.Constant_Speed_Mode = False
        End Select
        Me.UpdateUserInterface(True, ECM_Objects.UserMemory.OperatingMode.NotSet)

    End Sub
    ''' <summary>
    ''' Values at or below MinSpeed give 0; for example 1000 gives (1000 - 500) / 13 = 38.46.
    ''' </summary>
    Private Function PercentFromValue(ByVal Value As Double) As Single
        'Returns the percent of the speed range above MinSpeed for the specified value
        If Value - MinSpeed > 0 Then
            Return (Value - MinSpeed) / PercentStep
        Else
            Return 0
        End If

    End Function
    ''' <summary>
    ''' Adds Percent * PercentStep, rounded by CInt, to DemandInDisplay(MaxDemand), itself rounded
    ''' to Integer; for example 10% adds 130 to that base.
    ''' </summary>
    Private Function ValueFromPercent(ByVal Percent As Single) As Integer
        'Returns speed in specified scale according to specified percent of of TotalSpeed
        'TotalSpeed is always 255
        Dim LowerBound As Integer = DemandInDisplay(MaxDemand)
        Return CInt(Percent * PercentStep) + LowerBound

    End Function

    ''' <summary>
    ''' Sets an area chart over duty cycle for Variable Speed and a bar chart otherwise. The Y axis
    ''' runs from 0 to DemandMax converted to the displayed units, and all series are removed so
    ''' that UpdateChart starts from an empty chart.
    ''' </summary>
    Private Sub ConfigureChart()
        ChartDemand.SuspendLayout()
        Select Case cboMode.Text
            Case "Variable Speed"
                With Me.ChartDemand
                    .ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Area
                    .ControlPanelVisible = False
                    .LegendVisible = True
                    .TitleVisible = False
                    .Use3D = False
                    .XAxisTitle = "Duty Cycle"
                    .YAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
                    .YAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
                    .YAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
                    .YAxisTitle = String.Format("Demand ({0})", DemandUnitsString)
                    .ToolTip.Enabled = True
                End With

            Case Else
                With Me.ChartDemand
                    .ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Bar
                    .ControlPanelVisible = False
                    .LegendVisible = True
                    .TitleVisible = False
                    .Use3D = False
                    .XAxisTitle = "Programmed Demand"
                    .YAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.NextToAxis
                    .YAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
                    .YAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.Outside
                    .YAxisTitle = String.Format("Demand ({0})", DemandUnitsString)
                    .ToolTip.Enabled = True
                End With

        End Select
        With Me.ChartDemand.ChartArea
            .AxisY.Max = DirectCast(Me.EE, UserMemoryCR59ICE).ConvertDemand(CSng(DirectCast(Me.EE, UserMemoryCR59ICE).DemandMax), UserMemory.UnitsType.Eng_Units, Me.EE.DemandUnits)
            .AxisY.Min = 0.0
            .AxisY.TickMajor = C1.Win.C1Chart.TickMarksEnum.Outside
            .AxisY.TickMinor = C1.Win.C1Chart.TickMarksEnum.Outside
            .AxisY2.Visible = False
            .AxisX.TickMajor = C1.Win.C1Chart.TickMarksEnum.Outside
            .AxisX.TickMinor = C1.Win.C1Chart.TickMarksEnum.Outside
            .AxisX.UnitMajor = 1
            .AxisX.UnitMinor = 0
        End With

        Me.ChartDemand.ChartGroups.Group0.ChartData.SeriesList.RemoveAll()
        Me.ChartDemand.ResumeLayout()
    End Sub
    Private Sub UpdateChart()
        Dim myDataTable As New DataTable("DemandsSpecified")

        ConfigureChart()
        Select Case cboMode.Text
            ' Each row puts its demand only in the column for its own tap, so each bound series
            ' draws a single bar at its own category. Rows and series for Tap 1 and Tap 2 are
            ' added only when EE.Taps reaches 1 or 2.
            Case "Discrete Speeds"
                ' The array has four slots, one for each column of the table. Rows.Add copies
                ' the values, which is why the same array can be reused for every row.
                Dim thisRow(3) As [Object]
                Dim myDataView As DataView
                myDataTable.Columns.Add("Demand", System.Type.GetType("System.String"))
                myDataTable.Columns.Add("No Signal", System.Type.GetType("System.String"))
                myDataTable.Columns.Add("Tap 1", System.Type.GetType("System.String"))
                myDataTable.Columns.Add("Tap 2", System.Type.GetType("System.String"))

                thisRow(0) = "No Signal"
                thisRow(1) = DemandInDisplay(EE.Demand(0))
                thisRow(2) = ""
                myDataTable.Rows.Add(thisRow)

                If EE.Taps >= 1 Then
                    thisRow(0) = "Tap 1"
                    thisRow(1) = ""
                    thisRow(2) = DemandInDisplay(EE.Demand(1))
                    myDataTable.Rows.Add(thisRow)
                End If

                If EE.Taps >= 2 Then
                    thisRow(0) = "Tap 2"
                    thisRow(1) = ""
                    thisRow(2) = ""
                    thisRow(3) = DemandInDisplay(EE.Demand(2))
                    myDataTable.Rows.Add(thisRow)
                End If

                myDataView = myDataTable.DefaultView
                Me.ChartDemand.BindSeries(0, myDataView, "No Signal", "Demand", System.Drawing.Color.DodgerBlue, 0)

                If EE.Taps >= 1 Then
                    Me.ChartDemand.BindSeries(1, myDataView, "Tap 1", System.Drawing.Color.DarkViolet)
                End If

                If EE.Taps >= 2 Then
                    Me.ChartDemand.BindSeries(2, myDataView, "Tap 2", System.Drawing.Color.DarkViolet)
                End If

            Case "Variable Speed"

                Dim thisRow(1) As [Object]
                Dim myDataView As DataView
                myDataTable.Columns.Add("Demand", System.Type.GetType("System.String"))
                myDataTable.Columns.Add("Speed", System.Type.GetType("System.String"))

                ' The two points are the (duty cycle, demand) pairs for the turn-on point and full
                ' output, taken from the text boxes that UpdateUIForVariableSpeedMode has just
                ' filled.
                thisRow(0) = txtLBDC1.Text
                thisRow(1) = txtLBSpeed1.Text
                myDataTable.Rows.Add(thisRow)

                thisRow(0) = txtUBDC1.Text
                thisRow(1) = txtUBSpeed1.Text
                myDataTable.Rows.Add(thisRow)


                myDataView = myDataTable.DefaultView
                Me.ChartDemand.BindSeries(0, myDataView, "Speed", "Demand", System.Drawing.Color.DodgerBlue, 0)

            Case "Digital Serial Interface"

                Dim thisRow(1) As [Object]
                Dim myDataView As DataView
                myDataTable.Columns.Add("Demand", System.Type.GetType("System.String"))
                myDataTable.Columns.Add("Speed 1", System.Type.GetType("System.String"))
                ' Only the demand stored for tap 0 is charted in serial mode.
                thisRow(0) = "Speed 1"
                thisRow(1) = DemandInDisplay(EE.Demand(0))
                myDataTable.Rows.Add(thisRow)

                myDataView = myDataTable.DefaultView
                Me.ChartDemand.BindSeries(0, myDataView, "Speed 1", "Demand", System.Drawing.Color.DodgerBlue, 0)
        End Select

    End Sub

    Private Sub SetCellAsCombo(ByVal row As Integer, ByVal col As Integer, ByVal list As String)

        Dim cs As C1.Win.C1FlexGrid.CellStyle = tapsgrid.Styles("MyList")
        cs.ComboList = list
        Dim cr As C1.Win.C1FlexGrid.CellRange = tapsgrid.GetCellRange(row, col)
        cr.Style = cs

    End Sub
    ''' <summary>
    ''' The "MyList2" style object is shared, so assigning a new list changes the drop-down of every
    ''' cell that already uses this style.
    ''' </summary>
    Private Sub SetCellAsCombo2(ByVal row As Integer, ByVal col As Integer, ByVal list As String)

        Dim cs As C1.Win.C1FlexGrid.CellStyle = tapsgrid.Styles("MyList2")
        cs.ComboList = list
        Dim cr As C1.Win.C1FlexGrid.CellRange = tapsgrid.GetCellRange(row, col)
        cr.Style = cs

    End Sub

    ''' <summary>
    ''' Returns the cell to the grid's "Normal" style, dropping any combo list.
    ''' </summary>
    Private Sub SetCellAsNotCombo(ByVal row As Integer, ByVal col As Integer)

        Dim cs As C1.Win.C1FlexGrid.CellStyle = tapsgrid.Styles("Normal")

        Dim cr As C1.Win.C1FlexGrid.CellRange = tapsgrid.GetCellRange(row, col)
        cr.Style = cs

    End Sub
    ''' <summary>
    ''' Sets grid cell style to greyish to indicate it's locked.
    ''' Used for Speed 2 and 3 currently when they're disabled.
    ''' </summary>
    Private Sub SetCellStyleToLocked(ByVal row As Integer, ByVal col As Integer)
        ' Applies the "Locked" style that SetUIDefaults created.
        Dim cr As C1.Win.C1FlexGrid.CellRange = tapsgrid.GetCellRange(row, col)
        cr.Style = tapsgrid.Styles("Locked")
    End Sub
    Private Sub SetCellStyleToNormal(ByVal row As Integer, ByVal col As Integer)
        Dim cr As C1.Win.C1FlexGrid.CellRange = tapsgrid.GetCellRange(row, col)
        cr.Style = tapsgrid.Styles("Normal")
    End Sub
    ''' <summary>
    ''' Throws ArgumentOutOfRangeException for a number that is not a defined Tap value. Otherwise
    ''' it resets that tap's rotation to ccw and its demand and off delay to 0.
    ''' </summary>
    Private Sub ClearEETapSpecificSettings(ByVal tapnum As Integer)
        If Not [Enum].IsDefined(GetType(ECM_Objects.UserMemory.Tap), tapnum) Then Throw New ArgumentOutOfRangeException("tapnum")
        Dim ttap As ECM_Objects.UserMemory.Tap = tapnum
        EE.Rotation(ttap) = ECM_Objects.UserMemory.Rotation_Direction.ccw
        EE.Demand(ttap) = CType(0, Short)
        DirectCast(EE, ECM_Objects.UserMemoryCR59ICE).OffDelay(ttap) = CType(0, Short)
    End Sub

    Private Sub cboNumTaps_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboNumTaps.SelectedValueChanged

        ' Rebuilding the grid here is what enables or locks columns, and also clears the EE
        ' settings of taps that are no longer active.
        UpdateUserInterface(True, ECM_Objects.UserMemory.OperatingMode.NotSet)
        If ReadingFromEE Then Exit Sub

    End Sub

    ''' <summary>
    ''' Cells outside rows and columns 0 to 3 are accepted unchecked. A non-numeric demand is
    ''' rejected and keeps the editor open. In Speed regulation a value is clamped to 500 to 1800,
    ''' and the editor text is rounded to a whole number, so 2000 becomes "1800" and 1234.6 becomes
    ''' "1235".
    ''' </summary>
    Private Sub tapsgrid_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles tapsgrid.ValidateEdit
        Dim s As String = tapsgrid.Editor.Text
        Dim r As Integer = e.Row
        Dim c As Integer = e.Col

        If r < 0 Or r > 3 Or c < 0 Or c > 3 Then
            e.Cancel = False
            Exit Sub
        End If

        Select Case c
            Case GridCols.T0
            Case GridCols.T1
            Case GridCols.T2
        End Select

        Select Case r

            Case GridRows.Speed
                If Not IsNumeric(s) Then
                    MsgBox("Speed must be numeric.", MsgBoxStyle.OkOnly, "Input Error")
                    e.Cancel = True
                Else

                    If EE.RegMode = UserMemory.RegulationMode.Speed Then
                        If CDbl(s) < MinSpeed Then
                            s = CStr(MinSpeed)
                        End If

                        If CDbl(s) > MaxSpeed Then
                            s = CStr(MaxSpeed)
                        End If

                    End If
                    tapsgrid.Editor.Text = Format(Convert.ToSingle(s), "0")
                    ' The flags only mark what changed. The EE is written in tapsgrid_AfterEdit
                    ' once the edited text has been committed to the cell.
                    SpeedUpdated = True
                End If

            Case GridRows.RotDir
                RotationUpdated = True
        End Select

    End Sub
    ''' <summary>
    ''' Moving focus to another control makes the control being left run its Validating and
    ''' Validated handlers, so a pending edit is checked and written to the EE. Focus goes to
    ''' cboNumTaps when cboHP is active so that the target always differs from the current control.
    ''' </summary>
    Public Sub ForceValidation()
        'This prevents the control from not moving to the next field after clicking the validation button'
        If ActiveControl Is cboHP Then
            ActiveControl = cboNumTaps
        Else
            ActiveControl = cboPgmVolts
        End If
    End Sub

    ''' <summary>
    ''' Runs after the cell holds the committed text, which is why the EE writes happen here and not
    ''' in ValidateEdit. The duplicate check then reads the committed grid values before the refresh
    ''' rebuilds the grid.
    ''' </summary>
    Private Sub tapsgrid_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles tapsgrid.AfterEdit
        ' An update of either of these values will have occured and the EE needs to be updated
        If SpeedUpdated Then
            WriteDemandsToEE()
            SpeedUpdated = False
        End If
        If RotationUpdated Then
            WriteRotationDirectionToEE()
            RotationUpdated = False
        End If

        Me.ValidateOpPoints()

        UpdateUserInterface(True, ECM_Objects.UserMemory.OperatingMode.NotSet)

    End Sub
    ''' <summary>
    ''' With two taps selected, this compares the Speed and RotDir cells of grid columns 1 and 2
    ''' ("No Signal" and "Tap 1"). A match only shows a warning; nothing is changed or rejected.
    ''' </summary>
    Private Sub ValidateOpPoints()
        Dim ActualNumTaps As Short
        If IsNumeric(cboNumTaps.Text) Then ActualNumTaps = Convert.ToInt16(cboNumTaps.Text)

        'If both tap 1 and tap 2 have the same operating speed and rotation direction
        If ActualNumTaps = 2 And ((tapsgrid.Item(1, 1) <> "" And tapsgrid.Item(1, 2) <> "") And (tapsgrid.Item(1, 1) = tapsgrid.Item(1, 2) And tapsgrid.Item(3, 1) = tapsgrid.Item(3, 2))) Then
            MessageBox.Show("The Speed and Rotation Direction values for Speed 1 and 2 are Identical." & vbNewLine & _
            "Consider changing one of the values. If you do not change them, those values will be saved.", "Operating Points are Identical", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

    End Sub

    ''' <summary>
    ''' The lower text box holds the demand at the turn-on duty cycle. MinVarSpeed extrapolates the
    ''' line to 0% duty, and MinDCSpeed reconstructs the turn-on value from it. For example, with
    ''' high 1800, low 400 and MinDutyCycle 10, the 0% value is 244.4 and the reconstruction gives
    ''' 400, which is below MinSpeed, so in Speed regulation the box is reset to 500.
    ''' </summary>
    Private Sub txtLBSpeed1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtLBSpeed1.Validating
        If Not IsNumeric(txtLBSpeed1.Text) Then
            MsgBox("This value must be a number." & vbLf & "Please correct the entry.", , "Error: value is not a number.")
            e.Cancel = True
            Exit Sub
        End If
        Dim spdLow As Double = Double.Parse(txtLBSpeed1.Text)
        ' The upper box is parsed without a numeric check, so this handler assumes it already
        ' holds a valid number.
        Dim spdHigh As Double = Double.Parse(txtUBSpeed1.Text)
        Dim dcLow As Double = Me.MinVarSpeed(spdHigh, spdLow)


        If dcLow < 0 Then
            dcLow = 0.0
            spdLow = MinDCSpeed(spdHigh, dcLow)
        End If
        Dim DEC_PLACES_SPEED As String = DC_FORMAT ' This should be 0 in CFM mode but it will cause a .CFM bug in DCC/SD Cards

        If EE.RegMode = UserMemory.RegulationMode.Speed Then
            DEC_PLACES_SPEED = "0"
            If Me.MinDCSpeed(spdHigh, dcLow) < MinSpeed Then
                spdLow = MinSpeed
            End If
            If spdLow > MaxSpeed Then
                spdLow = MaxSpeed
            End If
        End If
        txtLBSpeed1.Text = spdLow.ToString(DEC_PLACES_SPEED)
    End Sub
    Private Sub txtLBSpeed1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLBSpeed1.Validated

        ' The text has passed Validating, so it can be written before the refresh redraws the
        ' chart.
        WriteDemandsToEE()
        Me.UpdateUserInterface(True, ECM_Objects.UserMemory.OperatingMode.NotSet)
    End Sub

    ''' <summary>
    ''' Only Speed regulation clamps the value, to MinSpeed through MaxSpeed. Other modes keep the
    ''' typed value and format it with up to two decimals.
    ''' </summary>
    Private Sub txtUBSpeed1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtUBSpeed1.Validating
        If Not IsNumeric(txtUBSpeed1.Text) Then
            MsgBox("This value must be a number." & vbLf & "Please correct the entry.", , "Error: value is not a number.")
            e.Cancel = True
            Exit Sub
        End If

        Dim spd As Double = Double.Parse(txtUBSpeed1.Text)
        Dim DEC_PLACES_SPEED As String = DC_FORMAT

        If EE.RegMode = UserMemory.RegulationMode.Speed Then
            DEC_PLACES_SPEED = "0"

            If spd < MinSpeed Then
                spd = MinSpeed
            End If
            If spd > MaxSpeed Then
                spd = MaxSpeed
            End If
        End If
        txtUBSpeed1.Text = spd.ToString(DEC_PLACES_SPEED)
    End Sub
    Private Sub txtUBSpeed1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUBSpeed1.Validated
        WriteDemandsToEE()
        Me.UpdateUserInterface(True, ECM_Objects.UserMemory.OperatingMode.NotSet)
    End Sub

    ''' <summary>
    ''' Writes every rotation for the current mode, not only this combo's value.
    ''' </summary>
    Private Sub cboRotDir1_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRotDir1.SelectedValueChanged
        WriteRotationDirectionToEE()

    End Sub

    ''' <summary>
    ''' Treats demand as linear in duty cycle through (MinDutyCycle, UserMinDCSpeed) and (100,
    ''' MaxVarSpeed) and returns the demand at 0% duty, floored at 0. With 1800, 500 and
    ''' MinDutyCycle 10: the ratio is 90 / 1300, and 1800 - 100 / (90 / 1300) = 355.6. Equal
    ''' arguments make the ratio infinite in Double arithmetic and return MaxVarSpeed.
    ''' </summary>
    Private Function MinVarSpeed(ByVal MaxVarSpeed As Double, ByVal UserMinDCSpeed As Double) As Double
        'Returns the in an acceptable speed value been
        Dim DCperRPMRatio As Double = (MaxDutyCycle - MinDutyCycle) / (MaxVarSpeed - UserMinDCSpeed)
        Dim theMinVarSpeed As Double = MaxVarSpeed - (MaxDutyCycle / DCperRPMRatio)
        If theMinVarSpeed < 0 Then theMinVarSpeed = 0 '(If DC is 100%, the lowest speed is 0 RPM)
        Return theMinVarSpeed
    End Function
    ''' <summary>
    ''' Inverse of MinVarSpeed: from the 0% duty value it returns the demand at MinDutyCycle. With
    ''' 1800 and 355.6: 1800 - 90 * 1444.4 / 100 = 500. Both functions must see the same
    ''' MinDutyCycle, or the round trip drifts.
    ''' </summary>
    Private Function MinDCSpeed(ByVal MaxVarSpeed As Double, ByVal MinVarSpeed As Double) As Double
        'Returns the minimum speed at the minimum duty cycle
        Dim DCperRPMRatio As Double = MaxDutyCycle / (MaxVarSpeed - MinVarSpeed)
        Return (MaxVarSpeed - ((MaxDutyCycle - MinDutyCycle) / DCperRPMRatio))
    End Function
    ''' <summary>
    ''' Loads every control from the EE. GUID updates, UI refreshes and write-back stay suppressed
    ''' throughout, and the single UpdateUserInterface call at the end rebuilds the visible state
    ''' from the controls filled here.
    ''' </summary>
    Protected Overrides Sub ReadFromEE()
        EE.GUIDAutoUpdateAllowed = False
        EnableUIUpdates = False
        ReadingFromEE = True

        cboMode.Items.Clear()
        If EE.Discrete_Mode_Allowed Then cboMode.Items.Add("Discrete Speeds")
        If EE.PWM_Mode_Allowed Then cboMode.Items.Add("Variable Speed")
        ' Serial mode is offered only when the EE allows it and an App is present that allows
        ' group and macro functions. The mode combo stays locked when it offers one entry or none.
        If EE.Serial_Input_Mode_Allowed AndAlso Not IsNothing(App) AndAlso App.AllowGroupAndMacroFunctions Then cboMode.Items.Add("Digital Serial Interface")
        If cboMode.Items.Count > 1 AndAlso Not _interactionDisabled Then
            cboMode.Enabled = True
        Else
            cboMode.Enabled = False
        End If
        If EE.OpMode = UserMemory.OperatingMode.Discrete Then
            ' Setting SelectedIndex raises cboMode_SelectedValueChanged, which writes OpMode,
            ' OutputState and EVRALIXTimeoutState back into the EE during the read.
            ' UpdateUserInterface is a no-op at that point because EnableUIUpdates is False.
            ' IndexOf returns -1 when the EE's mode is not in the allowed list, which leaves the
            ' combo with no selection.
            cboMode.SelectedIndex = cboMode.Items.IndexOf("Discrete Speeds")
        ElseIf EE.OpMode = UserMemory.OperatingMode.Analog Then
            cboMode.SelectedIndex = cboMode.Items.IndexOf("Variable Speed")
        ElseIf EE.OpMode = UserMemory.OperatingMode.Serial Then
            cboMode.SelectedIndex = cboMode.Items.IndexOf("Digital Serial Interface")
        End If

        chkRescueMode.Checked = DirectCast(EE, UserMemoryCR59ICE).RescueMode
        ' A stored rescue speed outside MinDemand to MaxDemand is shown as the display value of
        ' MinDemand; for example a stored 30 shows DemandInDisplay(57). IIf evaluates both
        ' branches before choosing.
        txtRescueModeSpeed.Text = IIf(DirectCast(EE, UserMemoryCR59ICE).RescueModeSpeed < MinDemand OrElse DirectCast(EE, UserMemoryCR59ICE).RescueModeSpeed > MaxDemand, DemandInDisplay(CType(MinDemand, Int16)), DemandInDisplay(DirectCast(EE, UserMemoryCR59ICE).RescueModeSpeed))

        Dim i, j As Integer
        Dim LowerDemand, UpperDemand As Double

        ' Selects the first voltage entry that contains the EE's expected voltage, ignoring case.
        ' When none matches, the loop ends with i equal to the item count, which is turned into -1
        ' to clear the selection.
        For i = 0 To cboPgmVolts.Items.Count - 1 'If additional voltage combobox becomes necessary it will systematically select the appropriate value
            If cboPgmVolts.Items(i).ToString.ToLower.IndexOf(EE.ProgramExpectedVoltage(True, "").ToString.ToLower) <> -1 Then
                Exit For
            End If
        Next
        If i > cboPgmVolts.Items.Count - 1 Then
            i = -1
        End If
        cboPgmVolts.SelectedIndex = i

        ' cboHP and cboRegMode are set through Text. Values without a case leave the previous text
        ' in place, and each assignment can fire that combo's change handler, which writes the
        ' same value back to the EE.
        Select Case EE.Horsepower
            Case UserMemory.HP.CR34_0_045
                cboHP.Text = "1/15"
            Case UserMemory.HP.UnavHP10 'CR59 1/10 HP Older CSA Control
                cboHP.Text = "1/10"
        End Select

        'Speed Mode only will apply to future CR control and "speed above rated torque" 
        Select Case EE.RegMode
            Case UserMemory.RegulationMode.Torque
                cboRegMode.Text = "Torque"
            Case UserMemory.RegulationMode.Speed
                cboRegMode.Text = "Speed"
        End Select


        Select Case cboMode.Text
            Case "Discrete Speeds"
                tapsgrid.Cols.Count = 4
                'Locates and loads EE_Taps
                For i = 0 To cboNumTaps.Items.Count - 1
                    If cboNumTaps.Items(i) = EE.Taps Then
                        Exit For
                    End If
                Next
                If i > cboNumTaps.Items.Count - 1 Then
                    i = -1
                End If
                cboNumTaps.SelectedIndex = i
                For j = 0 To CType(2, Short)
                    ' Taps whose stored demand is 0 show blank cells. The others show the demand
                    ' in display units and its percent of full scale.
                    If CType(EE.Demand(DirectCast(j, ECM_Objects.UserMemory.Tap)), Single) <> 0 Then

                        Dim displayedDemand As Integer = DemandInDisplay(EE.Demand(DirectCast(j, UserMemory.Tap)))

                        tapsgrid.Item(GridRows.Speed, j + 1) = Format(displayedDemand, SP_FORMAT)

                        tapsgrid.Item(GridRows.PctFullOutput, j + 1) = Format(DirectCast(EE, UserMemoryCR59ICE).ConvertDemand(EE.Demand(DirectCast(j, UserMemory.Tap)), UserMemory.UnitsType.Eng_Units, UserMemory.UnitsType.Pct_Full_Scale), PCT_FORMAT)
                    Else
                        tapsgrid.Item(1, j + 1) = ""
                        tapsgrid.Item(2, j + 1) = ""
                    End If

                Next
                ' Only columns T1 and T2 get a rotation here. The UpdateUserInterface call at the
                ' end rewrites the rotation cell of every active column from EE.Rotation(column -
                ' 1).
                If EE.Rotation(DirectCast(0, ECM_Objects.UserMemory.Tap)) = UserMemory.Rotation_Direction.cw Then
                    tapsgrid.Item(GridRows.RotDir, GridCols.T1) = "CW"
                Else
                    tapsgrid.Item(GridRows.RotDir, GridCols.T1) = "CCW"
                End If
                If EE.Rotation(CType(1, UserMemory.Tap)) = UserMemory.Rotation_Direction.cw Then
                    tapsgrid.Item(GridRows.RotDir, GridCols.T2) = "CW"
                Else
                    tapsgrid.Item(GridRows.RotDir, GridCols.T2) = "CCW"
                End If


            Case "Variable Speed"
                LowerDemand = Me.DemandInDisplay(EE.PWMDemand(UserMemory.PWMDemandLevel.Low))
                UpperDemand = Me.DemandInDisplay(EE.PWMDemand(UserMemory.PWMDemandLevel.High))

                ' MinDutyCycle is read by MinDCSpeed and MinVarSpeed below, so it has to be refreshed
                ' from the EE turn-on point before those calls. Format rounds to one decimal before
                ' the implicit conversion back to Double. For example, a turn-on point of 26 gives
                ' 26/255*100 = 10.196, stored as 10.2.
                MinDutyCycle = Format(ValueAsPct(EE.PWMTurnOnPoint), PCT_FORMAT)

                ' With InitMMap set, if the reconstructed turn-on demand falls below MinSpeed, the
                ' 0% value is recomputed so that the lower box shows MinSpeed; with an upper value
                ' of 1800 and MinDutyCycle 10 this sets LowerDemand to 355.6 and the box to "500".
                If InitMMap AndAlso Me.MinDCSpeed(UpperDemand, LowerDemand) < Me.MinSpeed Then
                    LowerDemand = Me.MinVarSpeed(UpperDemand, Me.MinSpeed)
                End If

                txtLBSpeed1.Text = Format(Me.MinDCSpeed(UpperDemand, LowerDemand), SP_FORMAT)
                txtUBSpeed1.Text = Format(UpperDemand, SP_FORMAT)


                If EE.PWMRotation = UserMemory.Rotation_Direction.cw Then
                    cboRotDir1.Text = "CW"
                Else
                    cboRotDir1.Text = "CCW"
                End If

            Case "Digital Serial Interface"

                ' Only the App flag decides whether tap 0's demand is copied into grid cell (1,
                ' 1), which WriteDemandsToEE later reads for serial mode. The serial rotation is
                ' kept in PWMRotation and shown in the T1 rotation cell.
                If App.AllowGroupAndMacroFunctionsEVRALIXDefault_CR59_ICE Then
                    If CType(EE.Demand(DirectCast(0, ECM_Objects.UserMemory.Tap)), Single) <> 0 Then
                        Dim displayedDemand As Integer = DemandInDisplay(EE.Demand(0))
                        tapsgrid.Item(1, 1) = Format(displayedDemand, SP_FORMAT)
                    Else
                        tapsgrid.Item(1, 1) = ""
                    End If
                End If

                If EE.PWMRotation = UserMemory.Rotation_Direction.cw Then
                    tapsgrid.Item(GridRows.RotDir, GridCols.T1) = "CW"
                Else
                    tapsgrid.Item(GridRows.RotDir, GridCols.T1) = "CCW"
                End If

        End Select


        ' Both flags must be reset before this call, or UpdateUserInterface would return at once.
        ' GUID updates are re-enabled after the refresh and are True afterwards whatever they were
        ' before.
        EnableUIUpdates = True
        ReadingFromEE = False
        UpdateUserInterface(True, ECM_Objects.UserMemory.OperatingMode.NotSet)
        EE.GUIDAutoUpdateAllowed = True
        InitMMap = False
    End Sub

    ''' <summary>
    ''' Writes the demands of the current mode from the controls to the EE; it does nothing while
    ''' ReadFromEE is running. A tap count that is empty or non-numeric is taken as 0.
    ''' </summary>
    Private Sub WriteDemandsToEE()
        Dim ActualNumTaps As Integer
        If IsNumeric(cboNumTaps.Text) Then
            ActualNumTaps = cboNumTaps.Text
        End If

        If Not ReadingFromEE Then
            Dim selectedSpeed As Double
            Dim i As Integer
            Dim lowerspeed As Double
            Dim upperspeed As Double
            Select Case cboMode.Text
                Case "Discrete Speeds"
                    ' For each active tap with a numeric cell, the value is converted to a byte,
                    ' stored, and then shown again as the rounded round-trip value with its
                    ' percent row. Inactive taps and non-numeric cells store 0.
                    For i = 0 To 2
                        If EE.TapActive(CType(i, UserMemory.Tap), ActualNumTaps) = UserMemory.TapState.active Then
                            If IsNumeric(tapsgrid.Item(1, i + 1)) Then
                                selectedSpeed = Convert.ToDouble(tapsgrid.Item(1, i + 1))
                                EE.Demand(DirectCast(i, UserMemory.Tap)) = DemandInByte(selectedSpeed)

                                tapsgrid.Item(1, i + 1) = Format(DemandInDisplay(EE.Demand(DirectCast(i, UserMemory.Tap))), SP_FORMAT)
                                tapsgrid.Item(2, i + 1) = Format(PercentFromValue(Convert.ToInt32(tapsgrid.Item(1, i + 1))), PCT_FORMAT)
                            Else
                                EE.Demand(DirectCast(i, UserMemory.Tap)) = 0
                            End If
                        Else
                            EE.Demand(DirectCast(i, UserMemory.Tap)) = 0

                        End If

                    Next

                Case "Variable Speed"
                    If IsNumeric(txtLBSpeed1.Text) Then
                        ' Both text values are converted to the byte scale first, so the
                        ' MinVarSpeed extrapolation below works on bytes.
                        lowerspeed = DemandInByte(Convert.ToDouble(txtLBSpeed1.Text))
                    Else
                        lowerspeed = 0.0
                    End If

                    If IsNumeric(txtUBSpeed1.Text) Then
                        upperspeed = DemandInByte(Convert.ToDouble(txtUBSpeed1.Text))
                    Else
                        upperspeed = 0.0
                    End If
                    ' Refreshed here so that the extrapolation uses the same turn-on duty cycle as
                    ' MinDCSpeed does when the values are read back.
                    MinDutyCycle = Format(ValueAsPct(EE.PWMTurnOnPoint), PCT_FORMAT)

                    ' The stored low point is the demand extrapolated to 0% duty, floored at 0 by
                    ' MinVarSpeed and capped at 255 here, and the Integer assignment rounds it.
                    ' UpdateUIForVariableSpeedMode and ReadFromEE turn it back into the turn-on
                    ' value with MinDCSpeed.
                    Dim temp As Integer = MinVarSpeed(upperspeed, lowerspeed)
                    If temp > 255 Then
                        temp = 255
                    End If

                    EE.PWMDemand(UserMemory.PWMDemandLevel.Low) = CType(temp, Short)
                    EE.PWMDemand(UserMemory.PWMDemandLevel.High) = CType(upperspeed, Short)
                    ' txtRescueModeSpeed must hold a number here, because Double.Parse throws on
                    ' text it cannot parse.
                    DirectCast(EE, UserMemoryCR59ICE).RescueModeSpeed = DemandInByte(Double.Parse(txtRescueModeSpeed.Text.Trim))
                    DirectCast(EE, UserMemoryCR59ICE).RescueMode = chkRescueMode.Checked


                Case "Digital Serial Interface"

                    ' Serial mode always stores fixed PWM demand bounds, whatever the text boxes
                    ' hold.
                    EE.PWMDemand(UserMemory.PWMDemandLevel.Low) = CType(MinDemand, Short)

                    EE.PWMDemand(UserMemory.PWMDemandLevel.High) = CType(207, Short)

                    ' A numeric demand in grid cell (1, 1), with the App flag set, goes to both
                    ' Demand(0) and EVRALIXDemand and enables the timeout. Anything else zeroes
                    ' both and disables it. Both operands of And are evaluated.
                    If App.AllowGroupAndMacroFunctionsEVRALIXDefault_CR59_ICE And IsNumeric(tapsgrid.Item(1, 1)) Then
                        selectedSpeed = Convert.ToDouble(tapsgrid.Item(1, 1))

                        EE.Demand(DirectCast(0, UserMemory.Tap)) = DemandInByte(selectedSpeed)

                        DirectCast(EE, UserMemoryCR59ICE).EVRALIXDemand = DemandInByte(selectedSpeed)

                        DirectCast(EE, UserMemoryCR59ICE).EVRALIXTimeoutState = UserMemory.Timeout_Mode.Enable

                        tapsgrid.Item(1, 1) = Format(DemandInDisplay(EE.Demand(DirectCast(0, UserMemory.Tap))), SP_FORMAT)
                        tapsgrid.Item(2, 1) = Format(PercentFromValue(Convert.ToInt32(tapsgrid.Item(1, 1))), PCT_FORMAT)
                    Else
                        EE.Demand(DirectCast(0, UserMemory.Tap)) = 0
                        DirectCast(EE, UserMemoryCR59ICE).EVRALIXDemand = 0
                        DirectCast(EE, UserMemoryCR59ICE).EVRALIXTimeoutState = UserMemory.Timeout_Mode.Disable
                    End If

            End Select
        End If

    End Sub
    ''' <summary>
    ''' Reads rotation text from the grid or the combo of the current mode. Text other than "CCW" or
    ''' "CW", including an empty cell, is stored as ccw.
    ''' </summary>
    Private Sub WriteRotationDirectionToEE()
        Dim rot As UserMemory.Rotation_Direction
        Dim tap As UserMemory.Tap

        Dim ActualNumTaps As Integer
        If IsNumeric(cboNumTaps.Text) Then
            ActualNumTaps = cboNumTaps.Text
        End If
        Select Case cboMode.Text
            Case "Discrete Speeds"
                For i As Integer = 1 To 3
                    Select Case DirectCast(tapsgrid.Item(GridRows.RotDir, i), String)
                        Case "CCW"
                            rot = UserMemory.Rotation_Direction.ccw
                        Case "CW"
                            rot = UserMemory.Rotation_Direction.cw
                        Case Else
                            rot = UserMemory.Rotation_Direction.ccw
                    End Select
                    Select Case i
                        ' Grid column 1 ("No Signal") is stored on motorstart, column 2 ("Tap
                        ' 1") on tap 1 and column 3 ("Tap 2") on tap 2. Whether the tap is active is checked against Tap i - 1,
                        ' and inactive taps are forced to ccw.
                        Case GridCols.T0
                            tap = UserMemory.Tap.motorstart
                        Case GridCols.T1
                            tap = CType(1, UserMemory.Tap)
                        Case GridCols.T2
                            tap = CType(2, UserMemory.Tap)

                    End Select
                    If EE.TapActive(DirectCast(i - 1, UserMemory.Tap), ActualNumTaps) = UserMemory.TapState.active Then
                        EE.Rotation(tap) = rot
                    Else
                        EE.Rotation(tap) = UserMemory.Rotation_Direction.ccw
                    End If
                Next
            Case "Variable Speed"
                Select Case cboRotDir1.Text
                    Case "CCW"
                        rot = UserMemory.Rotation_Direction.ccw
                    Case "CW"
                        rot = UserMemory.Rotation_Direction.cw
                    Case Else
                        rot = UserMemory.Rotation_Direction.ccw
                End Select
                ' Variable Speed keeps a single direction in PWMRotation.
                EE.PWMRotation = rot

            Case "Digital Serial Interface"
                tap = UserMemory.Tap.motorstart
                ' Serial mode also stores its direction in PWMRotation, read from the rotation
                ' cell of grid column 1.
                Select Case DirectCast(tapsgrid.Item(GridRows.RotDir, 1), String)
                    Case "CCW"
                        rot = UserMemory.Rotation_Direction.ccw
                    Case "CW"
                        rot = UserMemory.Rotation_Direction.cw
                    Case Else
                        rot = UserMemory.Rotation_Direction.ccw
                End Select
                EE.PWMRotation = rot


        End Select

    End Sub
    ''' <summary>
    ''' The focus handlers below copy each control's tooltip into the help box.
    ''' </summary>
    Private Sub chkRescueMode_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRescueMode.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(chkRescueMode)
    End Sub
    Private Sub txtRescueModeSpeed_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRescueModeSpeed.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(txtRescueModeSpeed)
    End Sub
    Private Sub cboHP_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboHP.GotFocus
        txtHelp.Text = ToolTip1.GetToolTip(cboHP)
    End Sub

    Private Sub cboNumTaps_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboNumTaps.GotFocus

        txtHelp.Text = ToolTip1.GetToolTip(cboNumTaps)
    End Sub

    Private Sub cboPgmVolts_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPgmVolts.GotFocus

        txtHelp.Text = ToolTip1.GetToolTip(cboPgmVolts)
    End Sub

    ''' <summary>
    ''' Shows help for the row that was entered. In Speed regulation the valid range comes from
    ''' MinDemand and MaxDemand. Other modes show 0 up to the display value of byte 255. All numbers
    ''' are formatted without decimals.
    ''' </summary>
    Private Sub tapsgrid_AfterRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles tapsgrid.AfterRowColChange
        Dim newrange As C1.Win.C1FlexGrid.CellRange = e.NewRange
        Dim cRow As GridRows = newrange.TopRow

        Select Case cRow
            Case GridRows.Speed
                Select Case EE.RegMode
                    Case UserMemory.RegulationMode.Speed
                        txtHelp.Text = String.Format("Operating speed.  Valid speed ranges are: {0:F0} - {1:F0} {2}", DemandInDisplay(MinDemand), DemandInDisplay(MaxDemand), DemandUnitsString)
                    Case Else

                        txtHelp.Text = String.Format("Operating demand.  Valid ranges are: {0:F0} - {1:F0} {2}", 0, DemandInDisplay(255), DemandUnitsString)
                End Select

                txtHelp.Text &= ControlChars.CrLf & "Values entered may be automatically changed to better align with the motor resolution."

            Case GridRows.RotDir
                txtHelp.Text = "Choose direction as clockwise or counter-clockwise, viewing the motor from the control end (opposite the shaft end)."
            Case Else
                txtHelp.Text = ""
        End Select

    End Sub

    ''' <summary>
    ''' Entering the grid with no current cell selects the first visible row from Speed onward in
    ''' the "Tap 1" column; when none is visible the loop leaves rIndex at Footer. The row/col
    ''' handler is then called directly so that the help text appears.
    ''' </summary>
    Private Sub tapsgrid_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tapsgrid.GotFocus
        Dim previousRange As C1.Win.C1FlexGrid.CellRange = tapsgrid.GetCellRange(-1, -1)
        Dim newrange As C1.Win.C1FlexGrid.CellRange
        If tapsgrid.Row = -1 Or tapsgrid.Col = -1 Then

            'Find the first visible row
            Dim rIndex As GridRows
            For rIndex = GridRows.Speed To GridRows.Footer - 1

                If tapsgrid.Rows(rIndex).Visible = True Then

                    Exit For
                End If
            Next

            tapsgrid.Row = rIndex
            tapsgrid.Col = GridCols.T1
            newrange = tapsgrid.GetCellRange(rIndex, GridCols.T1)
        Else
            newrange = tapsgrid.GetCellRange(tapsgrid.Row, tapsgrid.Col)
        End If
        tapsgrid_AfterRowColChange(Me.tapsgrid, New C1.Win.C1FlexGrid.RangeEventArgs(previousRange, newrange))
    End Sub

#Region "PWM Configuration"
    ''' <summary>
    ''' Shows the lower bound for the turn-on demand: the display value of MinDemand in Speed
    ''' regulation, otherwise 0.
    ''' </summary>
    Private Sub txtLBSpeed1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLBSpeed1.GotFocus
        Dim lowerboundinRPM As Integer
        If cboRegMode.SelectedItem = "Speed" Then
            lowerboundinRPM = Me.DemandInDisplay(MinDemand)
        Else
            lowerboundinRPM = 0
        End If
        txtHelp.Text = String.Format("Minimum Demand: {0} {1}", lowerboundinRPM, DemandUnitsString)

    End Sub
    ''' <summary>
    ''' Shows the upper bound: the display value of MaxDemand in Speed regulation, otherwise that of
    ''' byte 255.
    ''' </summary>
    Private Sub txtUBSpeed1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUBSpeed1.GotFocus
        Dim upperboundinRPM As Integer
        If cboRegMode.SelectedItem = "Speed" Then
            upperboundinRPM = Me.DemandInDisplay(MaxDemand)
        Else
            upperboundinRPM = Me.DemandInDisplay(255)
        End If
        txtHelp.Text = String.Format("Maximum Demand: {0} {1}", upperboundinRPM, DemandUnitsString)
    End Sub

    ''' <summary>
    ''' The PWM input guidance appears only when Variable Speed is selected; any other mode clears
    ''' the help box.
    ''' </summary>
    Private Sub cboMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMode.SelectedIndexChanged
        If cboMode.SelectedIndex = cboMode.Items.IndexOf("Variable Speed") Then
            txtHelp.Text = "1) Frequency range from 40 to 150 Hertz" & _
               vbCrLf & "2) No multiples of 50 or 60 Hertz" & vbCrLf & "3) No signals between 50 and 60 Hertz" & _
              vbCrLf & "4) PWM input turns on at 10% duty cycle and off at 5% duty cycle for stable on / off operation" & _
              vbCrLf & "5) Output to PWM input is scalable to provide minimum output at turn on threshold and maximum output at 100% duty cycle (DC input)" & _
              vbCrLf & "6) PWM input voltage level should be in the range of 15V to 30V"
        Else
            txtHelp.Text = ""
        End If


    End Sub
    Private Sub cboRotDir1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRotDir1.GotFocus
        txtHelp.Text = "Choose direction as clockwise or counter-clockwise, viewing the motor from the control end (opposite the shaft end)."
    End Sub
    ''' <summary>
    ''' The duty-cycle and off-speed boxes all show the same PWM input guidance.
    ''' </summary>
    Private Sub txtOffDC_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOffDC.GotFocus
        Me.txtHelp.Text = "1) Frequency range from 40 to 150 Hertz" & _
               vbCrLf & "2) No multiples of 50 or 60 Hertz" & vbCrLf & "3) No signals between 50 and 60 Hertz" & _
              vbCrLf & "4) PWM input turns on at 10% duty cycle and off at 5% duty cycle for stable on / off operation" & _
              vbCrLf & "5) Output to PWM input is scalable to provide minimum output at turn on threshold and maximum output at 100% duty cycle (DC input)" & _
              vbCrLf & "6) PWM input voltage level should be in the range of 15V to 30V"
    End Sub
    Private Sub txtOffSpeed_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOffSpeed.GotFocus
        Me.txtHelp.Text = "1) Frequency range from 40 to 150 Hertz" & _
               vbCrLf & "2) No multiples of 50 or 60 Hertz" & vbCrLf & "3) No signals between 50 and 60 Hertz" & _
              vbCrLf & "4) PWM input turns on at 10% duty cycle and off at 5% duty cycle for stable on / off operation" & _
              vbCrLf & "5) Output to PWM input is scalable to provide minimum output at turn on threshold and maximum output at 100% duty cycle (DC input)" & _
              vbCrLf & "6) PWM input voltage level should be in the range of 15V to 30V"
    End Sub
    Private Sub txtUBDC1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUBDC1.GotFocus
        Me.txtHelp.Text = "1) Frequency range from 40 to 150 Hertz" & _
               vbCrLf & "2) No multiples of 50 or 60 Hertz" & vbCrLf & "3) No signals between 50 and 60 Hertz" & _
              vbCrLf & "4) PWM input turns on at 10% duty cycle and off at 5% duty cycle for stable on / off operation" & _
              vbCrLf & "5) Output to PWM input is scalable to provide minimum output at turn on threshold and maximum output at 100% duty cycle (DC input)" & _
              vbCrLf & "6) PWM input voltage level should be in the range of 15V to 30V"
    End Sub
    Private Sub txtLBDC1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLBDC1.GotFocus
        Me.txtHelp.Text = "1) Frequency range from 40 to 150 Hertz" & _
               vbCrLf & "2) No multiples of 50 or 60 Hertz" & vbCrLf & "3) No signals between 50 and 60 Hertz" & _
              vbCrLf & "4) PWM input turns on at 10% duty cycle and off at 5% duty cycle for stable on / off operation" & _
              vbCrLf & "5) Output to PWM input is scalable to provide minimum output at turn on threshold and maximum output at 100% duty cycle (DC input)" & _
              vbCrLf & "6) PWM input voltage level should be in the range of 15V to 30V"
    End Sub
#End Region 'PWM Configuration

    ''' <summary>
    ''' Sets the caption of the motor type label.
    ''' </summary>
    Public Overrides WriteOnly Property MotorTypeLabel() As String
        Set(ByVal value As String)
            Me.lblMotorType.Text = value
        End Set

    End Property

    ''' <summary>
    ''' Sets the image shown in the form's picture box.
    ''' </summary>
    Public Overrides WriteOnly Property MotorTypeImage() As System.Drawing.Image
        Set(ByVal value As System.Drawing.Image)
            Me.PictureBox1.Image = value
        End Set
    End Property

    ''' <summary>
    ''' Stores the flag at once and refreshes, which shows or hides the rescue speed box and its
    ''' labels to match.
    ''' </summary>
    Private Sub chkRescueMode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRescueMode.CheckedChanged
        DirectCast(EE, UserMemoryCR59ICE).RescueMode = chkRescueMode.Checked
        UpdateUserInterface(True, ECM_Objects.UserMemory.OperatingMode.NotSet)
    End Sub

    ''' <summary>
    ''' Rejects text that does not parse as a Double. In Speed regulation the value is clamped to
    ''' MinSpeed through MaxSpeed; otherwise it is only capped at the display value of byte 255,
    ''' with no lower limit. A value inside its range keeps the text as typed.
    ''' </summary>
    Private Sub txtRescueModeSpeed_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtRescueModeSpeed.Validating
        Dim speed As Double
        If Not Double.TryParse(txtRescueModeSpeed.Text, speed) Then
            MsgBox("Rescue Speed must be a valid integer.", , "Input Error")
            e.Cancel = True
            Exit Sub
        End If

        If EE.RegMode = UserMemory.RegulationMode.Speed Then
            If speed < MinSpeed Then
                txtRescueModeSpeed.Text = Math.Round(MinSpeed).ToString
            ElseIf speed > MaxSpeed Then
                txtRescueModeSpeed.Text = Math.Round(MaxSpeed).ToString
            End If
        Else
            Dim C255 As Object = DemandInDisplay(255)
            If speed > C255 Then
                txtRescueModeSpeed.Text = Math.Round(C255).ToString
            End If
        End If

    End Sub

    Private Sub txtRescueModeSpeed_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRescueModeSpeed.Validated
        ' The validated display value is converted to the byte scale before it is stored, so the
        ' refresh may show a slightly different value after the round trip.
        DirectCast(EE, UserMemoryCR59ICE).RescueModeSpeed = DemandInByte(Double.Parse(txtRescueModeSpeed.Text))
        UpdateUserInterface(True, ECM_Objects.UserMemory.OperatingMode.NotSet)
    End Sub
    ''' <summary>
    ''' Passes the five values straight to the shared UserMemory.GetIntercetion and returns its
    ''' result.
    ''' </summary>
    Private Function GetIntercetion(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal x3 As Double) As Double
        Return ECM_Objects.UserMemory.GetIntercetion(x1, y1, x2, y2, x3)
    End Function
End Class
