''' <summary>
''' Binds a UserMemoryDECStar memory image to a configuration screen of combo boxes, radio buttons
''' and tabbed child editors, in both directions. Assigning EE runs ReadFromEE, which copies each
''' setting into its control and then hands the same object to the five child editors. It then runs
''' UpdateUserInterface, which shows, hides and enables controls and tabs for the operating mode and
''' refreshes the children. Each selection handler writes its value straight back into EE, and
''' handlers whose choice changes what else is shown re-run ReadFromEE and UpdateUserInterface.
''' Setting a selection in code raises the same handlers, so ReadFromEE guards itself with
''' _readingFromEE. Both refresh paths switch off EE.GUIDAutoUpdateAllowed while they run and
''' restore the saved value when they complete normally.
''' </summary>
Public Class Customer_Configuration_DEC_Star
    Inherits CustomerConfigurationBase

#Region "Declarations"
    ''' <summary>
    ''' True only while ReadFromEE is copying values into the controls. It makes nested ReadFromEE
    ''' calls return at once and stops OnCoolSlewRateChanged from writing the loaded value back.
    ''' </summary>
    Private _readingFromEE As Boolean = False
    Private _enableUIUpdates As Boolean = True

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Takes the license from the App property rather than an argument. The licensed horsepower
    ''' item is added before EE is assigned, because assigning EE reads the horsepower and needs
    ''' that item to exist.
    ''' </summary>
    Private Sub New()
        InitializeComponent()

        PatchExtraHPs(App.License)

        Me.EE = New ECM_Objects.UserMemoryDECStar("")
    End Sub
    ''' <summary>
    ''' Order matters here. The license-dependent horsepower item is added and App is given to the
    ''' child editors before EE is assigned, because the EE setter immediately reads every setting
    ''' into the controls and passes the object to the children.
    ''' </summary>
    Public Sub New(ByVal EE As ECM_Objects.UserMemoryDECStar, ByVal app As ECM_Toolbox_Application.ECMApplication)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        PatchExtraHPs(app.License)

        Me.App = app
        _multDECStarCtl.App = app
        _pwmDECStarCtl.App = app
        ' Add any initialization after the InitializeComponent() call.
        Me.EE = EE
    End Sub

#End Region

#Region "Properties"
    ' Create local pointers to the correct "type" of the EE object.  This has to
    ' be done this way to take advantage of the methods and properties that
    ' existing in the UserMemoryDECStar class.

    Protected m_EE As ECM_Objects.UserMemoryDECStar = Nothing

    ''' <summary>
    ''' The setter ignores Nothing and keeps the previous object. A non-null value is stored in the
    ''' typed field m_EE, so it must be a UserMemoryDECStar. It is then read into the controls, and
    ''' the layout is rebuilt for its operating mode.
    ''' </summary>
    Public Overrides Property EE() As ECM_Objects.UserMemory
        Get
            Return m_EE
        End Get
        Set(ByVal Value As ECM_Objects.UserMemory)

            If Not Value Is Nothing Then
                m_EE = Value
                ReadFromEE()
                Me.UpdateUserInterface(False, EE.OpMode)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Guards UpdateUserInterface, UpdateUnitsGroup and the units and cool slew rate handlers,
    ''' which can run before any object is stored.
    ''' </summary>
    Private ReadOnly Property EEIsSet() As Boolean
        Get
            Return (Not EE Is Nothing)
        End Get
    End Property

    ''' <summary>
    ''' List positions of _horsePowerCmb. SevenEighths, at position 2, exists only after
    ''' PatchExtraHPs has added the licensed item, so ReadHorsepower checks the item count before
    ''' selecting it.
    ''' </summary>
    Private Enum HorsepowerChoice
        OneHalf = 0
        ThreeQuarters = 1
        SevenEighths = 2
    End Enum

#End Region

#Region "Methods"
#Region "ECM File Methods"

    ''' <summary>
    ''' Passes the completion flag to the multipliers child editor only.
    ''' </summary>
    Public Sub ControlConfigComplete()
        _multDECStarCtl.ControlConfigComplete = True
    End Sub

#End Region

#Region "User Interface Methods"

    ''' <summary>
    ''' Disables any interaction with controls (for example, when running profiles).
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub DisableInteraction()
        ' Child editors disable themselves through their own DisableInteraction, and the remaining
        ' controls and groups are switched off directly. Within this class only
        ' UpdateAltKMultipliersEnabled sets one of these Enabled again, so a later
        ' UpdateUserInterface can turn the Alt K list back on.
        _adjFactorsDECStarCtl.DisableInteraction()
        _altKMulitpliersCmb.Enabled = False
        _altVSpdWCmb.Enabled = False
        _ctrlDECStarTbl.Enabled = False
        _defGLineCmb.Enabled = False
        _defOLineCmb.Enabled = False
        _demandControlGrp.Enabled = False
        _forcedEMCmb.Enabled = False
        _helpTxt.Enabled = False
        _horsePowerCmb.Enabled = False
        _hpWithAuxHeatCmb.Enabled = False
        _instantOffCmb.Enabled = False
        _multDECStarCtl.DisableInteraction()
        _pwmDECStarCtl.DisableInteraction()
        _opModeCmb.Enabled = False
        profileEditorDECStarCtl.DisableInteraction()
        _regModeCmb.Enabled = False
        _rotationCmb.Enabled = False
        _srCoolCmb.Enabled = False
        _tableDECStarCtl.DisableInteraction()
        _unitsGrp.Enabled = False
        _voltageCmb.Enabled = False
        _vSpdSlewRateCmb.Enabled = False
        Me.cboSignalFrequency.Enabled = False
        Me.cmbFieldSelectTaps.Enabled = False
        Me.FlowLayoutPanel1.Enabled = False

    End Sub

    ''' <summary>
    ''' Updates the entire UI based on the current object values.  If you need
    ''' to update just a specific control or set of controls, call that method.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub UpdateUserInterface(Optional ByVal guidAutoUpdateAllowed As Boolean = True, Optional ByVal objOpMode As ECM_Objects.UserMemory.OperatingMode = ECM_Objects.UserMemory.OperatingMode.OFF_MODE)
        ' Runs only when an object is set. The optional mode defaults to OFF_MODE, which takes the
        ' tab pages out, so callers pass EE.OpMode explicitly. GUIDAutoUpdateAllowed is saved and
        ' turned off for the whole refresh, then restored at the end.
        If EEIsSet Then

            _enableUIUpdates = False

            Dim defaultAction As Boolean
            If Not EE Is Nothing Then
                defaultAction = EE.GUIDAutoUpdateAllowed
                EE.GUIDAutoUpdateAllowed = False

                ' The numeric value of the stored PWM frequency range is used directly as the list
                ' position. If that changes the selection, cboSignalFrequency_SelectedValueChanged
                ' runs and writes the range for position 0 or 1 back into the object.
                Me.cboSignalFrequency.SelectedIndex = CInt(CType(EE, ECM_Objects.UserMemoryDECStar).PWMFrequencyRange)

            Else
                Me.cboSignalFrequency.SelectedIndex = 0

            End If

            ' The layout is settled first: visibility (including which tabs exist), then unit
            ' labels, then enabled states. After that, each child editor refreshes for the same
            ' mode.
            UpdateVisibility(objOpMode)
            UpdateUnitsGroup()
            UpdateEnabled(objOpMode)

            _tableDECStarCtl.UpdateUserInterface(objOpMode)
            _multDECStarCtl.UpdateUserInterface(objOpMode)
            _adjFactorsDECStarCtl.UpdateUserInterface()
            _pwmDECStarCtl.UpdateUserInterface()
            Me.profileEditorDECStarCtl.UpdateUserInterface()

            _enableUIUpdates = True

            If Not EE Is Nothing Then
                EE.GUIDAutoUpdateAllowed = defaultAction
            End If
        End If
    End Sub

#Region "Enabled Methods"
    Private Sub UpdateEnabled(Optional ByVal objOpMode As ECM_Objects.UserMemory.OperatingMode = ECM_Objects.UserMemory.OperatingMode.OFF_MODE)
        UpdateAltKMultipliersEnabled(objOpMode)
    End Sub

    ''' <summary>
    ''' Despite its name, the local 'visible' drives Enabled here. The 'N/A' item is removed first
    ''' so repeated refreshes never add it twice, and the stored flag selects position 0 or 1.
    ''' AUTO_SWITCH only disables the list. VSPD_EN_3P0 appends 'N/A', selects it at position 2 and
    ''' disables the list. Selecting position 2 raises OnAltKMultipliersChanged, which stores False
    ''' because only position 1 means True.
    ''' </summary>
    Private Sub UpdateAltKMultipliersEnabled(Optional ByVal objOpMode As ECM_Objects.UserMemory.OperatingMode = ECM_Objects.UserMemory.OperatingMode.OFF_MODE)
        Dim visible As Boolean = True
        _altKMulitpliersCmb.Items.Remove("N/A")

        If CType(EE, ECM_Objects.UserMemoryDECStar).AltKMultipliers Then
            _altKMulitpliersCmb.SelectedIndex = 1
        Else
            _altKMulitpliersCmb.SelectedIndex = 0
        End If

        Select Case objOpMode
            Case ECM_Objects.UserMemory.OperatingMode.AUTO_SWITCH
                visible = False
            Case ECM_Objects.UserMemory.OperatingMode.VSPD_EN_3P0
                _altKMulitpliersCmb.Items.Add("N/A")
                _altKMulitpliersCmb.SelectedIndex = 2
                visible = False
        End Select

        _altKMulitpliersCmb.Enabled = visible

    End Sub
#End Region

#Region "Visible Methods"
    ''' <summary>
    ''' Each helper decides one group of controls from the mode alone; none of them reads the
    ''' object.
    ''' </summary>
    Private Sub UpdateVisibility(Optional ByVal objOpMode As ECM_Objects.UserMemory.OperatingMode = ECM_Objects.UserMemory.OperatingMode.OFF_MODE)

        UpdateLineFreqVisible(objOpMode)

        UpdateOLineDefVisible(objOpMode)

        UpdateAltKMultipliersVisible(objOpMode)

        UpdateVSpdSlewRateVisible(objOpMode)

        UpdateInstantOffVisible(objOpMode)

        UpdateSignalFrequencyVisible(objOpMode)

        UpdateTabVisibilities(objOpMode)

        UpdateDemandControlVisible(objOpMode)

    End Sub

    ''' <summary>
    ''' The signal frequency label and list appear only in AUTO_SWITCH.
    ''' </summary>
    Private Sub UpdateSignalFrequencyVisible(Optional ByVal objOpMode As ECM_Objects.UserMemory.OperatingMode = ECM_Objects.UserMemory.OperatingMode.OFF_MODE)
        Dim visible As Boolean = False

        Select Case objOpMode
            Case ECM_Objects.UserMemory.OperatingMode.AUTO_SWITCH
                visible = True
            Case Else
                visible = False
        End Select

        Me.lblSignalFrequency.Visible = visible
        Me.cboSignalFrequency.Visible = visible

    End Sub

    Private Sub UpdateLineFreqVisible(Optional ByVal objOpMode As ECM_Objects.UserMemory.OperatingMode = ECM_Objects.UserMemory.OperatingMode.OFF_MODE)
    End Sub

    ''' <summary>
    ''' Hidden only in VSPD_NO_EN_3P0; every other mode shows the O line definition.
    ''' </summary>
    Private Sub UpdateOLineDefVisible(Optional ByVal objOpMode As ECM_Objects.UserMemory.OperatingMode = ECM_Objects.UserMemory.OperatingMode.OFF_MODE)
        Dim visible As Boolean = True
        Select Case objOpMode
            Case ECM_Objects.UserMemory.OperatingMode.VSPD_NO_EN_3P0
                visible = False
        End Select
        _defOLineLbl.Visible = visible
        _defOLineCmb.Visible = visible

    End Sub

    ''' <summary>
    ''' Hidden only in VSPD_NO_EN_3P0, the same mode in which OnOpModeChanged clears
    ''' AltKMultipliers.
    ''' </summary>
    Private Sub UpdateAltKMultipliersVisible(Optional ByVal objOpMode As ECM_Objects.UserMemory.OperatingMode = ECM_Objects.UserMemory.OperatingMode.OFF_MODE)
        Dim visible As Boolean = True
        Select Case objOpMode
            Case ECM_Objects.UserMemory.OperatingMode.VSPD_NO_EN_3P0
                visible = False
        End Select
        _altKMultipliersLbl.Visible = visible
        _altKMulitpliersCmb.Visible = visible

    End Sub

    ''' <summary>
    ''' The slew rate list is hidden only for TSTAT_CONTROLLED, and the cool slew rate list shows
    ''' only in VSPD_NO_EN_3P0. For example, TSTAT_CONTROLLED hides both lists, AUTO_SWITCH shows
    ''' only the slew rate list, and VSPD_NO_EN_3P0 shows both.
    ''' </summary>
    Private Sub UpdateVSpdSlewRateVisible(Optional ByVal objOpMode As ECM_Objects.UserMemory.OperatingMode = ECM_Objects.UserMemory.OperatingMode.OFF_MODE)
        Dim visible As Boolean = True
        Select Case objOpMode
            Case ECM_Objects.UserMemory.OperatingMode.TSTAT_CONTROLLED
                visible = False
        End Select

        _vSpdSlewRateLbl.Visible = visible
        _vSpdSlewRateCmb.Visible = visible

        If visible AndAlso objOpMode = ECM_Objects.UserMemory.OperatingMode.VSPD_NO_EN_3P0 Then
            _srCoolLbl.Visible = True
            _srCoolCmb.Visible = True
        Else
            _srCoolLbl.Visible = False
            _srCoolCmb.Visible = False

        End If

    End Sub

    ''' <summary>
    ''' The instant-off label and list are hidden only for TSTAT_CONTROLLED.
    ''' </summary>
    Private Sub UpdateInstantOffVisible(Optional ByVal objOpMode As ECM_Objects.UserMemory.OperatingMode = ECM_Objects.UserMemory.OperatingMode.OFF_MODE)
        Dim visible As Boolean = True
        Select Case objOpMode
            Case ECM_Objects.UserMemory.OperatingMode.TSTAT_CONTROLLED
                visible = False
        End Select

        _instantOffLbl.Visible = visible
        _instantOffCmb.Visible = visible

    End Sub

    ''' <summary>
    ''' The demand control group is hidden only in VSPD_NO_EN_3P0.
    ''' </summary>
    Private Sub UpdateDemandControlVisible(Optional ByVal objOpMode As ECM_Objects.UserMemory.OperatingMode = ECM_Objects.UserMemory.OperatingMode.OFF_MODE)
        Select Case objOpMode
            Case ECM_Objects.UserMemory.OperatingMode.VSPD_NO_EN_3P0
                _demandControlGrp.Visible = False
            Case Else
                _demandControlGrp.Visible = True
        End Select

    End Sub

    ''' <summary>
    ''' There are three layouts. OFF_MODE takes tab pages out. VSPD_NO_EN_3P0 keeps PWM then
    ''' multipliers. Any other mode keeps tables, multipliers, adjust factors and profiles at
    ''' positions 0 to 3. The Contains checks stop a page being inserted twice, and each insert
    ''' position relies on the earlier pages already being in place.
    ''' </summary>
    Private Sub UpdateTabVisibilities(Optional ByVal objOpMode As ECM_Objects.UserMemory.OperatingMode = ECM_Objects.UserMemory.OperatingMode.OFF_MODE)
        If objOpMode = ECM_Objects.UserMemory.OperatingMode.OFF_MODE Then
            For Each t As TabPage In _tabsCtl.TabPages
                _tabsCtl.TabPages.Remove(t)
            Next
        ElseIf objOpMode = ECM_Objects.UserMemory.OperatingMode.VSPD_NO_EN_3P0 Then
            ' Example, coming from the four-tab layout: PWM is inserted at 0, giving PWM, Tables,
            ' Mult, Adj, Profiles. Mult is already present, and Tables, Adj and Profiles are then
            ' removed, leaving PWM, Mult.
            If Not _tabsCtl.TabPages.Contains(_tabPWM) Then
                _tabsCtl.TabPages.Insert(0, _tabPWM)
            End If
            If Not _tabsCtl.TabPages.Contains(_tabMult) Then
                _tabsCtl.TabPages.Insert(1, _tabMult)
            End If

            If _tabsCtl.TabPages.Contains(_tabTables) Then
                _tabsCtl.TabPages.Remove(_tabTables)
            End If

            If _tabsCtl.TabPages.Contains(_tabAdjFactors) Then
                _tabsCtl.TabPages.Remove(_tabAdjFactors)
            End If

            If _tabsCtl.TabPages.Contains(_tabProfiles) Then
                _tabsCtl.TabPages.Remove(_tabProfiles)
            End If
        Else
            ' Example, coming from PWM, Mult: removing PWM leaves Mult. Tables goes in at 0, Mult
            ' is already present, then Adj goes in at 2 and Profiles at 3, giving Tables, Mult,
            ' Adj, Profiles.
            If _tabsCtl.TabPages.Contains(_tabPWM) Then
                _tabsCtl.TabPages.Remove(_tabPWM)
            End If
            If Not _tabsCtl.TabPages.Contains(_tabTables) Then
                _tabsCtl.TabPages.Insert(0, _tabTables)
            End If
            If Not _tabsCtl.TabPages.Contains(_tabMult) Then
                _tabsCtl.TabPages.Insert(1, _tabMult)
            End If
            If Not _tabsCtl.TabPages.Contains(_tabAdjFactors) Then
                _tabsCtl.TabPages.Insert(2, _tabAdjFactors)
            End If
            If Not _tabsCtl.TabPages.Contains(_tabProfiles) Then
                _tabsCtl.TabPages.Insert(3, _tabProfiles)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Relabels the English and metric unit options and their tooltips for the regulation mode. A
    ''' regulation mode other than these two leaves the previous texts in place. The tooltip strings
    ''' also become help text through OnControlEnter.
    ''' </summary>
    Private Sub UpdateUnitsGroup()
        If EEIsSet Then
            If EE.RegMode = ECM_Objects.UserMemory.RegulationMode.CONSTANT_CFM_MODE Then
                _unitsEnglishOpt.Text = "Cubic Feet / Minute (ft^3/m)"
                _unitsMetricOpt.Text = "Cubic Meters / Hour (m^3/h)"

                _toolTips.SetToolTip(_unitsPctOpt, "Edit Airflow Demand values in Percent of the motor's Max Demand based on configured Horsepower")
                _toolTips.SetToolTip(_unitsEnglishOpt, "Edit Airflow Demand values in English units of Cubic Feet / Minute (ft^3/m)")
                _toolTips.SetToolTip(_unitsMetricOpt, "Edit Airflow Demand values in Metric units of Cubic Meters / Hour (m^3/h)")

            ElseIf EE.RegMode = ECM_Objects.UserMemory.RegulationMode.TORQUE_MODE Then
                _unitsEnglishOpt.Text = "Ounce-Feet (oz-ft)"
                _unitsMetricOpt.Text = "Newton Meters (Nm)"

                _toolTips.SetToolTip(_unitsPctOpt, "Edit Torque Demand values in Percent of the motor's Max Demand based on configured Horsepower")
                _toolTips.SetToolTip(_unitsEnglishOpt, "Edit Torque Demand values in English units of Ounce-Feet (oz-ft)")
                _toolTips.SetToolTip(_unitsMetricOpt, "Edit Torque Demand values in Metric units of Newton Meters (Nm)")


            End If
        End If
    End Sub

#End Region
#End Region

#Region "UI Event Methods"

    ''' <summary>
    ''' Maps the list position, per OpModeChoice, to an operating mode; any other position,
    ''' including -1, stores OFF_MODE. Choice and mode names differ: VSpd_5P0 stores VSPD_EN_3P0 and
    ''' VSpd_3P0 stores VSPD_NO_EN_3P0. Afterwards the object is re-read and the screen refreshed,
    ''' since the mode decides visibility, tabs and some values.
    ''' </summary>
    Private Sub OnOpModeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _opModeCmb.SelectedIndexChanged
        Select Case _opModeCmb.SelectedIndex
            ' Thermostat-controlled
            Case OpModeChoice.Tstat
                EE.OpMode = ECM_Objects.UserMemory.OperatingMode.TSTAT_CONTROLLED
                'Cool Mode Slew Rate
                Dim coolSlewRate As Integer = CInt(CType(EE, ECM_Objects.UserMemoryDECStar).SlewRate(ECM_Objects.Profile.Profile_Slew_Rate_Mode.COOL_MODE))
                ' A stored cool slew rate outside 0 to 3 shows as position 0. Because
                ' _readingFromEE is False here, a changed selection raises OnCoolSlewRateChanged,
                ' which writes the shown position back, so an out-of-range value such as 7 can be
                ' replaced by 0.
                If coolSlewRate >= 0 AndAlso coolSlewRate < 4 Then
                    _srCoolCmb.SelectedIndex = coolSlewRate
                Else
                    _srCoolCmb.SelectedIndex = 0
                End If

            Case OpModeChoice.VSpd_5P0
                EE.OpMode = ECM_Objects.UserMemory.OperatingMode.VSPD_EN_3P0
            Case OpModeChoice.VSpd_3P0
                EE.OpMode = ECM_Objects.UserMemory.OperatingMode.VSPD_NO_EN_3P0
                ' Clears the Alt K multipliers flag, whose list UpdateAltKMultipliersVisible hides
                ' in this mode.
                CType(EE, ECM_Objects.UserMemoryDECStar).AltKMultipliers = False
            Case OpModeChoice.NoRun
                EE.OpMode = ECM_Objects.UserMemory.OperatingMode.NO_RUN_MODE
            Case OpModeChoice.AutoSwitch
                EE.OpMode = ECM_Objects.UserMemory.OperatingMode.AUTO_SWITCH
            Case Else
                EE.OpMode = ECM_Objects.UserMemory.OperatingMode.OFF_MODE
        End Select

        Me.ReadFromEE()
        Me.UpdateUserInterface(False, EE.OpMode)

    End Sub

    ''' <summary>
    ''' Any position other than volt277, including -1, stores "115v". ReadVoltage mirrors this by
    ''' showing 115 for any string other than "277v".
    ''' </summary>
    Private Sub OnVoltageChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _voltageCmb.SelectedIndexChanged
        Dim chosenVolt As Integer = _voltageCmb.SelectedIndex
        If chosenVolt = VoltageChoice.volt277 Then
            EE.ProgramExpectedVoltage(True, "") = "277v"
        Else
            EE.ProgramExpectedVoltage(True, "") = "115v"
        End If
    End Sub

    ''' <summary>
    ''' Positions map to HP values through HorsepowerChoice; -1 or an unknown position leaves
    ''' Horsepower unchanged. EE is then reassigned to four child editors (not the PWM one), so they
    ''' receive the object again after the change.
    ''' </summary>
    Private Sub OnHorsepowerChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _horsePowerCmb.SelectedIndexChanged
        Dim chosenHp As Integer = _horsePowerCmb.SelectedIndex
        If chosenHp = HorsepowerChoice.OneHalf Then
            EE.Horsepower = ECM_Objects.UserMemory.HP.HP_1_2
        ElseIf chosenHp = HorsepowerChoice.ThreeQuarters Then
            EE.Horsepower = ECM_Objects.UserMemory.HP.HP_3_4
        ElseIf chosenHp = HorsepowerChoice.SevenEighths Then
            EE.Horsepower = ECM_Objects.UserMemory.HP._3_4_HD_42__650937U
        End If
        _adjFactorsDECStarCtl.EE = EE
        _multDECStarCtl.EE = EE
        Me.profileEditorDECStarCtl.EE = EE
        _tableDECStarCtl.EE = EE
    End Sub

    ''' <summary>
    ''' Position 0 is CW and 1 is CCW; any other position changes nothing.
    ''' </summary>
    Private Sub OnRotationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _rotationCmb.SelectedIndexChanged
        Dim chosenRot As Integer = _rotationCmb.SelectedIndex
        If chosenRot = 0 Then
            CType(EE, ECM_Objects.UserMemoryDECStar).Rotation = ECM_Objects.UserMemory.Rotation_Direction.CW
        ElseIf chosenRot = 1 Then
            CType(EE, ECM_Objects.UserMemoryDECStar).Rotation = ECM_Objects.UserMemory.Rotation_Direction.CCW
        End If
    End Sub

    ''' <summary>
    ''' Torque clears both the constant CFM and constant speed flags, while Airflow sets only
    ''' constant CFM. The refresh relabels the unit options through UpdateUnitsGroup, and the
    ''' multipliers editor then recomputes its aux out blink.
    ''' </summary>
    Private Sub OnRegModeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _regModeCmb.SelectedIndexChanged
        Select Case _regModeCmb.SelectedIndex
            Case RegModeChoice.Torque
                EE.Constant_CFM_Mode() = False
                EE.Constant_Speed_Mode() = False

            Case RegModeChoice.Airflow
                EE.Constant_CFM_Mode() = True
        End Select

        Me.UpdateUserInterface(False, EE.OpMode)
        _multDECStarCtl.ComputeAuxOutBlink()
    End Sub

    ''' <summary>
    ''' Only the two known positions write LineG, but the full refresh runs either way.
    ''' </summary>
    Private Sub OnGLineDefChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _defGLineCmb.SelectedIndexChanged
        Dim chosenGLine As Integer = _defGLineCmb.SelectedIndex
        If chosenGLine = GLineChoice.Master Then
            CType(EE, ECM_Objects.UserMemoryDECStar).LineG = ECM_Objects.UserMemory.Line_Master_Mode.MASTER_MODE
        ElseIf chosenGLine = GLineChoice.NonMaster Then
            CType(EE, ECM_Objects.UserMemoryDECStar).LineG = ECM_Objects.UserMemory.Line_Master_Mode.NON_MASTER_MODE
        End If

        Me.UpdateUserInterface(False, EE.OpMode)
    End Sub

    ''' <summary>
    ''' Position 0 is Cool and 1 is HeatPump, per OLineChoice. No refresh follows this change.
    ''' </summary>
    Private Sub OnOLineDefChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _defOLineCmb.SelectedIndexChanged
        Dim chosenOLine As Integer = _defOLineCmb.SelectedIndex
        If chosenOLine = OLineChoice.HeatPump Then
            CType(EE, ECM_Objects.UserMemoryDECStar).LineO = ECM_Objects.UserMemory.Function_Mode.HEAT_PUMP
        ElseIf chosenOLine = OLineChoice.Cool Then
            CType(EE, ECM_Objects.UserMemoryDECStar).LineO = ECM_Objects.UserMemory.Function_Mode.COOL
        End If
    End Sub

    Private Sub OnForcedEMChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _forcedEMCmb.SelectedIndexChanged
        ' Position 1 means on; position 0 and -1 store False.
        CType(EE, ECM_Objects.UserMemoryDECStar).ForcedEMMode = (_forcedEMCmb.SelectedIndex = 1)
    End Sub

    ''' <summary>
    ''' Only position 1 stores True, so both 0 and the 'N/A' item at 2 store False. Only the table
    ''' and multipliers editors refresh, not the whole screen.
    ''' </summary>
    Private Sub OnAltKMultipliersChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _altKMulitpliersCmb.SelectedIndexChanged
        CType(EE, ECM_Objects.UserMemoryDECStar).AltKMultipliers = (_altKMulitpliersCmb.SelectedIndex = 1)
        _tableDECStarCtl.UpdateUserInterface(EE.OpMode)
        _multDECStarCtl.UpdateUserInterface(EE.OpMode)
    End Sub

    ''' <summary>
    ''' Position 1 turns the slew rate on and any other position turns it off. A full re-read and
    ''' refresh follow.
    ''' </summary>
    Private Sub OnVSpdSlewRateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _vSpdSlewRateCmb.SelectedIndexChanged
        If _vSpdSlewRateCmb.SelectedIndex = 1 Then
            ' Same as Cool Mode
            CType(EE, ECM_Objects.UserMemoryDECStar).VSpdSlewRateOn = True
        Else
            ' Default to valid Slew Rate
            CType(EE, ECM_Objects.UserMemoryDECStar).VSpdSlewRateOn = False
        End If

        Me.ReadFromEE()
        Me.UpdateUserInterface(False, EE.OpMode)
    End Sub

    ''' <summary>
    ''' Unknown positions leave VSpdAlternateW unchanged, but the re-read and refresh still run.
    ''' </summary>
    Private Sub OnAltVSpdWLineChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _altVSpdWCmb.SelectedIndexChanged
        Select Case _altVSpdWCmb.SelectedIndex
            Case AltVSpdWLineChoice.Normal
                CType(EE, ECM_Objects.UserMemoryDECStar).VSpdAlternateW = ECM_Objects.UserMemory.Alternate_W_Mode.NORMAL
            Case AltVSpdWLineChoice.HP_CoolDelay
                CType(EE, ECM_Objects.UserMemoryDECStar).VSpdAlternateW = ECM_Objects.UserMemory.Alternate_W_Mode.HP_COOL_DELAY
            Case AltVSpdWLineChoice.Back
                CType(EE, ECM_Objects.UserMemoryDECStar).VSpdAlternateW = ECM_Objects.UserMemory.Alternate_W_Mode.BACKUP
        End Select

        Me.ReadFromEE()
        Me.UpdateUserInterface(False, EE.OpMode)
    End Sub

    Private Sub OnHPWithAuxHeatChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _hpWithAuxHeatCmb.SelectedIndexChanged
        If _hpWithAuxHeatCmb.SelectedIndex = 1 Then
            ' Use Backup Table Only - on
            CType(EE, ECM_Objects.UserMemoryDECStar).HeatPumpAuxiliaryHeat = True
        Else
            ' Use > of Back OR HP Tables - off
            CType(EE, ECM_Objects.UserMemoryDECStar).HeatPumpAuxiliaryHeat = False
        End If
    End Sub

    ''' <summary>
    ''' Position -1 or any unknown position leaves VSpdInstantOff unchanged.
    ''' </summary>
    Private Sub OnInstantOffChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _instantOffCmb.SelectedIndexChanged
        Select Case _instantOffCmb.SelectedIndex
            Case InstantOffChoice.Normal
                CType(EE, ECM_Objects.UserMemoryDECStar).VSpdInstantOff = False
            Case InstantOffChoice.Instant
                CType(EE, ECM_Objects.UserMemoryDECStar).VSpdInstantOff = True
        End Select
    End Sub

    ''' <summary>
    ''' Position 0 stores ICM_2; every other position, including -1, stores ICM_1.
    ''' </summary>
    Private Sub OnFieldSelectTapsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFieldSelectTaps.SelectedIndexChanged
        Select Case cmbFieldSelectTaps.SelectedIndex
            Case 0 ' ICM2 Flag #10 with ICM2, Field Select Taps operates the F_SEL port
                CType(EE, ECM_Objects.UserMemoryDECStar).FieldSelectTaps() = ECM_Objects.UserMemory.Field_Select_Tap.ICM_2
            Case Else ' ICM2 Flag #10 with ICM1, Field SelectTaps operates the G Out port
                CType(EE, ECM_Objects.UserMemoryDECStar).FieldSelectTaps() = ECM_Objects.UserMemory.Field_Select_Tap.ICM_1
        End Select

        Me.ReadFromEE()
        Me.UpdateUserInterface(False, EE.OpMode)

    End Sub

    ''' <summary>
    ''' Copies every stored setting into the controls, then gives the same object to all five child
    ''' editors. Setting each SelectedIndex raises the matching change handler. The _readingFromEE
    ''' flag makes any nested ReadFromEE return at once and keeps OnCoolSlewRateChanged from writing
    ''' back, and GUIDAutoUpdateAllowed stays off until the end.
    ''' </summary>
    Protected Overrides Sub ReadFromEE()
        If Not _readingFromEE Then
            Dim defaultAction As Boolean = EE.GUIDAutoUpdateAllowed
            Try
                EE.GUIDAutoUpdateAllowed = False
                _readingFromEE = True

                ReadDemandUnits()
                ReadOperatingMode()
                ReadVoltage()
                ' ReadHorsepower can throw FeatureNotSupportedException when the file's horsepower
                ' needs the licensed item. The settings after it are then not read and the
                ' children do not receive the object.
                ReadHorsepower()
                ReadRotation()
                ReadRegMode()
                ReadGLineDefinition()
                ReadOLineDefinition()
                ReadForcedEM()
                ReadAltKMultipliers()
                ReadVSpdSlewRate()
                ReadAltVSpdWLine()
                ReadHPWithAuxHeat()
                ReadInstantOff()
                ReadFieldSelectTaps()

                ' The children receive the object only after every local control has been set.
                _tableDECStarCtl.EE = EE
                _multDECStarCtl.EE = EE
                _adjFactorsDECStarCtl.EE = EE
                Me.profileEditorDECStarCtl.EE = EE
                _pwmDECStarCtl.EE = EE

                _readingFromEE = False
                EE.GUIDAutoUpdateAllowed = defaultAction
            Catch ex As ECM_Toolbox_Exception_Lib.FeatureNotSupportedException
                _readingFromEE = False
                EE.GUIDAutoUpdateAllowed = defaultAction
                Throw
            Catch ex As Exception
                _readingFromEE = False
                Throw New ECM_Toolbox_Exception_Lib.CustomerConfigException("Error Reading from EE while in Customer Configuration Screen.", ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Checking one radio button unchecks the others in its group. CheckedChanged on the newly
    ''' checked button runs OnDemandUnitsChanged, which writes the same units back and passes EE to
    ''' the children again. An unknown units value leaves the buttons as they were.
    ''' </summary>
    Private Sub ReadDemandUnits()
        Select Case EE.DemandUnits
            Case ECM_Objects.UserMemory.UnitsType.PERCENT
                _unitsPctOpt.Checked = True
            Case ECM_Objects.UserMemory.UnitsType.ENGLISH
                _unitsEnglishOpt.Checked = True
            Case ECM_Objects.UserMemory.UnitsType.METRIC
                _unitsMetricOpt.Checked = True
        End Select
    End Sub

    ''' <summary>
    ''' OFF_MODE and any unlisted mode both show as NoRun. If that changes the selection,
    ''' OnOpModeChanged runs and stores NO_RUN_MODE, so an object in OFF_MODE is rewritten as
    ''' NO_RUN_MODE.
    ''' </summary>
    Private Sub ReadOperatingMode()
        Select Case EE.OpMode
            Case ECM_Objects.UserMemory.OperatingMode.TSTAT_CONTROLLED
                _opModeCmb.SelectedIndex = OpModeChoice.Tstat
            Case ECM_Objects.UserMemory.OperatingMode.VSPD_NO_EN_3P0
                _opModeCmb.SelectedIndex = OpModeChoice.VSpd_3P0
            Case ECM_Objects.UserMemory.OperatingMode.VSPD_EN_3P0
                _opModeCmb.SelectedIndex = OpModeChoice.VSpd_5P0
            Case ECM_Objects.UserMemory.OperatingMode.AUTO_SWITCH
                _opModeCmb.SelectedIndex = OpModeChoice.AutoSwitch
            Case ECM_Objects.UserMemory.OperatingMode.OFF_MODE
                _opModeCmb.SelectedIndex = OpModeChoice.NoRun
            Case Else
                _opModeCmb.SelectedIndex = OpModeChoice.NoRun
        End Select
    End Sub

    Private Sub ReadVoltage()
        Dim voltage As String = EE.ProgramExpectedVoltage(True, "")
        If voltage = "277v" Then
            _voltageCmb.SelectedIndex = VoltageChoice.volt277
        Else
            _voltageCmb.SelectedIndex = VoltageChoice.volt115
        End If
    End Sub

    ''' <summary>
    ''' The licensed HD42 item sits at position 2 and exists only when PatchExtraHPs added it. With
    ''' only two items the value cannot be shown, so a message box appears and
    ''' FeatureNotSupportedException propagates through ReadFromEE. Any other horsepower shows
    ''' ThreeQuarters, and if that changes the selection, OnHorsepowerChanged stores HP_3_4.
    ''' </summary>
    Private Sub ReadHorsepower()
        Select Case EE.Horsepower
            Case ECM_Objects.UserMemory.HP.HP_1_2
                _horsePowerCmb.SelectedIndex = HorsepowerChoice.OneHalf
            Case ECM_Objects.UserMemory.HP.HP_3_4
                _horsePowerCmb.SelectedIndex = HorsepowerChoice.ThreeQuarters
            Case ECM_Objects.UserMemory.HP._3_4_HD_42__650937U
                If _horsePowerCmb.Items.Count > 2 Then
                    _horsePowerCmb.SelectedIndex = HorsepowerChoice.SevenEighths
                Else
                    Dim message As String = "The horsepower value from the program file is not supported by the license configuration." _
                        & String.Format("{0}{1}The program file cannot be open.", Environment.NewLine, Environment.NewLine)
                    MsgBox(message, MsgBoxStyle.Exclamation, "Program File Open not Allowed")
                    Throw New ECM_Toolbox_Exception_Lib.FeatureNotSupportedException(message)
                End If
            Case Else
                _horsePowerCmb.SelectedIndex = HorsepowerChoice.ThreeQuarters
        End Select
    End Sub

    ''' <summary>
    ''' Values other than the two handled leave the current selection in place; the same holds for
    ''' the regulation mode and the G and O line readers below.
    ''' </summary>
    Private Sub ReadRotation()
        Select Case CType(EE, ECM_Objects.UserMemoryDECStar).Rotation
            Case ECM_Objects.UserMemory.Rotation_Direction.CCW
                _rotationCmb.SelectedIndex = 1
            Case ECM_Objects.UserMemory.Rotation_Direction.CW
                _rotationCmb.SelectedIndex = 0
        End Select
    End Sub

    Private Sub ReadRegMode()
        Select Case EE.RegMode
            Case ECM_Objects.UserMemory.RegulationMode.TORQUE_MODE
                _regModeCmb.SelectedIndex = RegModeChoice.Torque
            Case ECM_Objects.UserMemory.RegulationMode.CONSTANT_CFM_MODE
                _regModeCmb.SelectedIndex = RegModeChoice.Airflow
        End Select
    End Sub

    Private Sub ReadGLineDefinition()
        Select Case CType(EE, ECM_Objects.UserMemoryDECStar).LineG
            Case ECM_Objects.UserMemory.Line_Master_Mode.MASTER_MODE
                _defGLineCmb.SelectedIndex = GLineChoice.Master
            Case ECM_Objects.UserMemory.Line_Master_Mode.NON_MASTER_MODE
                _defGLineCmb.SelectedIndex = GLineChoice.NonMaster
        End Select
    End Sub

    Private Sub ReadOLineDefinition()
        Select Case CType(EE, ECM_Objects.UserMemoryDECStar).LineO
            Case ECM_Objects.UserMemory.Function_Mode.HEAT_PUMP
                _defOLineCmb.SelectedIndex = OLineChoice.HeatPump
            Case ECM_Objects.UserMemory.Function_Mode.COOL
                _defOLineCmb.SelectedIndex = OLineChoice.Cool
        End Select
    End Sub

    Private Sub ReadForcedEM()
        If CType(EE, ECM_Objects.UserMemoryDECStar).ForcedEMMode Then
            _forcedEMCmb.SelectedIndex = 1
        Else
            _forcedEMCmb.SelectedIndex = 0
        End If
    End Sub

    Private Sub ReadAltKMultipliers()
        If CType(EE, ECM_Objects.UserMemoryDECStar).AltKMultipliers Then
            _altKMulitpliersCmb.SelectedIndex = 1
        Else
            _altKMulitpliersCmb.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' The cool slew rate list has four positions, and a stored value outside 0 to 3 shows as 0.
    ''' For example, 3 selects position 3 and 5 selects 0. Because _readingFromEE is True here,
    ''' OnCoolSlewRateChanged ignores this selection, so the stored 5 is kept.
    ''' </summary>
    Private Sub ReadVSpdSlewRate()
        If CType(EE, ECM_Objects.UserMemoryDECStar).VSpdSlewRateOn Then
            _vSpdSlewRateCmb.SelectedIndex = 1
        Else
            _vSpdSlewRateCmb.SelectedIndex = 0
        End If

        'Cool Mode Slew Rate
        Dim coolSlewRate As Integer = CInt(CType(EE, ECM_Objects.UserMemoryDECStar).SlewRate(ECM_Objects.Profile.Profile_Slew_Rate_Mode.COOL_MODE))
        If coolSlewRate >= 0 AndAlso coolSlewRate < 4 Then
            _srCoolCmb.SelectedIndex = coolSlewRate
        Else
            _srCoolCmb.SelectedIndex = 0
        End If
    End Sub

    Private Sub ReadAltVSpdWLine()
        Select Case CType(EE, ECM_Objects.UserMemoryDECStar).VSpdAlternateW
            Case ECM_Objects.UserMemory.Alternate_W_Mode.NORMAL
                _altVSpdWCmb.SelectedIndex = AltVSpdWLineChoice.Normal
            Case ECM_Objects.UserMemory.Alternate_W_Mode.HP_COOL_DELAY
                _altVSpdWCmb.SelectedIndex = AltVSpdWLineChoice.HP_CoolDelay
            Case ECM_Objects.UserMemory.Alternate_W_Mode.BACKUP
                _altVSpdWCmb.SelectedIndex = AltVSpdWLineChoice.Back
        End Select
    End Sub

    Private Sub ReadHPWithAuxHeat()
        If CType(EE, ECM_Objects.UserMemoryDECStar).HeatPumpAuxiliaryHeat Then
            _hpWithAuxHeatCmb.SelectedIndex = 1
        Else
            _hpWithAuxHeatCmb.SelectedIndex = 0
        End If
    End Sub

    Private Sub ReadInstantOff()
        If CType(EE, ECM_Objects.UserMemoryDECStar).VSpdInstantOff Then
            _instantOffCmb.SelectedIndex = InstantOffChoice.Instant
        Else
            _instantOffCmb.SelectedIndex = InstantOffChoice.Normal
        End If
    End Sub

    ''' <summary>
    ''' ICM_2 shows at position 0 and any other value at position 1, matching
    ''' OnFieldSelectTapsChanged.
    ''' </summary>
    Private Sub ReadFieldSelectTaps()
        If CType(EE, ECM_Objects.UserMemoryDECStar).FieldSelectTaps = ECM_Objects.UserMemory.Field_Select_Tap.ICM_2 Then
            cmbFieldSelectTaps.SelectedIndex = 0
        Else
            cmbFieldSelectTaps.SelectedIndex = 1
        End If
    End Sub

    ''' <summary>
    ''' Help text raised by four of the child editors appears in the shared help box; the PWM editor
    ''' is not wired here.
    ''' </summary>
    Private Sub OnHelpTextChanged(ByVal helpText As String) Handles _tableDECStarCtl.HelpTextChanged _
        , _multDECStarCtl.HelpTextChanged _
        , _adjFactorsDECStarCtl.HelpTextChanged _
        , profileEditorDECStarCtl.HelpTextChanged
        _helpTxt.Text = helpText
    End Sub

    ''' <summary>
    ''' Entering any of these controls copies its tooltip into the help box. For the unit options,
    ''' the tooltip text depends on the regulation mode set by UpdateUnitsGroup.
    ''' </summary>
    Private Sub OnControlEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles _regModeCmb.Enter _
        , _voltageCmb.Enter _
        , _opModeCmb.Enter _
        , _horsePowerCmb.Enter _
        , _rotationCmb.Enter _
        , _defGLineCmb.Enter _
        , _defOLineCmb.Enter _
        , _forcedEMCmb.Enter _
        , _altKMulitpliersCmb.Enter _
        , _vSpdSlewRateCmb.Enter _
        , _altVSpdWCmb.Enter _
        , _hpWithAuxHeatCmb.Enter _
        , _instantOffCmb.Enter _
        , _unitsPctOpt.Enter _
        , _unitsEnglishOpt.Enter _
        , _unitsMetricOpt.Enter _
        , cmbFieldSelectTaps.Enter _
        , cboSignalFrequency.Enter
        _helpTxt.Text = _toolTips.GetToolTip(CType(sender, Control))
    End Sub

    ''' <summary>
    ''' Write-only; the value goes straight into the label and is not kept anywhere else.
    ''' </summary>
    Public Overrides WriteOnly Property MotorTypeLabel() As String
        Set(ByVal value As String)
            lblMotorType.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Write-only; the image goes straight into the picture box.
    ''' </summary>
    Public Overrides WriteOnly Property MotorTypeImage() As Image
        Set(ByVal value As Image)
            PictureBox1.Image = value
        End Set
    End Property

    ''' <summary>
    ''' Moves focus to another combo box, choosing rotation if horsepower already has focus. Either
    ''' way, the control that had focus loses it, so its leave and validation handling runs.
    ''' </summary>
    Public Sub ForceValidation()
        If Me.ActiveControl Is _horsePowerCmb Then
            Me.ActiveControl = _rotationCmb
        Else
            Me.ActiveControl = _horsePowerCmb
        End If
    End Sub

    ''' <summary>
    ''' Fires for both the unchecked and the checked button, but only the checked one writes. The
    ''' button is matched by Name to choose the units. Then every child editor, including PWM,
    ''' receives EE again.
    ''' </summary>
    Private Sub OnDemandUnitsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _unitsPctOpt.CheckedChanged _
        , _unitsEnglishOpt.CheckedChanged _
        , _unitsMetricOpt.CheckedChanged
        If EEIsSet Then
            Dim src As RadioButton = sender
            If src.Checked Then
                Select Case src.Name
                    Case _unitsPctOpt.Name
                        EE.DemandUnits() = ECM_Objects.UserMemory.UnitsType.PERCENT
                    Case _unitsEnglishOpt.Name
                        EE.DemandUnits() = ECM_Objects.UserMemory.UnitsType.ENGLISH
                    Case _unitsMetricOpt.Name
                        EE.DemandUnits() = ECM_Objects.UserMemory.UnitsType.METRIC
                End Select

                ' Update Tables, Multipliers, and Adjust Factors
                _tableDECStarCtl.EE = EE
                _multDECStarCtl.EE = EE
                _adjFactorsDECStarCtl.EE = EE
                _pwmDECStarCtl.EE = EE
                Me.profileEditorDECStarCtl.EE = EE
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only the editor on the newly selected tab refreshes. The two editors that take a mode get
    ''' the current EE.OpMode.
    ''' </summary>
    Private Sub OnSelectedTabChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _tabsCtl.SelectedIndexChanged
        Select Case True
            Case Me._tabsCtl.SelectedTab Is _tabTables
                Me._tableDECStarCtl.UpdateUserInterface(Me.EE.OpMode)
            Case Me._tabsCtl.SelectedTab Is _tabPWM
                Me._pwmDECStarCtl.UpdateUserInterface()
            Case Me._tabsCtl.SelectedTab Is _tabMult
                Me._multDECStarCtl.UpdateUserInterface(Me.EE.OpMode)
            Case Me._tabsCtl.SelectedTab Is _tabAdjFactors
                Me._adjFactorsDECStarCtl.UpdateUserInterface()
            Case Me._tabsCtl.SelectedTab Is _tabProfiles
                Me.profileEditorDECStarCtl.UpdateUserInterface()
        End Select

    End Sub

    ''' <summary>
    ''' Skipped while ReadFromEE fills the list, so loading never writes the cool slew rate back. A
    ''' user choice stores the list position as the cool-mode slew rate, then re-reads and refreshes
    ''' the screen.
    ''' </summary>
    Private Sub OnCoolSlewRateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _srCoolCmb.SelectedIndexChanged
        If Me.EEIsSet AndAlso Not _readingFromEE Then
            CType(Me.EE, ECM_Objects.UserMemoryDECStar).SlewRate(ECM_Objects.Profile.Profile_Slew_Rate_Mode.COOL_MODE) = Me._srCoolCmb.SelectedIndex
            Me.ReadFromEE()
            Me.UpdateUserInterface(False, EE.OpMode)
        End If
    End Sub

    ''' <summary>
    ''' Position 0 stores HZ_UP_TO_100 and 1 stores HZ_UP_TO_110; -1 writes nothing.
    ''' </summary>
    Private Sub cboSignalFrequency_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSignalFrequency.SelectedValueChanged
        Dim chosenValue As Integer = Me.cboSignalFrequency.SelectedIndex

        Select Case chosenValue
            Case 0
                CType(EE, ECM_Objects.UserMemoryDECStar).PWMFrequencyRange = ECM_Objects.UserMemory.PWM_Frequency_Range.HZ_UP_TO_100
            Case 1
                CType(EE, ECM_Objects.UserMemoryDECStar).PWMFrequencyRange = ECM_Objects.UserMemory.PWM_Frequency_Range.HZ_UP_TO_110
        End Select
    End Sub

    ''' <summary>
    ''' Internal-use licenses, and licenses allowing the HD42 option, get a third horsepower item at
    ''' position 2, matching HorsepowerChoice.SevenEighths. The Contains check keeps it from being
    ''' added twice.
    ''' </summary>
    Private Sub PatchExtraHPs(currentLicense As Motors.LicenseManager.License)
        If currentLicense.InternalUse _
                OrElse currentLicense.AllowThreeQuarterHD42HP_DecStar Then
            If Not Me._horsePowerCmb.Items.Contains("3/4 HD42") Then
                Me._horsePowerCmb.Items.Add("3/4 HD42")
            End If
        End If

    End Sub
#End Region
#End Region

#Region "Enums"
    ''' <summary>
    ''' The values below are list positions in the matching combo boxes, so any reordering of the
    ''' designer items must be matched here.
    ''' </summary>
    Private Enum AltVSpdWLineChoice
        Normal = 0
        HP_CoolDelay = 1
        Back = 2
    End Enum
    Private Enum GLineChoice
        Master = 0
        NonMaster = 1
    End Enum
    Private Enum InstantOffChoice
        Normal = 0
        Instant = 1
    End Enum
    Private Enum LineFreqChoice
        High = 0
        Low = 1
    End Enum
    Private Enum OLineChoice
        Cool = 0
        HeatPump = 1
    End Enum
    ''' <summary>
    ''' NoRun is position 3 and VSpd_3P0 is last at position 4, so list order differs from the mode
    ''' names.
    ''' </summary>
    Private Enum OpModeChoice
        Tstat = 0
        VSpd_5P0 = 1
        AutoSwitch = 2
        NoRun = 3
        VSpd_3P0 = 4
    End Enum
    Private Enum RegModeChoice
        Torque = 0
        Airflow = 1
    End Enum
    Private Enum VoltageChoice
        volt115 = 0
        volt277 = 1
    End Enum
#End Region
End Class
