' Windows Forms user control that edits the multiplier settings of a UserMemoryDECStar image:
' high-limit cutback, auxiliary output, K multipliers, zone control and constant airflow or torque
' parameters. Assigning EE runs ReadFromEE to load every group into the controls, then
' UpdateUserInterface to show or hide groups by operating mode, regulation mode and output state,
' then ComputeAuxOutBlink. Text boxes are checked in their Validating handlers and written to EE
' in their Validated handlers only when the shared valueChanged flag is set, while combo boxes
' write on SelectedIndexChanged. The flags _readingFromEE and _EnableUIUpdates keep handlers and
' refreshes from writing back or recursing while the control fills its own fields.
Imports ECM_Objects

Public Class Ctl_Multiplier_DEC_Star
#Region "private members"
    ''' <summary>
    ''' Sixteen ascending fan multipliers ending at 1.0, indexed by _kFanCmb's SelectedIndex, so the
    ''' combo items must stay in this order. ReadCoolingHeatPumpFromEE picks the first entry at or
    ''' above the stored value, so a stored 0.2 selects index 3 (0.25).
    ''' </summary>
    Private ReadOnly KFanValues() As Single = New Single() {0.06F, 0.13F, 0.19F, 0.25F, 0.31F, 0.38F, 0.44F, 0.5F, 0.56F, 0.63F, 0.69F, 0.75F, 0.81F, 0.88F, 0.94F, 1.0F}
    Private ReadOnly MinAirflowValues() As Short = New Short() {0, 63, 125, 188, 250, 313, 375, 438, 500, 563, 625, 688, 750, 813, 875, 938}
    ''' <summary>
    ''' Sixteen ascending low-speed thresholds indexed by _auxOutLoSpeedCmb. On read the first entry
    ''' not below the stored value is chosen, so a stored 100 selects index 3 (140), and anything
    ''' above 698 leaves the previous selection in place.
    ''' </summary>
    Private ReadOnly MultAuxOutLoSpeeds() As Short = New Short() {0, 47, 93, 140, 186, 233, 279, 326, 372, 419, 465, 512, 559, 605, 652, 698}
    ''' <summary>
    ''' Seven output modes in _auxOutCmb order; the combo index is mapped through this array in both
    ''' directions, and ReadOutputChannelFromEE throws when EE holds a mode that is not in it.
    ''' </summary>
    Private ReadOnly OutputStates() As UserMemory.Output_Mode = New UserMemory.Output_Mode() {UserMemory.Output_Mode.Dis, UserMemory.Output_Mode.Limit_over_Speed, UserMemory.Output_Mode.Limit_under_Speed, UserMemory.Output_Mode.Limit_over_under_Speed, UserMemory.Output_Mode.RPM, UserMemory.Output_Mode.Legacy_Blink, UserMemory.Output_Mode.EON_Blink}

    ''' <summary>
    ''' Accepted range for the high-limit speed text box, compared in OnHiLimitSpeedValidating
    ''' against the parsed Short with no unit conversion.
    ''' </summary>
    Private Const MinMultHiLimitSpeed As Short = 200S
    Private Const MaxMultHiLimitSpeed As Short = 2000S

    ''' <summary>
    ''' Each K multiplier text box accepts values from 0 to 2 inclusive; the same bounds repeat
    ''' below for the EM, DeHum and two-speed factors.
    ''' </summary>
    Private Const MinKComb As Single = 0
    Private Const MaxKComb As Single = 2

    Private Const MinKEM As Single = 0
    Private Const MaxKEM As Single = 2

    Private Const MinKDeHum As Single = 0
    Private Const MaxKDeHum As Single = 2

    Private Const MinK2SpdHi As Single = 0
    Private Const MaxK2SpdHi As Single = 2

    Private Const MinK2SpdLo As Single = 0
    Private Const MaxK2SpdLo As Single = 2

    ''' <summary>
    ''' Bounds for the maximum airflow in OZ_FT base units; OnMaxAirflowValidating converts both
    ''' ends into the current demand units before comparing the typed value.
    ''' </summary>
    Private Const MinAirflowDemandMax As Short = 0S
    Private Const MaxAirflowDemandMax As Short = 3200S

    Private Const MinMinAirflow As Short = 0S
    ''' <summary>
    ''' Lower bound for the minimum torque, converted to display units in OnMinTorqueValidating,
    ''' where the upper bound is half of DemandMax.
    ''' </summary>
    Private Const MinMinTorque As Short = 0S

    ''' <summary>
    ''' The memory image being edited; the handlers read and write through it, most of them after a
    ''' DirectCast to UserMemory5P0.
    ''' </summary>
    Private m_EE As UserMemoryDECStar = Nothing
    ''' <summary>
    ''' True while ReadFromEE fills the controls, so the zone and emulate handlers do not write
    ''' values straight back to EE and ReadFromEE cannot re-enter itself.
    ''' </summary>
    Private _readingFromEE As Boolean = False
    ''' <summary>
    ''' Reentrancy guard for UpdateUserInterface; cleared during a refresh or a read so that nested
    ''' refresh calls return at once.
    ''' </summary>
    Private _EnableUIUpdates As Boolean = True
    Private m_App As ECM_Toolbox_Application.ECMApplication = Nothing
    ''' <summary>
    ''' Set by any text change in the edited text boxes and cleared when a listed control gains
    ''' focus; the Validated handlers write to EE only while it is set.
    ''' </summary>
    Private valueChanged As Boolean = False
    ''' <summary>
    ''' Latched to True by the first assignment and never reset; until then ComputeAuxOutBlink only
    ''' caches EE's stored blink value.
    ''' </summary>
    Private _controlConfigComplete As Boolean = False
    ''' <summary>
    ''' Last blink value in OZ_FT base units, kept alongside the text box, which shows it in the
    ''' current demand units.
    ''' </summary>
    Private _auxOutBlinkEnglishUnits As Double
    ''' <summary>
    ''' When set, OnAuxOutBlinkValidating skips its checks; ComputeAuxOutBlink clears it after each
    ''' computation.
    ''' </summary>
    Private _valueValidated As Boolean = False
    ''' <summary>
    ''' Cleared by ComputeAuxOutBlink so the blink validation runs without message boxes;
    ''' OnAuxOutBlinkValidating sets it back to True at the end of every run that does not return
    ''' early on a parse failure.
    ''' </summary>
    Private _displayMessage As Boolean = True

#End Region

#Region " Public Dependent Properties "
    ''' <summary>
    ''' Setting EE loads the whole control: ReadFromEE fills the fields with refreshes suspended,
    ''' UpdateUserInterface applies visibility for the image's operating mode, and
    ''' ComputeAuxOutBlink recomputes the blink figure. The order matters because the later steps
    ''' read values the first one loaded. A non-null UserMemory5P0 is expected, since OpMode is read
    ''' through the cast. The attributes hide the property from the designer and property grid so it
    ''' is not serialized.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.ComponentModel.BrowsableAttribute(False)> _
    Public Property EE() As UserMemoryDECStar
        Get
            Return Me.m_EE
        End Get
        Set(ByVal Value As UserMemoryDECStar)
            Me.m_EE = Value
            Me.ReadFromEE()
            Me.UpdateUserInterface(DirectCast(EE, UserMemory5P0).OpMode)
            Me.ComputeAuxOutBlink()
        End Set
    End Property
    ''' <summary>
    ''' True once an image has been assigned; the visibility helpers use it to hide groups at run
    ''' time when there is nothing to edit.
    ''' </summary>
    Private ReadOnly Property EEIsSet() As Boolean
        Get
            Return (Not (Me.m_EE Is Nothing))
        End Get
    End Property
    ''' <summary>
    ''' A Nothing assignment is ignored, so an application once set stays set; a real one triggers a
    ''' refresh, which depends on it for the paste button, the oscillation row and the version row.
    ''' </summary>
    Public Property App() As ECM_Toolbox_Application.ECMApplication
        Get
            Return Me.m_App
        End Get
        Set(ByVal value As ECM_Toolbox_Application.ECMApplication)
            If Not (value Is Nothing) Then
                Me.m_App = value
                UpdateUserInterface()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The assigned value is ignored: any assignment latches the flag to True, and only the first
    ''' one runs ComputeAuxOutBlink so the blink figure is computed from the regulation settings.
    ''' </summary>
    Public Property ControlConfigComplete() As Boolean
        Get
            Return _controlConfigComplete
        End Get
        Set(ByVal value As Boolean)
            If Not (_controlConfigComplete) Then
                _controlConfigComplete = True
                Me.ComputeAuxOutBlink()
            End If

        End Set
    End Property

    ''' <summary>
    ''' Lower bound for the blink text in current demand units: CalcMultAuxOutBlink evaluated at
    ''' 255, converted from OZ_FT and rounded up so the bound lies inside the range.
    ''' Convert.ToUInt16 throws if the converted value is negative or above 65535.
    ''' </summary>
    Private ReadOnly Property MinMultAuxOutBlink() As UShort
        Get
            Return Convert.ToUInt16(Math.Ceiling(DirectCast(EE, UserMemory5P0).ConvertDemand(DirectCast(EE, UserMemory5P0).CalcMultAuxOutBlink(255S), UserMemory.UnitsType.OZ_FT, EE.DemandUnits)))
        End Get
    End Property

    ''' <summary>
    ''' Counterpart of MinMultAuxOutBlink evaluated at 1 and rounded down, with the same conversion
    ''' and overflow behaviour.
    ''' </summary>
    Private ReadOnly Property MaxMultAuxOutBlink() As UShort
        Get
            Return Convert.ToUInt16(Math.Floor(DirectCast(EE, UserMemory5P0).ConvertDemand(DirectCast(EE, UserMemory5P0).CalcMultAuxOutBlink(1S), UserMemory.UnitsType.OZ_FT, EE.DemandUnits)))
        End Get
    End Property

    ''' <summary>
    ''' Raised with a control's tooltip text when that control gains focus, and forwarded from the
    ''' airflow constants editor, so a host can show context help.
    ''' </summary>
    Public Event HelpTextChanged(ByVal helpText As String)
#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Disabling the user control also disables every child control it contains.
    ''' </summary>
    Public Sub DisableInteraction()
        Me.Enabled = False
    End Sub

    ''' <summary>
    ''' Refreshes visibility and derived fields without reading EE back into the edit boxes.
    ''' objOpMode drives the OFF and FanOnly rules; callers pass EE's OpMode, and the default zero
    ''' is used by Load when no image is present. The guard flag makes a nested call, such as one
    ''' raised by a combo change during this refresh, return immediately.
    ''' </summary>
    Public Sub UpdateUserInterface(Optional ByVal objOpMode As UserMemory.OperatingMode = UserMemory.OperatingMode.zero)

        If (Not (Me._EnableUIUpdates)) Then
            Return
        End If
        Me._EnableUIUpdates = False
        'unhook UI update events

        Dim autoUpdateStatus As Boolean
        ' The previous GUIDAutoUpdateAllowed setting is saved so it can be restored at the end
        ' rather than forced on.
        If Not (Me.EE Is Nothing) Then
            autoUpdateStatus = Me.EE.GUIDAutoUpdateAllowed
            Me.EE.GUIDAutoUpdateAllowed = False
        End If

        ' The rate combo is rebuilt before the visibility pass; the paste button state depends
        ' only on the application clipboard.
        UpdateHiLimitRateOptions()
        UpdateControlVisibility(objOpMode)
        UpdatePasteFromClipBoardEnabled()
        'hook UI update events
        Me._EnableUIUpdates = True
        If Not (Me.EE Is Nothing) Then
            Me.EE.GUIDAutoUpdateAllowed = autoUpdateStatus

            'Invalid if this is used
            If DirectCast(EE, UserMemory5P0).AltKMultipliers Then
                _kEMTxt.Text = "N/A"
                _k2SpdLoTxt.Text = "N/A"
            Else
                _kEMTxt.Text = DirectCast(EE, UserMemory5P0).MultK(UserMemory.Multiplier_K_Factor.Emerg, False).ToString("F3")
                _k2SpdLoTxt.Text = DirectCast(EE, UserMemory5P0).MultK(UserMemory.Multiplier_K_Factor.YlineOnly, False).ToString("F3")
            End If
            _kEMTxt.Enabled = Not DirectCast(EE, UserMemory5P0).AltKMultipliers
            _k2SpdLoTxt.Enabled = Not DirectCast(EE, UserMemory5P0).AltKMultipliers

            ' OFF mode overrides the two-speed and dehumidify boxes with N/A and disables them,
            ' even where the step above wrote numbers; in any other mode the values are rewritten
            ' from EE, and the two-speed-low box stays N/A whenever alternate multipliers are on.
            If objOpMode = UserMemory.OperatingMode.OFF Then
                'Zero out values.
                _k2SpdLoTxt.Text = "N/A"
                _kDeHumTxt.Text = "N/A"
                _k2SpdHiTxt.Text = "N/A"

                _k2SpdLoTxt.Enabled = False
                _kDeHumTxt.Enabled = False
                _k2SpdHiTxt.Enabled = False
            Else
                If Not DirectCast(EE, UserMemory5P0).AltKMultipliers Then
                    _k2SpdLoTxt.Text = DirectCast(EE, UserMemory5P0).MultK(UserMemory.Multiplier_K_Factor.YlineOnly, False).ToString("F3")
                End If
                _kDeHumTxt.Text = DirectCast(EE, UserMemory5P0).MultK(UserMemory.Multiplier_K_Factor.DeHum, False).ToString("F3")
                _k2SpdHiTxt.Text = DirectCast(EE, UserMemory5P0).MultK(UserMemory.Multiplier_K_Factor.Y1Y2, False).ToString("F3")

                _k2SpdLoTxt.Enabled = Not DirectCast(EE, UserMemory5P0).AltKMultipliers
                _kDeHumTxt.Enabled = True
                _k2SpdHiTxt.Enabled = True
            End If

            ' Mmap2cfg.MaxTq, which the blink validation uses as its torque ceiling, depends on
            ' horsepower: 42, 60 or 70 in OZ_FT converted to the current units, and 0 for any
            ' other rating. CInt rounds the converted value to the nearest integer, halves to
            ' even.
            Select Case DirectCast(EE, UserMemory5P0).Horsepower
                Case UserMemory.HP.HP3_4
                    Mmap2cfg.MaxTq = CInt(DirectCast(EE, UserMemory5P0).ConvertDemand(42, UserMemory.UnitsType.OZ_FT, EE.DemandUnits))
                Case UserMemory.HP.HP1
                    Mmap2cfg.MaxTq = CInt(DirectCast(EE, UserMemory5P0).ConvertDemand(60, UserMemory.UnitsType.OZ_FT, EE.DemandUnits))
                Case UserMemory.HP.HP1_5
                    Mmap2cfg.MaxTq = CInt(DirectCast(EE, UserMemory5P0).ConvertDemand(70, UserMemory.UnitsType.OZ_FT, EE.DemandUnits))
                Case Else
                    Mmap2cfg.MaxTq = 0
            End Select


            ' Mmap2cfg.MaxAF holds the maximum airflow in display units and is refreshed on every
            ' pass, so it follows AirflowDemandMax and unit changes.
            Mmap2cfg.MaxAF = CInt(DirectCast(EE, UserMemory5P0).ConvertDemand(DirectCast(EE, UserMemory5P0).AirflowDemandMax, UserMemory.UnitsType.OZ_FT, EE.DemandUnits))

            ' The blink row is shown only for the two blink output modes.
            ' UpdateOutputChannelVisibility only ever turns this row on, so this step is what
            ' hides it again when another mode is chosen.
            Dim temp As Integer
            If DirectCast(EE, UserMemory5P0).OutputState = UserMemory.Output_Mode.Legacy_Blink OrElse DirectCast(EE, UserMemory5P0).OutputState = UserMemory.Output_Mode.EON_Blink Then
                temp = 1
            Else
                temp = 0
            End If

            Dim VisibilityFlag As Boolean = temp <> 0
            _auxOutBlinkLbl.Visible = VisibilityFlag
            _auxOutBlinkTxt.Visible = VisibilityFlag
            lblAuxOutUnits.Visible = VisibilityFlag

            ' Shows the stored algorithm version as the combo text; cmbAlgVer_SelectedIndexChanged
            ' is what swaps the constants editors and writes the version.
            cmbAlgVer.Text = DirectCast(EE, UserMemory5P0).CCFM_Version.ToString
        End If

        ' The version row is shown only when an application is set and allows it.
        If App IsNot Nothing AndAlso App.AllowCCFM2_DEC_Star Then
            lblAlgVer.Visible = True
            cmbAlgVer.Visible = True
        End If

    End Sub
#End Region

#Region " Public Subs "
    ''' <summary>
    ''' Computes the auxiliary output blink figure. Before ControlConfigComplete is set it only
    ''' caches EE's stored blink value; afterwards it recomputes from the regulation maximum and the
    ''' stored scale byte and writes the result into the text box. Without an image it does nothing.
    ''' </summary>
    Public Sub ComputeAuxOutBlink()
        If Not (EE Is Nothing) Then

            If (ControlConfigComplete) Then
                Dim CfmScl As Double = 1
                ' A scale byte of zero is treated as 1, which also keeps the divisor below from
                ' becoming zero.
                If (EE.ByteValueAt("_nvCfmScl") <> 0) Then
                    CfmScl = (EE.ByteValueAt("_nvCfmScl"))
                End If

                Dim maxValue As Object
                ' In torque mode the ceiling is DemandMax, except in percent units, where MaxTq is
                ' set to 100 and that 100 percent is converted back to OZ_FT and truncated.
                If (EE.RegMode = UserMemory.RegulationMode.RegulateToTorque) Then
                    Select Case (EE.DemandUnits)
                        Case UserMemory.UnitsType.OZ_FT
                            lblAuxOutUnits.Text = "oz-ft/blink"
                            maxValue = CType(EE, UserMemory5P0).DemandMax
                        Case UserMemory.UnitsType.NewtonMeters
                            lblAuxOutUnits.Text = "Nm/blink"
                            maxValue = CType(EE, UserMemory5P0).DemandMax
                        Case UserMemory.UnitsType.Percent
                            lblAuxOutUnits.Text = "%/blink"
                            Mmap2cfg.MaxTq = 100
                            maxValue = Math.Truncate(CType(EE, UserMemory5P0).ConvertDemand(Mmap2cfg.MaxTq, EE.DemandUnits, UserMemory.UnitsType.OZ_FT))
                    End Select
                    ' The expression equals floor(2560 * max / (255 * scale)). With a scale of 1
                    ' and a maximum of 60: 255/60 = 4.25 and 2560/4.25 = 602.35, so 602 is kept in
                    ' OZ_FT and then shown converted to the current units with one decimal.
                    _auxOutBlinkEnglishUnits = Math.Floor(2560 / (CfmScl * (255 / maxValue)))
                    _auxOutBlinkTxt.Text = CType(EE, UserMemory5P0).ConvertDemand(_auxOutBlinkEnglishUnits, UserMemory.UnitsType.OZ_FT, EE.DemandUnits).ToString("F1")
                    ' Runs the blink validation with message boxes suppressed, so a computed value
                    ' outside the allowed range is clamped to the bound quietly.
                    If Not _valueValidated Then
                        _displayMessage = False
                        OnAuxOutBlinkValidating(_auxOutBlinkTxt, New System.ComponentModel.CancelEventArgs(False))
                    End If
                    _toolTips.SetToolTip(_auxOutBlinkTxt, "Torque/Blink")

                ElseIf (EE.RegMode = UserMemory.RegulationMode.RegulateToAirflow) Then

                    ' Airflow mode uses the same formula on AirflowDemandMax; in percent units
                    ' only MaxAF is set to 100 and the formula still uses the stored maximum. With
                    ' a scale of 2 and AirflowDemandMax 1200: 255/1200 = 0.2125, times 2 is 0.425,
                    ' and 2560/0.425 = 6023.5, floored to 6023. No validation pass follows in this
                    ' branch.
                    Select Case (EE.DemandUnits)
                        Case UserMemory.UnitsType.OZ_FT 'CFM Units
                            lblAuxOutUnits.Text = "CFM/blink"
                        Case UserMemory.UnitsType.NewtonMeters 'CMH units
                            lblAuxOutUnits.Text = "CMH/blink"
                        Case UserMemory.UnitsType.Percent
                            lblAuxOutUnits.Text = "%/blink"
                            Mmap2cfg.MaxAF = 100
                    End Select

                    _auxOutBlinkEnglishUnits = Math.Floor(2560 / (CfmScl * (255 / (CType(EE, UserMemory5P0).AirflowDemandMax))))
                    _toolTips.SetToolTip(_auxOutBlinkTxt, "Airflow/Blink")
                    _auxOutBlinkTxt.Text = CType(EE, UserMemory5P0).ConvertDemand(_auxOutBlinkEnglishUnits, UserMemory.UnitsType.OZ_FT, EE.DemandUnits).ToString("F1")
                End If
                ' Cleared after every computation, so the next user edit of the blink box goes
                ' through the full checks.
                _valueValidated = False

            Else
                ' Before configuration is complete only the cached field follows EE; the text box
                ' keeps what ReadOutputChannelFromEE wrote.
                _auxOutBlinkEnglishUnits = DirectCast(EE, UserMemory5P0).MultAuxOutBlink(False)
            End If
        End If
    End Sub
#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Rebuilds the high-limit rate combo from EE's HiLimRates and selects the entry whose slope in
    ''' HiLimRateSlopes equals the stored MultHiLimitRate, so the two arrays must be parallel.
    ''' Setting SelectedIndex raises OnHiLimitRateChanged, which writes the selected slope back to
    ''' EE.
    ''' </summary>
    Private Sub UpdateHiLimitRateOptions()
        Dim rateSlope As Integer

        If Me.EEIsSet Then
            rateSlope = Me._hiLimitRateCmb.SelectedIndex
            Me._hiLimitRateCmb.Items.Clear()

            Me._hiLimitRateCmb.Items.AddRange(DirectCast(EE, UserMemory5P0).HiLimRates)
            Me._hiLimitRateCmb.SelectedIndex = Array.IndexOf(DirectCast(EE, UserMemory5P0).HiLimRateSlopes, DirectCast(EE, UserMemory5P0).MultHiLimitRate)

            ' The oscillation row appears only when the application allows it; index 0 means
            ' oscillation on and index 1 off, the same mapping _hiLimitOscCmb_SelectedIndexChanged
            ' uses when writing back.
            If m_App.AllowHiLimitOscillation_5P0 Then
                _hiLimitOscLbl.Visible = True
                _hiLimitOscCmb.Visible = True
                If DirectCast(EE, UserMemory5P0).MultHiLimitOsc Then
                    _hiLimitOscCmb.SelectedIndex = 0
                Else
                    _hiLimitOscCmb.SelectedIndex = 1
                End If
            Else
                _hiLimitOscLbl.Visible = False
                _hiLimitOscCmb.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' On load the control refreshes with the image's operating mode, or with the default mode when
    ''' no image is assigned yet, which hides the data groups at run time.
    ''' </summary>
    Private Sub Ctl_Multiplier_DEC_Star_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If EE Is Nothing Then
            UpdateUserInterface(UserMemory.OperatingMode.zero)
        Else
            UpdateUserInterface(DirectCast(EE, UserMemory5P0).OpMode)
        End If
    End Sub

    ''' <summary>
    ''' Index 0 stores oscillation on; any other index stores it off.
    ''' </summary>
    Private Sub _hiLimitOscCmb_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _hiLimitOscCmb.SelectedIndexChanged
        If _hiLimitOscCmb.SelectedIndex = 0 Then
            DirectCast(EE, UserMemory5P0).MultHiLimitOsc = True
        Else
            DirectCast(EE, UserMemory5P0).MultHiLimitOsc = False
        End If
    End Sub

#End Region


#Region " UI Update specific Methods "
    ' Updates the UI enabled/disabled state 
    Private Sub UpdateControlVisibility(Optional ByVal objOpMode As UserMemory.OperatingMode = UserMemory.OperatingMode.zero)
        ' Only the zone, airflow and torque steps take the mode passed in; the others read EE
        ' directly or depend only on whether an image is set.
        Update2P3EmulateVisibility()
        UpdateTorqueCutbackVisibility()

        UpdateOutputChannelVisibility()
        UpdateHeatingBackupVisibility()
        UpdateCoolingHPVisibility()
        UpdateZoneControlVisibility(objOpMode)
        UpdateConstantAirflowVisibility(objOpMode)
        UpdateConstantTorqueVisibility(objOpMode)
    End Sub

    ''' <summary>
    ''' The emulation checkbox appears only for images imported from a 2P3 configuration; the
    ''' constants group title is fixed.
    ''' </summary>
    Private Sub Update2P3EmulateVisibility()
        If Not (Me.EEIsSet) Then
            Return
        End If
        _emulate2P3AirflowChk.Visible = DirectCast(EE, UserMemory5P0).ImportedFrom2P3
        _constantsDECStarGrp.Text = "Airflow Constants"
    End Sub

    ''' <summary>
    ''' In airflow regulation the airflow group shows the maximum and a minimum picker rebuilt from
    ''' DemandFloor, with the minimum row hidden in OFF and FanOnly. Without an image, or in torque
    ''' mode, the group is hidden at run time but kept visible in the designer so it can still be
    ''' laid out.
    ''' </summary>
    Private Sub UpdateConstantAirflowVisibility(Optional ByVal objOpMode As UserMemory.OperatingMode = UserMemory.OperatingMode.zero)
        If (Me.EEIsSet AndAlso EE.RegMode = UserMemory.RegulationMode.RegulateToAirflow) Then

            _constAirflowGrp.Visible = True
            Dim maxAirflow As Double = DirectCast(EE, UserMemory5P0).ConvertDemand(DirectCast(EE, UserMemory5P0).AirflowDemandMax, UserMemory.UnitsType.OZ_FT, EE.DemandUnits)
            _maxAirflowTxt.Text = maxAirflow.ToString("F0")
            _maxAirflowUnitslbl.Text = DemandUnitsString
            _minAirflowUnitslbl.Text = DemandUnitsString
            ' Setting the picker's SelectedIndex inside calculateMinDemandIndex raises
            ' cboMinAirflow_SelectedItemChanged, which stores the same index as DemandFloor and
            ' refreshes the minimum value text.
            calculateMinDemandIndex(cboMinAirflow, CType(EE, UserMemory5P0).DemandFloor)
            Select Case objOpMode
                Case UserMemory.OperatingMode.OFF, UserMemory.OperatingMode.FanOnly
                    _minAirflowLbl.Visible = False
                    cboMinAirflow.Visible = False
                    _minAirflowValueTxt.Visible = False
                    _minAirflowUnitslbl.Visible = False
                Case Else
                    _minAirflowLbl.Visible = True
                    cboMinAirflow.Visible = True
                    _minAirflowValueTxt.Visible = True
                    _minAirflowUnitslbl.Visible = True

            End Select
        Else
            If MyBase.DesignMode Then
                Me._constAirflowGrp.Visible = True
            Else
                Me._constAirflowGrp.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Torque counterpart: shown in torque regulation with DemandMax in display units and the same
    ''' kind of minimum picker, both pickers sharing DemandFloor.
    ''' </summary>
    Private Sub UpdateConstantTorqueVisibility(Optional ByVal objOpMode As UserMemory.OperatingMode = UserMemory.OperatingMode.zero)
        If (Me.EEIsSet AndAlso EE.RegMode = UserMemory.RegulationMode.RegulateToTorque) Then

            _constTorqueGrp.Visible = True
            Dim maxTorque As Double = DirectCast(EE, UserMemory5P0).ConvertDemand(DirectCast(EE, UserMemory5P0).DemandMax, UserMemory.UnitsType.OZ_FT, EE.DemandUnits)
            _maxTorqueTxt.Text = maxTorque.ToString("F0")
            _maxTorqueUnitslbl.Text = DemandUnitsString
            _minTorqueUnitslbl.Text = DemandUnitsString
            calculateMinDemandIndex(cboMinTorque, CType(EE, UserMemory5P0).DemandFloor)
            Select Case objOpMode
                Case UserMemory.OperatingMode.OFF, UserMemory.OperatingMode.FanOnly
                    _minTorqueLbl.Visible = False
                    cboMinTorque.Visible = False
                    _MinTorqueValue.Visible = False
                    _minTorqueUnitslbl.Visible = False
                Case Else
                    _minTorqueLbl.Visible = True
                    cboMinTorque.Visible = True
                    _MinTorqueValue.Visible = True
                    _minTorqueUnitslbl.Visible = True

            End Select
        Else
            If MyBase.DesignMode Then
                Me._constTorqueGrp.Visible = True
            Else
                Me._constTorqueGrp.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' The zone group shows only when an image is set, the passed mode is neither FanOnly nor OFF,
    ''' and line G is in zoning mode.
    ''' </summary>
    Private Sub UpdateZoneControlVisibility(Optional ByVal objOpMode As UserMemory.OperatingMode = UserMemory.OperatingMode.zero)
        If Me.EEIsSet AndAlso (objOpMode <> UserMemory.OperatingMode.FanOnly And Not objOpMode = UserMemory.OperatingMode.OFF) AndAlso DirectCast(EE, UserMemory5P0).LineG = UserMemory.Line_Master_Mode.Zoning Then
            _zoneControlGrp.Visible = True
        Else
            If MyBase.DesignMode Then
                Me._zoneControlGrp.Visible = True
            Else
                Me._zoneControlGrp.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike the zone check, this reads OpMode from EE rather than taking a parameter, so it
    ''' follows the stored mode even when a caller passes the default.
    ''' </summary>
    Private Sub UpdateCoolingHPVisibility()
        If Me.EEIsSet AndAlso (DirectCast(EE, UserMemory5P0).OpMode <> UserMemory.OperatingMode.FanOnly And Not DirectCast(EE, UserMemory5P0).OpMode = UserMemory.OperatingMode.OFF) Then
            _coolHeatPumpGrp.Visible = True
        Else
            If MyBase.DesignMode Then
                Me._coolHeatPumpGrp.Visible = True
            Else
                Me._coolHeatPumpGrp.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' The backup heat group needs only an image to be shown.
    ''' </summary>
    Private Sub UpdateHeatingBackupVisibility()
        If Me.EEIsSet Then
            _heatBackupGrp.Visible = True
        Else
            If MyBase.DesignMode Then
                Me._heatBackupGrp.Visible = True
            Else
                Me._heatBackupGrp.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' The low-speed row is shown for the under-speed and over/under-speed modes. The blink row is
    ''' only switched on here; UpdateUserInterface hides it for other modes after this runs.
    ''' </summary>
    Private Sub UpdateOutputChannelVisibility()
        If Me.EEIsSet Then
            Me._outChannelGrp.Visible = True

            If DirectCast(EE, UserMemory5P0).OutputState = UserMemory.Output_Mode.Limit_under_Speed Or DirectCast(EE, UserMemory5P0).OutputState = UserMemory.Output_Mode.Limit_over_under_Speed Then
                _auxOutLoSpeedLbl.Visible = True
                _auxOutLoSpeedCmb.Visible = True
            Else
                _auxOutLoSpeedLbl.Visible = False
                _auxOutLoSpeedCmb.Visible = False
            End If

            If DirectCast(EE, UserMemory5P0).OutputState = UserMemory.Output_Mode.Legacy_Blink Or DirectCast(EE, UserMemory5P0).OutputState = UserMemory.Output_Mode.EON_Blink Then
                Me._auxOutBlinkLbl.Visible = True
                Me._auxOutBlinkTxt.Visible = True
                lblAuxOutUnits.Visible = True
            End If
        Else
            If MyBase.DesignMode Then
                Me._outChannelGrp.Visible = True
            Else
                Me._outChannelGrp.Visible = False
            End If
        End If

    End Sub


    ''' <summary>
    ''' The torque cutback group needs only an image to be shown.
    ''' </summary>
    Private Sub UpdateTorqueCutbackVisibility()
        If Me.EEIsSet Then
            Me._torqueCutGrp.Visible = True
        Else
            If MyBase.DesignMode Then
                Me._torqueCutGrp.Visible = True
            Else
                Me._torqueCutGrp.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' The paste button is enabled only while the application clipboard holds data; with no
    ''' application the button keeps its current state.
    ''' </summary>
    Private Sub UpdatePasteFromClipBoardEnabled()
        If Not (Me.App Is Nothing) Then
            If (Me.App.Clipboard.IsEmpty()) Then
                Me._pasteConstBtn.Enabled = False
            Else
                Me._pasteConstBtn.Enabled = True
            End If
        End If
    End Sub
#End Region

#Region " User Interface Events "
    ''' <summary>
    ''' Copies the current airflow constants and maximum from EE into the application clipboard,
    ''' then enables the paste button to match.
    ''' </summary>
    Private Sub OnCopyAFConstantsClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _copyConstBtn.Click
        If Not (Me.App Is Nothing) Then
            With Me.App.Clipboard()
                ' Copy fills constants A to D, the version 2 constants Z to F and the maximum,
                ' which paste reads back.
                .DemandConstant(UserMemory.ConstantLetter.A) = CType(EE, UserMemory5P0).DemandConstant_Airflow(UserMemory.ConstantLetter.A, False)
                .DemandConstant(UserMemory.ConstantLetter.B) = CType(EE, UserMemory5P0).DemandConstant_Airflow(UserMemory.ConstantLetter.B, False)
                .DemandConstant(UserMemory.ConstantLetter.C) = CType(EE, UserMemory5P0).DemandConstant_Airflow(UserMemory.ConstantLetter.C, False)
                .DemandConstant(UserMemory.ConstantLetter.D) = CType(EE, UserMemory5P0).DemandConstant_Airflow(UserMemory.ConstantLetter.D, False)
                .DemandConstant2(UserMemory.ConstantLetter.Z) = CType(EE, UserMemory5P0).AirflowConstant_CCFM2(UserMemory.ConstantLetter.Z)
                .DemandConstant2(UserMemory.ConstantLetter.A) = CType(EE, UserMemory5P0).AirflowConstant_CCFM2(UserMemory.ConstantLetter.A)
                .DemandConstant2(UserMemory.ConstantLetter.B) = CType(EE, UserMemory5P0).AirflowConstant_CCFM2(UserMemory.ConstantLetter.B)
                .DemandConstant2(UserMemory.ConstantLetter.C) = CType(EE, UserMemory5P0).AirflowConstant_CCFM2(UserMemory.ConstantLetter.C)
                .DemandConstant2(UserMemory.ConstantLetter.D) = CType(EE, UserMemory5P0).AirflowConstant_CCFM2(UserMemory.ConstantLetter.D)
                .DemandConstant2(UserMemory.ConstantLetter.E) = CType(EE, UserMemory5P0).AirflowConstant_CCFM2(UserMemory.ConstantLetter.E)
                .DemandConstant2(UserMemory.ConstantLetter.F) = CType(EE, UserMemory5P0).AirflowConstant_CCFM2(UserMemory.ConstantLetter.F)
                .AirFlowDemandMax = CType(EE, UserMemory5P0).AirflowDemandMax
            End With
            Me.UpdatePasteFromClipBoardEnabled()
        End If
    End Sub

    ''' <summary>
    ''' Writes the clipboard constants and maximum into EE, then reads the airflow group back from
    ''' EE so the controls show what was stored. An empty clipboard leaves EE unchanged.
    ''' </summary>
    Private Sub OnPasteAFConstantsClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _pasteConstBtn.Click
        If Not (Me.App Is Nothing) Then
            Dim cb As ECM_Objects.Clip_Board = Me.App.Clipboard()
            If Not (cb.IsEmpty()) Then
                CType(EE, UserMemory5P0).DemandConstant_Airflow(UserMemory.ConstantLetter.A, False) = cb.DemandConstant(UserMemory.ConstantLetter.A)
                CType(EE, UserMemory5P0).DemandConstant_Airflow(UserMemory.ConstantLetter.B, False) = cb.DemandConstant(UserMemory.ConstantLetter.B)
                CType(EE, UserMemory5P0).DemandConstant_Airflow(UserMemory.ConstantLetter.C, False) = cb.DemandConstant(UserMemory.ConstantLetter.C)
                CType(EE, UserMemory5P0).DemandConstant_Airflow(UserMemory.ConstantLetter.D, False) = cb.DemandConstant(UserMemory.ConstantLetter.D)
                CType(EE, UserMemory5P0).AirflowConstant_CCFM2(UserMemory.ConstantLetter.Z) = cb.DemandConstant2(UserMemory.ConstantLetter.Z)
                CType(EE, UserMemory5P0).AirflowConstant_CCFM2(UserMemory.ConstantLetter.A) = cb.DemandConstant2(UserMemory.ConstantLetter.A)
                CType(EE, UserMemory5P0).AirflowConstant_CCFM2(UserMemory.ConstantLetter.B) = cb.DemandConstant2(UserMemory.ConstantLetter.B)
                CType(EE, UserMemory5P0).AirflowConstant_CCFM2(UserMemory.ConstantLetter.C) = cb.DemandConstant2(UserMemory.ConstantLetter.C)
                CType(EE, UserMemory5P0).AirflowConstant_CCFM2(UserMemory.ConstantLetter.D) = cb.DemandConstant2(UserMemory.ConstantLetter.D)
                CType(EE, UserMemory5P0).AirflowConstant_CCFM2(UserMemory.ConstantLetter.E) = cb.DemandConstant2(UserMemory.ConstantLetter.E)
                CType(EE, UserMemory5P0).AirflowConstant_CCFM2(UserMemory.ConstantLetter.F) = cb.DemandConstant2(UserMemory.ConstantLetter.F)

                CType(EE, UserMemory5P0).AirflowDemandMax = cb.AirFlowDemandMax
                ' Only the local reference is dropped; nothing here clears the clipboard, so the
                ' same constants can be pasted again.
                cb = Nothing
                Me.UpdatePasteFromClipBoardEnabled()
                Me.ReadConstantAirflowFromEE()
            End If
        End If
    End Sub

#End Region

#Region " Read Sub "
    ''' <summary>
    ''' Loads every group from EE into the controls. Returns at once without an image or while a
    ''' read is already running. The flags set first suspend EE's automatic GUI updates, UI
    ''' refreshes and the zone and emulate write-back handlers; combo handlers without a
    ''' _readingFromEE check, such as the rate, output and fan ones, still write their selection
    ''' back to EE as it is set.
    ''' </summary>
    Private Sub ReadFromEE()
        If (Not (Me.EEIsSet) OrElse Me._readingFromEE) Then
            Return
        End If
        Try
            'turn off Gui Auto update events
            Me.EE.GUIDAutoUpdateAllowed = False
            Me._EnableUIUpdates = False
            Me._readingFromEE = True
            Me._emulate2P3AirflowChk.Checked = DirectCast(EE, UserMemory5P0).Emulate2P3Airflow
            Me.UpdateHiLimitRateOptions()
            Me.ReadTorqueCutbackFromEE()
            Me.ReadOutputChannelFromEE()
            Me.ReadHeatingBackupHeatFromEE()
            Me.ReadCoolingHeatPumpFromEE()
            Me.ReadZoneControlFromEE()
            Me.ReadConstantAirflowFromEE()
            Me.ReadConstantTorqueFromEE()

            Me._EnableUIUpdates = True
            Me._readingFromEE = False
            'turn on Gui Auto update events
            Me.EE.GUIDAutoUpdateAllowed = True

        Catch ex As Exception
            ' On failure the three flags are restored before the error is wrapped, so the control
            ' is not left with refreshes and automatic updates switched off. Here and at the
            ' normal end GUIDAutoUpdateAllowed is set to True rather than restored to an earlier
            ' value.
            Me._EnableUIUpdates = True
            Me._readingFromEE = False
            Me.EE.GUIDAutoUpdateAllowed = True
            Throw New ECM_Toolbox_Exception_Lib.CustomerConfigException("Error Reading from EE while in Customer Configuration Screen.", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the high-limit speed, then selects the rate entry matching the stored rate rounded to
    ''' a multiple of 4 and capped at the largest slope. Math.Round rounds halves to even, so a
    ''' stored 10 gives 10/4 = 2.5, rounded to 2, and a slope of 8, while a stored 14 gives 3.5,
    ''' rounded to 4, and 16.
    ''' </summary>
    Private Sub ReadTorqueCutbackFromEE()
        Me._hiLimitSpeedTxt.Text = DirectCast(EE, UserMemory5P0).MultHiLimitSpeed(False).ToString

        Dim rateSlope As Short = Convert.ToInt16(Math.Round(DirectCast(EE, UserMemory5P0).MultHiLimitRate / 4) * 4)

        If (rateSlope > DirectCast(EE, UserMemory5P0).HiLimRateSlopes(DirectCast(EE, UserMemory5P0).HiLimRateSlopes.Count - 1)) Then
            rateSlope = DirectCast(EE, UserMemory5P0).HiLimRateSlopes(DirectCast(EE, UserMemory5P0).HiLimRateSlopes.Count - 1)
        End If

        Dim MultHiLimitRateIndex As Integer
        For MultHiLimitRateIndex = 0 To DirectCast(EE, UserMemory5P0).HiLimRateSlopes.Count - 1
            If (rateSlope = DirectCast(EE, UserMemory5P0).HiLimRateSlopes(MultHiLimitRateIndex)) Then
                Exit For
            End If
        Next
        ' After a full loop with no match the index equals the slope count, so the fallback
        ' selects the entry at index 1.
        If (MultHiLimitRateIndex < DirectCast(EE, UserMemory5P0).HiLimRateSlopes.Count) Then
            Me._hiLimitRateCmb.SelectedIndex = MultHiLimitRateIndex
        Else
            Me._hiLimitRateCmb.SelectedIndex = 1
        End If
    End Sub

    ''' <summary>
    ''' The output mode must be one of OutputStates; any other stored mode raises
    ''' ArgumentOutOfRangeException, which ReadFromEE wraps.
    ''' </summary>
    Private Sub ReadOutputChannelFromEE()
        Dim outputState As Integer = Array.IndexOf(Me.OutputStates, DirectCast(EE, UserMemory5P0).OutputState)
        If (outputState = -1) Then
            Throw New ArgumentOutOfRangeException("Output State Auxiliary from EE was out of range expected by UI")
        Else
            _auxOutCmb.SelectedIndex = outputState
        End If

        Dim multAuxOutLoSpeedIndex As Integer
        For multAuxOutLoSpeedIndex = 0 To Me.MultAuxOutLoSpeeds.Count - 1
            If (DirectCast(EE, UserMemory5P0).MultAuxOutLoSpeed <= Me.MultAuxOutLoSpeeds(multAuxOutLoSpeedIndex)) Then
                Me._auxOutLoSpeedCmb.SelectedIndex = multAuxOutLoSpeedIndex
                Exit For
            End If
        Next

        ' Shows the stored blink value with one decimal; ComputeAuxOutBlink may replace it once
        ' configuration is complete.
        _auxOutBlinkTxt.Text = DirectCast(EE, UserMemory5P0).MultAuxOutBlink(False).ToString("F1")
    End Sub

    ''' <summary>
    ''' Both boxes use three decimals, the format the K validators also write back.
    ''' </summary>
    Private Sub ReadHeatingBackupHeatFromEE()
        _kCombTxt.Text = DirectCast(EE, UserMemory5P0).MultK(UserMemory.Multiplier_K_Factor.KComb, False).ToString("F3")
        _kEMTxt.Text = DirectCast(EE, UserMemory5P0).MultK(UserMemory.Multiplier_K_Factor.Emerg, False).ToString("F3")
    End Sub

    ''' <summary>
    ''' The fan combo gets the first table entry at or above the stored factor; a factor above 1.0
    ''' matches nothing and leaves the selection unchanged.
    ''' </summary>
    Private Sub ReadCoolingHeatPumpFromEE()
        Dim multKindex As Integer
        Dim multK As Single = DirectCast(EE, UserMemory5P0).MultK(UserMemory.Multiplier_K_Factor.KFan, False)
        For multKindex = 0 To Me.KFanValues.Count - 1
            If multK <= Me.KFanValues(multKindex) Then
                Me._kFanCmb.SelectedIndex = multKindex
                Exit For
            End If
        Next
        _kDeHumTxt.Text = DirectCast(EE, UserMemory5P0).MultK(UserMemory.Multiplier_K_Factor.DeHum, False).ToString("F3")
        _k2SpdHiTxt.Text = DirectCast(EE, UserMemory5P0).MultK(UserMemory.Multiplier_K_Factor.Y1Y2, False).ToString("F3")
        _k2SpdLoTxt.Text = DirectCast(EE, UserMemory5P0).MultK(UserMemory.Multiplier_K_Factor.YlineOnly, False).ToString("F3")
    End Sub

    ''' <summary>
    ''' Each stored zone multiplier is used directly as the combo index, so the combos' item order
    ''' must match the stored codes; the zone write handlers store SelectedIndex the same way.
    ''' </summary>
    Private Sub ReadZoneControlFromEE()
        Dim multKzoneIndex As Integer = DirectCast(EE, UserMemory5P0).MultKZone(UserMemory.Multiplier_K_Zone.Cool)
        Me._zoneCoolCmb.SelectedIndex = multKzoneIndex

        multKzoneIndex = DirectCast(EE, UserMemory5P0).MultKZone(UserMemory.Multiplier_K_Zone.Emerg)
        Me._zoneEMCmb.SelectedIndex = multKzoneIndex

        multKzoneIndex = DirectCast(EE, UserMemory5P0).MultKZone(UserMemory.Multiplier_K_Zone.Heat)
        Me._zoneHeatCmb.SelectedIndex = multKzoneIndex

        multKzoneIndex = DirectCast(EE, UserMemory5P0).MultKZone(UserMemory.Multiplier_K_Zone.HeatPump)
        Me._zoneHPCmb.SelectedIndex = multKzoneIndex
    End Sub

    ''' <summary>
    ''' Shows the airflow maximum, rebuilds the minimum picker, and loads the version 1 constants A
    ''' to D and the version 2 constants Z to F into their two editors.
    ''' </summary>
    Private Sub ReadConstantAirflowFromEE()
        Dim maxAirflow As Double = DirectCast(EE, UserMemory5P0).ConvertDemand(DirectCast(EE, UserMemory5P0).AirflowDemandMax, UserMemory.UnitsType.OZ_FT, EE.DemandUnits)
        Me._maxAirflowTxt.Text = maxAirflow.ToString("F0")
        calculateMinDemandIndex(cboMinAirflow, CType(EE, UserMemory5P0).DemandFloor)

        Me._airFlowConstCtrl.ConstantA1 = CType(EE, UserMemory5P0).DemandConstant_Airflow(UserMemory.ConstantLetter.A, False)
        Me._airFlowConstCtrl.ConstantA2 = CType(EE, UserMemory5P0).DemandConstant_Airflow(UserMemory.ConstantLetter.B, False)
        Me._airFlowConstCtrl.ConstantA3 = CType(EE, UserMemory5P0).DemandConstant_Airflow(UserMemory.ConstantLetter.C, False)
        Me._airFlowConstCtrl.ConstantA4 = CType(EE, UserMemory5P0).DemandConstant_Airflow(UserMemory.ConstantLetter.D, False)

        Me._airFlowConstCtrl2.ConstantA0 = CType(EE, UserMemory5P0).AirflowConstant_CCFM2(UserMemory.ConstantLetter.Z)
        Me._airFlowConstCtrl2.ConstantA1 = CType(EE, UserMemory5P0).AirflowConstant_CCFM2(UserMemory.ConstantLetter.A)
        Me._airFlowConstCtrl2.ConstantA2 = CType(EE, UserMemory5P0).AirflowConstant_CCFM2(UserMemory.ConstantLetter.B)
        Me._airFlowConstCtrl2.ConstantA3 = CType(EE, UserMemory5P0).AirflowConstant_CCFM2(UserMemory.ConstantLetter.C)
        Me._airFlowConstCtrl2.ConstantA4 = CType(EE, UserMemory5P0).AirflowConstant_CCFM2(UserMemory.ConstantLetter.D)
        Me._airFlowConstCtrl2.ConstantA5 = CType(EE, UserMemory5P0).AirflowConstant_CCFM2(UserMemory.ConstantLetter.E)
        Me._airFlowConstCtrl2.ConstantA6 = CType(EE, UserMemory5P0).AirflowConstant_CCFM2(UserMemory.ConstantLetter.F)
    End Sub

    ''' <summary>
    ''' Writes all seven version 2 constants to EE and then reads each back, so the editor displays
    ''' EE's values wherever they differ from what was typed.
    ''' </summary>
    Private Sub _airFlowConstCtrl2_ValueChanged() Handles _airFlowConstCtrl2.ValueChanged
        CType(EE, UserMemory5P0).AirflowConstant_CCFM2(UserMemory.ConstantLetter.Z) = Me._airFlowConstCtrl2.ConstantA0
        CType(EE, UserMemory5P0).AirflowConstant_CCFM2(UserMemory.ConstantLetter.A) = Me._airFlowConstCtrl2.ConstantA1
        CType(EE, UserMemory5P0).AirflowConstant_CCFM2(UserMemory.ConstantLetter.B) = Me._airFlowConstCtrl2.ConstantA2
        CType(EE, UserMemory5P0).AirflowConstant_CCFM2(UserMemory.ConstantLetter.C) = Me._airFlowConstCtrl2.ConstantA3
        CType(EE, UserMemory5P0).AirflowConstant_CCFM2(UserMemory.ConstantLetter.D) = Me._airFlowConstCtrl2.ConstantA4
        CType(EE, UserMemory5P0).AirflowConstant_CCFM2(UserMemory.ConstantLetter.E) = Me._airFlowConstCtrl2.ConstantA5
        CType(EE, UserMemory5P0).AirflowConstant_CCFM2(UserMemory.ConstantLetter.F) = Me._airFlowConstCtrl2.ConstantA6

        Me._airFlowConstCtrl2.ConstantA0 = CType(EE, UserMemory5P0).AirflowConstant_CCFM2(UserMemory.ConstantLetter.Z)
        Me._airFlowConstCtrl2.ConstantA1 = CType(EE, UserMemory5P0).AirflowConstant_CCFM2(UserMemory.ConstantLetter.A)
        Me._airFlowConstCtrl2.ConstantA2 = CType(EE, UserMemory5P0).AirflowConstant_CCFM2(UserMemory.ConstantLetter.B)
        Me._airFlowConstCtrl2.ConstantA3 = CType(EE, UserMemory5P0).AirflowConstant_CCFM2(UserMemory.ConstantLetter.C)
        Me._airFlowConstCtrl2.ConstantA4 = CType(EE, UserMemory5P0).AirflowConstant_CCFM2(UserMemory.ConstantLetter.D)
        Me._airFlowConstCtrl2.ConstantA5 = CType(EE, UserMemory5P0).AirflowConstant_CCFM2(UserMemory.ConstantLetter.E)
        Me._airFlowConstCtrl2.ConstantA6 = CType(EE, UserMemory5P0).AirflowConstant_CCFM2(UserMemory.ConstantLetter.F)
    End Sub

    ''' <summary>
    ''' Index 1 selects algorithm version 2 and its constants editor; any other index, including
    ''' none, selects version 1. The editors are swapped even without an image.
    ''' </summary>
    Private Sub cmbAlgVer_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAlgVer.SelectedIndexChanged
        If cmbAlgVer.SelectedIndex = 1 Then
            _airFlowConstCtrl.Visible = False
            _airFlowConstCtrl2.Visible = True
            If EE IsNot Nothing Then
                DirectCast(EE, UserMemory5P0).CCFM_Version = 2
            End If
        Else
            _airFlowConstCtrl.Visible = True
            _airFlowConstCtrl2.Visible = False
            If EE IsNot Nothing Then
                DirectCast(EE, UserMemory5P0).CCFM_Version = 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Torque counterpart of the airflow read: the maximum in display units and the minimum picker
    ''' rebuilt from DemandFloor.
    ''' </summary>
    Private Sub ReadConstantTorqueFromEE()
        Dim maxTorque As Double = DirectCast(EE, UserMemory5P0).ConvertDemand(DirectCast(EE, UserMemory5P0).DemandMax, UserMemory.UnitsType.OZ_FT, EE.DemandUnits)
        Me._maxTorqueTxt.Text = maxTorque.ToString("F0")
        calculateMinDemandIndex(cboMinTorque, CType(EE, UserMemory5P0).DemandFloor)
    End Sub
#End Region

#Region " Write Events "

    ''' <summary>
    ''' Rejects text that is not a Short and values outside 200 to 2000; either failure cancels so
    ''' focus stays in the box. A parse failure exits before the text is touched, while a range
    ''' failure still rewrites the text in canonical form, for example "0150" as "150".
    ''' </summary>
    Private Sub OnHiLimitSpeedValidating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _hiLimitSpeedTxt.Validating
        Dim hiLimitSpeed As Short
        If (Not (Short.TryParse(Me._hiLimitSpeedTxt.Text, hiLimitSpeed))) Then
            MessageBox.Show("High Limit Speed Multiplier must be a integer value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
            Exit Sub
        End If
        If (hiLimitSpeed < Ctl_Multiplier_DEC_Star.MinMultHiLimitSpeed Or hiLimitSpeed > Ctl_Multiplier_DEC_Star.MaxMultHiLimitSpeed) Then
            MessageBox.Show(String.Format("High Limit Speed Multiplier must be a integer between {0} and {1}.", Ctl_Multiplier_DEC_Star.MinMultHiLimitSpeed, Ctl_Multiplier_DEC_Star.MaxMultHiLimitSpeed), "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        End If
        Me._hiLimitSpeedTxt.Text = hiLimitSpeed.ToString
    End Sub

    ''' <summary>
    ''' Runs after validation succeeds and writes only when the text was edited since the box gained
    ''' focus; reading the value back shows what EE actually holds.
    ''' </summary>
    Private Sub OnHiLimitSpeedValidated(ByVal sender As Object, ByVal e As System.EventArgs) Handles _hiLimitSpeedTxt.Validated
        If Me.valueChanged Then
            DirectCast(EE, UserMemory5P0).MultHiLimitSpeed(False) = Short.Parse(Me._hiLimitSpeedTxt.Text)
            Me._hiLimitSpeedTxt.Text = DirectCast(EE, UserMemory5P0).MultHiLimitSpeed(False).ToString
            Me.valueChanged = False
        End If

    End Sub

    ''' <summary>
    ''' The combo index selects the slope from the parallel HiLimRateSlopes array.
    ''' </summary>
    Private Sub OnHiLimitRateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _hiLimitRateCmb.SelectedIndexChanged
        DirectCast(EE, UserMemory5P0).MultHiLimitRate() = DirectCast(EE, UserMemory5P0).HiLimRateSlopes(Me._hiLimitRateCmb.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Stores the mode at the selected position of OutputStates, then refreshes visibility so the
    ''' low-speed and blink rows follow the new mode. The blink figure is recomputed only when the
    ''' selected item's text contains "Blink Mode", so the labels of both blink modes must contain
    ''' that phrase.
    ''' </summary>
    Private Sub OnAuxOutputChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _auxOutCmb.SelectedIndexChanged
        DirectCast(EE, UserMemory5P0).OutputState = Me.OutputStates(_auxOutCmb.SelectedIndex())
        Me.UpdateUserInterface(DirectCast(EE, UserMemory5P0).OpMode)
        If (_auxOutCmb.SelectedItem IsNot Nothing AndAlso _auxOutCmb.SelectedItem.ToString.Contains("Blink Mode") = True) Then
            ComputeAuxOutBlink()
        End If

    End Sub

    ''' <summary>
    ''' Stores the threshold at the selected position of MultAuxOutLoSpeeds.
    ''' </summary>
    Private Sub OnAuxOutLoSpeedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _auxOutLoSpeedCmb.SelectedIndexChanged
        DirectCast(EE, UserMemory5P0).MultAuxOutLoSpeed() = Me.MultAuxOutLoSpeeds(Me._auxOutLoSpeedCmb.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Checks the blink text unless _valueValidated is set. A non-number cancels; a value below
    ''' MinMultAuxOutBlink is raised to it and one above the mode's limit is lowered to it, each
    ''' with a message only while _displayMessage is set. The resulting value becomes the text and
    ''' is cached in OZ_FT.
    ''' </summary>
    Private Sub OnAuxOutBlinkValidating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _auxOutBlinkTxt.Validating
        If Not _valueValidated Then
            Dim blinkNum As Double
            If (Not Double.TryParse(Me._auxOutBlinkTxt.Text, blinkNum)) Then
                MessageBox.Show("Auxiliary Output Blink Multiplier could not be parsed into a 'double' type.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.Cancel = True
                Return
            Else
                If (blinkNum < MinMultAuxOutBlink) Then
                    blinkNum = MinMultAuxOutBlink
                    If _displayMessage Then
                        MessageBox.Show("Auxiliary Output Blink Multiplier minimum value must be " + blinkNum.ToString("F1") + " or greater. Reset to minimum value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                Else
                    ' The maximum comes from applying CalcMultAuxOutBlink twice, first to the
                    ' regulation maximum and then to the rounded result; in a regulation mode
                    ' other than airflow or torque the limit stays NaN and no maximum is applied.
                    Dim maxBlinkLimit As Double = Double.NaN
                    If EE.RegMode = UserMemory.RegulationMode.RegulateToAirflow Then
                        maxBlinkLimit = Math.Round(DirectCast(EE, UserMemory5P0).CalcMultAuxOutBlink(CShort(Math.Round(DirectCast(EE, UserMemory5P0).CalcMultAuxOutBlink(DirectCast(EE, UserMemory5P0).AirflowDemandMax)))))
                    ElseIf EE.RegMode = UserMemory.RegulationMode.RegulateToTorque Then
                        maxBlinkLimit = Math.Round(DirectCast(EE, UserMemory5P0).CalcMultAuxOutBlink(CShort(Math.Round(DirectCast(EE, UserMemory5P0).CalcMultAuxOutBlink(CShort(Mmap2cfg.MaxTq))))))
                    End If
                    If (Not (Double.IsNaN(maxBlinkLimit)) AndAlso blinkNum > maxBlinkLimit) Then
                        blinkNum = maxBlinkLimit
                        If _displayMessage Then
                            MessageBox.Show("Auxiliary Output Blink Multiplier maximum value must be " + blinkNum.ToString("F1") + " or less. Reset to maximum value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    End If
                End If

                ' The handler is detached while the text is rewritten so the write cannot run this
                ' validation again, then reattached.
                RemoveHandler Me._auxOutBlinkTxt.Validating, AddressOf OnAuxOutBlinkValidating
                _auxOutBlinkEnglishUnits = DirectCast(EE, UserMemory5P0).ConvertDemand(blinkNum, EE.DemandUnits, UserMemory.UnitsType.OZ_FT)
                Me._auxOutBlinkTxt.Text = blinkNum.ToString("F1")
                AddHandler Me._auxOutBlinkTxt.Validating, AddressOf OnAuxOutBlinkValidating
            End If
        End If
        _displayMessage = True
    End Sub

    ''' <summary>
    ''' For an edited value the text is converted to OZ_FT, rounded by CInt (halves to even, so 12.5
    ''' becomes 12) and stored as a 16-bit value; a value outside the Int16 range raises an error
    ''' that is shown in a message box instead of propagating.
    ''' </summary>
    Private Sub OnAuxOutBlinkValidated(ByVal sender As Object, ByVal e As EventArgs) Handles _auxOutBlinkTxt.Validated
        If Me.valueChanged Then
            Try
                CType(EE, UserMemory5P0).MultAuxOutBlink(False) = Int16.Parse(CStr(CInt(CType(EE, UserMemory5P0).ConvertDemand(Double.Parse(Me._auxOutBlinkTxt.Text), EE.DemandUnits, UserMemory.UnitsType.OZ_FT))))
            Catch ex As Exception
                MsgBox(ex.Message, , "Error setting Out Blink")
            End Try
            Me.valueChanged = False
        End If
    End Sub

    ''' <summary>
    ''' Pattern shared by the K validators: parse as Single, cancel on failure or outside 0 to 2,
    ''' and rewrite the text with three decimals. The range check still runs after a failed parse,
    ''' where the value is 0, so unparsable text is replaced by 0.000 while focus stays in the box.
    ''' </summary>
    Private Sub OnKCombValidating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _kCombTxt.Validating
        Dim kComb As Single
        If (Not (Single.TryParse(Me._kCombTxt.Text, kComb))) Then
            MessageBox.Show("K Comb must be a integer value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        End If
        If (kComb < Ctl_Multiplier_DEC_Star.MinKComb Or kComb > Ctl_Multiplier_DEC_Star.MaxKComb) Then
            MessageBox.Show(String.Format("K Comb must be a integer between {0} and {1}.", Ctl_Multiplier_DEC_Star.MinKComb, Ctl_Multiplier_DEC_Star.MaxKComb), "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        End If
        Me._kCombTxt.Text = kComb.ToString("F3")
    End Sub

    ''' <summary>
    ''' Writes the edited K value and reads it back with three decimals; the EM, DeHum and two-speed
    ''' handlers below follow the same pattern with their own factor.
    ''' </summary>
    Private Sub OnKCombValidated(ByVal sender As Object, ByVal e As System.EventArgs) Handles _kCombTxt.Validated
        If Me.valueChanged Then
            DirectCast(EE, UserMemory5P0).MultK(UserMemory.Multiplier_K_Factor.KComb, False) = Single.Parse(Me._kCombTxt.Text)
            Me._kCombTxt.Text = DirectCast(EE, UserMemory5P0).MultK(UserMemory.Multiplier_K_Factor.KComb, False).ToString("F3")
            Me.valueChanged = False
        End If
    End Sub

    Private Sub OnKEMValidating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _kEMTxt.Validating
        Dim kEM As Single
        If (Not (Single.TryParse(Me._kEMTxt.Text, kEM))) Then
            MessageBox.Show("K EM must be a integer value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        End If
        If (kEM < Ctl_Multiplier_DEC_Star.MinKEM Or kEM > Ctl_Multiplier_DEC_Star.MaxKEM) Then
            MessageBox.Show(String.Format("K EM must be a integer between {0} and {1}.", Ctl_Multiplier_DEC_Star.MinKEM, Ctl_Multiplier_DEC_Star.MaxKEM), "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        End If
        Me._kEMTxt.Text = kEM.ToString("F3")
    End Sub

    Private Sub OnKEMValidated(ByVal sender As Object, ByVal e As System.EventArgs) Handles _kEMTxt.Validated
        If Me.valueChanged Then
            DirectCast(EE, UserMemory5P0).MultK(UserMemory.Multiplier_K_Factor.Emerg, False) = Single.Parse(Me._kEMTxt.Text)
            Me._kEMTxt.Text = DirectCast(EE, UserMemory5P0).MultK(UserMemory.Multiplier_K_Factor.Emerg, False).ToString("F3")
            Me.valueChanged = False
        End If
    End Sub

    ''' <summary>
    ''' The combo index selects the factor from KFanValues; this also runs while ReadFromEE sets the
    ''' combo, storing the table entry chosen for the stored value.
    ''' </summary>
    Private Sub OnKFanChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _kFanCmb.SelectedIndexChanged
        DirectCast(EE, UserMemory5P0).MultK(UserMemory.Multiplier_K_Factor.KFan, False) = Me.KFanValues(_kFanCmb.SelectedIndex)
    End Sub

    Private Sub OnKDeHumValidating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _kDeHumTxt.Validating
        Dim kDeHum As Single
        If (Not (Single.TryParse(Me._kDeHumTxt.Text, kDeHum))) Then
            MessageBox.Show("K DeHum must be a integer value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        End If
        If (kDeHum < Ctl_Multiplier_DEC_Star.MinKDeHum Or kDeHum > Ctl_Multiplier_DEC_Star.MaxKDeHum) Then
            MessageBox.Show(String.Format("K DeHum must be a integer between {0} and {1}.", Ctl_Multiplier_DEC_Star.MinKDeHum, Ctl_Multiplier_DEC_Star.MaxKDeHum), "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        End If
        Me._kDeHumTxt.Text = kDeHum.ToString("F3")
    End Sub

    Private Sub OnKDeHumValidated(ByVal sender As Object, ByVal e As System.EventArgs) Handles _kDeHumTxt.Validated
        If Me.valueChanged Then
            DirectCast(EE, UserMemory5P0).MultK(UserMemory.Multiplier_K_Factor.DeHum, False) = Single.Parse(Me._kDeHumTxt.Text)
            Me._kDeHumTxt.Text = DirectCast(EE, UserMemory5P0).MultK(UserMemory.Multiplier_K_Factor.DeHum, False).ToString("F3")
            Me.valueChanged = False
        End If
    End Sub

    Private Sub OnK2SpdHiValidating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _k2SpdHiTxt.Validating
        Dim k2SpdHi As Single
        If (Not (Single.TryParse(Me._k2SpdHiTxt.Text, k2SpdHi))) Then
            MessageBox.Show("K 2SpdHi must be a integer value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        End If
        If (k2SpdHi < Ctl_Multiplier_DEC_Star.MinK2SpdHi Or k2SpdHi > Ctl_Multiplier_DEC_Star.MaxK2SpdHi) Then
            MessageBox.Show(String.Format("K 2SpdHi must be a integer between {0} and {1}.", Ctl_Multiplier_DEC_Star.MinK2SpdHi, Ctl_Multiplier_DEC_Star.MaxK2SpdHi), "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        End If
        Me._k2SpdHiTxt.Text = k2SpdHi.ToString("F3")
    End Sub

    Private Sub OnK2SpdHiValidated(ByVal sender As Object, ByVal e As System.EventArgs) Handles _k2SpdHiTxt.Validated
        If Me.valueChanged Then
            DirectCast(EE, UserMemory5P0).MultK(UserMemory.Multiplier_K_Factor.Y1Y2, False) = Single.Parse(Me._k2SpdHiTxt.Text)
            Me._k2SpdHiTxt.Text = DirectCast(EE, UserMemory5P0).MultK(UserMemory.Multiplier_K_Factor.Y1Y2, False).ToString("F3")
            Me.valueChanged = False
        End If
    End Sub

    Private Sub OnK2SpdLoValidating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _k2SpdLoTxt.Validating
        Dim k2SpdLo As Single
        If (Not (Single.TryParse(Me._k2SpdLoTxt.Text, k2SpdLo))) Then
            MessageBox.Show("K 2SpdLo must be a integer value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        End If
        If (k2SpdLo < Ctl_Multiplier_DEC_Star.MinK2SpdLo Or k2SpdLo > Ctl_Multiplier_DEC_Star.MaxK2SpdLo) Then
            MessageBox.Show(String.Format("K 2SpdLo must be a integer between {0} and {1}.", Ctl_Multiplier_DEC_Star.MinK2SpdLo, Ctl_Multiplier_DEC_Star.MaxK2SpdLo), "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        End If
        Me._k2SpdLoTxt.Text = k2SpdLo.ToString("F3")
    End Sub

    Private Sub OnK2SpdLoValidated(ByVal sender As Object, ByVal e As System.EventArgs) Handles _k2SpdLoTxt.Validated
        If Me.valueChanged Then
            DirectCast(EE, UserMemory5P0).MultK(UserMemory.Multiplier_K_Factor.YlineOnly, False) = Single.Parse(Me._k2SpdLoTxt.Text)
            Me._k2SpdLoTxt.Text = DirectCast(EE, UserMemory5P0).MultK(UserMemory.Multiplier_K_Factor.YlineOnly, False).ToString("F3")
            Me.valueChanged = False
        End If
    End Sub

    ''' <summary>
    ''' Each zone handler stores the combo index as that zone's multiplier, but not while ReadFromEE
    ''' is setting the combos.
    ''' </summary>
    Private Sub OnZoneCoolChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _zoneCoolCmb.SelectedIndexChanged
        If Not (Me._readingFromEE) Then
            DirectCast(EE, UserMemory5P0).MultKZone(UserMemory.Multiplier_K_Zone.Cool) = Me._zoneCoolCmb.SelectedIndex
        End If
    End Sub

    Private Sub OnZoneEMChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _zoneEMCmb.SelectedIndexChanged
        If Not (Me._readingFromEE) Then
            DirectCast(EE, UserMemory5P0).MultKZone(UserMemory.Multiplier_K_Zone.Emerg) = Me._zoneEMCmb.SelectedIndex
        End If
    End Sub

    Private Sub OnZoneHeatChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _zoneHeatCmb.SelectedIndexChanged
        If Not (Me._readingFromEE) Then
            DirectCast(EE, UserMemory5P0).MultKZone(UserMemory.Multiplier_K_Zone.Heat) = Me._zoneHeatCmb.SelectedIndex
        End If
    End Sub

    Private Sub OnZoneHPChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _zoneHPCmb.SelectedIndexChanged
        If Not (Me._readingFromEE) Then
            DirectCast(EE, UserMemory5P0).MultKZone(UserMemory.Multiplier_K_Zone.HeatPump) = Me._zoneHPCmb.SelectedIndex
        End If
    End Sub

    ''' <summary>
    ''' Stores version 1 constants A to D with the emulation checkbox as the second argument, then
    ''' reads them back with False so the editor shows them as EE returns them.
    ''' </summary>
    Private Sub _airFlowConstCtrl_ValueChanged() Handles _airFlowConstCtrl.ValueChanged
        DirectCast(EE, UserMemory5P0).DemandConstant_Airflow(UserMemory.ConstantLetter.A, _emulate2P3AirflowChk.Checked) = Me._airFlowConstCtrl.ConstantA1
        DirectCast(EE, UserMemory5P0).DemandConstant_Airflow(UserMemory.ConstantLetter.B, _emulate2P3AirflowChk.Checked) = Me._airFlowConstCtrl.ConstantA2
        DirectCast(EE, UserMemory5P0).DemandConstant_Airflow(UserMemory.ConstantLetter.C, _emulate2P3AirflowChk.Checked) = Me._airFlowConstCtrl.ConstantA3
        DirectCast(EE, UserMemory5P0).DemandConstant_Airflow(UserMemory.ConstantLetter.D, _emulate2P3AirflowChk.Checked) = Me._airFlowConstCtrl.ConstantA4

        Me._airFlowConstCtrl.ConstantA1 = DirectCast(EE, UserMemory5P0).DemandConstant_Airflow(UserMemory.ConstantLetter.A, False)
        Me._airFlowConstCtrl.ConstantA2 = DirectCast(EE, UserMemory5P0).DemandConstant_Airflow(UserMemory.ConstantLetter.B, False)
        Me._airFlowConstCtrl.ConstantA3 = DirectCast(EE, UserMemory5P0).DemandConstant_Airflow(UserMemory.ConstantLetter.C, False)
        Me._airFlowConstCtrl.ConstantA4 = DirectCast(EE, UserMemory5P0).DemandConstant_Airflow(UserMemory.ConstantLetter.D, False)
    End Sub
   
    ''' <summary>
    ''' Accepts a number between 0 and half of DemandMax, both converted into the current demand
    ''' units. A failed parse still reaches the range check with 0.
    ''' </summary>
    Private Sub OnMinTorqueValidating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Dim minTorque As Double
        If (Not (Double.TryParse(Me._MinTorqueValue.Text, minTorque))) Then
            MessageBox.Show("Min Torque must be a numeric value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        End If
        Dim minUnitValueTorque As Double = DirectCast(EE, UserMemory5P0).ConvertDemand(MinMinTorque, UserMemory.UnitsType.OZ_FT, EE.DemandUnits)
        Dim maxUnitValueTorque As Double = DirectCast(EE, UserMemory5P0).ConvertDemand(DirectCast(EE, UserMemory5P0).DemandMax / 2, UserMemory.UnitsType.OZ_FT, EE.DemandUnits)
        If (minTorque < minUnitValueTorque Or minTorque > maxUnitValueTorque) Then
            MessageBox.Show(String.Format("Min Torque must be a value between {0} and {1}.", minUnitValueTorque, maxUnitValueTorque), "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Both minimum pickers write the same DemandFloor, so each acts only in its own regulation
    ''' mode; ReadFromEE rebuilds both pickers, and without this check the hidden one would
    ''' overwrite the floor chosen in the visible one.
    ''' </summary>
    Private Sub cboMinTorque_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMinTorque.SelectedIndexChanged
        If (EE.RegMode = UserMemory.RegulationMode.RegulateToTorque) Then
            CType(EE, UserMemory5P0).DemandFloor = cboMinTorque.SelectedIndex

            ' The index is the floor in 1/32 steps of DemandMax. Index 4 with DemandMax 60 gives
            ' Int(0.125 * 60) = 7, shown as "7.00" in oz-ft.
            Dim demandPer As Double = Me.cboMinTorque.SelectedIndex / 32
            Dim UnitNum As Double = CType(EE, UserMemory5P0).ConvertDemand(Int(demandPer * CType(EE, UserMemory5P0).DemandMax), UserMemory.UnitsType.OZ_FT, EE.DemandUnits)
            Me._MinTorqueValue.Text = UnitNum.ToString("F2")
        End If
    End Sub

    ''' <summary>
    ''' Same rule as the torque picker. Index 8 with AirflowDemandMax 1200 gives 8/32 = 0.25 and
    ''' Int(300) = 300, shown as "300.00"; the conversion's source and target are both OZ_FT, so the
    ''' number stays in base units.
    ''' </summary>
    Private Sub cboMinAirflow_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMinAirflow.SelectedIndexChanged
        If (EE.RegMode = UserMemory.RegulationMode.RegulateToAirflow) Then
            CType(EE, UserMemory5P0).DemandFloor = cboMinAirflow.SelectedIndex

            Dim demandPer As Double = Me.cboMinAirflow.SelectedIndex / 32
            Dim UnitNum As Double = CType(EE, UserMemory5P0).ConvertDemand(Int(demandPer * CType(EE, UserMemory5P0).AirflowDemandMax), UserMemory.UnitsType.OZ_FT, UserMemory.UnitsType.OZ_FT)

            Me._minAirflowValueTxt.Text = UnitNum.ToString("F2")
        End If
    End Sub

    ''' <summary>
    ''' Passes help text from the airflow constants editor on to this control's own event.
    ''' </summary>
    Private Sub OnHelpTextChanged(ByVal helpText As String) Handles _airFlowConstCtrl.HelpTextChanged
        RaiseEvent HelpTextChanged(helpText)
    End Sub
    ''' <summary>
    ''' Entering any listed control clears the edit flag, so a later Validated handler writes only
    ''' text changed during this visit, and publishes that control's tooltip as help text.
    ''' </summary>
    Private Sub OnControlEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles _zoneHPCmb.Enter, _zoneHeatCmb.Enter, _zoneEMCmb.Enter, _zoneCoolCmb.Enter, _kEMTxt.Enter, _kCombTxt.Enter, _hiLimitSpeedTxt.Enter, _hiLimitRateCmb.Enter, _auxOutLoSpeedCmb.Enter, _auxOutCmb.Enter, _auxOutBlinkTxt.Enter, _kFanCmb.Enter, _kDeHumTxt.Enter, _k2SpdHiTxt.Enter, _k2SpdLoTxt.Enter, _maxAirflowTxt.Enter, _pasteConstBtn.Enter, _maxTorqueTxt.Enter

        Me.valueChanged = False
        RaiseEvent HelpTextChanged(_toolTips.GetToolTip(DirectCast(sender, Control)))
    End Sub

    ''' <summary>
    ''' Any text change, including one made by code such as a validator's reformatting, marks the
    ''' value as edited.
    ''' </summary>
    Private Sub OnControlTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _auxOutBlinkTxt.TextChanged, _kEMTxt.TextChanged, _kCombTxt.TextChanged, _hiLimitSpeedTxt.TextChanged, _kDeHumTxt.TextChanged, _k2SpdHiTxt.TextChanged, _k2SpdLoTxt.TextChanged
        Me.valueChanged = True
    End Sub

#End Region
    ''' <summary>
    ''' Parses the typed maximum as a Short and checks it against 0 to 3200 OZ_FT converted to
    ''' display units. The minimum airflow text is then recomputed from the maximum already in EE,
    ''' because the typed value is written only in OnMaxAirflowValidated. A parse failure returns
    ''' before that step.
    ''' </summary>
    Private Sub OnMaxAirflowValidating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _maxAirflowTxt.Validating
        Dim maxAirflow As Short
        If (Not (Short.TryParse(Me._maxAirflowTxt.Text, maxAirflow))) Then
            MessageBox.Show("Airflow Max must be an integer value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
            Return
        Else
            Dim minAirflow As Double = DirectCast(EE, UserMemory5P0).ConvertDemand(MinAirflowDemandMax, UserMemory.UnitsType.OZ_FT, EE.DemandUnits)
            Dim maxAirflowAllowed As Double = DirectCast(EE, UserMemory5P0).ConvertDemand(MaxAirflowDemandMax, UserMemory.UnitsType.OZ_FT, EE.DemandUnits)
            If (maxAirflow < minAirflow Or maxAirflow > maxAirflowAllowed) Then
                MessageBox.Show(String.Format("Airflow Max must be a integer between {0} and {1}.", minAirflow, maxAirflowAllowed), "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.Cancel = True
            End If
        End If

        Dim demandPer As Double = Me.cboMinAirflow.SelectedIndex / 32
        Dim UnitNum As Double = CType(EE, UserMemory5P0).ConvertDemand(Int(demandPer * CType(EE, UserMemory5P0).AirflowDemandMax), UserMemory.UnitsType.OZ_FT, UserMemory.UnitsType.OZ_FT)
        Me._minAirflowValueTxt.Text = UnitNum.ToString("F2")
    End Sub

    ''' <summary>
    ''' Converts the typed maximum back to OZ_FT and stores it with Convert.ToInt16 (halves to
    ''' even), then refreshes so MaxAF and the visibility follow, and recomputes the blink figure
    ''' from the new maximum. This write happens on every successful validation, regardless of the
    ''' edit flag.
    ''' </summary>
    Private Sub OnMaxAirflowValidated(ByVal sender As Object, ByVal e As System.EventArgs) Handles _maxAirflowTxt.Validated
        DirectCast(EE, UserMemory5P0).AirflowDemandMax() = Convert.ToInt16(DirectCast(EE, UserMemory5P0).ConvertDemand(Single.Parse(Me._maxAirflowTxt.Text), EE.DemandUnits, UserMemory.UnitsType.OZ_FT))
        UpdateUserInterface(DirectCast(EE, UserMemory5P0).OpMode)
        ComputeAuxOutBlink()
    End Sub

    ''' <summary>
    ''' Only the minimum torque text is refreshed from the stored DemandMax; nothing from the
    ''' maximum torque box is written to EE here.
    ''' </summary>
    Private Sub OnMaxTorqueValidated(ByVal sender As Object, ByVal e As System.EventArgs) Handles _maxTorqueTxt.Validated

        Dim demandPer As Double = Me.cboMinTorque.SelectedIndex / 32
        Dim UnitNum As Double = CType(EE, UserMemory5P0).ConvertDemand(Int(demandPer * CType(EE, UserMemory5P0).DemandMax), UserMemory.UnitsType.OZ_FT, UserMemory.UnitsType.OZ_FT)
        Me._MinTorqueValue.Text = UnitNum.ToString("F2")
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Skipped while ReadFromEE sets the box. Otherwise stores the emulation flag and then re-reads
    ''' constants A to D into the version 1 editor.
    ''' </summary>
    Private Sub _emulate2P3AirflowChk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _emulate2P3AirflowChk.CheckedChanged
        If Not (_readingFromEE) Then
            DirectCast(EE, UserMemory5P0).Emulate2P3Airflow = _emulate2P3AirflowChk.Checked

            'Update the Original Airflow Constants
            _airFlowConstCtrl.ConstantA1 = DirectCast(EE, UserMemory5P0).DemandConstant_Airflow(UserMemory.ConstantLetter.A, False)
            _airFlowConstCtrl.ConstantA2 = DirectCast(EE, UserMemory5P0).DemandConstant_Airflow(UserMemory.ConstantLetter.B, False)
            _airFlowConstCtrl.ConstantA3 = DirectCast(EE, UserMemory5P0).DemandConstant_Airflow(UserMemory.ConstantLetter.C, False)
            _airFlowConstCtrl.ConstantA4 = DirectCast(EE, UserMemory5P0).DemandConstant_Airflow(UserMemory.ConstantLetter.D, False)

        End If
    End Sub

    ''' <summary>
    ''' Like the copy button, but the clipboard's A to D come from EE's original airflow constants
    ''' rather than the current ones; the version 2 constants and the maximum are copied as they
    ''' are.
    ''' </summary>
    Private Sub _copyOrigBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not (Me.App Is Nothing) Then
            With Me.App.Clipboard()
                .DemandConstant(UserMemory.ConstantLetter.A) = DirectCast(EE, UserMemory5P0).OriginalAirflowConstant(UserMemory.ConstantLetter.A)
                .DemandConstant(UserMemory.ConstantLetter.B) = DirectCast(EE, UserMemory5P0).OriginalAirflowConstant(UserMemory.ConstantLetter.B)
                .DemandConstant(UserMemory.ConstantLetter.C) = DirectCast(EE, UserMemory5P0).OriginalAirflowConstant(UserMemory.ConstantLetter.C)
                .DemandConstant(UserMemory.ConstantLetter.D) = DirectCast(EE, UserMemory5P0).OriginalAirflowConstant(UserMemory.ConstantLetter.D)

                .DemandConstant2(UserMemory.ConstantLetter.Z) = DirectCast(EE, UserMemory5P0).AirflowConstant_CCFM2(UserMemory.ConstantLetter.Z)
                .DemandConstant2(UserMemory.ConstantLetter.A) = DirectCast(EE, UserMemory5P0).AirflowConstant_CCFM2(UserMemory.ConstantLetter.A)
                .DemandConstant2(UserMemory.ConstantLetter.B) = DirectCast(EE, UserMemory5P0).AirflowConstant_CCFM2(UserMemory.ConstantLetter.B)
                .DemandConstant2(UserMemory.ConstantLetter.C) = DirectCast(EE, UserMemory5P0).AirflowConstant_CCFM2(UserMemory.ConstantLetter.C)
                .DemandConstant2(UserMemory.ConstantLetter.D) = DirectCast(EE, UserMemory5P0).AirflowConstant_CCFM2(UserMemory.ConstantLetter.D)
                .DemandConstant2(UserMemory.ConstantLetter.E) = DirectCast(EE, UserMemory5P0).AirflowConstant_CCFM2(UserMemory.ConstantLetter.E)
                .DemandConstant2(UserMemory.ConstantLetter.F) = DirectCast(EE, UserMemory5P0).AirflowConstant_CCFM2(UserMemory.ConstantLetter.F)
                .AirFlowDemandMax = DirectCast(EE, UserMemory5P0).AirflowDemandMax
            End With
            Me.UpdatePasteFromClipBoardEnabled()
        End If
    End Sub

    ''' <summary>
    ''' Unit label for the maximum and minimum fields: percent, or, for each unit system, a volume
    ''' rate in airflow mode and a torque unit in torque mode. Any other combination gives an empty
    ''' string.
    ''' </summary>
    Private ReadOnly Property DemandUnitsString() As String
        Get
            Select Case EE.DemandUnits
                Case UserMemory.UnitsType.Percent : Return "%"
                Case UserMemory.UnitsType.OZ_FT
                    If EE.RegMode = UserMemory.RegulationMode.RegulateToAirflow Then
                        Return "ft^3/min"
                    ElseIf EE.RegMode = UserMemory.RegulationMode.RegulateToTorque Then
                        Return "oz-ft"
                    End If
                Case UserMemory.UnitsType.NewtonMeters
                    If EE.RegMode = UserMemory.RegulationMode.RegulateToAirflow Then
                        Return "m^3/hr"
                    ElseIf EE.RegMode = UserMemory.RegulationMode.RegulateToTorque Then
                        Return "Nm"
                    End If
            End Select
            Return String.Empty
        End Get
    End Property

    ''' <summary>
    ''' Fills the picker with 16 percentages of i*8/256, the same index/32 step the minimum handlers
    ''' use. Math.Round rounds halves to even, so index 1 shows 3%, index 4 shows 12% for 12.5 and
    ''' index 15 shows 47% for 46.875. demandFloor is used directly as the index, so it must lie
    ''' between -1 and 15 or setting SelectedIndex throws.
    ''' </summary>
    Private Shared Sub calculateMinDemandIndex(ByVal comboBox As ComboBox, ByVal demandFloor As Integer)
        comboBox.Items.Clear()

        For i As Integer = 0 To 15
            comboBox.Items.Add((Math.Round(((i * 8) / 256) * 100, 0)).ToString + "%")
        Next
        comboBox.SelectedIndex = demandFloor

    End Sub
End Class
