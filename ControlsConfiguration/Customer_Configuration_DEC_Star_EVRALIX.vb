''' <summary>
''' A configuration screen that ties combo boxes and radio buttons to fields of the user memory
''' object EE for one motor type, and passes EE on to a multiplier control and a PWM signal control.
''' ReadFromEE copies EE values into the controls. The change handlers write the user's choices back
''' to EE, then refresh the screen or hand EE to the child controls again. UpdateUserInterface
''' relabels the units group for the regulation mode and refreshes both child controls, with EE's
''' GUID auto-update turned off until it finishes. Setting a control from EE can raise its change
''' handler, so the _ReadingFromEE flag stops ReadFromEE from running again inside itself.
''' </summary>
Public Class Customer_Configuration_DEC_Star_EVRALIX

#Region "Variables - Private Properties - Public Properties"
	''' <summary>
	''' Values are cast to and from _opModeCmb.SelectedIndex, so their order must match the order of
	''' the combo items.
	''' </summary>
	Private Enum OpModeChoice
		NoRun = 0
		VSpd
		Serial
		Autoswitch_PWM_EVRALIX
	End Enum

	''' <summary>
	''' Index 0 is the only horsepower entry; ReadHorsepower and OnHorsepowerChanged map it to
	''' HP.hpQuarter.
	''' </summary>
	Private Enum HorsepowerChoice
		ThreeQuarters = 0
	End Enum

	Private Enum RegModeChoice
		Torque = 0
		Airflow
	End Enum

	Private Enum VoltageChoice
		volt115 = 0
		volt277
	End Enum

	''' <summary>
	''' True only while ReadFromEE runs; a nested call made through a change handler returns at
	''' once.
	''' </summary>
	Private _ReadingFromEE As Boolean = False


	''' <summary>
	''' Handlers check this before touching EE, since the controls can raise events before EE is
	''' assigned.
	''' </summary>
	Private ReadOnly Property EEIsSet() As Boolean
		Get
			Return (Not EE Is Nothing)
		End Get
	End Property

	Private _enableUIUpdates As Boolean = True
#End Region

#Region "Methods - Private, Public, Protected"
	Private Sub New()
		InitializeComponent()
		If _horsePowerCmb.SelectedIndex = -1 Then _horsePowerCmb.SelectedIndex = 0
	End Sub
	''' <summary>
	''' Both the screen and the multiplier control are given the application object before EE is
	''' stored.
	''' </summary>
	Public Sub New(ByVal EE As ECM_Objects.UserMemory, ByVal objApp As ECM_Toolbox_Application.ECMApplication)
		InitializeComponent()

		Me.App = objApp
		_MultCtl.App = objApp
		Me.EE = EE

		' Runs after EE is assigned, so if the SelectedIndexChanged handler fires here, it has a
		' memory object to write to.
		If _horsePowerCmb.SelectedIndex = -1 Then _horsePowerCmb.SelectedIndex = 0
	End Sub

	''' <summary>
	''' Locks every editable control and asks both child controls to lock their own.
	''' </summary>
	Public Overrides Sub DisableInteraction()
		_horsePowerCmb.Enabled = False
		_opModeCmb.Enabled = False
		_regModeCmb.Enabled = False
		_unitsGrp.Enabled = False

		_voltageCmb.Enabled = False
		FlowLayoutPanel1.Enabled = False


		txtHelp.Enabled = False
		_MultCtl.DisableInteraction()

		_PWMSignalCtl.DisableInteraction()
	End Sub
	''' <summary>
	''' Reports EE's auto-update flag and puts the saved value back at the end, so callers find it
	''' as they left it.
	''' </summary>
	Protected Overrides Sub UpdateUserInterface(Optional ByVal guidAutoUpdateAllowed As Boolean = True, Optional ByVal objOpMode As ECM_Objects.UserMemory.OperatingMode = ECM_Objects.UserMemory.OperatingMode.NoRun)
		If Not EEIsSet Then Exit Sub

		Dim GUIDAutoUpdateCurState As Boolean
		_enableUIUpdates = False
		If Not EE Is Nothing Then
			GUIDAutoUpdateCurState = EE.GUIDAutoUpdateAllowed
			EE.GUIDAutoUpdateAllowed = False
		End If

		UpdateUnitsGroup()

		_MultCtl.UpdateUserInterface()
		_PWMSignalCtl.UpdateUserInterface()

		_enableUIUpdates = True
		If Not EE Is Nothing Then EE.GUIDAutoUpdateAllowed = GUIDAutoUpdateCurState
	End Sub
	''' <summary>
	''' The percent option keeps the same text; only the English and metric labels and all three
	''' tooltips follow the mode. For any mode other than CFM or Torque, the texts from the last
	''' call stay in place.
	''' </summary>
	Private Sub UpdateUnitsGroup()
		If Not EEIsSet() Then Exit Sub

		'Force scale units are visible by default
		_unitsPctOpt.Visible = True
		_unitsMetricOpt.Visible = True

		' Example: in CFM mode the English option reads ft^3/m and the metric option reads m^3/h.
		' In Torque mode they read oz-ft and Nm.
		If EE.RegMode = ECM_Objects.UserMemory.RegulationMode.CFM Then
			_unitsEnglishOpt.Text = "Cubic Feet / Minute (ft^3/m)"
			_unitsMetricOpt.Text = "Cubic Meters / Hour (m^3/h)"
			_toolTips.SetToolTip(_unitsPctOpt, "Edit Airflow Demand values in Percent of the motor's Max Demand based on configured Horsepower")
			_toolTips.SetToolTip(_unitsEnglishOpt, "Edit Airflow Demand values in English units of Cubic Feet / Minute (ft^3/m)")
			_toolTips.SetToolTip(_unitsMetricOpt, "Edit Airflow Demand values in Metric units of Cubic Meters / Hour (m^3/h)")

		ElseIf EE.RegMode = ECM_Objects.UserMemory.RegulationMode.Torque Then
			_unitsEnglishOpt.Text = "Ounce-Feet (oz-ft)"
			_unitsMetricOpt.Text = "Newton Meters (Nm)"
			_toolTips.SetToolTip(_unitsPctOpt, "Edit Torque Demand values in Percent of the motor's Max Demand based on configured Horsepower")
			_toolTips.SetToolTip(_unitsEnglishOpt, "Edit Torque Demand values in English units of Ounce-Feet (oz-ft)")
			_toolTips.SetToolTip(_unitsMetricOpt, "Edit Torque Demand values in Metric units of Newton Meters (Nm)")

		End If

	End Sub

	''' <summary>
	''' Writes the chosen mode to EE and shows the regulation, units and tab controls only for VSpd
	''' and Autoswitch_PWM_EVRALIX. It then reloads all controls from EE and refreshes them.
	''' </summary>
	Private Sub OnOpModeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _opModeCmb.SelectedIndexChanged
		Select Case _opModeCmb.SelectedIndex
			Case OpModeChoice.VSpd
				EE.OpMode = ECM_Objects.UserMemory.OperatingMode.VSpd
				_regModeCmb.Visible = True
				_unitsGrp.Visible = True
				TabControl1.Visible = True
				_regModeLbl.Visible = True

			Case OpModeChoice.Serial
				EE.OpMode = ECM_Objects.UserMemory.OperatingMode.Serial
				_regModeCmb.Visible = False
				_unitsGrp.Visible = False
				TabControl1.Visible = False
				_regModeLbl.Visible = False

			Case OpModeChoice.Autoswitch_PWM_EVRALIX
				EE.OpMode = ECM_Objects.UserMemory.OperatingMode.Autoswitch_PWM_EVRALIX
				_regModeCmb.Visible = True
				_unitsGrp.Visible = True
				TabControl1.Visible = True
				_regModeLbl.Visible = True

			' Covers index 0 (NoRun) and -1 (no selection); both write NoRun and hide the
			' mode-dependent controls.
			Case Else
				EE.OpMode = ECM_Objects.UserMemory.OperatingMode.NoRun
				_regModeCmb.Visible = False
				_unitsGrp.Visible = False
				TabControl1.Visible = False
				_regModeLbl.Visible = False

		End Select
		ReadFromEE()

		UpdateUserInterface()
	End Sub

	''' <summary>
	''' Any index outside the two choices, including -1, writes "115v".
	''' </summary>
	Private Sub OnVoltageChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _voltageCmb.SelectedIndexChanged

		Select Case CType(_voltageCmb.SelectedIndex, VoltageChoice)
			Case VoltageChoice.volt115 : EE.ProgramExpectedVoltage(True, "") = "115v"
			Case VoltageChoice.volt277 : EE.ProgramExpectedVoltage(True, "") = "277v"
			Case Else : EE.ProgramExpectedVoltage(True, "") = "115v"
		End Select

	End Sub
	Private Sub OnHorsepowerChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _horsePowerCmb.SelectedIndexChanged
		'Keep the Out Blink value across the Horsepower change
		Dim OutBlinkTemp As Short = CType(CType(EE, ECM_Objects.UserMemoryDECStarEVRALIX).MultAuxOutBlink(False), Short)
		' If the multiplier control already holds a memory object, its out-blink value is kept
		' instead of the one read from EE.
		If Not _MultCtl.EE Is Nothing Then
			OutBlinkTemp = CType(CType(_MultCtl.EE, ECM_Objects.UserMemory5P0).MultAuxOutBlink(False), Short)
		End If

		Select Case CType(_horsePowerCmb.SelectedIndex, HorsepowerChoice)
			Case HorsepowerChoice.ThreeQuarters : EE.Horsepower = ECM_Objects.UserMemory.HP.hpQuarter
		End Select

		'Restore the Out Blink value
		Try
			CType(EE, ECM_Objects.UserMemoryDECStarEVRALIX).MultAuxOutBlink(False) = OutBlinkTemp

		Catch ex As Exception
			MsgBox(ex.Message, , "Error setting Out Blink")
		End Try

		' The child controls are given EE again so they reflect the new horsepower.
		_PWMSignalCtl.EE = CType(EE, ECM_Objects.UserMemoryDECStarEVRALIX)
		_MultCtl.EE = CType(EE, ECM_Objects.UserMemoryDECStarEVRALIX)

	End Sub

	Private Sub OnRegModeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _regModeCmb.SelectedIndexChanged

		Select Case CType(_regModeCmb.SelectedIndex, RegModeChoice)
			' Torque clears both the CFM and constant-speed flags. Airflow sets only the CFM flag
			' and leaves constant speed as it was.
			Case RegModeChoice.Torque
				EE.Constant_CFM_Mode = False
				EE.Constant_Speed_Mode = False

			Case RegModeChoice.Airflow
				EE.Constant_CFM_Mode = True

		End Select

		UpdateUserInterface()

	End Sub
	''' <summary>
	''' Each change of the multiplier values refreshes the PWM signal display.
	''' </summary>
	Public Sub MultCtl_ValuesUpdate() Handles _MultCtl.ControlValuesUpdate

		_PWMSignalCtl.UpdateUserInterface()
	End Sub

	Private Sub OnDemandUnitsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _unitsPctOpt.CheckedChanged, _unitsEnglishOpt.CheckedChanged, _unitsMetricOpt.CheckedChanged

		If Not Me.EEIsSet Then Exit Sub
		Dim r As RadioButton = CType(sender, RadioButton)
		' CheckedChanged fires for the button being unchecked as well, so only the newly checked
		' one writes a unit type. It is matched by control name.
		If r.Checked Then
			Select Case r.Name
				Case _unitsPctOpt.Name
					EE.DemandUnits() = ECM_Objects.UserMemory.UnitsType.ptScale

				Case _unitsEnglishOpt.Name
					EE.DemandUnits() = ECM_Objects.UserMemory.UnitsType.englishUnits

				Case _unitsMetricOpt.Name
					EE.DemandUnits() = ECM_Objects.UserMemory.UnitsType.metricUnits

			End Select
		End If


		' The child controls get EE again even when the event came from the button being
		' unchecked.
		_MultCtl.EE = CType(EE, ECM_Objects.UserMemoryDECStarEVRALIX)
		_PWMSignalCtl.EE = CType(EE, ECM_Objects.UserMemoryDECStarEVRALIX)
	End Sub

	Protected Overrides Sub ReadFromEE()
		If _ReadingFromEE Then Exit Sub

		' The state is captured before the Try and restored in the Finally block. Any failure is
		' wrapped in CustomerConfigException.
		Dim GUIDAutoUpdateCurState As Boolean = EE.GUIDAutoUpdateAllowed
		Try
			EE.GUIDAutoUpdateAllowed = False
			_ReadingFromEE = True

			' Order matters: setting the op-mode combo can run OnOpModeChanged, which refreshes
			' the screen from the demand units and regulation mode already on it.
			ReadDemandUnits()
			ReadOperatingMode()
			ReadHorsepower()
			ReadVoltage()

			ReadRegMode()

			'pass the EE Structure to the Multiplier and PWM Signal controls
			_MultCtl.EE = CType(EE, ECM_Objects.UserMemoryDECStarEVRALIX)
			_PWMSignalCtl.EE = CType(EE, ECM_Objects.UserMemoryDECStarEVRALIX)

		Catch ex As Exception
			Throw New ECM_Toolbox_Exception_Lib.CustomerConfigException("Error Reading from EE while in Customer Configuration Screen.", ex)
		Finally
			_ReadingFromEE = False
			EE.GUIDAutoUpdateAllowed = GUIDAutoUpdateCurState
		End Try
	End Sub
	''' <summary>
	''' A unit type outside the three cases leaves all radio buttons unchanged.
	''' </summary>
	Private Sub ReadDemandUnits()
		Select Case EE.DemandUnits
			Case ECM_Objects.UserMemory.UnitsType.ptScale : _unitsPctOpt.Checked = True
			Case ECM_Objects.UserMemory.UnitsType.englishUnits : _unitsEnglishOpt.Checked = True
			Case ECM_Objects.UserMemory.UnitsType.metricUnits : _unitsMetricOpt.Checked = True
		End Select
	End Sub
	Private Sub ReadOperatingMode()
		Select Case EE.OpMode
			Case ECM_Objects.UserMemory.OperatingMode.Serial
				_opModeCmb.SelectedIndex = OpModeChoice.Serial

			Case ECM_Objects.UserMemory.OperatingMode.VSpd
				_opModeCmb.SelectedIndex = OpModeChoice.VSpd
			Case ECM_Objects.UserMemory.OperatingMode.Autoswitch_PWM_EVRALIX
				_opModeCmb.SelectedIndex = OpModeChoice.Autoswitch_PWM_EVRALIX

			Case Else '.NoRun, .NULL
				_opModeCmb.SelectedIndex = OpModeChoice.NoRun
		End Select

	End Sub

	Private Sub ReadVoltage()

		' Any string other than "115v" or "277v" selects 115v. If this changes the index,
		' OnVoltageChanged writes "115v" back to EE.
		Select Case EE.ProgramExpectedVoltage(True, "")
			Case "115v" : _voltageCmb.SelectedIndex = VoltageChoice.volt115
			Case "277v" : _voltageCmb.SelectedIndex = VoltageChoice.volt277
			Case Else : _voltageCmb.SelectedIndex = VoltageChoice.volt115
		End Select

	End Sub
	''' <summary>
	''' Any horsepower other than hpQuarter leaves the combo selection as it was.
	''' </summary>
	Private Sub ReadHorsepower()
		Select Case EE.Horsepower
			Case ECM_Objects.UserMemory.HP.hpQuarter : _horsePowerCmb.SelectedIndex = HorsepowerChoice.ThreeQuarters
		End Select
	End Sub
	''' <summary>
	''' A regulation mode other than Torque or CFM leaves the combo selection as it was.
	''' </summary>
	Private Sub ReadRegMode()
		Select Case EE.RegMode
			Case ECM_Objects.UserMemory.RegulationMode.Torque : _regModeCmb.SelectedIndex = RegModeChoice.Torque
			Case ECM_Objects.UserMemory.RegulationMode.CFM : _regModeCmb.SelectedIndex = RegModeChoice.Airflow
		End Select
	End Sub

#End Region

#Region "Properties - Private, Public, Protected"
	''' <summary>
	''' Write-only; the value is shown only in the motor type label.
	''' </summary>
	Public Overrides WriteOnly Property MotorTypeLabel() As String
		Set(ByVal value As String)
			lblMotorType.Text = value
		End Set
	End Property

	Public Overrides WriteOnly Property MotorTypeImage() As System.Drawing.Image
		Set(ByVal value As System.Drawing.Image)
			PictureBox1.Image = value
		End Set
	End Property
#End Region

End Class
