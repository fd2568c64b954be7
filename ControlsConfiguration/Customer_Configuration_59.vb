Option Strict On

Imports ECM_Objects
Imports ECM_Toolbox_Application
Imports ECM_Toolbox_Exception_Lib


''' <summary>
''' Settings panel for a type-59 motor. Every combo box and radio button writes straight to EE when
''' it changes, and the two tab controls are refreshed by assigning EE to them again.
''' </summary>
Public Class Customer_Configuration_59
    Inherits CustomerConfigurationBase

#Region "Variables"
    ''' <summary>
    ''' Guards ReadFromEE against re-entry. Setting SelectedIndex while reading raises
    ''' OnOpModeChanged, which calls ReadFromEE again.
    ''' </summary>
    Private _ReadingFromEE As Boolean = False 'True when first reading from EE
    Private _enableUIUpdates As Boolean = True       ''prevents EE been updated during initialization
#End Region

#Region " Enumerations "

    ''' <summary>
    ''' Member order must match the item order of _horsePowerCmb, because SelectedIndex and these
    ''' values are converted into each other.
    ''' </summary>
    Private Enum HorsepowerChoice
        OneTenth
        OneFifteenth
    End Enum
    ''' <summary>
    ''' Order must match the items of _opModeCmb: Variable Speed = 0, Digital Serial Interface = 1.
    ''' </summary>
    Private Enum OpModeChoice
        VSpd
        Serial
    End Enum
    ''' <summary>
    ''' Order must match the items of _regModeCmb: Speed = 0, Torque = 1.
    ''' </summary>
    Private Enum RegModeChoice
        Speed
        Torque
    End Enum
    ''' <summary>
    ''' Order must match the items of _voltageCmb: 115Vac = 0, 208-230Vac = 1.
    ''' </summary>
    Private Enum VoltageChoice
        volt115
        volt208_230
    End Enum
#End Region

#Region " Constructors "
    Private Sub New()
        InitializeComponent()
    End Sub

    Public Sub New(ByVal EE As UserMemory, ByVal app As ECMApplication)
        InitializeComponent()
        Me.App = app
        'Configure some properties that cross InitializeComponent() but are not through the designer on the main UI
        Me._Mult59Ctl.App = app
        Me.EE = EE
    End Sub
#End Region

#Region " Properties "

    ''' <summary>
    ''' Specifies whether an EE object has been assigned to this control yet.
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly Property EEIsSet() As Boolean
        Get
            If Me.EE Is Nothing Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property
#End Region

#Region "Subs"
    ''' <summary>
    ''' Disables all interactivity of UI controls.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub DisableInteraction()
        Me._horsePowerCmb.Enabled = False
        Me._opModeCmb.Enabled = False
        Me._regModeCmb.Enabled = False
        Me._unitsGrp.Enabled = False
        Me._voltageCmb.Enabled = False
        Me.txtHelp.Enabled = False
        Me._PWMSignal59Ctl.DisableInteraction()
        Me._Mult59Ctl.DisableInteraction()
    End Sub

    ''' <summary>
    ''' Refreshes the units group and both tabs with EE auto-update turned off. The caller's
    ''' GUIDAutoUpdateAllowed value is restored afterwards.
    ''' </summary>
    Protected Overrides Sub UpdateUserInterface(Optional ByVal guidAutoUpdateAllowed As Boolean = True, Optional ByVal objOpMode As UserMemory.OperatingMode = ECM_Objects.UserMemory.OperatingMode.CustomerDefined)
        ''ensure ECM can't be updated if the GUI is just updating itself
        If Me.EEIsSet Then
            Me._enableUIUpdates = False
            Dim autoAllowed As Boolean
            If Not Me.EE Is Nothing Then
                autoAllowed = Me.EE.GUIDAutoUpdateAllowed
                Me.EE.GUIDAutoUpdateAllowed = False
            End If

            Me.UpdateUnitsGroup()
            Me._Mult59Ctl.UpdateUserInterface()
            Me._PWMSignal59Ctl.UpdateUserInterface()

            Me._enableUIUpdates = True
            If Not Me.EE Is Nothing Then
                Me.EE.GUIDAutoUpdateAllowed = autoAllowed
            End If
        End If
    End Sub
    ''Configure units menu settings
    Private Sub UpdateUnitsGroup()
        ' Torque mode offers all three unit choices. SpeedCFM mode offers RPM only. Any other mode
        ' leaves the texts and visibility as they were.
        If Me.EEIsSet Then
            Me._unitsPctOpt.Visible = True
            Me._unitsMetricOpt.Visible = True
            If Me.EE.RegMode = ECM_Objects.UserMemory.RegulationMode.Torque Then
                Me._unitsEnglishOpt.Text = "Ounce-Inches (oz-in)"
                Me._unitsMetricOpt.Text = "Millinewton Meters (mN*m)"
                'B75002-87 - Add tooltips for possible Demand Units when in Torque Speed Regulation Mode
                Me._toolTips.SetToolTip(Me._unitsPctOpt, "Edit Torque Demand values in Percent of the motor's Max Demand based on configured Horsepower")
                Me._toolTips.SetToolTip(Me._unitsEnglishOpt, "Edit Torque Demand values in English units of Ounce-Inches (oz-in)")
                Me._toolTips.SetToolTip(Me._unitsMetricOpt, "Edit Torque Demand values in Metric units of Millinewton Meters (mN*m)")
            ElseIf Me.EE.RegMode = ECM_Objects.UserMemory.RegulationMode.SpeedCFM Then
                Me._unitsPctOpt.Visible = False
                Me._unitsMetricOpt.Visible = False
                Me._unitsEnglishOpt.Text = "Speed (RPM)"
                ' Checking this raises OnDemandUnitsChanged, which stores StandardOrEnglish in EE.
                Me._unitsEnglishOpt.Checked = True
                Me._toolTips.SetToolTip(Me._unitsEnglishOpt, "Edit Speed Demand values in RPM")
            End If
        End If
    End Sub
#End Region

#Region "Event Handlers"
    Private Sub OnOpModeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _opModeCmb.SelectedIndexChanged
        Dim Id As OpModeChoice
        ' An index of -1 (nothing selected) matches no case, so EE.OpMode is left unchanged.
        Id = CType(Me._opModeCmb.SelectedIndex, OpModeChoice)
        Select Case Id
            Case OpModeChoice.VSpd
                Me.EE.OpMode = UserMemory.OperatingMode.SpeedTrq
                Me._regModeCmb.Visible = True
                Me._unitsGrp.Visible = True
                Me.TabControl1.Visible = True
                Me._regModeLbl.Visible = True
            Case OpModeChoice.Serial
                Me.EE.OpMode = UserMemory.OperatingMode.DigitalSerialInterface
                Me._regModeCmb.Visible = False
                Me._unitsGrp.Visible = False
                Me.TabControl1.Visible = False
                Me._regModeLbl.Visible = False
        End Select
        'Update the EEPROM after a UI change to ensure the app is in the correct state
        'NOTE: Fall back to EE setting since we can't modify the parameters in the future if
        'operating mode is set to Serial and we need to be able to do this. This is needed
        'to return to a state when it is set to VSpd (from Serial) PR.
        Me.ReadFromEE()
        Me.UpdateUserInterface(True)
    End Sub
    Private Sub OnVoltageChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _voltageCmb.SelectedIndexChanged
        ' Stores the item text itself, so EE holds "115Vac" or "208-230Vac".
        Me.EE.ProgramExpectedVoltage = Me._voltageCmb.Text
    End Sub
    Private Sub OnHorsepowerChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _horsePowerCmb.SelectedIndexChanged
        ' Index 0 is 1/10 and index 1 is 1/15, matching HorsepowerChoice.
        Select Case Me._horsePowerCmb.SelectedIndex
            Case 0
                Me.EE.Horsepower = UserMemory.HP.OneTenth
            Case 1
                Me.EE.Horsepower = UserMemory.HP.OneFifteenth
        End Select
        'Change the horsepower can affect the multiplier limits, so always update the multiplier settings whenever it's changed
        Me._Mult59Ctl.EE = CType(Me.EE, UserMemory59)
        'ALSystem Valve ON HP/Speed threshold is now calculated based on the configured Horsepower so
        'the recipe boxes ON HP entry grid needs to be updated when Horsepower is modified.
        Me._PWMSignal59Ctl.EE = CType(Me.EE, UserMemory59)
    End Sub
    Private Sub OnRegModeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _regModeCmb.SelectedIndexChanged
        Dim Id As RegModeChoice
        Id = CType(Me._regModeCmb.SelectedIndex, RegModeChoice)
        Select Case Id
            Case RegModeChoice.Speed
                ' Metric units are not offered for speed, so a metric choice falls back to
                ' English.
                If Me._unitsMetricOpt.Checked = True Then
                    Me._unitsEnglishOpt.Checked = True
                End If
                Me.EE.Constant_Speed_Mode = True
                Me._toolTips.SetToolTip(Me._unitsEnglishOpt, "Edit Speed Demand values in RPM")
            Case RegModeChoice.Torque
                ' Torque clears both constant-mode flags. Speed sets only Constant_Speed_Mode.
                Me.EE.Constant_CFM_Mode = False
                Me.EE.Constant_Speed_Mode = False
        End Select
        Me.UpdateUserInterface(True)
    End Sub
    Private Sub OnDemandUnitsChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _unitsPctOpt.CheckedChanged, _unitsEnglishOpt.CheckedChanged, _unitsMetricOpt.CheckedChanged
        ' No EE yet, as when the designer checks the default radio button, so nothing is written.
        If Me.EEIsSet Then
            Dim rad As RadioButton
            rad = CType(sender, RadioButton)
            ' CheckedChanged also fires for the button being unchecked. Only the newly checked one
            ' writes a value, but both events refresh the tabs.
            If rad.Checked Then
                Select Case rad.Name
                    Case Me._unitsPctOpt.Name
                        Me.EE.DemandUnits = UserMemory.UnitsType.Percent
                    Case Me._unitsEnglishOpt.Name
                        Me.EE.DemandUnits = UserMemory.UnitsType.StandardOrEnglish
                    Case Me._unitsMetricOpt.Name
                        Me.EE.DemandUnits = UserMemory.UnitsType.Metric
                End Select
            End If
            'Units setting affects the multiplier settings, so always update it whenever it changes
            Me._Mult59Ctl.EE = CType(Me.EE, UserMemory59)
            Me._PWMSignal59Ctl.EE = CType(Me.EE, UserMemory59)
        End If
    End Sub
#End Region

#Region "Functions"
    Protected Overrides Sub ReadFromEE()
        ' Reached again through OnOpModeChanged while the combo boxes are being filled.
        If Me._ReadingFromEE Then Exit Sub
        'Save the autoUpdate value and set it to false
        Dim autoUpdate As Boolean = Me.EE.GUIDAutoUpdateAllowed
        Try
            'Disable updating to the EEPROM
            Me.EE.GUIDAutoUpdateAllowed = False
            'Set the flag to indicate initial values are being read from the EEPROM
            Me._ReadingFromEE = True
            'Run the private subs that set all the initial states of the GUI
            ReadDemandUnits()
            ' Demand units are read first so that units are in place before the mode and
            ' regulation changes refresh the tabs.
            ReadOperatingMode()
            ReadVoltage()
            ReadHorsepower()
            ReadRegMode()
            'Initialize controls to their first state
            Me._Mult59Ctl.EE = CType(Me.EE, UserMemory59)
            Me._PWMSignal59Ctl.EE = CType(Me.EE, UserMemory59)
            'Set the flag to indicate that the GUI is not initializing with settings from the EEPROM anymore
            'in case this sub gets called when GUI is loaded initially.
            Me._ReadingFromEE = False
            'Restore the autoUpdate value
            Me.EE.GUIDAutoUpdateAllowed = autoUpdate
        Catch ex As Exception
            Me._ReadingFromEE = False
            Me.EE.GUIDAutoUpdateAllowed = autoUpdate
            Throw New CustomerConfigException("Error Reading from EE while in Customer Configuration Screen.", ex)
        End Try
    End Sub

    ''Read configured demand units setting from EE and update user interface.
    Private Sub ReadDemandUnits()
        Select Case Me.EE.DemandUnits
            Case UserMemory.UnitsType.Percent
                Me._unitsPctOpt.Checked = True
            Case UserMemory.UnitsType.StandardOrEnglish
                Me._unitsEnglishOpt.Checked = True
            Case UserMemory.UnitsType.Metric
                Me._unitsMetricOpt.Checked = True
        End Select
    End Sub
    ''Read configured operating mode setting from EE and update user interface.
    Private Sub ReadOperatingMode()
        Select Case Me.EE.OpMode
            Case UserMemory.OperatingMode.SpeedTrq
                Me._opModeCmb.SelectedIndex = CInt(OpModeChoice.VSpd)
            Case UserMemory.OperatingMode.DigitalSerialInterface
                Me._opModeCmb.SelectedIndex = CInt(OpModeChoice.Serial)
        End Select
    End Sub
    ''Read configured programmed voltage setting from EE and update user interface.
    Private Sub ReadVoltage()
        ' "230v" is accepted as another spelling of 208-230Vac, and any other text shows as
        ' 115Vac. If the index changes, OnVoltageChanged writes the item text back to EE. For
        ' example, "230v" is then stored as "208-230Vac".
        Select Case Me.EE.ProgramExpectedVoltage
            Case "208-230Vac", "230v"
                Me._voltageCmb.SelectedIndex = CInt(VoltageChoice.volt208_230)
            Case "115Vac"
                Me._voltageCmb.SelectedIndex = CInt(VoltageChoice.volt115)
            Case Else
                Me._voltageCmb.SelectedIndex = CInt(VoltageChoice.volt115)
        End Select
    End Sub
    ''Read configured horsepower setting from EE and update user interface.
    Private Sub ReadHorsepower()
        ' A value with no case leaves the current selection unchanged.
        Select Case Me.EE.Horsepower
            Case UserMemory.HP.OneFifteenth
                Me._horsePowerCmb.SelectedIndex = CInt(HorsepowerChoice.OneFifteenth)
            Case UserMemory.HP.OneTenth
                Me._horsePowerCmb.SelectedIndex = CInt(HorsepowerChoice.OneTenth)
        End Select
    End Sub
    ''Read configured regulation mode setting from EE and update user interface.
    Private Sub ReadRegMode()
        ' A regulation mode other than SpeedCFM or Torque leaves the current selection unchanged.
        Select Case Me.EE.RegMode
            Case UserMemory.RegulationMode.SpeedCFM
                Me._regModeCmb.SelectedIndex = CInt(RegModeChoice.Speed)
            Case UserMemory.RegulationMode.Torque
                Me._regModeCmb.SelectedIndex = CInt(RegModeChoice.Torque)
        End Select
    End Sub


#End Region

    ''' <summary>
    ''' Multiplier edits change values shown on the PWM tab, so that tab is redrawn.
    ''' </summary>
    Public Sub Mult59Ctl_ValuesUpdate() Handles _Mult59Ctl.ControlValuesUpdate
        Me._PWMSignal59Ctl.UpdateUserInterface()
    End Sub

    Public Overrides WriteOnly Property MotorTypeLabel() As String
        Set(ByVal value As String)
            Me.lblMotorType.Text = value
        End Set
    End Property

    Public Overrides WriteOnly Property MotorTypeImage() As System.Drawing.Image
        Set(ByVal value As System.Drawing.Image)
            Me.PictureBox1.Image = value
        End Set
    End Property
End Class
