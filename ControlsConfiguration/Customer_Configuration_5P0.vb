' Binds a UserMemory5P0 image, held in EE, to a form of combo boxes, radio buttons and tabbed
' child editors. Assigning EE runs ReadFromEE, which copies each stored setting into its control
' and then hands the same object to the table, multiplier, adjustment-factor, profile and PWM
' child controls. UpdateUserInterface then shows, hides and enables controls and tabs for the
' operating mode. Each SelectedIndexChanged handler writes the user's choice back into EE, and
' several then call ReadFromEE and UpdateUserInterface again. Setting a control during a read
' fires those same handlers, so _readingFromEE blocks re-entrant reads, and GUIDAutoUpdateAllowed
' is switched off during reads and refreshes and restored afterwards.
Imports ECM_Objects.UserMemory
Imports ECM_Objects.Profile
Imports ECM_Objects


Public Class Customer_Configuration_5P0
    Inherits CustomerConfigurationBase
#Region " Declarations "
    ''' <summary>
    ''' Positions of the items in _opModeCmb. OnOpModeChanged and ReadOperatingMode translate
    ''' between these indexes and UserMemory.OperatingMode, so reordering the combo items means
    ''' changing these values.
    ''' </summary>
    Private Enum OpModeChoice
        Tstat = 0
        VSpd_5P0 = 1
        AutoSwitch = 2
        NoRun = 3
        VSpd_3P0 = 4
    End Enum
    ''' <summary>
    ''' Indexes 0 and 1 of _voltageCmb, which map to the strings "115v" and "277v" stored through
    ''' ProgramExpectedVoltage.
    ''' </summary>
    Private Enum VoltageChoice
        volt115 = 0
        volt277 = 1
    End Enum
    ''' <summary>
    ''' When reading, Torque at index 0 stands for RegulationMode.Speed and Airflow stands for
    ''' RegulationMode.Airflow.
    ''' </summary>
    Private Enum RegModeChoice
        Torque = 0
        Airflow = 1
    End Enum
    Private Enum LineFreqChoice
        High = 0
        Low = 1
    End Enum
    ''' <summary>
    ''' Positions in _defOLineCmb, which map to Function_Mode.Cooling_Mode and
    ''' Function_Mode.Heat_Pump_Mode in both directions.
    ''' </summary>
    Private Enum OLineChoice
        Cool = 0
        HeatPump = 1
    End Enum
    ''' <summary>
    ''' Positions in _defGLineCmb, which map to Line_Master_Mode.Master and
    ''' Line_Master_Mode.NonMaster.
    ''' </summary>
    Private Enum GLineChoice
        Master = 0
        NonMaster = 1
    End Enum
    ''' <summary>
    ''' Normal stores VSpdInstantOff as False and Instant stores it as True; ReadInstantOff maps the
    ''' flag back the same way.
    ''' </summary>
    Private Enum InstantOffChoice
        Normal = 0
        Instant = 1
    End Enum
    ''' <summary>
    ''' Positions in _altVSpdWCmb for the three Alternate_W_Mode values; an unrecognised stored
    ''' value leaves the selection as it was.
    ''' </summary>
    Private Enum AltVSpdWLineChoice
        Normal = 0
        HP_CoolDelay = 1
        Back = 2
    End Enum
    ''' <summary>
    ''' Horsepower indexes used when App.AllowHighSpeed_5_0 is False. They match the four-item list
    ''' the constructor builds in that case.
    ''' </summary>
    Private Enum HorsepowerChoice
        OneThird = 0
        OneHalf = 1
        ThreeQuarters = 2
        One = 3
    End Enum
    ''' <summary>
    ''' Indexes into the eight-item list built when high speed is allowed, in the constructor's item
    ''' order. Index 6 ("1 Up to 1200 RPM (75 Oz-Ft)") is OneExtraSpecial and index 7 ("1 Up to 2000
    ''' RPM (41 Oz-Ft)") is OneSpecial, and both the read and the write paths map them that way.
    ''' </summary>
    Private Enum HorsepowerHighSpeedChoice
        OneThird = 0
        OneThirdSpecial = 1
        OneHalf = 2
        ThreeQuarters = 3
        ThreeQuarterSpecial = 4
        One = 5
        OneExtraSpecial = 6
        OneSpecial = 7
    End Enum
    ''' <summary>
    ''' True for the duration of ReadFromEE. While it is set, a nested ReadFromEE returns at once
    ''' and OnCoolSlewRateChanged skips its write.
    ''' </summary>
    Private _readingFromEE As Boolean = False

    ''' <summary>
    ''' Holds the object exposed through EE. The handlers cast EE to UserMemory5P0 to reach settings
    ''' that the base UserMemory type does not expose.
    ''' </summary>
    Protected m_EE As UserMemory5P0 = Nothing
    ''' <summary>
    ''' Cleared while UpdateUserInterface refreshes the child controls, and set back to True when it
    ''' finishes.
    ''' </summary>
    Private _enableUIUpdates As Boolean = True

#End Region

#Region " Constructors "
    ''' <summary>
    ''' Parameterless construction: assigning a new UserMemory5P0 through the EE property runs
    ''' ReadFromEE and UpdateUserInterface on it straight away.
    ''' </summary>
    Private Sub New()
        InitializeComponent()


        EE = New UserMemory5P0("")
    End Sub

    ''' <summary>
    ''' The horsepower list is filled first because ReadHorsepower, reached through the EE setter at
    ''' the end, selects items by index. It therefore needs the list that matches
    ''' App.AllowHighSpeed_5_0. App and the child controls' App are assigned before EE for the same
    ''' reason, since ReadFromEE and the handlers it fires read App.
    ''' </summary>
    Public Sub New(ByVal EE As ECM_Objects.UserMemory5P0, ByVal ecmApp As ECM_Toolbox_Application.ECMApplication)
        InitializeComponent()

        'Fill the Horsepower list, adding the high speed items if the overspeed is allowed.
        _horsePowerCmb.Items.Clear()
        ' The item order here is what the HorsepowerHighSpeedChoice and HorsepowerChoice values
        ' index into, so adding or moving an entry means changing the matching enum as well.
        If ecmApp.AllowHighSpeed_5_0 Then
            _horsePowerCmb.Items.Add("1/3")
            _horsePowerCmb.Items.Add("1/3 Up to 2700 RPM (15 Oz-Ft)")
            _horsePowerCmb.Items.Add("1/2")
            _horsePowerCmb.Items.Add("3/4")
            _horsePowerCmb.Items.Add("3/4 Up to 1050 RPM (64 Oz-Ft)")
            _horsePowerCmb.Items.Add("1")
            _horsePowerCmb.Items.Add("1 Up to 1200 RPM (75 Oz-Ft)")
            _horsePowerCmb.Items.Add("1 Up to 2000 RPM (41 Oz-Ft)")
        Else
            _horsePowerCmb.Items.Add("1/3")
            _horsePowerCmb.Items.Add("1/2")
            _horsePowerCmb.Items.Add("3/4")
            _horsePowerCmb.Items.Add("1")
        End If

        App = ecmApp
        _mult5P0Ctl.App = ecmApp
        _pwm5P0Ctl.App = ecmApp
        ' Assigning through the property rather than to m_EE is what triggers the initial read and
        ' layout.
        Me.EE = EE
    End Sub

#End Region

#Region " Properties "
    ''' <summary>
    ''' Setting a non-null value replaces the bound image, copies it into the controls and lays the
    ''' form out for its operating mode. Nothing is ignored and leaves the previous image bound. The
    ''' value is stored in a UserMemory5P0 field, so it has to be of that type.
    ''' </summary>
    Public Overrides Property EE() As UserMemory
        Get
            Return m_EE
        End Get
        Set(ByVal value As UserMemory)
            If (Not value Is Nothing) Then
                m_EE = value

                ReadFromEE()
                ' Passes the new image's OpMode so that visibility and tabs match the image just
                ' loaded.
                UpdateUserInterface(True, Me.EE.OpMode)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Becomes True after the first non-null assignment; the property setter never stores Nothing.
    ''' </summary>
    Private ReadOnly Property EEIsSet() As Boolean
        Get
            Return (Not Me.EE Is Nothing)
        End Get
    End Property
    ''' <summary>
    ''' Locks the form read-only. Child editors get their own DisableInteraction and the remaining
    ''' controls are disabled directly; nothing in this class re-enables them.
    ''' </summary>
    Public Overrides Sub DisableInteraction()

        _adjFactors5P0Ctl.DisableInteraction()
        _altKMulitpliersCmb.Enabled = False
        _altVSpdWCmb.Enabled = False
        _ctrl5P0Tbl.Enabled = False
        _defGLineCmb.Enabled = False
        _defOLineCmb.Enabled = False
        _demandControlGrp.Enabled = False
        _forcedEMCmb.Enabled = False
        _helpTxt.Enabled = False
        _horsePowerCmb.Enabled = False
        _hpWithAuxHeatCmb.Enabled = False
        _instantOffCmb.Enabled = False
        _mult5P0Ctl.DisableInteraction()
        _pwm5P0Ctl.DisableInteraction()
        _opModeCmb.Enabled = False
        profileEditor5P0Ctl.DisableInteraction()
        _regModeCmb.Enabled = False
        _rotationCmb.Enabled = False
        _srCoolCmb.Enabled = False
        _table5P0Ctl.DisableInteraction()
        _unitsGrp.Enabled = False
        _voltageCmb.Enabled = False
        _vSpdSlewRateCmb.Enabled = False
        cboSignalFrequency.Enabled = False
        cmbFieldSelectTaps.Enabled = False
        FlowLayoutPanel1.Enabled = False

    End Sub
#End Region

#Region " Custom Methods "

    ''' <summary>
    ''' Re-lays out the form and refreshes every child editor for objOpMode, and does nothing until
    ''' an image is bound. The image's GUIDAutoUpdateAllowed is saved, turned off for the whole
    ''' refresh and restored at the end, so control changes made here do not update it.
    ''' </summary>
    Protected Overloads Overrides Sub UpdateUserInterface(Optional ByVal guidAutoUpdateAllowed As Boolean = True, Optional ByVal objOpMode As ECM_Objects.UserMemory.OperatingMode = UserMemory.OperatingMode.Not_Programmed)
        If Me.EEIsSet Then
            _enableUIUpdates = False

            Dim _guidAutoUpdateAllowed As Boolean
            If Not (EE Is Nothing) Then
                _guidAutoUpdateAllowed = EE.GUIDAutoUpdateAllowed
                EE.GUIDAutoUpdateAllowed = False

                ' The stored PWMFrequencyRange value is used directly as the index. It must
                ' therefore agree with cboSignalFrequency_SelectedValueChanged, which treats 0 as
                ' 60 Hz and 1 as 50 Hz. Setting the index fires that handler, which writes the
                ' range back.
                cboSignalFrequency.SelectedIndex = CType(EE, UserMemory5P0).PWMFrequencyRange
            Else
                cboSignalFrequency.SelectedIndex = 0
            End If

            ' Visibility runs first, then the units labels and enabled states, and only after
            ' those do the child editors refresh with the same mode.
            UpdateVisibility(objOpMode)
            UpdateUnitsGroup()
            UpdateEnabled(objOpMode)

            _table5P0Ctl.UpdateUserInterface(objOpMode)
            _mult5P0Ctl.UpdateUserInterface(objOpMode)
            _adjFactors5P0Ctl.UpdateUserInterface()
            _pwm5P0Ctl.UpdateUserInterface()
            profileEditor5P0Ctl.UpdateUserInterface()

            _enableUIUpdates = True

            If Not (EE Is Nothing) Then
                EE.GUIDAutoUpdateAllowed = _guidAutoUpdateAllowed
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each helper decides the visibility of one group from objOpMode alone, without reading EE.
    ''' </summary>
    Private Sub UpdateVisibility(ByVal objOpMode As ECM_Objects.UserMemory.OperatingMode)
        UpdateLineFreqVisible(objOpMode)
        UpdateOLineDefVisible(objOpMode)
        UpdateAltKMultipliersVisible(objOpMode)
        UpdateVSpdSlewRateVisible(objOpMode)
        UpdateInstantOffVisible(objOpMode)

        UpdateSignalFrequencyVisible(objOpMode)
        UpdateTabVisibilities(objOpMode)
        UpdateDemandControlVisible(objOpMode)
    End Sub

    Private Sub UpdateEnabled(ByVal objOpMode As ECM_Objects.UserMemory.OperatingMode)
        UpdateAltKMultipliersEnabled(objOpMode)
    End Sub

    ''' <summary>
    ''' Re-syncs the alternate K multipliers combo from the image and locks it where the mode does
    ''' not allow a choice. For example, in Variable_Without_Enable "N/A" is appended as item 2 and
    ''' selected. The resulting OnAltKMultipliersChanged then stores False, because 2 is not 1.
    ''' </summary>
    Private Sub UpdateAltKMultipliersEnabled(ByVal objOpMode As ECM_Objects.UserMemory.OperatingMode)
        Dim altKMultipliersEnabled As Boolean = True

        'By default, remove the N/A option item.
        _altKMulitpliersCmb.Items.Remove("N/A")

        ' Each index change here fires OnAltKMultipliersChanged, which writes the flag back and
        ' refreshes the table and multiplier editors.
        If CType(EE, UserMemory5P0).AltKMultipliers = True Then
            _altKMulitpliersCmb.SelectedIndex = 1
        Else
            _altKMulitpliersCmb.SelectedIndex = 0
        End If

        ' Autoswitch keeps the shown selection but disables it; OnOpModeChanged has already stored
        ' False for that mode.
        If objOpMode = OperatingMode.Autoswitch Then
            altKMultipliersEnabled = False
        ElseIf objOpMode = OperatingMode.Variable_Without_Enable Then
            _altKMulitpliersCmb.Items.Add("N/A")
            _altKMulitpliersCmb.SelectedIndex = 2
            altKMultipliersEnabled = False
        End If

        _altKMulitpliersCmb.Enabled = altKMultipliersEnabled
    End Sub

    ''' <summary>
    ''' The signal frequency label and combo are shown only in Autoswitch.
    ''' </summary>
    Private Sub UpdateSignalFrequencyVisible(ByVal objOpMode As ECM_Objects.UserMemory.OperatingMode)
        Dim pwmSineVisible As Boolean = False
        If objOpMode = OperatingMode.Autoswitch Then
            pwmSineVisible = True
        End If
        Me.lblSignalFrequency.Visible = pwmSineVisible
        Me.cboSignalFrequency.Visible = pwmSineVisible
    End Sub

    Private Sub UpdateLineFreqVisible(ByVal objOpMode As ECM_Objects.UserMemory.OperatingMode)
    End Sub
    ''' <summary>
    ''' Hidden only in Variable_With_Enable; the stored LineO value is left unchanged.
    ''' </summary>
    Private Sub UpdateOLineDefVisible(ByVal objOpMode As ECM_Objects.UserMemory.OperatingMode)
        Dim oLineDefVisible As Boolean = True
        If objOpMode = OperatingMode.Variable_With_Enable Then
            oLineDefVisible = False
        End If
        _defOLineLbl.Visible = oLineDefVisible
        _defOLineCmb.Visible = oLineDefVisible
    End Sub
    ''' <summary>
    ''' Hidden only in Variable_With_Enable; the enabled state is decided separately in
    ''' UpdateAltKMultipliersEnabled.
    ''' </summary>
    Private Sub UpdateAltKMultipliersVisible(ByVal objOpMode As ECM_Objects.UserMemory.OperatingMode)
        Dim altKMultipliersVisible As Boolean = True
        If objOpMode = OperatingMode.Variable_With_Enable Then
            altKMultipliersVisible = False
        End If
        _altKMultipliersLbl.Visible = altKMultipliersVisible
        _altKMulitpliersCmb.Visible = altKMultipliersVisible
    End Sub
    ''' <summary>
    ''' The slew-rate switch is hidden only in Thermostat, and the cool slew rate appears only in
    ''' Variable_With_Enable. For example, Variable_With_Enable shows both, Variable_Without_Enable
    ''' shows the switch without the cool rate, and Thermostat hides both.
    ''' </summary>
    Private Sub UpdateVSpdSlewRateVisible(ByVal objOpMode As ECM_Objects.UserMemory.OperatingMode)
        Dim vSpdSlewRateVisible As Boolean = True
        If objOpMode = OperatingMode.Thermostat Then
            vSpdSlewRateVisible = False
        End If
        _vSpdSlewRateLbl.Visible = vSpdSlewRateVisible
        _vSpdSlewRateCmb.Visible = vSpdSlewRateVisible

        If vSpdSlewRateVisible AndAlso (objOpMode = OperatingMode.Variable_With_Enable) Then
            _srCoolLbl.Visible = True
            _srCoolCmb.Visible = True
        Else
            _srCoolLbl.Visible = False
            _srCoolCmb.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Instant off is hidden only in Thermostat.
    ''' </summary>
    Private Sub UpdateInstantOffVisible(ByVal objOpMode As ECM_Objects.UserMemory.OperatingMode)
        Dim instantOffVisible As Boolean = True
        If objOpMode = OperatingMode.Thermostat Then
            instantOffVisible = False
        End If
        _instantOffLbl.Visible = instantOffVisible
        _instantOffCmb.Visible = instantOffVisible
    End Sub
    ''' <summary>
    ''' The demand units group is hidden in Variable_With_Enable and shown in every other mode.
    ''' </summary>
    Private Sub UpdateDemandControlVisible(ByVal objOpMode As ECM_Objects.UserMemory.OperatingMode)
        If (objOpMode = OperatingMode.Variable_With_Enable) Then
            _demandControlGrp.Visible = False
        Else
            _demandControlGrp.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Chooses which editor tabs exist for the mode; the insert positions fix their left-to-right
    ''' order.
    ''' </summary>
    Private Sub UpdateTabVisibilities(ByVal objOpMode As ECM_Objects.UserMemory.OperatingMode)
        ' With no mode programmed the pages are stripped. SelectedTab can then be Nothing, which
        ' OnSelectedTabChanged skips.
        If objOpMode = OperatingMode.Not_Programmed Then
            Dim currentTab As TabPage
            For Each currentTab In _tabsCtl.TabPages
                _tabsCtl.TabPages.Remove(currentTab)
            Next
        ElseIf objOpMode = OperatingMode.Variable_With_Enable Then
            If Not _tabsCtl.TabPages.Contains(_tabPWM) Then
                _tabsCtl.TabPages.Insert(0, _tabPWM)
            End If
            If Not _tabsCtl.TabPages.Contains(_tabMult) Then
                _tabsCtl.TabPages.Insert(1, _tabMult)
            End If
            If _tabsCtl.TabPages.Contains(_tabTables) Then _tabsCtl.TabPages.Remove(_tabTables)
            If _tabsCtl.TabPages.Contains(_tabAdjFactors) Then _tabsCtl.TabPages.Remove(_tabAdjFactors)
            If _tabsCtl.TabPages.Contains(_tabProfiles) Then _tabsCtl.TabPages.Remove(_tabProfiles)
        Else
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
            If _tabsCtl.TabPages.Contains(_tabPWM) Then _tabsCtl.TabPages.Remove(_tabPWM)
        End If
    End Sub
    ''' <summary>
    ''' Relabels the English and metric unit options and their tooltips for the regulation mode.
    ''' OnControlEnter later shows those tooltips as help text.
    ''' </summary>
    Private Sub UpdateUnitsGroup()
        If Me.EEIsSet Then
            If Me.EE.RegMode = RegulationMode.Airflow Then
                _unitsEnglishOpt.Text = "Cubic Feet / Minute (ft^3/m)"
                _unitsMetricOpt.Text = "Cubic Meters / Hour (m^3/h)"
                _toolTips.SetToolTip(_unitsPctOpt, "Edit Airflow Demand values in Percent of the motor's Max Demand based on configured Horsepower")
                _toolTips.SetToolTip(_unitsEnglishOpt, "Edit Airflow Demand values in English units of Cubic Feet / Minute (ft^3/m)")
                _toolTips.SetToolTip(_unitsMetricOpt, "Edit Airflow Demand values in Metric units of Cubic Meters / Hour (m^3/h)")
            ElseIf Me.EE.RegMode = RegulationMode.Speed Then
                _unitsEnglishOpt.Text = "Ounce-Feet (oz-ft)"
                _unitsMetricOpt.Text = "Newton Meters (Nm)"
                _toolTips.SetToolTip(_unitsPctOpt, "Edit Torque Demand values in Percent of the motor's Max Demand based on configured Horsepower")
                _toolTips.SetToolTip(_unitsEnglishOpt, "Edit Torque Demand values in English units of Ounce-Feet (oz-ft)")
                _toolTips.SetToolTip(_unitsMetricOpt, "Edit Torque Demand values in Metric units of Newton Meters (Nm)")
            End If
        End If
    End Sub
#End Region

#Region " Control Event Handlers "
    ''' <summary>
    ''' Stores the chosen operating mode, then re-reads the whole image and re-lays out the form for
    ''' it. An index that matches no choice, such as -1, stores Not_Programmed. ReadOperatingMode
    ''' then shows that as NoRun, which fires this handler again: it stores No_Run, its ReadFromEE
    ''' returns early because the flag is set, and both refreshes then run with No_Run.
    ''' </summary>
    Private Sub OnOpModeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _opModeCmb.SelectedIndexChanged
        Select Case _opModeCmb.SelectedIndex
            Case OpModeChoice.VSpd_5P0
                EE.OpMode = OperatingMode.Variable_Without_Enable

                ' The stored cool slew rate is used directly as the _srCoolCmb index when it is 0
                ' to 3 for the four items. This fires OnCoolSlewRateChanged, which stores the index
                ' back and refreshes.
                Dim intCoolSlewRate As Integer = CType(EE, UserMemory5P0).SlewRate(Profile_Slew_Rate_Mode.Cool_Mode)
                If intCoolSlewRate >= 0 AndAlso intCoolSlewRate < 4 Then _srCoolCmb.SelectedIndex = intCoolSlewRate
            Case OpModeChoice.AutoSwitch

                EE.OpMode = OperatingMode.Autoswitch

                'Autoswitch does not support AltKMultipliers
                CType(EE, UserMemory5P0).AltKMultipliers = False
            Case OpModeChoice.NoRun
                EE.OpMode = OperatingMode.No_Run
            Case OpModeChoice.Tstat
                EE.OpMode = OperatingMode.Thermostat
            Case OpModeChoice.VSpd_3P0
                EE.OpMode = OperatingMode.Variable_With_Enable
            Case Else
                EE.OpMode = OperatingMode.Not_Programmed
        End Select
        ' Re-reading lets every control reflect values that changed with the mode, such as the
        ' AltKMultipliers flag cleared for Autoswitch.
        ReadFromEE()
        UpdateUserInterface(True, EE.OpMode)
    End Sub
    ''' <summary>
    ''' Any index other than 1, including -1, stores "115v", matching ReadVoltage's fallback for
    ''' unknown strings.
    ''' </summary>
    Private Sub OnVoltageChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _voltageCmb.SelectedIndexChanged
        Select Case _voltageCmb.SelectedIndex
            Case VoltageChoice.volt115
                EE.ProgramExpectedVoltage(True, "") = "115v"
            Case VoltageChoice.volt277
                EE.ProgramExpectedVoltage(True, "") = "277v"
            Case Else
                EE.ProgramExpectedVoltage(True, "") = "115v"
        End Select
    End Sub
    ''' <summary>
    ''' Maps the combo index to HP using whichever index table matches the list the constructor
    ''' built. SelectedIndex -1 matches no Case, so clearing the selection, as ReadHorsepower does
    ''' for unlicensed values, leaves Horsepower as it is.
    ''' </summary>
    Private Sub OnHorsepowerChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _horsePowerCmb.SelectedIndexChanged
        ' The aux-out blink value is captured before the horsepower changes, preferring the
        ' multiplier control's image when it has one. It is written back after the change.
        Dim intAuxOutBlink As Double = CType(EE, ECM_Objects.UserMemory5P0).MultAuxOutBlink(False)
        If Not Me._mult5P0Ctl.EE Is Nothing Then
            intAuxOutBlink = Me._mult5P0Ctl.EE.MultAuxOutBlink(False)
        End If

        If App.AllowHighSpeed_5_0 Then
            Select Case _horsePowerCmb.SelectedIndex
                Case HorsepowerHighSpeedChoice.OneThird
                    EE.Horsepower = HP.OneThird
                Case HorsepowerHighSpeedChoice.OneThirdSpecial
                    EE.Horsepower = HP.OneThirdSpecial
                Case HorsepowerHighSpeedChoice.OneHalf
                    EE.Horsepower = HP.OneHalf
                Case HorsepowerHighSpeedChoice.ThreeQuarters
                    EE.Horsepower = HP.ThreeQuarter
                Case HorsepowerHighSpeedChoice.ThreeQuarterSpecial
                    EE.Horsepower = HP.ThreeQuarterSpecial
                Case HorsepowerHighSpeedChoice.One
                    EE.Horsepower = HP.One
                Case HorsepowerHighSpeedChoice.OneSpecial
                    EE.Horsepower = HP.OneSpecial
                Case HorsepowerHighSpeedChoice.OneExtraSpecial
                    EE.Horsepower = HP.OneExtraSpecial
            End Select
        Else
            Select Case _horsePowerCmb.SelectedIndex
                Case HorsepowerChoice.OneThird : EE.Horsepower = HP.OneThird
                Case HorsepowerChoice.OneHalf : EE.Horsepower = HP.OneHalf
                Case HorsepowerChoice.ThreeQuarters : EE.Horsepower = HP.ThreeQuarter
                Case HorsepowerChoice.One : EE.Horsepower = HP.One
            End Select
        End If

        'Update the validation on the Speed text box!
        _mult5P0Ctl.OnHiLimitSpeedValidating()

        ' A failure to write the blink value back is reported in a message box rather than
        ' propagated, so the rest of this handler still runs.
        Try
            CType(EE, ECM_Objects.UserMemory5P0).MultAuxOutBlink(False) = intAuxOutBlink
        Catch ex As Exception
            MsgBox(ex.Message, , "Error setting Out Blink")
        End Try

        ' Each child editor is handed the image again so it picks up the new horsepower.
        ' UpdateMaxAirflow runs only when the regulation combo's selected text is "Airflow".
        _adjFactors5P0Ctl.EE = CType(EE, ECM_Objects.UserMemory5P0)
        If _regModeCmb.SelectedItem = "Airflow" Then _mult5P0Ctl.UpdateMaxAirflow()
        _mult5P0Ctl.EE = CType(EE, ECM_Objects.UserMemory5P0)
        profileEditor5P0Ctl.EE = CType(EE, ECM_Objects.UserMemory5P0)
        _table5P0Ctl.EE = CType(EE, ECM_Objects.UserMemory5P0)
    End Sub
    ''' <summary>
    ''' Index 0 is CW and 1 is CCW, the same mapping ReadRotation uses; other indexes leave Rotation
    ''' unchanged.
    ''' </summary>
    Private Sub OnRotationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _rotationCmb.SelectedIndexChanged
        Select Case _rotationCmb.SelectedIndex
            Case 0
                CType(EE, UserMemory5P0).Rotation = Rotation_Direction.CW
            Case 1
                CType(EE, UserMemory5P0).Rotation = Rotation_Direction.CCW
        End Select
    End Sub
    ''' <summary>
    ''' Torque clears both the constant-CFM and constant-speed flags, while Airflow sets only
    ''' constant-CFM. The refresh that follows lets UpdateUnitsGroup relabel the units for the new
    ''' regulation mode.
    ''' </summary>
    Private Sub OnRegModeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _regModeCmb.SelectedIndexChanged

        Select Case _regModeCmb.SelectedIndex
            Case RegModeChoice.Torque
                EE.Constant_CFM_Mode = False
                EE.Constant_Speed_Mode = False
            Case RegModeChoice.Airflow
                EE.Constant_CFM_Mode = True
        End Select

        UpdateUserInterface(True, EE.OpMode)
    End Sub
    ''' <summary>
    ''' Stores the G line definition and re-lays out the form; an index outside the two choices
    ''' stores nothing but still refreshes.
    ''' </summary>
    Private Sub OnGLineDefChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _defGLineCmb.SelectedIndexChanged

        Select Case _defGLineCmb.SelectedIndex
            Case GLineChoice.Master
                CType(EE, UserMemory5P0).LineG = Line_Master_Mode.Master
            Case GLineChoice.NonMaster
                CType(EE, UserMemory5P0).LineG = Line_Master_Mode.NonMaster
        End Select

        UpdateUserInterface(True, EE.OpMode)
    End Sub
    ''' <summary>
    ''' None of the visibility helpers read LineO, so no refresh follows this write.
    ''' </summary>
    Private Sub OnOLineDefChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _defOLineCmb.SelectedIndexChanged
        Select Case _defOLineCmb.SelectedIndex
            Case OLineChoice.Cool
                CType(EE, UserMemory5P0).LineO = Function_Mode.Cooling_Mode
            Case OLineChoice.HeatPump
                CType(EE, UserMemory5P0).LineO = Function_Mode.Heat_Pump_Mode
        End Select

    End Sub
    ''' <summary>
    ''' Only index 1 turns forced EM on; 0 or a cleared selection stores False.
    ''' </summary>
    Private Sub OnForcedEMChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _forcedEMCmb.SelectedIndexChanged
        CType(EE, UserMemory5P0).ForcedEMMode = (Me._forcedEMCmb.SelectedIndex = 1)
    End Sub
    ''' <summary>
    ''' Only index 1 stores True, so the "N/A" item at index 2 stores False. Only the table and
    ''' multiplier editors are refreshed, since those are the ones passed the mode here.
    ''' </summary>
    Private Sub OnAltKMultipliersChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _altKMulitpliersCmb.SelectedIndexChanged
        CType(EE, UserMemory5P0).AltKMultipliers = (_altKMulitpliersCmb.SelectedIndex = 1)
        _table5P0Ctl.UpdateUserInterface(EE.OpMode)
        _mult5P0Ctl.UpdateUserInterface(EE.OpMode)
    End Sub
    ''' <summary>
    ''' Only index 1 turns the variable-speed slew rate on. The full re-read and refresh follow so
    ''' dependent controls track the change.
    ''' </summary>
    Private Sub OnVSpdSlewRateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _vSpdSlewRateCmb.SelectedIndexChanged
        If Me._vSpdSlewRateCmb.SelectedIndex = 1 Then
            CType(EE, UserMemory5P0).VSpdSlewRateOn = True
        Else
            CType(EE, UserMemory5P0).VSpdSlewRateOn = False
        End If

        ReadFromEE()
        UpdateUserInterface(True, EE.OpMode)
    End Sub
    ''' <summary>
    ''' Stores the alternate W line behaviour, then re-reads and refreshes; an index outside the
    ''' three choices stores nothing.
    ''' </summary>
    Private Sub OnAltVSpdWLineChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _altVSpdWCmb.SelectedIndexChanged
        Select Case _altVSpdWCmb.SelectedIndex
            Case AltVSpdWLineChoice.Normal
                CType(EE, UserMemory5P0).VSpdAlternateW = Alternate_W_Mode.Normal_Min_Max
            Case AltVSpdWLineChoice.HP_CoolDelay
                CType(EE, UserMemory5P0).VSpdAlternateW = Alternate_W_Mode.Heat_Pump_Cool_Delay_Mode
            Case AltVSpdWLineChoice.Back
                CType(EE, UserMemory5P0).VSpdAlternateW = Alternate_W_Mode.Back
        End Select

        ReadFromEE()
        UpdateUserInterface(True, EE.OpMode)
    End Sub
    ''' <summary>
    ''' Only index 1 enables heat pump auxiliary heat; any other index stores False.
    ''' </summary>
    Private Sub OnHPWithAuxHeatChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _hpWithAuxHeatCmb.SelectedIndexChanged
        If Me._hpWithAuxHeatCmb.SelectedIndex = 1 Then
            CType(EE, UserMemory5P0).HeatPumpAuxiliaryHeat = True
        Else
            CType(EE, UserMemory5P0).HeatPumpAuxiliaryHeat = False
        End If
    End Sub
    ''' <summary>
    ''' Index 0 stores normal shut-off and 1 stores instant; other indexes leave the flag unchanged.
    ''' </summary>
    Private Sub OnInstantOffChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _instantOffCmb.SelectedIndexChanged
        Select Case _instantOffCmb.SelectedIndex
            Case InstantOffChoice.Normal
                CType(EE, UserMemory5P0).VSpdInstantOff = False
            Case InstantOffChoice.Instant
                CType(EE, UserMemory5P0).VSpdInstantOff = True
        End Select
    End Sub
    ''' <summary>
    ''' Compares the combo index directly with Field_Select_Tap values, so the item positions must
    ''' equal those enum values. ReadFieldSelectTaps puts ICM2_OR_ALL_TAP at 0 and every other value
    ''' at 1.
    ''' </summary>
    Private Sub OnFieldSelectTapsChanged(sender As Object, e As System.EventArgs) Handles cmbFieldSelectTaps.SelectedIndexChanged
        Select Case Me.cmbFieldSelectTaps.SelectedIndex
            Case UserMemory.Field_Select_Tap.ICM2_OR_ALL_TAP
                CType(EE, UserMemory5P0).FieldSelectTaps = UserMemory.Field_Select_Tap.ICM2_OR_ALL_TAP
            Case UserMemory.Field_Select_Tap.ICM1_TAP
                CType(EE, UserMemory5P0).FieldSelectTaps = UserMemory.Field_Select_Tap.ICM1_TAP
        End Select

        ReadFromEE()
        UpdateUserInterface(True, EE.OpMode)
    End Sub
#End Region

#Region " Methods "
    ''' <summary>
    ''' Copies every stored setting into its control, then binds the child editors to the same
    ''' image. Each step sets a selection, which fires that control's handler. The handler writes
    ''' into EE, and any ReadFromEE it calls returns at once because of the flag.
    ''' </summary>
    Protected Overrides Sub ReadFromEE()
        If Me._readingFromEE Then Exit Sub

        ' The image's own flag is saved so it can be restored once the read completes.
        Dim bolGuidAutoUpdateAllowed As Boolean = EE.GUIDAutoUpdateAllowed

        Try
            EE.GUIDAutoUpdateAllowed = False
            Me._readingFromEE = True

            ReadDemandUnits()
            ReadOperatingMode()
            ReadVoltage()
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

            ' The child editors are rebound only after the form's own controls, so they see any
            ' values those handlers wrote during the read.
            _table5P0Ctl.EE = CType(EE, UserMemory5P0)
            _mult5P0Ctl.EE = CType(EE, UserMemory5P0)
            _adjFactors5P0Ctl.EE = CType(EE, UserMemory5P0)
            profileEditor5P0Ctl.EE = CType(EE, UserMemory5P0)
            _pwm5P0Ctl.EE = CType(EE, UserMemory5P0)

            Me._readingFromEE = False
            EE.GUIDAutoUpdateAllowed = bolGuidAutoUpdateAllowed
        Catch ex As Exception
            Me._readingFromEE = False
            Throw New ECM_Toolbox_Exception_Lib.CustomerConfigException("Error Reading from EE while in Customer Configuration Screen.", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Checking a radio button fires OnDemandUnitsChanged, which stores the same units and rebinds
    ''' the child editors. A units value outside the three cases leaves the buttons as they are.
    ''' </summary>
    Private Sub ReadDemandUnits()
        Select Case EE.DemandUnits
            Case UserMemory.UnitsType.Percent : _unitsPctOpt.Checked = True
            Case UserMemory.UnitsType.English : _unitsEnglishOpt.Checked = True
            Case UserMemory.UnitsType.Metric : _unitsMetricOpt.Checked = True
        End Select
    End Sub
    ''' <summary>
    ''' Not_Programmed and any unlisted mode are shown as NoRun. If that changes the index,
    ''' OnOpModeChanged then stores No_Run.
    ''' </summary>
    Private Sub ReadOperatingMode()


        Select Case Me.EE.OpMode
            Case ECM_Objects.UserMemory.OperatingMode.Thermostat
                _opModeCmb.SelectedIndex = OpModeChoice.Tstat
            Case ECM_Objects.UserMemory.OperatingMode.Variable_With_Enable
                _opModeCmb.SelectedIndex = OpModeChoice.VSpd_3P0
            Case ECM_Objects.UserMemory.OperatingMode.Variable_Without_Enable
                _opModeCmb.SelectedIndex = OpModeChoice.VSpd_5P0
            Case ECM_Objects.UserMemory.OperatingMode.Autoswitch
                _opModeCmb.SelectedIndex = OpModeChoice.AutoSwitch
            Case ECM_Objects.UserMemory.OperatingMode.No_Run
                _opModeCmb.SelectedIndex = OpModeChoice.NoRun
            Case Else
                _opModeCmb.SelectedIndex = OpModeChoice.NoRun
        End Select

    End Sub
    ''' <summary>
    ''' Any string other than "115v" or "277v" is shown as 115 V.
    ''' </summary>
    Private Sub ReadVoltage()
        Select Case EE.ProgramExpectedVoltage(True, "")
            Case "115v" : _voltageCmb.SelectedIndex = VoltageChoice.volt115
            Case "277v" : _voltageCmb.SelectedIndex = VoltageChoice.volt277
            Case Else : _voltageCmb.SelectedIndex = VoltageChoice.volt115
        End Select
    End Sub
    ''' <summary>
    ''' Selects the horsepower item from the list that matches App.AllowHighSpeed_5_0. Without high
    ''' speed, the four special values cannot be shown. The selection is cleared, Horsepower is
    ''' reset to One, and the user is told to choose again.
    ''' </summary>
    Private Sub ReadHorsepower()
        If App.AllowHighSpeed_5_0 Then
            Select Case EE.Horsepower
                Case UserMemory.HP.OneThird : _horsePowerCmb.SelectedIndex = HorsepowerHighSpeedChoice.OneThird
                Case UserMemory.HP.OneThirdSpecial : _horsePowerCmb.SelectedIndex = HorsepowerHighSpeedChoice.OneThirdSpecial
                Case UserMemory.HP.OneHalf : _horsePowerCmb.SelectedIndex = HorsepowerHighSpeedChoice.OneHalf ' "1/2"
                Case UserMemory.HP.ThreeQuarter : _horsePowerCmb.SelectedIndex = HorsepowerHighSpeedChoice.ThreeQuarters ' "3/4"
                Case UserMemory.HP.ThreeQuarterSpecial : _horsePowerCmb.SelectedIndex = HorsepowerHighSpeedChoice.ThreeQuarterSpecial
                Case UserMemory.HP.One : _horsePowerCmb.SelectedIndex = HorsepowerHighSpeedChoice.One ' "1"
                Case UserMemory.HP.OneSpecial : _horsePowerCmb.SelectedIndex = HorsepowerHighSpeedChoice.OneSpecial
                Case UserMemory.HP.OneExtraSpecial : _horsePowerCmb.SelectedIndex = HorsepowerHighSpeedChoice.OneExtraSpecial
            End Select
        Else
            Select Case EE.Horsepower
                Case UserMemory.HP.OneThird : _horsePowerCmb.SelectedIndex = HorsepowerChoice.OneThird ' "1/3"
                Case UserMemory.HP.OneHalf : _horsePowerCmb.SelectedIndex = HorsepowerChoice.OneHalf ' "1/2"
                Case UserMemory.HP.ThreeQuarter : _horsePowerCmb.SelectedIndex = HorsepowerChoice.ThreeQuarters ' "3/4"
                Case UserMemory.HP.One : _horsePowerCmb.SelectedIndex = HorsepowerChoice.One ' "1"
                Case UserMemory.HP.OneThirdSpecial
                    _horsePowerCmb.SelectedIndex = -1
                    EE.Horsepower = UserMemory.HP.One
                    MsgBox("Not licensed for high speed option." & vbNewLine & "Original value: OneThirdSpecial" & vbNewLine & "Default value: One" & vbNewLine & vbNewLine & "Please select new Horsepower value.")
                Case UserMemory.HP.ThreeQuarterSpecial
                    _horsePowerCmb.SelectedIndex = -1
                    EE.Horsepower = UserMemory.HP.One
                    MsgBox("Not licensed for high speed option." & vbNewLine & "Original value: ThreeQuarterSpecial" & vbNewLine & "Default value: One" & vbNewLine & vbNewLine & "Please select new Horsepower value.")
                Case UserMemory.HP.OneExtraSpecial
                    _horsePowerCmb.SelectedIndex = -1
                    EE.Horsepower = UserMemory.HP.One
                    MsgBox("Not licensed for high speed option." & vbNewLine & "Original value: OneExtraSpecial" & vbNewLine & "Default value: One" & vbNewLine & vbNewLine & "Please select new Horsepower value.")
                Case UserMemory.HP.OneSpecial
                    _horsePowerCmb.SelectedIndex = -1
                    EE.Horsepower = UserMemory.HP.One
                    MsgBox("Not licensed for high speed option." & vbNewLine & "Original value: OneSpecial" & vbNewLine & "Default value: One" & vbNewLine & vbNewLine & "Please select new Horsepower value.")
                ' Not_Programmed leaves the current selection untouched.
                Case HP.Not_Programmed
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Only CW and CCW are mapped; any other direction leaves the combo as it was.
    ''' </summary>
    Private Sub ReadRotation()
        Dim rotation As UserMemory.Rotation_Direction = CType(EE, UserMemory5P0).Rotation
        If rotation = UserMemory5P0.Rotation_Direction.CCW Then
            _rotationCmb.SelectedIndex = 1
        ElseIf rotation = UserMemory5P0.Rotation_Direction.CW Then
            _rotationCmb.SelectedIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' Speed regulation is shown as the Torque item; a regulation mode other than Speed or Airflow
    ''' leaves the selection unchanged.
    ''' </summary>
    Private Sub ReadRegMode()
        Dim regMode As UserMemory.RegulationMode = EE.RegMode
        If regMode = UserMemory.RegulationMode.Speed Then
            _regModeCmb.SelectedIndex = RegModeChoice.Torque
        ElseIf regMode = UserMemory.RegulationMode.Airflow Then
            _regModeCmb.SelectedIndex = RegModeChoice.Airflow
        End If
    End Sub
    Private Sub ReadGLineDefinition()
        Select Case CType(EE, UserMemory5P0).LineG
            Case Line_Master_Mode.Master : _defGLineCmb.SelectedIndex = GLineChoice.Master
            Case Line_Master_Mode.NonMaster : _defGLineCmb.SelectedIndex = GLineChoice.NonMaster
        End Select
    End Sub
    ''' <summary>
    ''' Only the two known Function_Mode values are mapped; anything else keeps the current
    ''' selection.
    ''' </summary>
    Private Sub ReadOLineDefinition()
        Dim oLineDef As Function_Mode = CType(EE, UserMemory5P0).LineO
        If oLineDef = Function_Mode.Cooling_Mode Then
            _defOLineCmb.SelectedIndex = OLineChoice.Cool
        ElseIf oLineDef = Function_Mode.Heat_Pump_Mode Then
            _defOLineCmb.SelectedIndex = OLineChoice.HeatPump
        End If
    End Sub
    ''' <summary>
    ''' Index 1 means forced EM on and 0 means off, matching OnForcedEMChanged.
    ''' </summary>
    Private Sub ReadForcedEM()
        If CType(EE, UserMemory5P0).ForcedEMMode = True Then
            _forcedEMCmb.SelectedIndex = 1
        Else
            _forcedEMCmb.SelectedIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' Same 0/1 mapping as UpdateAltKMultipliersEnabled, which may later override it with the "N/A"
    ''' item.
    ''' </summary>
    Private Sub ReadAltKMultipliers()
        If CType(EE, UserMemory5P0).AltKMultipliers = True Then
            _altKMulitpliersCmb.SelectedIndex = 1
        Else
            _altKMulitpliersCmb.SelectedIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' A cool slew rate outside 0 to 3 is shown as index 0. Because OnCoolSlewRateChanged skips its
    ''' write while reading, a stored value of 7, for example, displays as 0 but stays 7 in the
    ''' image.
    ''' </summary>
    Private Sub ReadVSpdSlewRate()
        If CType(EE, UserMemory5P0).VSpdSlewRateOn Then
            _vSpdSlewRateCmb.SelectedIndex = 1
        Else
            _vSpdSlewRateCmb.SelectedIndex = 0
        End If

        Dim intSlewRate As Integer = CType(EE, UserMemory5P0).SlewRate(Profile.Profile_Slew_Rate_Mode.Cool_Mode)
        If intSlewRate >= 0 AndAlso intSlewRate < 4 Then
            _srCoolCmb.SelectedIndex = intSlewRate
        Else
            _srCoolCmb.SelectedIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' Unrecognised Alternate_W_Mode values keep the current selection.
    ''' </summary>
    Private Sub ReadAltVSpdWLine()
        Dim altVSpdWDef As Alternate_W_Mode = CType(EE, UserMemory5P0).VSpdAlternateW
        If altVSpdWDef = Alternate_W_Mode.Normal_Min_Max Then
            _altVSpdWCmb.SelectedIndex = AltVSpdWLineChoice.Normal
        ElseIf altVSpdWDef = Alternate_W_Mode.Heat_Pump_Cool_Delay_Mode Then
            _altVSpdWCmb.SelectedIndex = AltVSpdWLineChoice.HP_CoolDelay
        ElseIf altVSpdWDef = Alternate_W_Mode.Back Then
            _altVSpdWCmb.SelectedIndex = AltVSpdWLineChoice.Back
        End If
    End Sub
    ''' <summary>
    ''' Index 1 means auxiliary heat on and 0 means off, matching OnHPWithAuxHeatChanged.
    ''' </summary>
    Private Sub ReadHPWithAuxHeat()
        If CType(EE, UserMemory5P0).HeatPumpAuxiliaryHeat Then
            _hpWithAuxHeatCmb.SelectedIndex = 1
        Else
            _hpWithAuxHeatCmb.SelectedIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' Uses the InstantOffChoice positions, so this matches OnInstantOffChanged.
    ''' </summary>
    Private Sub ReadInstantOff()
        If CType(EE, UserMemory5P0).VSpdInstantOff = True Then
            _instantOffCmb.SelectedIndex = InstantOffChoice.Instant
        Else
            _instantOffCmb.SelectedIndex = InstantOffChoice.Normal
        End If
    End Sub
    ''' <summary>
    ''' ICM2_OR_ALL_TAP selects index 0 and every other value selects index 1.
    ''' </summary>
    Private Sub ReadFieldSelectTaps()
        If CType(EE, UserMemory5P0).FieldSelectTaps = UserMemory.Field_Select_Tap.ICM2_OR_ALL_TAP Then
            Me.cmbFieldSelectTaps.SelectedIndex = 0
        Else
            Me.cmbFieldSelectTaps.SelectedIndex = 1
        End If
    End Sub
#End Region

#Region " Event Handlers "

    ''' <summary>
    ''' Shows help text raised by the child editors in the shared help box.
    ''' </summary>
    Private Sub OnHelpTextChanged(ByVal helpText As String) Handles _mult5P0Ctl.HelpTextChanged, _table5P0Ctl.HelpTextChanged, _adjFactors5P0Ctl.HelpTextChanged, profileEditor5P0Ctl.HelpTextChanged
        _helpTxt.Text = helpText
    End Sub

    ''' <summary>
    ''' Reuses each control's tooltip as the help text when the control gets focus, so tooltips set
    ''' by UpdateUnitsGroup appear here too.
    ''' </summary>
    Private Sub OnControlEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles _unitsEnglishOpt.Enter, _unitsMetricOpt.Enter, _unitsPctOpt.Enter, _opModeCmb.Enter, _regModeCmb.Enter, _defOLineCmb.Enter, _defGLineCmb.Enter, _altKMulitpliersCmb.Enter, _voltageCmb.Enter, _horsePowerCmb.Enter, _rotationCmb.Enter, _vSpdSlewRateCmb.Enter, _altVSpdWCmb.Enter, _hpWithAuxHeatCmb.Enter, _instantOffCmb.Enter, _forcedEMCmb.Enter, cmbFieldSelectTaps.Enter, cboSignalFrequency.Enter
        _helpTxt.Text = _toolTips.GetToolTip(CType(sender, Control))
    End Sub

    ''' <summary>
    ''' Fires for both the button being unchecked and the one being checked. Only the checked button
    ''' stores its units, matched by control name, but the child editors are rebound on both events.
    ''' </summary>
    Private Sub OnDemandUnitsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _unitsEnglishOpt.CheckedChanged, _unitsMetricOpt.CheckedChanged, _unitsPctOpt.CheckedChanged
        If EEIsSet Then
            Dim SenderCtrl As RadioButton = CType(sender, RadioButton)
            If SenderCtrl.Checked Then
                Select Case SenderCtrl.Name
                    Case Me._unitsPctOpt.Name : EE.DemandUnits = UserMemory.UnitsType.Percent
                    Case Me._unitsEnglishOpt.Name : EE.DemandUnits = UserMemory.UnitsType.English
                    Case Me._unitsMetricOpt.Name : EE.DemandUnits = UserMemory.UnitsType.Metric
                End Select
            End If

            _table5P0Ctl.EE = CType(EE, UserMemory5P0)
            _mult5P0Ctl.EE = CType(EE, UserMemory5P0)
            _adjFactors5P0Ctl.EE = CType(EE, UserMemory5P0)
            _pwm5P0Ctl.EE = CType(EE, UserMemory5P0)
            profileEditor5P0Ctl.EE = CType(EE, UserMemory5P0)
        End If
    End Sub

    ''' <summary>
    ''' Refreshes only the editor on the newly selected tab, matched by the page's Name. An unknown
    ''' page name throws, and having no selected tab does nothing.
    ''' </summary>
    Private Sub OnSelectedTabChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _tabsCtl.SelectedIndexChanged
        If Not (Me._tabsCtl.SelectedTab Is Nothing) Then
            Select Case Me._tabsCtl.SelectedTab.Name
                Case "_tabTables"
                    Me._table5P0Ctl.UpdateUserInterface(EE.OpMode)
                Case "_tabPWM"
                    Me._pwm5P0Ctl.UpdateUserInterface()
                Case "_tabMult"
                    Me._mult5P0Ctl.UpdateUserInterface(EE.OpMode)
                Case "_tabAdjFactors"
                    Me._adjFactors5P0Ctl.UpdateUserInterface()
                Case "_tabProfiles"
                    Me.profileEditor5P0Ctl.UpdateUserInterface()
                Case Else
                    Throw New NotImplementedException("No update routine called for selected tab " & Me._tabsCtl.SelectedTab.Name)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Stores the selected index as the cool slew rate, then re-reads and refreshes. This is
    ''' skipped while ReadFromEE is running so that displaying a value never writes it back.
    ''' </summary>
    Private Sub OnCoolSlewRateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _srCoolCmb.SelectedIndexChanged
        If Me.EEIsSet AndAlso Not Me._readingFromEE Then
            CType(EE, UserMemory5P0).SlewRate(Profile_Slew_Rate_Mode.Cool_Mode) = Me._srCoolCmb.SelectedIndex
            Me.ReadFromEE()
            Me.UpdateUserInterface(True, EE.OpMode)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Index 0 stores 60 Hz and 1 stores 50 Hz; any other index leaves the stored range unchanged.
    ''' </summary>
    Private Sub cboSignalFrequency_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboSignalFrequency.SelectedValueChanged
        Select Case cboSignalFrequency.SelectedIndex
            Case 0
                CType(EE, UserMemory5P0).PWMFrequencyRange = UserMemory.PWM_Frequency_Range.Hertz_60_Hz
            Case 1
                CType(EE, UserMemory5P0).PWMFrequencyRange = UserMemory.PWM_Frequency_Range.Hertz_50_Hz
        End Select
    End Sub


#Region "Property Setters - Subclassing"
    ''' <summary>
    ''' Write-only pass-through that sets the motor type label's text.
    ''' </summary>
    Public Overrides WriteOnly Property MotorTypeLabel() As String
        Set(ByVal value As String)
            lblMotorType.Text = value
        End Set
    End Property
    ''' <summary>
    ''' Write-only pass-through that sets the image shown in PictureBox1.
    ''' </summary>
    Public Overrides WriteOnly Property MotorTypeImage() As Image
        Set(ByVal value As Image)
            PictureBox1.Image = value
        End Set
    End Property
#End Region
End Class
