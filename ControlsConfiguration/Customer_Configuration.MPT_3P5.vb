#Region "Namespaces"

Option Explicit On
Imports System.Windows.Forms
Imports ECM_Toolbox_Exception_Lib
#End Region

Public Class Customer_Configuration_MPT_35

    ''' <summary>
    ''' ReadFromEEBusy flag helps to track the reading data from EE status.
    ''' </summary>
    ''' <remarks></remarks>
    Private _ReadingFromEE As Boolean = False

    ''' <summary>
    ''' Flag indicating that changes in user interface should be applied to EE immediately.
    ''' </summary>
    ''' <remarks></remarks>
    Private _enableUIUpdates As Boolean = True
    ''' <summary>
    ''' This stays False until the first ReadHorsepower, so horsepower selections made before then
    ''' (for example the default from OnVoltageChanged) never reach EE.
    ''' </summary>
    Private _hpLoaded As Boolean = False
#Region "Constructor"

    ''' <summary>
    ''' This parameterless constructor is kept private for the designer. Callers must use the
    ''' overload that supplies EE and the application.
    ''' </summary>
    Private Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Public Sub New(ByVal EE As ECM_Objects.UserMemory, ByVal ecmApp As ECM_Toolbox_Application.ECMApplication)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.App = ecmApp
        ' Add any initialization after the InitializeComponent() call.
        Me.EE = EE

    End Sub

#End Region

#Region "Methods"

#Region "Properties"

    ''' <summary>
    ''' Returns True if EE is set, False if its value is Nothing
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private ReadOnly Property EEIsSet() As Boolean
        Get
            Return Not (EE Is Nothing)
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Nothing in this class re-enables these controls.
    ''' </summary>
    Public Overrides Sub DisableInteraction()

        '----------------------------------------------------------------
        'Disable the dropdowns that can alter motor programming.
        '----------------------------------------------------------------
        _horsePowerCmb.Enabled = False
        _opModeCmb.Enabled = False
        _regModeCmb.Enabled = False
        _unitsGrp.Enabled = False
        _voltageCmb.Enabled = False
        FlowLayoutPanel1.Enabled = False
        txtHelp.Enabled = False

        '----------------------------------------------------------------
        'Disable the PWM signal configuration.
        '----------------------------------------------------------------
        _PWMSignalMPT35Ctl.DisableInteraction()

    End Sub

    Protected Overrides Sub UpdateUserInterface(Optional ByVal guidAutoUpdateAllowed As Boolean = True, Optional ByVal objOpMode As ECM_Objects.UserMemory.OperatingMode = ECM_Objects.UserMemory.OperatingMode.NotSet)
        '--------------------------------------------------------------
        'Disable the updates to the EE object until the form is loaded.
        '--------------------------------------------------------------
        Dim guidOrigVal As Boolean

        If EEIsSet Then

            _enableUIUpdates = False

            '---------------------------------------
            'Set the guid auto update flag to false
            '---------------------------------------
            If Not EE Is Nothing Then
                ' The GUID auto update stays off while controls are refreshed. The caller's value
                ' is put back rather than True, so a call nested inside ReadFromEE leaves it off.
                guidOrigVal = EE.GUIDAutoUpdateAllowed
                EE.GUIDAutoUpdateAllowed = False
            End If

            UpdateUnitsGroup()

            '----------------------------------------------------------------------------------------------------------
            'Call the PWM signal control's UpdateUserInterface method to update the values on that screen.
            '----------------------------------------------------------------------------------------------------------
            _PWMSignalMPT35Ctl.UpdateUserInterface()

            _enableUIUpdates = True

            '-----------------------------------
            'Reset the guid auto update flag.
            '-----------------------------------
            If Not EE Is Nothing Then
                EE.GUIDAutoUpdateAllowed = guidOrigVal
            End If

        End If

    End Sub

    Private Sub UpdateUnitsGroup()

        If EEIsSet Then
            '----------------------------------------------------------------
            'Update the units groupbox control texts and tooltips.
            '----------------------------------------------------------------
            Me._unitsPctOpt.Visible = True

            Me._unitsMetricOpt.Visible = True

            ' These replace the designer texts, so the option labels show torque units at run
            ' time.
            _unitsEnglishOpt.Text = "Ounce-Feet (oz-ft)"
            _unitsMetricOpt.Text = "Newton Meters (Nm)"

            _toolTips.SetToolTip(_unitsPctOpt, "Edit Torque Demand values in Percent of the motor's Max Demand based on configured Horsepower")
            _toolTips.SetToolTip(_unitsEnglishOpt, "Edit Torque Demand values in English units of Ounce-Feet (oz-ft)")
            _toolTips.SetToolTip(_unitsMetricOpt, "Edit Torque Demand values in Metric units of Newton Meters (Nm)")
        End If

    End Sub

    ''' <summary>
    ''' Handle the changes in Operating Mode Combobox.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OnOpModeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _opModeCmb.SelectedIndexChanged

        '-------------------------------------------------------------
        'Update the bitfield values in the EE object
        '-------------------------------------------------------------
        EE.OpMode = ECM_Objects.UserMemory.OperatingMode.VariableSpeed

        '----------------------------------------------------------
        'Show the Regulation Mode fields.
        '----------------------------------------------------------
        _regModeCmb.Visible = True

        _unitsGrp.Visible = True
        TabControl1.Visible = True

        _regModeLbl.Visible = True

        ' This returns at once when the change came from ReadFromEE itself.
        ReadFromEE()

        UpdateUserInterface()

    End Sub

    Private Sub OnVoltageChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _voltageCmb.SelectedIndexChanged

        Dim oldHP As String = String.Empty

        ' Reselecting the same item keeps the horsepower choice across a voltage change. If
        ' nothing is selected and items exist, the first one (1/3) is chosen.
        If Not IsNothing(_horsePowerCmb.SelectedItem) Then
            oldHP = _horsePowerCmb.SelectedItem.ToString
        End If

        If (oldHP.Length > 0) Then
            _horsePowerCmb.SelectedItem = oldHP
        End If

        If (_horsePowerCmb.SelectedIndex = -1) Then
            If _horsePowerCmb.Items.Count > 0 Then
                _horsePowerCmb.SelectedIndex = 0
            End If
        End If

    End Sub

    ''' <summary>
    ''' Handle the changes in the Horsepower Combobox.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OnHorsepowerChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _horsePowerCmb.SelectedIndexChanged

        '----------------------------------------------------------------
        'When reading from EE, ensure that this sub doesn't run, 
        'in case of a poorly programmed/damaged motor
        '----------------------------------------------------------------
        If _hpLoaded = True Then
            '-------------------------------------------------------------
            'Update the bitfield values in the EE object
            '-------------------------------------------------------------
            Select Case _horsePowerCmb.SelectedIndex
                ' These indexes must follow the item order in the designer list ("1/3", "1/2",
                ' "3/4", "1") and the mapping in ReadHorsepower. Index 3 maps to HP3900.
                Case 0
                    EE.Horsepower = ECM_Objects.UserMemory.HP.VAR_HP_1_3
                Case 1
                    EE.Horsepower = ECM_Objects.UserMemory.HP.VAR_HP_1_2
                Case 2
                    EE.Horsepower = ECM_Objects.UserMemory.HP.VAR_HP_3_4
                Case 3
                    EE.Horsepower = ECM_Objects.UserMemory.HP.HP3900
                ' Index -1 (nothing selected) leaves EE.Horsepower unchanged.
                Case Else

            End Select
        End If
        '----------------------------------------------------------------
        'SetParameters for the other controls on the form. 
        '----------------------------------------------------------------
        If Not _ReadingFromEE Then
            ' During a read the PWM control is handed EE once, at the end of ReadFromEE, so it is
            ' not loaded partway through.
            _PWMSignalMPT35Ctl.EE = EE
        End If
    End Sub

    Private Sub OnRegModeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _regModeCmb.SelectedIndexChanged

        ' Torque regulation is stored as both the CFM and speed flags cleared.
        EE.Constant_CFM_Mode = False
        EE.Constant_Speed_Mode = False

        UpdateUserInterface()

    End Sub

    Private Sub OnDemandUnitsChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _unitsPctOpt.CheckedChanged, _unitsEnglishOpt.CheckedChanged, _unitsMetricOpt.CheckedChanged

        If EEIsSet Then

            Dim rb As RadioButton = CType(sender, RadioButton)

            ' CheckedChanged fires for the button being cleared as well as the one being set, so
            ' only the checked one writes the units. The PWM control gets EE on both events, and
            ' this is not held back during ReadFromEE.
            If rb.Checked Then
                Select Case rb.Name
                    Case _unitsPctOpt.Name
                        EE.DemandUnits = ECM_Objects.UserMemory.UnitsType.Percent
                    Case _unitsEnglishOpt.Name
                        EE.DemandUnits = ECM_Objects.UserMemory.UnitsType.English
                    Case _unitsMetricOpt.Name
                        EE.DemandUnits = ECM_Objects.UserMemory.UnitsType.Metric
                End Select
            End If
            '------------------------------------------------------------------------------
            'SetParameters for the other controls on the form.
            '------------------------------------------------------------------------------
            _PWMSignalMPT35Ctl.EE = EE
        End If

    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Loads the configuration from EE
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub ReadFromEE()

        ' This guards against re-entry. ReadOperatingMode fires OnOpModeChanged, which calls
        ' ReadFromEE again, and that nested call returns here.
        If _ReadingFromEE Then Exit Sub

        '---------------------------------------
        'Set the guid auto update flag to false
        '---------------------------------------
        Dim guidOrigVal As Boolean = EE.GUIDAutoUpdateAllowed

        ' Any failure is rethrown below with the original as the inner exception. This includes EE
        ' not being a UserMemory_MPT_35 when it is cast for the PWM control.
        Try
            EE.GUIDAutoUpdateAllowed = False
            _ReadingFromEE = True

            ' ReadVoltage must run before ReadHorsepower. On the first read, selecting the voltage
            ' can make OnVoltageChanged pick horsepower index 0 while _hpLoaded is still False, so
            ' EE.Horsepower is not overwritten with 1/3.
            ReadDemandUnits()
            ReadOperatingMode()
            ReadVoltage()
            ReadHorsepower()
            ReadRegMode()

            '----------------------------------------------------------------------------------------------------------
            'Hand the EE object to the PWM signal control to load programmed values
            '----------------------------------------------------------------------------------------------------------
            _PWMSignalMPT35Ctl.EE = CType(EE, ECM_Objects.UserMemory_MPT_35)

        Catch ex As Exception
            Throw New ECM_Toolbox_Exception_Lib.CustomerConfigException("Error Reading from EE while in Customer Configuration Screen.", ex)
        Finally
            _ReadingFromEE = False
            '-----------------------------------
            'Reset the guid auto update flag.
            '-----------------------------------
            EE.GUIDAutoUpdateAllowed = guidOrigVal
        End Try

    End Sub

    Private Sub ReadDemandUnits()
        ' A value outside the three leaves the current option checked, which is English by
        ' designer default.
        Select Case EE.DemandUnits
            Case ECM_Objects.UserMemory.UnitsType.Percent
                _unitsPctOpt.Checked = True
            Case ECM_Objects.UserMemory.UnitsType.English
                _unitsEnglishOpt.Checked = True
            Case ECM_Objects.UserMemory.UnitsType.Metric
                _unitsMetricOpt.Checked = True
        End Select
    End Sub
    Private Sub ReadOperatingMode()
        ' Each of these combos holds one item, so index 0 fires the change handler only when
        ' nothing was selected before.
        Me._opModeCmb.SelectedIndex = OpModeChoice.VSpd
    End Sub
    Private Sub ReadVoltage()
        Me._voltageCmb.SelectedIndex = VoltageChoice.volt120_240_277
    End Sub
    Private Sub ReadHorsepower()
        '----------------------------------------------------------------
        'Set load-flag so that horsepower selections are applied to EE from now on;
        'if an old motor is used, the horsepower selection may not be valid.
        '----------------------------------------------------------------
        _hpLoaded = True
        ' A stored value outside these four leaves the combo as it was and writes nothing. A
        ' matching value fires OnHorsepowerChanged with _hpLoaded already True, which writes the
        ' same value back.
        Select Case EE.Horsepower
            Case ECM_Objects.UserMemory.HP.VAR_HP_1_3
                Me._horsePowerCmb.SelectedIndex = 0
            Case ECM_Objects.UserMemory.HP.VAR_HP_1_2
                Me._horsePowerCmb.SelectedIndex = 1
            Case ECM_Objects.UserMemory.HP.VAR_HP_3_4
                Me._horsePowerCmb.SelectedIndex = 2
            Case ECM_Objects.UserMemory.HP.HP3900
                Me._horsePowerCmb.SelectedIndex = 3
        End Select
    End Sub
    Private Sub ReadRegMode()
        Me._regModeCmb.SelectedIndex = RegModeChoice.Torque
    End Sub

    Public Overrides WriteOnly Property MotorTypeLabel() As String
        Set(ByVal value As String)
            lblMotorType.Text = value
        End Set
    End Property

    Public Overrides WriteOnly Property MotorTypeImage() As Drawing.Image
        Set(ByVal value As Drawing.Image)
            PictureBox1.Image = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Each value is used as a combo index, so its position must match the item order in the
    ''' designer list.
    ''' </summary>
    Private Enum OpModeChoice
        VSpd
    End Enum

    Private Enum VoltageChoice
        volt120_240_277
    End Enum

    Private Enum RegModeChoice
        Torque
    End Enum
End Class
