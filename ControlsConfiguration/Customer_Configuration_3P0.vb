Option Explicit On
Option Strict On

Imports ECM_Toolbox_Application
Imports ECM_Objects.UserMemory
Imports ECM_Toolbox_Exception_Lib

''' <summary>
''' User Interface for configuring 3.0
''' </summary>
''' <remarks></remarks>
Partial Public Class Customer_Configuration_3P0
    Inherits CustomerConfigurationBase

#Region "Enumerations"
    ''' <summary> RegMode Enumerations </summary>
    Private Enum RegModeChoice
        ''' <summary>
        ''' Values are item indices of _regModeCmb in the order the items are added, so the two must
        ''' stay aligned.
        ''' </summary>
        Torque = 0
        Airflow = 1
        Speed = 2
    End Enum

    ''' <summary> OpMode Enumerations</summary>
    Private Enum OpModeChoice
        ''' <summary>
        ''' Item indices of _opModeCmb, in the order the items are added.
        ''' </summary>
        VSpd = 0
        Serial = 1
    End Enum

    ''' <summary>
    ''' Item indices of _voltageCmb; index 0 covers both 120v and 240v.
    ''' </summary>
    Private Enum VoltageChoice
        volt120_240 = 0
        volt277 = 1
    End Enum

    ''' <summary>
    ''' Follows the ten-row 120v horsepower list. The 277v list reuses indices 0 to 5 for different
    ''' models.
    ''' </summary>
    Private Enum HorsepowerChoice
        OneThird = 0
        OneThirdSpecial = 1
        OneThirdExtraSpecial = 2
        OneHalf = 3
        OneHalfSpecial = 4
        ThreeQuartersSpecial = 5
        ThreeQuarters = 6
        ThreeQuarterExtraSpecial = 7
        One = 8
        OneSpecial = 9
    End Enum

#End Region

#Region " Type Declarations "
    ''' <summary>
    ''' True only while ReadFromEE is filling the controls.
    ''' </summary>
    Private _ReadingFromEE As Boolean = False

#End Region

#Region " Private Data "
    Private _enableUIUpdates As Boolean = True
    Private _hpLoaded As Boolean = False
#End Region

#Region " Constructors "
    ''' <summary>
    ''' This procedure is a basic constructor.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Constructor that receives objEE and initializes the child controls
    ''' </summary>
    ''' <param name="EE"></param>
    ''' <param name="app"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal EE As ECM_Objects.UserMemory, ByVal app As ECMApplication)
        ' Me.New runs InitializeComponent first so the child controls exist. App is set before EE
        ' because UpdateUserInterface dereferences App.
        Me.New()
        Me.App = app
        _Mult3P0Ctl.App = app
        Me.EE = EE
    End Sub
#End Region

#Region "Easy Error Checking Properties"
    ''' <summary>
    ''' Guards code that would otherwise dereference a missing EE.
    ''' </summary>
    Private ReadOnly Property EEIsSet() As Boolean
        Get
            Return (EE IsNot Nothing)
        End Get
    End Property

#End Region

#Region " Public Properties "
    Public Overrides Sub DisableInteraction()
        _horsePowerCmb.Enabled = False
        _opModeCmb.Enabled = False
        _regModeCmb.Enabled = False
        _unitsGrp.Enabled = False
        _voltageCmb.Enabled = False
        FlowLayoutPanel1.Enabled = False
        txtHelp.Enabled = False

        ' The child tabs are disabled through their own DisableInteraction.
        _Mult3P0Ctl.DisableInteraction()
        _PWMSignal3P0Ctl.DisableInteraction()
    End Sub


#End Region ' Public Properties

#Region " Private Procedures "
    ''' <summary>
    ''' Do what ever work is necessary to get the 
    ''' UI objects updated to the values that may
    ''' have been effected by the configuration we
    ''' just loaded.
    ''' </summary>
    ''' <param name="guidAutoUpdateAllowed">I've added this boolean value in case we need to disable it
    ''' temporarily to avoid unnecessary output to the UI.</param>
    ''' <remarks></remarks>
    Protected Overrides Sub UpdateUserInterface(Optional ByVal guidAutoUpdateAllowed As Boolean = True, Optional ByVal objOpMode As OperatingMode = OperatingMode.OpNotSet)
        Dim autoUpdateCur As Boolean

        If (EEIsSet) Then
            _enableUIUpdates = False

            If EE IsNot Nothing Then
                ' Prevent updates while initializing the UI...if it was already disabled, leave it alone.
                ' Only set it to false if it was true and then put it back to true.
                autoUpdateCur = EE.GUIDAutoUpdateAllowed
                ' Whatever the value was before, it is restored after the refresh below.
                EE.GUIDAutoUpdateAllowed = False
            End If

            UpdateUnitsGroup()

            ' Removing by text does nothing once "Speed" is gone, so repeated refreshes are
            ' harmless.
            If App.AllowPWMConstantSpeedFunctions_3_0 = False Then
                ' Required to be removed for production
                ' If False, it means we are not allowed to show Speed Mode in programming for 2024 OR 1984 motor
                _regModeCmb.Items.Remove("Speed")
            End If

            ' Children refresh after the units group so they see the current labels.
            Call _Mult3P0Ctl.UpdateUserInterface()
            Call _PWMSignal3P0Ctl.UpdateUserInterface()

            _enableUIUpdates = True

            If EE IsNot Nothing Then
                EE.GUIDAutoUpdateAllowed = autoUpdateCur
            End If
        End If
    End Sub

    ''' <summary>
    ''' This procedure was necessary because the various
    ''' 3.0 controllers had different demand unit options to choose from
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateUnitsGroup()
        If EEIsSet Then
            ' makes it so the user's demand units will show visible
            ' when toggled back from board 2, which can not show the
            ' Percent and Metric Units.
            _unitsPctOpt.Visible = True
            _unitsMetricOpt.Visible = True
            ' now change any controls that need to change based upon
            ' the value of the demand units.
            If EE.RegMode = RegulationMode.Airflow Then
                _unitsEnglishOpt.Text = "Cubic Feet / Minute (ft^3/m)"
                _unitsMetricOpt.Text = "Cubic Meters / Hour (m^3/h)"
                _toolTips.SetToolTip(_unitsPctOpt, "Edit Airflow Demand values in Percent of the motor's Max Demand based on configured Horsepower")
                _toolTips.SetToolTip(_unitsEnglishOpt, "Edit Airflow Demand values in English units of Cubic Feet / Minute (ft^3/m)")
                _toolTips.SetToolTip(_unitsMetricOpt, "Edit Airflow Demand values in Metric units of Cubic Meters / Hour (m^3/h)")
            ElseIf EE.RegMode = RegulationMode.Torque Then
                _unitsEnglishOpt.Text = "Ounce-Feet (oz-ft)"
                _unitsMetricOpt.Text = "Newton Meters (Nm)"
                _toolTips.SetToolTip(_unitsPctOpt, "Edit Torque Demand values in Percent of the motor's Max Demand based on configured Horsepower")
                _toolTips.SetToolTip(_unitsEnglishOpt, "Edit Torque Demand values in English units of Ounce-Feet (oz-ft)")
                _toolTips.SetToolTip(_unitsMetricOpt, "Edit Torque Demand values in Metric units of Newton Meters (Nm)")
            ElseIf EE.RegMode = RegulationMode.Speed Then
                ' Speed offers only RPM, so percent and metric are hidden. Hiding does not change
                ' their Checked state or EE.DemandUnits; the next call makes them visible again.
                _unitsEnglishOpt.Text = "RPM"
                _unitsMetricOpt.Visible = False
                _unitsPctOpt.Visible = False
                _toolTips.SetToolTip(_unitsEnglishOpt, "Edit Speed Demand values in units of RPM")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Allow the user to select a new operating mode to configure the motor in
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub OnOpModeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles _opModeCmb.SelectedIndexChanged

        Select Case _opModeCmb.SelectedIndex()
            Case OpModeChoice.VSpd
                EE.OpMode = OperatingMode.VSpd
                _regModeCmb.Visible = True
                _unitsGrp.Visible = True
                TabControl1.Visible = True
                _regModeLbl.Visible = True
            Case OpModeChoice.Serial
                ' Serial hides regulation mode, units and tabs; their values stay in EE.
                EE.OpMode = OperatingMode.Serial
                _regModeCmb.Visible = False
                _unitsGrp.Visible = False
                TabControl1.Visible = False
                _regModeLbl.Visible = False
        End Select
        ' Re-reading pulls every control back in line with EE. When this handler is raised from
        ' inside ReadFromEE, the guard makes the call return at once and only UpdateUserInterface
        ' runs.
        ReadFromEE()
        UpdateUserInterface()

    End Sub

    ''' <summary>
    ''' Ok, we've decided how to configure the motor, the next question is
    ''' do we really need to reprogram?
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub OnVoltageChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles _voltageCmb.SelectedIndexChanged
        ' The horsepower text, not its index, is carried across the rebuild, because the same
        ' index names a different model in the two lists.
        Dim currentSelection As String = String.Empty

        If Not IsNothing(_horsePowerCmb.SelectedItem) Then
            currentSelection = _horsePowerCmb.SelectedItem.ToString()
        End If

        ' Clearing the list raises SelectedIndexChanged on the horsepower combo with index -1
        ' before a row is selected again.
        Select Case _voltageCmb.SelectedIndex()
            Case VoltageChoice.volt277
                EE.ProgramExpectedVoltage(True) = "277v"
                _horsePowerCmb.Items.Clear()
                _horsePowerCmb.Items.Add("1/3 (Up to 1200 RPM)")
                _horsePowerCmb.Items.Add("1/3 (Up to 1800 RPM)")
                _horsePowerCmb.Items.Add("1/2 (Up to 1200 RPM)")
                _horsePowerCmb.Items.Add("3/4 (Up to 1200 RPM - Short Stack)") ' added short stack back to 277 list
                _horsePowerCmb.Items.Add("3/4 (Up to 1200 RPM - Long Stack)") '  added 277 Long Stack
                _horsePowerCmb.Items.Add("1 (Up to 1200 RPM)") ' added 1 HP for 277v - 11/29/12
                ' The CE-only entry has no 277v row, so it falls back to the plain 1800 RPM entry
                ' of the same horsepower.
                If currentSelection = "1/3 (Up to 1800 RPM - CE only)" Then
                    currentSelection = "1/3 (Up to 1800 RPM)"
                End If
            Case Else
                ' Any choice other than 277v stores "120v", so a stored "240v" becomes "120v"
                ' whenever this handler runs.
                EE.ProgramExpectedVoltage(True) = "120v"
                _horsePowerCmb.Items.Clear()
                _horsePowerCmb.Items.Add("1/3 (Up to 1200 RPM)")
                _horsePowerCmb.Items.Add("1/3 (Up to 1800 RPM)")
                _horsePowerCmb.Items.Add("1/3 (Up to 1800 RPM - CE only)")
                _horsePowerCmb.Items.Add("1/2 (Up to 1200 RPM)")
                _horsePowerCmb.Items.Add("1/2 (Up to 1800 RPM)")
                _horsePowerCmb.Items.Add("3/4 (Up to 1200 RPM - Short Stack)") ' added Short Stack to 120 List
                _horsePowerCmb.Items.Add("3/4 (Up to 1200 RPM - Long Stack)") ' added 3/4 Long Stack
                _horsePowerCmb.Items.Add("3/4 (Up to 1800 RPM)") ' added Long Stack - Changing 3/4 HP Short - (LV) to 3/4 HP - Short Stack - 
                _horsePowerCmb.Items.Add("1 (Up to 1200 RPM)") ' added 1hp for LV
                _horsePowerCmb.Items.Add("1 (Up to 1800 RPM)") ' added 1hp for LV 120v - 800/1000 RPM

        End Select

        ' If the carried text is not in the new list, no row gets selected.
        If currentSelection.Length > 0 Then
            _horsePowerCmb.SelectedItem = currentSelection
        End If

        ' Falls back to the first row; e.g. "1/2 (Up to 1800 RPM)" under 120v becomes "1/3 (Up to
        ' 1200 RPM)" after switching to 277v. An empty list is left with nothing selected.
        If _horsePowerCmb.SelectedIndex = -1 AndAlso _horsePowerCmb.Items.Count > 0 Then _horsePowerCmb.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Ok, change the model of the motor.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub OnHorsepowerChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles _horsePowerCmb.SelectedIndexChanged
        ' _hpLoaded stays False until the first ReadHorsepower, so list rebuilds and selections
        ' made before the first read never write EE.Horsepower or SpeedRange. Nothing here sets it
        ' back to False.
        If _hpLoaded Then
            ' Each case writes Horsepower and SpeedRange together. The DirectCast requires EE to
            ' be an ECM_Objects.UserMemory3P0 at run time, otherwise it throws
            ' InvalidCastException.
            Select Case _voltageCmb.SelectedIndex()
                Case VoltageChoice.volt277
                    ' Under 277v the list holds only six rows, so the HorsepowerChoice names,
                    ' which follow the 120v list, do not describe the rows here. Each index is
                    ' mapped by its position in the 277v list; for example, index 2
                    ' (OneThirdExtraSpecial) is "1/2 (Up to 1200 RPM)" and stores HP.HalfUpTo1200.
                    ' ReadHorsepower must keep the same mapping in reverse.
                    Select Case _horsePowerCmb.SelectedIndex
                        Case HorsepowerChoice.OneThird
                            EE.Horsepower = HP.ThirdUpTo1200
                            DirectCast(EE, ECM_Objects.UserMemory3P0).SpeedRange = Speed_Range.Low
                        Case HorsepowerChoice.OneThirdSpecial
                            EE.Horsepower = HP.ThirdUpTo1800
                            DirectCast(EE, ECM_Objects.UserMemory3P0).SpeedRange = Speed_Range.High
                        Case HorsepowerChoice.OneThirdExtraSpecial
                            EE.Horsepower = HP.HalfUpTo1200
                            DirectCast(EE, ECM_Objects.UserMemory3P0).SpeedRange = Speed_Range.Low
                        Case HorsepowerChoice.OneHalf
                            EE.Horsepower = HP.ThreeQuarterShortStack
                            DirectCast(EE, ECM_Objects.UserMemory3P0).SpeedRange = Speed_Range.Low
                        Case HorsepowerChoice.OneHalfSpecial
                            EE.Horsepower = HP.ThreeQuarterUpTo1200
                            DirectCast(EE, ECM_Objects.UserMemory3P0).SpeedRange = Speed_Range.Low
                        Case HorsepowerChoice.ThreeQuartersSpecial
                            EE.Horsepower = HP.OneUpTo1200
                            DirectCast(EE, ECM_Objects.UserMemory3P0).SpeedRange = Speed_Range.Low
                    End Select

                Case Else
                    ' Under 120v the index matches HorsepowerChoice and the item order. Index -1,
                    ' raised when the list is cleared, matches no case and leaves EE unchanged.
                    Select Case _horsePowerCmb.SelectedIndex
                        Case HorsepowerChoice.OneThird
                            EE.Horsepower = HP.ThirdUpTo1200
                            DirectCast(EE, ECM_Objects.UserMemory3P0).SpeedRange = Speed_Range.Low
                        Case HorsepowerChoice.OneThirdSpecial
                            EE.Horsepower = HP.ThirdUpTo1800
                            DirectCast(EE, ECM_Objects.UserMemory3P0).SpeedRange = Speed_Range.High
                        Case HorsepowerChoice.OneThirdExtraSpecial 'extra special
                            EE.Horsepower = HP.ThirdUpTo1800SpecialCE
                            DirectCast(EE, ECM_Objects.UserMemory3P0).SpeedRange = Speed_Range.High
                        Case HorsepowerChoice.OneHalf
                            EE.Horsepower = HP.HalfUpTo1200
                            DirectCast(EE, ECM_Objects.UserMemory3P0).SpeedRange = Speed_Range.Low
                        Case HorsepowerChoice.OneHalfSpecial 'oops...let's save that for next month. Worked in IF and will work here for 120v Short Stack
                            EE.Horsepower = HP.HalfUpTo1800
                            DirectCast(EE, ECM_Objects.UserMemory3P0).SpeedRange = Speed_Range.High
                        Case HorsepowerChoice.ThreeQuartersSpecial
                            EE.Horsepower = HP.ThreeQuarterShortStack
                            DirectCast(EE, ECM_Objects.UserMemory3P0).SpeedRange = Speed_Range.Low
                        Case HorsepowerChoice.ThreeQuarters ' oops... Next month. Worked in IF and will work here for 120v Long Stack
                            EE.Horsepower = HP.ThreeQuarterUpTo1200
                            DirectCast(EE, ECM_Objects.UserMemory3P0).SpeedRange = Speed_Range.Low
                        Case HorsepowerChoice.ThreeQuarterExtraSpecial ' OLD WAY
                            EE.Horsepower = HP.ThreeQuaterSpecial
                            DirectCast(EE, ECM_Objects.UserMemory3P0).SpeedRange = Speed_Range.High
                        Case HorsepowerChoice.One
                            EE.Horsepower = HP.OneUpTo1200
                            DirectCast(EE, ECM_Objects.UserMemory3P0).SpeedRange = Speed_Range.Low
                        Case HorsepowerChoice.OneSpecial ' added 1 HP for 120v - Pulled back for further testing 
                            EE.Horsepower = HP.OneUpTo1800
                            DirectCast(EE, ECM_Objects.UserMemory3P0).SpeedRange = Speed_Range.High
                    End Select
            End Select
        End If

        ' During ReadFromEE the child controls are handed EE once at the end of the read, not for
        ' every selection made along the way.
        If _ReadingFromEE = False Then
            _Mult3P0Ctl.EE = DirectCast(EE, ECM_Objects.UserMemory3P0)
            _PWMSignal3P0Ctl.EE = DirectCast(EE, ECM_Objects.UserMemory3P0)
        End If

    End Sub

    ''' <summary>
    ''' The user has selected a different regulation mode (which is the only
    ''' time they may change this                        
    ''' </summary>
    ''' <remarks>Materials cfg and images 
    '''   Materials.cfg does not have an entry for 'ControlsNoHp'</remarks>
    Private Sub OnRegModeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles _regModeCmb.SelectedIndexChanged
        ' Torque clears both flags, while Airflow and Speed each set one and clear the other, so
        ' at most one flag is True.
        Select Case _regModeCmb.SelectedIndex()
            Case RegModeChoice.Torque
                EE.Constant_CFM_Mode = False
                EE.Constant_Speed_Mode = False
            Case RegModeChoice.Airflow
                EE.Constant_Speed_Mode = False
                EE.Constant_CFM_Mode = True
            Case RegModeChoice.Speed
                EE.Constant_CFM_Mode = False
                EE.Constant_Speed_Mode = True
        End Select

        ' Refresh so the demand unit labels match the new mode.
        UpdateUserInterface()
    End Sub

    ''' <summary>
    ''' A multiplier change refreshes the PWM tab so it shows the new values.
    ''' </summary>
    Public Sub Mult3P0Ctl_ValuesUpdate() Handles _Mult3P0Ctl.ControlValuesUpdate
        _PWMSignal3P0Ctl.UpdateUserInterface()
    End Sub

    Private Sub OnDemandUnitsChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles _unitsPctOpt.CheckedChanged, _unitsEnglishOpt.CheckedChanged, _unitsMetricOpt.CheckedChanged
        If EEIsSet Then
            'the sender object needs to be cast to be used as a radiobutton.
            Dim rdoCtl As RadioButton = DirectCast(sender, RadioButton)

            'Only complete changes to EE if the radiobutton is actually checked now.
            If (rdoCtl.Checked) Then
                ' CheckedChanged fires on both the button losing and the one gaining the check, so
                ' one switch runs this twice; only the checked button writes DemandUnits. Buttons
                ' are matched by Name.
                Select Case rdoCtl.Name
                    Case _unitsPctOpt.Name
                        EE.DemandUnits = UnitsType.Percent
                    Case _unitsEnglishOpt.Name
                        EE.DemandUnits = UnitsType.English
                    Case _unitsMetricOpt.Name
                        EE.DemandUnits = UnitsType.Metric
                End Select
            End If

            ' Reassigning EE on every call refreshes the children in the new units, even on the
            ' unchecked pass.
            _Mult3P0Ctl.EE = DirectCast(EE, ECM_Objects.UserMemory3P0)
            _PWMSignal3P0Ctl.EE = DirectCast(EE, ECM_Objects.UserMemory3P0)
        End If
    End Sub

    ''' <summary>
    ''' Do everything that is necessary to populate our local variables
    ''' from the Programmer Memory object.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub ReadFromEE()
        Dim CurState As Boolean
        ' _ReadingFromEE blocks re-entry: setting the combos below raises their change handlers,
        ' and OnOpModeChanged calls ReadFromEE again.
        If _ReadingFromEE = False Then
            CurState = EE.GUIDAutoUpdateAllowed()
            Try
                ' GUIDAutoUpdateAllowed is turned off for the read and then set back to its
                ' previous value, not forced to True.
                EE.GUIDAutoUpdateAllowed = False
                _ReadingFromEE = True
                ' call functions to read each control from EE
                ReadDemandUnits()
                ReadOperatingMode()
                ' Voltage must be read before horsepower: selecting the voltage rebuilds the
                ' horsepower list and decides how ReadHorsepower maps HP values to indices.
                ReadVoltage()
                ReadHorsepower()
                ReadRegMode()

                _Mult3P0Ctl.EE = DirectCast(EE, ECM_Objects.UserMemory3P0)
                _PWMSignal3P0Ctl.EE = DirectCast(EE, ECM_Objects.UserMemory3P0)
                _ReadingFromEE = False
                EE.GUIDAutoUpdateAllowed = CurState
            Catch ex As Exception
                ' Any failure is rethrown as CustomerConfigException with the original as the
                ' inner exception.
                _ReadingFromEE = False
                EE.GUIDAutoUpdateAllowed = CurState
                Throw New CustomerConfigException("Error Reading from EE while in Customer Configuration Screen.", ex)
            End Try
        End If

    End Sub

    Private Sub ReadDemandUnits()
        Select Case EE.DemandUnits()
            Case UnitsType.Percent
                _unitsPctOpt.Checked = True
            Case UnitsType.English
                _unitsEnglishOpt.Checked = True
            Case UnitsType.Metric
                _unitsMetricOpt.Checked = True
        End Select
    End Sub

    Private Sub ReadOperatingMode()
        Select Case EE.OpMode()
            Case OperatingMode.VSpd
                _opModeCmb.SelectedIndex() = OpModeChoice.VSpd
            Case OperatingMode.Serial
                _opModeCmb.SelectedIndex() = OpModeChoice.Serial
        End Select
    End Sub

    Private Sub ReadVoltage()
        Dim volts As String = EE.ProgramExpectedVoltage(True)
        ' "240v" and any unrecognised string both select the 120v/240v row. If the index actually
        ' changes, OnVoltageChanged runs and stores "120v" or "277v".
        Select Case volts
            Case "120v", "240v"
                _voltageCmb.SelectedIndex() = VoltageChoice.volt120_240
            Case "277v"
                _voltageCmb.SelectedIndex() = VoltageChoice.volt277
            Case Else
                _voltageCmb.SelectedIndex() = VoltageChoice.volt120_240
        End Select
    End Sub
    Private Sub ReadHorsepower()
        ' Set before selecting, so this selection and every later one is written back to EE
        ' through OnHorsepowerChanged.
        _hpLoaded = True
        If _voltageCmb.SelectedIndex() = VoltageChoice.volt277 Then
            ' Reverse of the 277v mapping in OnHorsepowerChanged. HP values with no 277v row leave
            ' the previous selection in place.
            Select Case EE.Horsepower()
                Case HP.ThirdUpTo1200 'XDFDNV
                    _horsePowerCmb.SelectedIndex() = HorsepowerChoice.OneThird
                Case HP.ThirdUpTo1800 'this was added to equal the IF list for 120v - 05/09/12
                    _horsePowerCmb.SelectedIndex() = HorsepowerChoice.OneThirdSpecial
                Case HP.HalfUpTo1200 'XDFHNV
                    _horsePowerCmb.SelectedIndex() = HorsepowerChoice.OneThirdExtraSpecial
                Case HP.ThreeQuarterUpTo1200
                    _horsePowerCmb.SelectedIndex() = HorsepowerChoice.OneHalfSpecial
                Case HP.ThreeQuarterShortStack
                    _horsePowerCmb.SelectedIndex() = HorsepowerChoice.OneHalf
                Case HP.OneUpTo1200
                    _horsePowerCmb.SelectedIndex() = HorsepowerChoice.ThreeQuartersSpecial
            End Select
        Else
            ' HP values not listed here leave the selection unchanged.
            Select Case EE.Horsepower()
                Case HP.ThirdUpTo1200 'XDFDNV
                    _horsePowerCmb.SelectedIndex() = HorsepowerChoice.OneThird
                Case HP.ThirdUpTo1800 'F
                    _horsePowerCmb.SelectedIndex() = HorsepowerChoice.OneThirdSpecial
                Case HP.ThirdUpTo1800SpecialCE
                    _horsePowerCmb.SelectedIndex() = HorsepowerChoice.OneThirdExtraSpecial
                Case HP.ThreeQuarterShortStack
                    _horsePowerCmb.SelectedIndex() = HorsepowerChoice.ThreeQuartersSpecial
                Case HP.ThreeQuaterSpecial
                    _horsePowerCmb.SelectedIndex() = HorsepowerChoice.ThreeQuarterExtraSpecial
                Case HP.HalfUpTo1200  'XDFHNV
                    _horsePowerCmb.SelectedIndex() = HorsepowerChoice.OneHalf
                Case HP.HalfUpTo1800 'HV
                    _horsePowerCmb.SelectedIndex() = HorsepowerChoice.OneHalfSpecial
                Case HP.ThreeQuarterUpTo1200
                    _horsePowerCmb.SelectedIndex() = HorsepowerChoice.ThreeQuarters
                Case HP.OneUpTo1200
                    _horsePowerCmb.SelectedIndex() = HorsepowerChoice.One ' added 1hp for LV 120V- 05/09/12
                Case HP.OneUpTo1800
                    _horsePowerCmb.SelectedIndex() = HorsepowerChoice.OneSpecial ' added 1hp for LV 120V- 800/1000 RPM
            End Select
        End If

    End Sub

    Private Sub ReadRegMode()
        Select Case EE.RegMode
            Case RegulationMode.Speed
                If _regModeCmb.Items.Count > RegModeChoice.Speed Then
                    _regModeCmb.SelectedIndex = RegModeChoice.Speed
                End If
            Case RegulationMode.Airflow
                _regModeCmb.SelectedIndex() = RegModeChoice.Airflow
            Case RegulationMode.Torque
                _regModeCmb.SelectedIndex() = RegModeChoice.Torque
        End Select
    End Sub


#End Region

#Region " Public Overrides "

    Public Overrides WriteOnly Property MotorTypeLabel() As String
        Set(ByVal value As String)
            lblMotorType.Text = value
        End Set
    End Property

    Public Overrides WriteOnly Property MotorTypeImage() As Drawing.Image
        Set(ByVal value As System.Drawing.Image)
            PictureBox1.Image = value
        End Set
    End Property

#End Region

End Class
