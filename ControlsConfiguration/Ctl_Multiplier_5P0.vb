' A Windows Forms user control that shows and edits the multiplier, aux output, zone and
' constant-demand settings of a UserMemory5P0 object. Assigning EE runs ReadFromEE to fill every
' control, with _readingFromEE and _EnableUIUpdates holding back write-backs and UI refreshes. It
' then runs UpdateUserInterface, which sets visibility, labels and limits from the operating mode,
' regulation mode and output state. Edits go back to the object through control events. Combo
' boxes write on SelectedIndexChanged. Text boxes check input in Validating and write in Validated
' only when valueChanged shows an edit; TextChanged sets that flag and Enter clears it. The App
' property supplies feature switches and the shared clipboard used to copy and paste airflow
' constants.
Imports ECM_Objects
Imports ECM_Objects.UserMemory
Imports ECM_Toolbox_Application
Imports ECM_Toolbox_Exception_Lib


''' <summary>
''' EE must be assigned before the Load event fires, because Load reads EE.OpMode with no null
''' check; App must also be set before the EE setter runs, because UpdateHiLimitRateOptions reads
''' m_App directly.
''' </summary>
Public Class Ctl_Multiplier_5P0
    '****************************************************************************
    ' Declaration Section
    '****************************************************************************

    ' Constants
#Region "Constants Section"

    ' Assigned in static constant though they aren't static
    Private ReadOnly KFanValues() As Single = {0.06, 0.13, 0.19, 0.25, 0.31, 0.38, 0.44, 0.5, 0.56, 0.63, 0.69, 0.75, _
                                               0.81, 0.88, 0.94, 1.0}
    Private ReadOnly MinAirflowValues() As Short = {0, 63, 125, 188, 250, 313, 375, 438, 500, 563, 625, 688, 750, 813, 875, 938}
    ''' <summary>
    ''' Low-speed choices for the aux output. ReadOutputChannelFromEE selects the first entry at or
    ''' above the stored speed, and OnAuxOutLoSpeedChanged writes the entry at the chosen index, so
    ''' index i of _auxOutLoSpeedCmb stands for entry i here.
    ''' </summary>
    Private ReadOnly MultAuxOutLoSpeeds() As Short = {0, 47, 93, 140, 186, 233, 279, 326, 372, 419, 465, 512, 559, 605, 652, 698}
    ''' <summary>
    ''' Order of the _auxOutCmb items. ReadOutputChannelFromEE maps the EE value to an index with
    ''' Array.IndexOf, and OnAuxOutputChanged maps the index back, so the combo list and this array
    ''' must stay in the same order. A stored state that is not in this array makes reading throw.
    ''' </summary>
    Private ReadOnly OutputStates() As UserMemory.Output_Mode = {UserMemory.Output_Mode.Off, _
                                                                 UserMemory.Output_Mode.Limit_OverUnderSpeed, _
                                                                 UserMemory.Output_Mode.Limit_OverSpeed, _
                                                                 UserMemory.Output_Mode.Limit_UnderSpeed, _
                                                                 UserMemory.Output_Mode.RPM, _
                                                                 UserMemory.Output_Mode.Mode_2p3_Blink, _
                                                                 UserMemory.Output_Mode.Eon_Blink}

    ' Max/Min constants
    Private Const c_MinMultHiLimitSpeed As Short = 200
    ''' <summary>
    ''' Default ceiling for the Hi-Limit speed. MaxMultHiLimitSpeed returns it whenever the
    ''' horsepower is not one of the four cases it lists.
    ''' </summary>
    Public Const c_MaxMultHiLimitSpeed As Short = 2000

    ''' <summary>
    ''' Each K-factor text box accepts values from 0 to 2 inclusive. The matching Validating handler
    ''' checks against this pair and shows both bounds in its error message.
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

    Private Const MinMinAirflow As Short = 0

    ''' <summary>
    ''' Lower bound in native units. OnMinTorqueValidating converts it to display units before
    ''' comparing.
    ''' </summary>
    Private Const MinMinTorque As Short = 0

#End Region

    ' Members
#Region "Members Section"

    ''' <summary>
    ''' Backing field for EE. It stays Nothing until the EE property is assigned, and the EEIsSet
    ''' checks guard only some of the methods that use it.
    ''' </summary>
    Private m_EE As UserMemory5P0 = Nothing
    ''' <summary>
    ''' True only while ReadFromEE fills the controls. It blocks a nested ReadFromEE, and it stops
    ''' the zone and emulate handlers from writing back values that were just read.
    ''' </summary>
    Private _readingFromEE As Boolean = False
    ' Member added to allow for only a single update of UI
    Private _EnableUIUpdates As Boolean = True


    ' Define what app variable needs to be for [PasteFromClipboard]
    Private m_App As ECMApplication = Nothing

    ''' <summary>
    ''' Set by OnControlTextChanged and cleared by OnControlEnter. The Validated handlers write to
    ''' EE only when it is True, so leaving a box without typing writes nothing. Reformatting the
    ''' text inside Validating can also set it when the formatted text differs.
    ''' </summary>
    Private valueChanged As Boolean = False
    ''' <summary>
    ''' Set by OnAuxOutBlinkValidating once it has run, so a second Validating pass is skipped. It
    ''' is cleared again by UpdateUserInterface or by OnAuxOutBlinkValidated when there was no edit.
    ''' </summary>
    Private valueValidated As Boolean = False
    ''' <summary>
    ''' Index of the previous Hi-Limit rate selection, starting at 0. OnHiLimitRateChanged shows the
    ''' "None" warning only when the selection has actually moved to that entry.
    ''' </summary>
    Private lastSelectedIndex As Integer

#End Region

    ' Properties
#Region "Properties"

    ''' <summary>
    ''' EEPROM values for this UI
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property EE() As UserMemory5P0
        Get
            Return m_EE
        End Get

        Set(ByVal value As UserMemory5P0)
            ' The value must be non-null, because OpMode is read from it straight after the fill.
            ' ReadFromEE has to run first so the controls hold the new values before
            ' UpdateUserInterface adjusts their visibility and labels.
            m_EE = value
            ReadFromEE()
            'Update UI
            UpdateUserInterface(m_EE.OpMode)

        End Set
    End Property

    ''' <summary>
    ''' Gets if EE is null
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private ReadOnly Property EEIsSet() As Boolean
        Get
            Return (m_EE IsNot Nothing)
        End Get
    End Property


    ''' <summary>
    ''' Get/Set the App variable to be equal to the running App.
    ''' This is necessary to call Refresh for CmdPasteFromClipboard
    ''' that is in the Top window
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property App() As ECMApplication
        Get
            Return m_App
        End Get
        Set(ByVal value As ECMApplication)
            ' Pass value into m_App
            If value IsNot Nothing Then
                ' Nothing is ignored, so the last assigned application is kept. The refresh uses
                ' the default Normal operating mode rather than EE.OpMode.
                m_App = value
                UpdateUserInterface()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Sets the minimum Out Blink multiplier value
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private ReadOnly Property MinMultAuxOutBlink() As Double
        Get
            ' The raw value 255 is passed through CalcMultAuxOutBlink and converted from native to
            ' display units to give the lower bound. OnAuxOutBlinkValidating raises any smaller
            ' entry to this bound.
            Return EE.ConvertDemand(EE.CalcMultAuxOutBlink(CType(255, Short)), UnitsType.NativeUnits, EE.DemandUnits)
        End Get
    End Property

    ''' <summary>
    ''' Sets the maximum Out Blink Multiplier value
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private ReadOnly Property MaxMultAuxOutBlink() As Double
        Get
            ' Same conversion as MinMultAuxOutBlink, but started from the raw value 1.
            Return EE.ConvertDemand(EE.CalcMultAuxOutBlink(CType(1, Short)), UnitsType.NativeUnits, EE.DemandUnits)
        End Get
    End Property

    ''' <summary>
    ''' Sets the minimum Mult HiLimit Speed
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private ReadOnly Property MinMultHiLimitSpeed() As Short
        Get
            Return c_MinMultHiLimitSpeed
        End Get
    End Property

    ''' <summary>
    ''' Sets the max Mult HiLimit Speed
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private ReadOnly Property MaxMultHiLimitSpeed() As Short
        Get

            ' Four horsepower settings get their own ceiling. Every other setting falls through to
            ' c_MaxMultHiLimitSpeed. OnHiLimitSpeedValidating and GetMultHiLimitSpeed both use the
            ' result.
            Select Case EE.Horsepower
                Case HP._071_Belt_Drive
                    Return 5934
                Case HP._090_Belt_Drive
                    Return 2967
                Case HP._090_Belt_Drive_LoSpeed
                    Return 2967
                Case HP._115_Inline
                    Return 2967
            End Select

            Return c_MaxMultHiLimitSpeed
        End Get

    End Property

    'In case the Max Value for Mult HiLimit speed is changed get corrected value
    Private ReadOnly Property GetMultHiLimitSpeed() As Short
        Get
            ' Clamps the stored speed into the current range. With the 071 belt drive, a stored
            ' 6000 reads as 5934. With any setting, a stored 150 reads as 200.
            Dim value As Short = EE.MultHiLimitSpeed
            If value > MaxMultHiLimitSpeed Then
                value = MaxMultHiLimitSpeed
            ElseIf value < MinMultHiLimitSpeed Then
                value = MinMultHiLimitSpeed
            End If
            Return value
        End Get
    End Property

#End Region

    ' Events
#Region "Events Section"

    ' Declare events
    Public Event HelpTextChanged(ByVal helpText As String)

    Public Sub DisableInteraction()
        ' Disabling the UserControl also disables every child control on it.
        Me.Enabled = False
    End Sub

    ''' <summary>
    ''' Updates the UI with the values from EE
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub UpdateUserInterface(Optional ByVal objOpMode As UserMemory.OperatingMode = OperatingMode.Normal)
        ' Begin by disabling ability to update UI
        If _EnableUIUpdates Then
            ' _EnableUIUpdates doubles as a re-entry guard. Handlers fired by the control changes
            ' below, such as OnAuxOutputChanged, call this method again, and those nested calls do
            ' nothing.
            _EnableUIUpdates = False
            ' Disable GUID auto update
            ' Store original state
            Dim EEGUIDState As Boolean
            ' EE may still be Nothing here when only App has been set. The saved GUID flag is
            ' restored after the visibility pass, so object writes made during that pass happen
            ' with auto-update off.
            If EE IsNot Nothing Then
                ' Store current state
                EEGUIDState = EE.GUIDAutoUpdateAllowed ' save current value
                ' Disable auto updating
                EE.GUIDAutoUpdateAllowed = False
            End If
            ' Call functions to update everything
            UpdateHiLimitRateOptions()
            ' Runs after UpdateHiLimitRateOptions so the group boxes are shown or hidden before
            ' the text and labels below are filled.
            UpdateControlVisibility(objOpMode)
            UpdatePasteFromClipBoardEnabled()

            ' Re-enable ability to update UI
            _EnableUIUpdates = True
            ' Update EE GUID Auto update to its original value
            If EE IsNot Nothing Then
                ' Auto-update is restored before the K-factor and blink fields are written, so any
                ' writes those fields trigger happen with the caller's GUID setting in force.
                EE.GUIDAutoUpdateAllowed = EEGUIDState
                ' update multiplier constants
                If EE.AltKMultipliers Then
                    Me._kEMTxt.Text = "N/A"
                    Me._k2SpdLoTxt.Text = "N/A"
                Else
                    Me._kEMTxt.Text = EE.MultK(Multiplier_K_Factor.K_Emerg).ToString("F3")
                    Me._k2SpdLoTxt.Text = EE.MultK(Multiplier_K_Factor.K_2SpdLo).ToString("F3")
                End If

                ' When AltKMultipliers is set, K EM and K 2SpdLo show "N/A" and are locked.
                ' Otherwise they show the stored factor with three decimals.
                Me._kEMTxt.Enabled = Not (EE.AltKMultipliers)
                Me._k2SpdLoTxt.Enabled = Not (EE.AltKMultipliers)

                'Check to see if the opmode is emergency.
                If objOpMode = UserMemory.OperatingMode.Emergency Then
                    ' Emergency mode replaces 2SpdLo, DeHum and 2SpdHi with "N/A" and locks them,
                    ' overriding the AltKMultipliers choice above. Other modes refill and unlock
                    ' them, except that 2SpdLo stays locked under AltKMultipliers.
                    Me._k2SpdLoTxt.Text = "N/A"
                    Me._kDeHumTxt.Text = "N/A"
                    Me._k2SpdHiTxt.Text = "N/A"
                    Me._k2SpdLoTxt.Enabled = False
                    Me._kDeHumTxt.Enabled = False
                    Me._k2SpdHiTxt.Enabled = False
                Else
                    If EE.AltKMultipliers = False Then
                        Me._k2SpdLoTxt.Text = EE.MultK(Multiplier_K_Factor.K_2SpdLo).ToString("F3")
                    End If
                    Me._kDeHumTxt.Text = EE.MultK(Multiplier_K_Factor.K_DeHum).ToString("F3")
                    Me._k2SpdHiTxt.Text = EE.MultK(Multiplier_K_Factor.K_2SpdHi).ToString("F3")
                    Me._k2SpdLoTxt.Enabled = Not (EE.AltKMultipliers)
                    Me._kDeHumTxt.Enabled = True
                    Me._k2SpdHiTxt.Enabled = True
                End If

                ' update aux output
                Dim labelText As String = "" ' Resets label text to ""
                ' Starts from the stored native blink value, and a stored 0 is treated as 1. The
                ' torque branch below then clamps it to 1–255.
                Dim outBlink As Double = 1 ' default is 1

                outBlink = EE.MultAuxOutBlink
                If outBlink = 0 Then
                    ' set to 1 for high demand
                    outBlink = 1
                End If

                ' Sets the torque ceiling for each listed horsepower from a native-unit figure
                ' converted to the current display units; unlisted settings get 1.
                ' OnAuxOutBlinkValidating later uses Mmap2cfg.MaxTq to bound the blink value in
                ' torque mode.
                Select Case EE.Horsepower
                    Case HP._030_Inline ' e.g. 30 hp
                        Mmap2cfg.MaxTq = EE.ConvertDemand(28, UnitsType.NativeUnits, EE.DemandUnits)
                    Case HP._040_Inline ' e.g. 40 hp
                        Mmap2cfg.MaxTq = EE.ConvertDemand(42, UnitsType.NativeUnits, EE.DemandUnits)
                    Case HP._050_Inline ' e.g. 50 hp
                        Mmap2cfg.MaxTq = EE.ConvertDemand(60, UnitsType.NativeUnits, EE.DemandUnits)
                    Case HP._060_Inline ' e.g. 60 hp
                        Mmap2cfg.MaxTq = EE.ConvertDemand(80, UnitsType.NativeUnits, EE.DemandUnits)
                    Case HP._071_Belt_Drive
                        Mmap2cfg.MaxTq = EE.ConvertDemand(15, UnitsType.NativeUnits, EE.DemandUnits)
                    Case HP._090_Belt_Drive
                        Mmap2cfg.MaxTq = EE.ConvertDemand(64, UnitsType.NativeUnits, EE.DemandUnits)
                    Case HP._090_Belt_Drive_LoSpeed
                        Mmap2cfg.MaxTq = EE.ConvertDemand(75, UnitsType.NativeUnits, EE.DemandUnits)
                    Case HP._115_Inline
                        Mmap2cfg.MaxTq = EE.ConvertDemand(41, UnitsType.NativeUnits, EE.DemandUnits)
                    Case Else
                        Mmap2cfg.MaxTq = 1
                End Select

                ' The airflow ceiling is the stored maximum airflow, converted to display units.
                ' The percentage case below replaces it with 100.
                Mmap2cfg.MaxAF = EE.ConvertDemand(EE.AirflowDemandMax, UnitsType.NativeUnits, EE.DemandUnits)

                ' The blink row shows only for the two blink output modes. These three assignments
                ' also hide it, which UpdateOutputChannelVisibility never does.
                Dim showMultBlink As Boolean = If(EE.OutputState = UserMemory.Output_Mode.Mode_2p3_Blink OrElse EE.OutputState = UserMemory.Output_Mode.Eon_Blink, True, False)

                ' Set either blink criteria or display criteria based on E
                _auxOutBlinkLbl.Visible = showMultBlink
                _auxOutBlinkTxt.Visible = showMultBlink
                lblAuxOutUnits.Visible = showMultBlink

                ' Rewrites the blink text in display units with one decimal, so a change of units
                ' shows the same stored value in the new units.
                _auxOutBlinkTxt.Text = EE.ConvertDemand(EE.MultAuxOutBlink, UnitsType.NativeUnits, EE.DemandUnits).ToString("F1")

                ' If the blink box has just been validated, the flag is only reset. Otherwise the
                ' validation is run here with a fresh, uncancelled argument, so the shown value is
                ' forced into range after any change in mode, units or horsepower. The flag is
                ' cleared either way so the next real Validating runs.
                If valueValidated Then
                    valueValidated = False
                Else
                    'validate the blink
                    Dim args As New System.ComponentModel.CancelEventArgs(False)
                    Me.OnAuxOutBlinkValidating(_auxOutBlinkTxt, args)
                    args = Nothing
                    valueValidated = False
                End If

                ' The unit label depends on both the regulation mode and the demand units, for
                ' example "Nm/blink" for metric torque. Any pair not listed leaves the label
                ' empty.
                If EE.RegMode = RegulationMode.Torque Then  ' Torque based

                    Select Case EE.DemandUnits 'torque units
                        Case UnitsType.English

                            labelText = "oz-ft/blink"

                        Case UnitsType.Metric

                            labelText = "Nm/blink"

                        Case UnitsType.Percentage

                            labelText = "%/blink"

                            ' In percentage units the torque ceiling used to validate blinks
                            ' becomes 100 instead of the horsepower value.
                            Mmap2cfg.MaxTq = 100

                    End Select
                    ' add special rounding here to ensure within range and entered value is restored even after unit change
                    If outBlink < 1 Then
                        ' Keeps outBlink within 1–255, the same span of raw values used for
                        ' MinMultAuxOutBlink and MaxMultAuxOutBlink.
                        outBlink = 1
                    ElseIf outBlink > 255 Then
                        outBlink = 255
                    End If

                    ' The tooltip text is also what OnControlEnter raises as help text when the
                    ' box gets focus.
                    _toolTips.SetToolTip(_auxOutBlinkTxt, "Torque/Blink")

                ElseIf EE.RegMode = RegulationMode.Airflow Then 'airflow based CCFM
                    'this is to set the Aux Output Blink menu
                    Select Case EE.DemandUnits 'airflow units
                        Case UnitsType.English

                            labelText = "CFM/blink"

                        Case UnitsType.Metric

                            labelText = "CMH/blink"

                        Case UnitsType.Percentage

                            labelText = "%/blink"

                            ' As in the torque branch, percentage units set the airflow ceiling to
                            ' 100.
                            Mmap2cfg.MaxAF = 100

                    End Select
                    _toolTips.SetToolTip(_auxOutBlinkTxt, "Airflow/Blink")

                End If

                ' An empty label here means the regulation mode or units were none of the handled
                ' cases.
                lblAuxOutUnits.Text = labelText

                'update Algorithm Version
                cmbAlgVer.Text = EE.CCFM_Version
            End If

            'Enable Algorithm Version if it is allowed by the application
            If (App.AllowCCFM2_5_0) Then
                ' This only ever shows the algorithm-version controls; nothing in this method
                ' hides them when the feature is off.
                lblAlgVer.Visible = True
                cmbAlgVer.Visible = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Updates the Hi-Limit speed dropdown options according to the current ECM
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateHiLimitRateOptions()
        'Need the values read from the ECM
        ' add in checkEE to make sure it isn't nothing
        If EEIsSet = False Then Exit Sub

        Dim HiLimSel As Integer = _hiLimitRateCmb.SelectedIndex
        ' Clearing and refilling the items resets the selection, so it is set again below from the
        ' stored rate.
        Me._hiLimitRateCmb.Items.Clear()
        Me._hiLimitRateCmb.Items.AddRange(EE.HiLimRates)

        ' Uses the position of the stored rate in HiLimRateSlopes as an index into the HiLimRates
        ' list, so both lists must be in the same order. OnHiLimitRateChanged uses the same index
        ' to write back. A rate not in the list gives -1, which leaves no item selected.
        Me._hiLimitRateCmb.SelectedIndex = Array.IndexOf(EE.HiLimRateSlopes, EE.MultHiLimitRate)

        ' The oscillation row appears only when the application allows it for this memory type.
        ' Item 0 means on and item 1 means off, matching _hiLimitOscCmb_SelectedIndexChanged.
        If m_App.AllowHiLimitOscillation_5P0 Then
            _hiLimitOscLbl.Visible = True
            _hiLimitOscCmb.Visible = True
            ' Determine value
            If EE.MultHiLimitOsc Then
                Me._hiLimitOscCmb.SelectedIndex = 0
            Else
                Me._hiLimitOscCmb.SelectedIndex = 1
            End If
        Else
            _hiLimitOscLbl.Visible = False
            _hiLimitOscCmb.Visible = False

        End If
    End Sub

    'This updated Airflow Max is used to validate the Max Airflow value as part of the OnMaxAirFlowValidated event.
    Public Sub UpdateMaxAirflow()

        'This should only be called when changing the motor size. In theory if you up the HP, the code will automatically
        'adjust to the minimum max if it gets down too low. The problem is if you down the HP and the airflow exeeds the 
        'maz airflow value for that HP. In this case we are notifying the user that a characterization is necessary because 
        'the values need to change. 
        Dim enteredMaxAirflow As Double
        ' Compares the typed text with EE.GetFullOutputAirflow(). Text that does not parse, or
        ' that is within the limit, leaves everything unchanged.
        If Double.TryParse(_maxAirflowTxt.Text, enteredMaxAirflow) AndAlso enteredMaxAirflow > EE.GetFullOutputAirflow() Then

            ' The cursor is switched to default while the modal message is up and then restored to
            ' whatever the caller had set.
            Dim previousCursor As Cursor = Me.Cursor
            Me.Cursor = Cursors.Default
            MsgBox("The entered Max Airflow value in the Constant Airflow settings exeeds the maxium value possible for the selected horsepower. The Max Airflow value has been adjusted to the maximum value allowed which invalidates the current Airflow Constants. Rerun Airflow Characterization to obtain the correct values to enter for the Airflow Constants.", MsgBoxStyle.OkOnly, "Airflow Constants Invalidated")
            ' Clamps the stored maximum to the full-output airflow after the user has been told.
            EE.AirflowDemandMax = EE.GetFullOutputAirflow()
            Me.Cursor = previousCursor

        End If

    End Sub

    ''' <summary>
    ''' Updates the UI after load
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Ctl_Multiplier_5P0_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Refreshes again on load because visibility set while the control was still being built
        ' may need redoing once it is shown; EE must be set by now.
        UpdateUserInterface(EE.OpMode)

    End Sub

    ''' <summary>
    ''' Index 0 turns oscillation on and any other index turns it off, matching how
    ''' UpdateHiLimitRateOptions selects the item.
    ''' </summary>
    Private Sub _hiLimitOscCmb_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _hiLimitOscCmb.SelectedIndexChanged

        ' Checks to see if 0 is selected
        If _hiLimitOscCmb.SelectedIndex = 0 Then
            ' sets and writes to EE
            EE.MultHiLimitOsc = True
        Else
            ' sets and writes to EE
            EE.MultHiLimitOsc = False
        End If
    End Sub
#End Region

    ' Private Methods
#Region "Private Methods"

    ''' <summary>
    ''' Updates what controls are shown or hidden
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateControlVisibility(ByVal objOpMode As UserMemory.OperatingMode)
        ' Output channel visibility runs before the airflow and torque groups. The mode-dependent
        ' groups get the operating mode passed in, and the others depend only on EE being set.
        Update2P3EmulateVisibility()
        UpdateTorqueCutbackVisibility()
        UpdateOutputChannelVisibility()
        UpdateHeatingBackupVisibility()
        UpdateCoolingHPVisibility(objOpMode)
        UpdateZoneControlVisibility(objOpMode)
        UpdateConstantAirflowVisibility(objOpMode)
        UpdateConstantTorqueVisibility(objOpMode)
    End Sub

    ''' <summary>
    ''' Updates visibility of 2.3 Emulate Airflow
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Update2P3EmulateVisibility()
        If EEIsSet = False Then Exit Sub
        ' The 2.3 emulation checkbox shows only for data imported from a 2.3 device.
        _emulate2P3AirflowChk.Visible = (EE.ImportedFrom2P3)

        _constants5p0Grp.Text = "Airflow Constants"

    End Sub

    ''' <summary>
    ''' Updates visibility of Constant Airflow group box
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateConstantAirflowVisibility(ByVal objOpMode As UserMemory.OperatingMode)
        ' The airflow group shows only in airflow regulation. The designer shows it always so it
        ' can be laid out.
        If EEIsSet AndAlso EE.RegMode = RegulationMode.Airflow Then
            _constAirflowGrp.Visible = True

            ' v.4.04 changes
            Dim demand As Single = EE.ConvertDemand(EE.AirflowDemandMax, UnitsType.NativeUnits, EE.DemandUnits)
            ' The maximum is shown in display units with no decimals. Its unit labels come from
            ' DemandUnitsString, which depends on the same regulation mode.
            _maxAirflowTxt.Text = demand.ToString("F0")

            _maxAirflowUnitslbl.Text = DemandUnitsString
            _minAirflowUnitslbl.Text = DemandUnitsString

            ' Rebuilds the minimum-airflow list and selects DemandFloor. That selection raises
            ' cboMinAirflow_SelectedItemChanged, which fills _minAirflowValueTxt.
            calculateMinDemandIndex(cboMinAirflow, EE.DemandFloor)

            ' The minimum-airflow row is hidden in the Undefined and Emergency modes and shown in
            ' every other mode.
            Select Case objOpMode
                Case UserMemory.OperatingMode.Undefined
                    _minAirflowLbl.Visible = False
                    cboMinAirflow.Visible = False
                    _minAirflowValueTxt.Visible = False
                    _minAirflowUnitslbl.Visible = False
                Case UserMemory.OperatingMode.Emergency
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
            ' With no EE or another regulation mode, the group is hidden at run time but kept
            ' visible in the designer.
            If Me.DesignMode Then
                _constAirflowGrp.Visible = True
            Else
                _constAirflowGrp.Visible = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Updates visibility of Constant Torque group box
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateConstantTorqueVisibility(ByVal objOpMode As UserMemory.OperatingMode)
        ' The torque version of UpdateConstantAirflowVisibility. It uses DemandMax and the torque
        ' controls, and the minimum row follows the same Undefined/Emergency rule.
        If EEIsSet AndAlso EE.RegMode = RegulationMode.Torque Then
            _constTorqueGrp.Visible = True
            ' Set maximum
            ' v.4.04 changes
            Dim demand As Single = EE.ConvertDemand(EE.DemandMax, UnitsType.NativeUnits, EE.DemandUnits)
            _maxTorqueTxt.Text = demand.ToString("F0")

            _maxTorqueUnitslbl.Text = DemandUnitsString
            _minTorqueUnitslbl.Text = DemandUnitsString

            ' Selecting DemandFloor here raises cboMinTorque_SelectedItemChanged, which rewrites
            ' the minimum-torque text.
            calculateMinDemandIndex(cboMinTorque, EE.DemandFloor)

            Select Case objOpMode
                Case UserMemory.OperatingMode.Undefined
                    _minTorqueLbl.Visible = False
                    cboMinTorque.Visible = False
                    _MinTorqueValue.Visible = False
                    _minTorqueUnitslbl.Visible = False
                Case UserMemory.OperatingMode.Emergency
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
            If Me.DesignMode Then
                _constTorqueGrp.Visible = True
            Else
                _constTorqueGrp.Visible = False
            End If
        End If

    End Sub
    ''' <summary>
    ''' Updates visibility of Zone Control group box
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateZoneControlVisibility(ByVal objOpMode As UserMemory.OperatingMode)
        ' Without EE the zone group keeps its current visibility. Otherwise it shows only when
        ' line G is set to Module_Selectable and the mode is neither Undefined nor Emergency,
        ' apart from the design-time override.
        If EEIsSet = False Then Exit Sub

        Select Case objOpMode
            Case UserMemory.OperatingMode.Undefined
                If Me.DesignMode Then
                    _zoneControlGrp.Visible = True
                Else
                    _zoneControlGrp.Visible = False
                End If

            Case UserMemory.OperatingMode.Emergency
                If Me.DesignMode Then
                    _zoneControlGrp.Visible = True
                Else
                    _zoneControlGrp.Visible = False
                End If
            Case Else
                If EE.LineG = Line_Master_Mode.Module_Selectable Then ' is line G disconnected from line M (i.e. being used for zone control)?
                    _zoneControlGrp.Visible = True
                Else
                    If Me.DesignMode Then
                        _zoneControlGrp.Visible = True
                    Else
                        _zoneControlGrp.Visible = False
                    End If
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Updates visibility of Cooling / HP group box
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateCoolingHPVisibility(ByVal objOpMode As UserMemory.OperatingMode)
        ' The cooling/heat pump group is hidden in the Undefined and Emergency modes except in the
        ' designer, and shown in all other modes.
        If EEIsSet = False Then Exit Sub

        Select Case objOpMode
            Case UserMemory.OperatingMode.Undefined
                If Me.DesignMode Then
                    _coolHeatPumpGrp.Visible = True
                Else
                    _coolHeatPumpGrp.Visible = False
                End If
            Case UserMemory.OperatingMode.Emergency
                If Me.DesignMode Then
                    _coolHeatPumpGrp.Visible = True
                Else
                    _coolHeatPumpGrp.Visible = False
                End If
            Case Else
                _coolHeatPumpGrp.Visible = True
        End Select


    End Sub

    ''' <summary>
    ''' Updates visibility of Heating / Backup Heat group box
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateHeatingBackupVisibility()
        ' The heating group depends only on whether EE is set, with the same design-time override
        ' as the other groups.
        If EEIsSet Then
            _heatBackupGrp.Visible = True
        Else
            If Me.DesignMode Then
                _heatBackupGrp.Visible = True
            Else
                _heatBackupGrp.Visible = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Updates visibility of Output Channel group box
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateOutputChannelVisibility()
        ' The low-speed row shows only for the over-speed and under-speed limit modes. The blink
        ' row is only ever turned on here; hiding it is left to UpdateUserInterface.
        If EEIsSet Then
            _outChannelGrp.Visible = True
            ' check if panel needs to be added for Output_Mode Limit and LoSpeed
            If (EE.OutputState = UserMemory.Output_Mode.Limit_OverSpeed) Or (EE.OutputState = UserMemory.Output_Mode.Limit_UnderSpeed) Then
                ' Set visible lowspeed row
                _auxOutLoSpeedLbl.Visible = True
                _auxOutLoSpeedCmb.Visible = True
            Else
                ' Set invisible lowspeed row
                _auxOutLoSpeedLbl.Visible = False
                _auxOutLoSpeedCmb.Visible = False
            End If
            ' check if panel needs to be added for OutputMode
            If (EE.OutputState = UserMemory.Output_Mode.Mode_2p3_Blink) Or (EE.OutputState = UserMemory.Output_Mode.Eon_Blink) Then
                ' Set visible blink row
                _auxOutBlinkLbl.Visible = True
                _auxOutBlinkTxt.Visible = True
                lblAuxOutUnits.Visible = True
            End If

        Else ' From design mode
            If Me.DesignMode Then
                _outChannelGrp.Visible = True
            Else
                _outChannelGrp.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Updates visibility of Torque Cutback group box
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateTorqueCutbackVisibility()
        ' The torque cutback group shows whenever EE is set, or in the designer.
        If EEIsSet Then
            _torqueCutGrp.Visible = True
        Else ' From Design mode
            If Me.DesignMode Then
                _torqueCutGrp.Visible = True
            Else
                _torqueCutGrp.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Updates visibility of paste from clipboard button
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdatePasteFromClipBoardEnabled()

        ' Does nothing without an App. Otherwise the paste button is enabled exactly when the
        ' shared clipboard holds data.
        If App IsNot Nothing Then
            'Enables or disables paste button
            If App.Clipboard.IsEmpty Then
                _pasteConstBtn.Enabled = False
            Else
                _pasteConstBtn.Enabled = True
            End If
        End If
    End Sub
#End Region

    ' Tab "Constant Airflow" on Customer tab
#Region "Constant Airflow Control"

    ' Copy constants to clipboard
    Private Sub OnCopyAFConstantsClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _copyConstBtn.Click
        ' Copies the four version-1 constants, read with False as the second argument, plus the
        ' seven CCFM2 constants and the maximum airflow into the application clipboard. It then
        ' enables the paste button.
        If App IsNot Nothing Then
            With App.Clipboard
                .DemandConstant(ConstantLetter.Const_A) = EE.DemandConstant_Airflow(ConstantLetter.Const_A, False)
                .DemandConstant(ConstantLetter.Const_B) = EE.DemandConstant_Airflow(ConstantLetter.Const_B, False)
                .DemandConstant(ConstantLetter.Const_C) = EE.DemandConstant_Airflow(ConstantLetter.Const_C, False)
                .DemandConstant(ConstantLetter.Const_D) = EE.DemandConstant_Airflow(ConstantLetter.Const_D, False)
                .DemandConstant2(ConstantLetter.Const_a0) = EE.AirflowConstant_CCFM2(ConstantLetter.Const_a0)
                .DemandConstant2(ConstantLetter.Const_a1) = EE.AirflowConstant_CCFM2(ConstantLetter.Const_a1)
                .DemandConstant2(ConstantLetter.Const_a2) = EE.AirflowConstant_CCFM2(ConstantLetter.Const_a2)
                .DemandConstant2(ConstantLetter.Const_a3) = EE.AirflowConstant_CCFM2(ConstantLetter.Const_a3)
                .DemandConstant2(ConstantLetter.Const_a4) = EE.AirflowConstant_CCFM2(ConstantLetter.Const_a4)
                .DemandConstant2(ConstantLetter.Const_a5) = EE.AirflowConstant_CCFM2(ConstantLetter.Const_a5)
                .DemandConstant2(ConstantLetter.Const_a6) = EE.AirflowConstant_CCFM2(ConstantLetter.Const_a6)
                .AirFlowDemandMax = EE.AirflowDemandMax
            End With
            UpdatePasteFromClipBoardEnabled()
        End If
    End Sub

    ' Copy constants into current coupled EE
    Private Sub OnPasteAFConstantsClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _pasteConstBtn.Click
        ' Pasting is skipped when the clipboard is empty. The constants are written back with the
        ' same False argument used when copying.
        If App IsNot Nothing Then
            With App.Clipboard
                If Not .IsEmpty Then
                    EE.DemandConstant_Airflow(ConstantLetter.Const_A, False) = .DemandConstant(ConstantLetter.Const_A)
                    EE.DemandConstant_Airflow(ConstantLetter.Const_B, False) = .DemandConstant(ConstantLetter.Const_B)
                    EE.DemandConstant_Airflow(ConstantLetter.Const_C, False) = .DemandConstant(ConstantLetter.Const_C)
                    EE.DemandConstant_Airflow(ConstantLetter.Const_D, False) = .DemandConstant(ConstantLetter.Const_D)
                    EE.AirflowConstant_CCFM2(ConstantLetter.Const_a0) = .DemandConstant2(ConstantLetter.Const_a0)
                    EE.AirflowConstant_CCFM2(ConstantLetter.Const_a1) = .DemandConstant2(ConstantLetter.Const_a1)
                    EE.AirflowConstant_CCFM2(ConstantLetter.Const_a2) = .DemandConstant2(ConstantLetter.Const_a2)
                    EE.AirflowConstant_CCFM2(ConstantLetter.Const_a3) = .DemandConstant2(ConstantLetter.Const_a3)
                    EE.AirflowConstant_CCFM2(ConstantLetter.Const_a4) = .DemandConstant2(ConstantLetter.Const_a4)
                    EE.AirflowConstant_CCFM2(ConstantLetter.Const_a5) = .DemandConstant2(ConstantLetter.Const_a5)
                    EE.AirflowConstant_CCFM2(ConstantLetter.Const_a6) = .DemandConstant2(ConstantLetter.Const_a6)
                    EE.AirflowDemandMax = .AirFlowDemandMax

                    ' After the write, the airflow controls are filled from EE rather than from
                    ' the clipboard, so they show what EE actually stored.
                    UpdatePasteFromClipBoardEnabled()
                    ReadConstantAirflowFromEE()
                End If
            End With
        End If
    End Sub
#End Region

    ' Reading from EEPROM
#Region "Reading"

    ''' <summary>
    ''' This function reads data from EE
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ReadFromEE()
        ' Both guards must come before the state is saved. A nested call returns without touching
        ' the GUID flag or the UI flags that the outer call owns.
        If Not EEIsSet Then Exit Sub
        If _readingFromEE Then Exit Sub
        Dim EEGUIDState As Boolean
        Try

            ' Disable GUID auto update
            ' Store original state
            EEGUIDState = EE.GUIDAutoUpdateAllowed()
            ' Disable auto updating
            EE.GUIDAutoUpdateAllowed = False
            ' Stop calling and updating UI
            _EnableUIUpdates = False

            ' Set only after the GUID state has been saved. The catch block depends on this to
            ' decide whether restoring that state is needed.
            _readingFromEE = True

            'read from EE
            _emulate2P3AirflowChk.Checked = EE.Emulate2P3Airflow

            ' Fills the rate list before ReadTorqueCutbackFromEE sets its selection; setting an
            ' index on an empty list would fail.
            UpdateHiLimitRateOptions()

            'call the reading subs
            ReadTorqueCutbackFromEE()
            ReadOutputChannelFromEE()
            ReadHeatingBackupHeatFromEE()
            ReadCoolingHeatPumpFromEE()
            ReadZoneControlFromEE()
            ReadConstantAirflowFromEE()
            ' The sub-readers run in a fixed order. Any exception from them, such as the
            ' out-of-range output state, goes to the catch below.
            ReadConstantTorqueFromEE()

            ' Resume calling and updating UI
            _EnableUIUpdates = True

            ' The flags are cleared in the reverse order of setting, and the GUID state is
            ' restored last.
            _readingFromEE = False

            ' Return auto update values to original states
            EE.GUIDAutoUpdateAllowed = EEGUIDState

        Catch ex As Exception
            ' _readingFromEE is only set after the original GUID state has been saved.
            If _readingFromEE Then
                EE.GUIDAutoUpdateAllowed = EEGUIDState
            End If
            _EnableUIUpdates = True
            _readingFromEE = False
            ' The original exception is wrapped so callers receive a CustomerConfigException with
            ' the cause attached.
            Throw New CustomerConfigException("Error Reading from EE while in Customer Configuration Screen.", ex)
        End Try


    End Sub

    ''' <summary>
    ''' Populates the torque cutback settings from EE
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ReadTorqueCutbackFromEE()

        'Update Mult HiLimit speed form EE values
        _hiLimitSpeedTxt.Text = EE.MultHiLimitSpeed.ToString

        ' Rounds the stored rate to the nearest multiple of 4 using .NET's default banker's
        ' rounding. For example 7 becomes 8, 6 (1.5) becomes 8, and 10 (2.5) becomes 8.
        Dim Rate As Short = CShort(Math.Round((EE.MultHiLimitRate / 4)) * 4)

        ' A rate above the last slope is capped to it, so large stored values select the highest
        ' entry.
        If Rate > EE.HiLimRateSlopes(EE.HiLimRateSlopes.Count - 1) Then
            Rate = EE.HiLimRateSlopes(EE.HiLimRateSlopes.Count - 1)
        End If

        Dim J As Integer
        ' jump out of loop once highlimit is found (e.g. 0.375 oz-ft/rpm)
        For J = 0 To EE.HiLimRateSlopes.Count - 1
            ' After the loop, J is the index of the matching slope, or equals the slope count when
            ' none matched.
            If Rate = EE.HiLimRateSlopes(J) Then
                Exit For
            End If
        Next

        ' No match selects item 1 as a default. The write-back in OnHiLimitRateChanged then stores
        ' that item's slope.
        If J >= EE.HiLimRateSlopes.Count Then
            'Something happened reading from the UI. Set UI to default
            _hiLimitRateCmb.SelectedIndex = 1
        Else
            _hiLimitRateCmb.SelectedIndex = J
        End If

    End Sub

    ''' <summary>
    ''' Fills output channel
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ReadOutputChannelFromEE()

        ' Maps the stored mode to its combo position. The selection raises OnAuxOutputChanged,
        ' whose UI refresh is held back while _EnableUIUpdates is False.
        Dim state As Integer = Array.IndexOf(OutputStates, EE.OutputState)
        If state = -1 Then
            Throw New ArgumentOutOfRangeException("Output State Auxiliary from EE was out of range expected by UI")
        Else
            _auxOutCmb.SelectedIndex = state
        End If

        ' Fill LoSpeed selections
        For i As Integer = 0 To MultAuxOutLoSpeeds.Count - 1
            ' Picks the first table entry at or above the stored speed; for example 200 selects
            ' 233 at index 5. A speed above 698 matches nothing and leaves the selection
            ' unchanged.
            If EE.MultAuxOutLoSpeed <= MultAuxOutLoSpeeds(i) Then
                _auxOutLoSpeedCmb.SelectedIndex = i
                Exit For
            End If
        Next

        ' fill Blink selections
        _auxOutBlinkTxt.Text = EE.MultAuxOutBlink.ToString("F1")

    End Sub

    ''' <summary>
    ''' Fills Heating / Backup Heat
    ''' </summary>
    ''' <remarks></remarks>

    Private Sub ReadHeatingBackupHeatFromEE()
        ' K EM is shown here unconditionally. UpdateUserInterface later replaces it with "N/A"
        ' when AltKMultipliers is set.
        _kCombTxt.Text = EE.MultK(Multiplier_K_Factor.K_Comb).ToString("F3")
        _kEMTxt.Text = EE.MultK(Multiplier_K_Factor.K_Emerg).ToString("F3")

    End Sub

    ''' <summary>
    ''' Fills Cooling / Heat Pump 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ReadCoolingHeatPumpFromEE()

        ' fill "K Fan"
        Dim kFan As Single = EE.MultK(Multiplier_K_Factor.K_Fan)
        ' KFanValues holds 16 factors, one per _kFanCmb item. The first entry at or above the
        ' stored factor is selected; for example 0.2 selects 0.25 at index 3. A factor above 1.0
        ' leaves the selection unchanged.
        For i As Integer = 0 To KFanValues.Count - 1
            If kFan <= KFanValues(i) Then
                _kFanCmb.SelectedIndex = i
                Exit For
            End If
        Next

        ' fill "K DeHum"
        _kDeHumTxt.Text = EE.MultK(Multiplier_K_Factor.K_DeHum).ToString("F3")

        ' fill "K 2Spd Hi"
        _k2SpdHiTxt.Text = EE.MultK(Multiplier_K_Factor.K_2SpdHi).ToString("F3")

        ' fill "K 2Spd Lo"
        _k2SpdLoTxt.Text = EE.MultK(Multiplier_K_Factor.K_2SpdLo).ToString("F3")

    End Sub

    ''' <summary>
    ''' Updates Zone Control from EE
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ReadZoneControlFromEE()

        ' installs K Cool
        Dim zone As Integer = EE.MultKZone(Multiplier_K_Zone.K_Cool)
        ' The stored zone number is used directly as the combo index, so each zone combo must have
        ' an item for every value EE can return. OnZone*Changed skips the write-back while
        ' reading.
        _zoneCoolCmb.SelectedIndex = zone
        ' installs K EMERG
        zone = EE.MultKZone(Multiplier_K_Zone.K_Emerg)
        _zoneEMCmb.SelectedIndex = zone
        ' installs K Heat
        zone = EE.MultKZone(Multiplier_K_Zone.K_Heat)
        _zoneHeatCmb.SelectedIndex = zone
        ' installs K HP
        zone = EE.MultKZone(Multiplier_K_Zone.K_HP)
        _zoneHPCmb.SelectedIndex = zone

    End Sub

    ''' <summary>
    ''' Updates Constant Airflow from EE
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ReadConstantAirflowFromEE()

        'populate demand constants (A1-A4)
        ' Fill "Max Airflow"
        Dim demand As Double = EE.ConvertDemand(EE.AirflowDemandMax, UnitsType.NativeUnits, EE.DemandUnits)
        ' Shown in display units with no decimals, the same format UpdateConstantAirflowVisibility
        ' uses.
        _maxAirflowTxt.Text = demand.ToString("F0")

        ' Fill "Min Airflow"
        calculateMinDemandIndex(cboMinAirflow, EE.DemandFloor)

        ' Fill Constant Letters
        _airFlowConstCtrl.ConstantA1 = EE.DemandConstant_Airflow(ConstantLetter.Const_A) 'map and return data from EE 676 - 679
        ' The single-argument form is used here, while copy and paste pass False explicitly.
        _airFlowConstCtrl.ConstantA2 = EE.DemandConstant_Airflow(ConstantLetter.Const_B)
        _airFlowConstCtrl.ConstantA3 = EE.DemandConstant_Airflow(ConstantLetter.Const_C)
        _airFlowConstCtrl.ConstantA4 = EE.DemandConstant_Airflow(ConstantLetter.Const_D)

        ' The seven CCFM2 constants go into the second constants control.
        ' cmbAlgVer_SelectedIndexChanged decides which control is visible.
        _airFlowConstCtrl2.ConstantA0 = EE.AirflowConstant_CCFM2(ConstantLetter.Const_a0)
        _airFlowConstCtrl2.ConstantA1 = EE.AirflowConstant_CCFM2(ConstantLetter.Const_a1)
        _airFlowConstCtrl2.ConstantA2 = EE.AirflowConstant_CCFM2(ConstantLetter.Const_a2)
        _airFlowConstCtrl2.ConstantA3 = EE.AirflowConstant_CCFM2(ConstantLetter.Const_a3)
        _airFlowConstCtrl2.ConstantA4 = EE.AirflowConstant_CCFM2(ConstantLetter.Const_a4)
        _airFlowConstCtrl2.ConstantA5 = EE.AirflowConstant_CCFM2(ConstantLetter.Const_a5)
        _airFlowConstCtrl2.ConstantA6 = EE.AirflowConstant_CCFM2(ConstantLetter.Const_a6)

        'update Algorithm Version
        cmbAlgVer.Text = EE.CCFM_Version

    End Sub

    ''' <summary>
    ''' Updates Constant Torque from EE
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ReadConstantTorqueFromEE()
        'Update Min and Max Torque
        Dim demand As Single = EE.ConvertDemand(EE.DemandMax, UnitsType.NativeUnits, EE.DemandUnits)
        ' Same display format and floor handling as the torque group in
        ' UpdateConstantTorqueVisibility.
        _maxTorqueTxt.Text = demand.ToString("F0")
        calculateMinDemandIndex(cboMinTorque, EE.DemandFloor)
    End Sub

#End Region

    ' Writing to EEPROM
#Region "Writing"

    ' HiLimitSpeed
    Private Sub OnHiLimitSpeedValidating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _hiLimitSpeedTxt.Validating
        ' Check for int
        Dim value As Short
        ' If parsing fails, the handler returns before the range check and the text is left as
        ' typed.
        If Not Short.TryParse(_hiLimitSpeedTxt.Text, value) Then
            ' Cancel keeps focus in the box and stops Validated from running, so nothing is
            ' written.
            MessageBox.Show("High Limit Speed Multiplier must be a integer value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
            Exit Sub
        End If
        ' Check for range
        If value < MinMultHiLimitSpeed Or value > MaxMultHiLimitSpeed Then
            ' Out-of-range input is refused with the limits for the current horsepower, for
            ' example 200 to 2967 for the 115 inline.
            MessageBox.Show(String.Format("High Limit Speed Multiplier must be a integer between {0} and {1}.",
                                          MinMultHiLimitSpeed, MaxMultHiLimitSpeed),
                            "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        End If

        ' The parsed number is written back even when the range check cancelled, so text such as
        ' "0300" becomes "300".
        _hiLimitSpeedTxt.Text = value.ToString()
    End Sub
    Private Sub OnHiLimitSpeedValidated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _hiLimitSpeedTxt.Validated
        ' Runs only after a successful Validating. The box is then refilled through
        ' GetMultHiLimitSpeed, so it shows the stored value clamped to the current range.
        If valueChanged Then
            EE.MultHiLimitSpeed() = Short.Parse(_hiLimitSpeedTxt.Text)
            _hiLimitSpeedTxt.Text = GetMultHiLimitSpeed().ToString()
            valueChanged = False
        End If
    End Sub

    ' HiLimitRate
    Private Sub OnHiLimitRateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _hiLimitRateCmb.SelectedIndexChanged
        'add special condition for limit setting to none
        If _hiLimitRateCmb.Text = "None" Then
            ' The warning appears only when the selection moves onto "None", not when a refresh
            ' re-selects it. Choosing "None" clears and locks the speed box; any other rate
            ' restores the clamped stored speed.
            If (lastSelectedIndex <> _hiLimitRateCmb.SelectedIndex) Then
                System.Windows.Forms.MessageBox.Show("Setting the HiLimit Rate to None negates the value entered for HiLimit Speed and disables all power limiting which could result in exceeding thermal or amperage limits")
            End If
            _hiLimitSpeedTxt.Text = ""
            _hiLimitSpeedTxt.Enabled = False
        Else
            _hiLimitSpeedTxt.Text = GetMultHiLimitSpeed().ToString
            _hiLimitSpeedTxt.Enabled = True
        End If
        ' Writes the slope at the chosen index, relying on HiLimRates and HiLimRateSlopes sharing
        ' the same order.
        lastSelectedIndex = _hiLimitRateCmb.SelectedIndex
        EE.MultHiLimitRate = EE.HiLimRateSlopes(_hiLimitRateCmb.SelectedIndex)
    End Sub

    ' AuxOutput
    Private Sub OnAuxOutputChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _auxOutCmb.SelectedIndexChanged
        ' Writes the chosen mode, then refreshes so the low-speed and blink rows and their limits
        ' match the new mode. During ReadFromEE that refresh is held back.
        EE.OutputState = OutputStates(_auxOutCmb.SelectedIndex)
        UpdateUserInterface(EE.OpMode)
    End Sub

    ' AuxOutLoSpeed
    Private Sub OnAuxOutLoSpeedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _auxOutLoSpeedCmb.SelectedIndexChanged
        ' Writes the table entry at the chosen index, not a typed value.
        EE.MultAuxOutLoSpeed = MultAuxOutLoSpeeds(_auxOutLoSpeedCmb.SelectedIndex)
    End Sub

    ' AuxOutBlink
    Private Sub OnAuxOutBlinkValidating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _auxOutBlinkTxt.Validating
        ' Skipped when it has already run for this edit, or when the blink row is hidden.
        If Not valueValidated AndAlso _auxOutBlinkTxt.Visible Then
            Dim value As Double
            Dim minValue As Double = 0
            Dim maxValue As Double = 0

            ' Check for airflow based regulation mode
            Dim showAF As Boolean = IIf(EE.RegMode = RegulationMode.Airflow, True, False)
            ' Check for torque based regulation mode
            Dim showTQ As Boolean = IIf(EE.RegMode = RegulationMode.Torque, True, False)

            If showAF Then
                ' Only one bound is filled for the mode in use, and the other stays 0. In airflow
                ' mode the cap is stored in minValue and comes from the stored maximum airflow; in
                ' torque mode it is stored in maxValue and comes from Mmap2cfg.MaxTq cast to
                ' Short.
                minValue = Math.Round(EE.CalcMultAuxOutBlink(EE.CalcMultAuxOutBlink(EE.AirflowDemandMax)))
            ElseIf showTQ Then
                maxValue = Math.Round(EE.CalcMultAuxOutBlink(EE.CalcMultAuxOutBlink(CType(Mmap2cfg.MaxTq, Short))))
            End If

            ' Check if value is not parsable
            If Not Double.TryParse(_auxOutBlinkTxt.Text, value) Then
                ' A parse failure cancels but carries on with value 0, which the floor check below
                ' then raises to the minimum.
                MessageBox.Show("Auxiliary Output Blink Multiplier could not be parsed into a 'double' type.",
                                "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.Cancel = True
            End If
            ' Check if value is in range
            If value < MinMultAuxOutBlink Then
                ' Values below the floor are raised to it and the user is told. The upper check
                ' applies only to the active regulation mode.
                value = MinMultAuxOutBlink
                MessageBox.Show("Auxiliary Output Blink Multiplier minimum value must be " & value.ToString("F1") & " or greater. Reset to minimum value.")
            ElseIf (showAF And value > minValue) OrElse (showTQ And value > maxValue) Then
                If showAF Then
                    value = minValue
                ElseIf showTQ Then
                    value = maxValue
                End If

                MessageBox.Show("Auxiliary Output Blink Multiplier maximum value must be " & value.ToString("F1") & " or less. Reset to maximum value.")
            End If

            ' Change text to formatted text
            _auxOutBlinkTxt.Text = value.ToString("F1")
            ' Marks the check as done so the call from UpdateUserInterface, or a second
            ' Validating, does not repeat it.
            valueValidated = True
        End If

    End Sub
    Private Sub OnAuxOutBlinkValidated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _auxOutBlinkTxt.Validated
        If valueChanged Then
            ' Set values into EE
            Try
                ' The display value is converted back to native units before storing. An error
                ' from the setter is shown to the user and the box is then refilled from whatever
                ' EE holds.
                EE.MultAuxOutBlink = EE.ConvertDemand(Double.Parse(_auxOutBlinkTxt.Text), EE.DemandUnits, UnitsType.NativeUnits)
            Catch ex As Exception
                MsgBox(ex.Message, vbOKOnly, "Error setting Out Blink")
            End Try

            ' Get values from access point and store into textbox
            _auxOutBlinkTxt.Text = EE.ConvertDemand(EE.MultAuxOutBlink, UnitsType.NativeUnits, EE.DemandUnits).ToString("F1")
            valueChanged = False
            ' Refreshing re-runs the blink check through UpdateUserInterface, which also resets
            ' valueValidated.
            UpdateUserInterface(EE.OpMode)
        Else
            ' With no edit, only the flag is cleared so the next Validating runs.
            valueValidated = False
        End If
    End Sub

    ' K Factors
#Region "K Factors"

    ' KComb
    Private Sub OnKCombValidating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _kCombTxt.Validating
        ' Check for int
        Dim value As Single
        ' The same pattern applies to every K factor. When parsing fails, value stays 0, which
        ' passes the 0–2 range check, so the box is rewritten as "0.000" while Cancel keeps focus
        ' there.
        If Not Single.TryParse(_kCombTxt.Text, value) Then
            MessageBox.Show("K Comb must be a integer value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        End If
        ' Check for range
        If value < MinKComb Or value > MaxKComb Then
            MessageBox.Show(String.Format("K Comb must be a integer between {0} and {1}.",
                                          MinKComb, MaxKComb),
                            "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        End If

        ' Reformats to three decimals, which can set valueChanged through TextChanged even when
        ' the user typed nothing.
        _kCombTxt.Text = value.ToString("F3")
    End Sub
    Private Sub OnKCombValidated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _kCombTxt.Validated
        ' Writes only after an edit, then shows the value read back from EE so any rounding done
        ' by the store is visible.
        If valueChanged Then
            EE.MultK(Multiplier_K_Factor.K_Comb) = Single.Parse(_kCombTxt.Text)
            _kCombTxt.Text = EE.MultK(Multiplier_K_Factor.K_Comb).ToString("F3")
            valueChanged = False
        End If
    End Sub

    ' KEM
    Private Sub OnKEMValidating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _kEMTxt.Validating
        ' Check for int
        Dim value As Single
        ' Same check as K Comb, against the 0–2 range for K EM.
        If Not Single.TryParse(_kEMTxt.Text, value) Then
            MessageBox.Show("K EM must be a integer value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        End If
        ' Check for range
        If value < MinKEM Or value > MaxKEM Then
            MessageBox.Show(String.Format("K EM must be a integer between {0} and {1}.",
                                          MinKEM, MaxKEM),
                            "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        End If

        _kEMTxt.Text = value.ToString("F3")
    End Sub
    Private Sub OnKEMValidated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _kEMTxt.Validated
        ' Stores the emergency factor and reads it back into the box, as for K Comb.
        If valueChanged Then
            EE.MultK(Multiplier_K_Factor.K_Emerg) = Single.Parse(_kEMTxt.Text)
            _kEMTxt.Text = EE.MultK(Multiplier_K_Factor.K_Emerg).ToString("F3")
            valueChanged = False
        End If
    End Sub

    ' KFan
    Private Sub OnKFanChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _kFanCmb.SelectedIndexChanged
        ' The K Fan value comes from the KFanValues table at the selected index, matching how
        ' ReadCoolingHeatPumpFromEE picks the index.
        EE.MultK(Multiplier_K_Factor.K_Fan) = KFanValues(_kFanCmb.SelectedIndex)
    End Sub


    ' KDeHum
    Private Sub OnKDeHumValidating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _kDeHumTxt.Validating
        ' Check for int
        Dim value As Single
        ' Same check as K Comb, against the 0–2 range for K DeHum.
        If Not Single.TryParse(_kDeHumTxt.Text, value) Then
            MessageBox.Show("K DeHum must be a integer value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        End If
        ' Check for range
        If value < MinKDeHum Or value > MaxKDeHum Then
            MessageBox.Show(String.Format("K DeHum must be a integer between {0} and {1}.",
                                          MinKDeHum, MaxKDeHum),
                            "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        End If

        _kDeHumTxt.Text = value.ToString("F3")
    End Sub
    Private Sub OnKDeHumValidated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _kDeHumTxt.Validated
        If valueChanged Then
            EE.MultK(Multiplier_K_Factor.K_DeHum) = Single.Parse(_kDeHumTxt.Text)
            _kDeHumTxt.Text = EE.MultK(Multiplier_K_Factor.K_DeHum).ToString("F3")
            valueChanged = False
        End If
    End Sub

    ' K2SpdHi
    Private Sub OnK2SpdHiValidating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _k2SpdHiTxt.Validating
        ' Check for int
        Dim value As Single
        ' Same check as K Comb, against the 0–2 range for K 2SpdHi.
        If Not Single.TryParse(_k2SpdHiTxt.Text, value) Then
            MessageBox.Show("K 2SpdHi must be a integer value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        End If
        ' Check for range
        If value < MinK2SpdHi Or value > MaxK2SpdHi Then
            MessageBox.Show(String.Format("K 2SpdHi must be a integer between {0} and {1}.",
                                          MinK2SpdHi, MaxK2SpdHi),
                            "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        End If

        _k2SpdHiTxt.Text = value.ToString("F3")
    End Sub
    Private Sub OnK2SpdHiValidated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _k2SpdHiTxt.Validated
        If valueChanged Then
            EE.MultK(Multiplier_K_Factor.K_2SpdHi) = Single.Parse(_k2SpdHiTxt.Text)
            _k2SpdHiTxt.Text = EE.MultK(Multiplier_K_Factor.K_2SpdHi).ToString("F3")
            valueChanged = False
        End If
    End Sub

    ' K2SpdLo
    Private Sub OnK2SpdLoValidating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _k2SpdLoTxt.Validating
        ' Check for int
        Dim value As Single
        ' Same check as K Comb, against the 0–2 range for K 2SpdLo.
        If Not Single.TryParse(_k2SpdLoTxt.Text, value) Then
            MessageBox.Show("K 2SpdLo must be a integer value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        End If
        ' Check for range
        If value < MinK2SpdLo Or value > MaxK2SpdLo Then
            MessageBox.Show(String.Format("K 2SpdLo must be a integer between {0} and {1}.",
                                          MinK2SpdLo, MaxK2SpdLo),
                            "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        End If

        _k2SpdLoTxt.Text = value.ToString("F3")
    End Sub
    Private Sub OnK2SpdLoValidated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _k2SpdLoTxt.Validated
        If valueChanged Then
            EE.MultK(Multiplier_K_Factor.K_2SpdLo) = Single.Parse(_k2SpdLoTxt.Text)
            _k2SpdLoTxt.Text = EE.MultK(Multiplier_K_Factor.K_2SpdLo).ToString("F3")
            valueChanged = False
        End If
    End Sub

#End Region

    ' Zone Control
#Region "Zone Control"

    ' KCool
    Private Sub OnZoneCoolChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _zoneCoolCmb.SelectedIndexChanged
        ' The zone index is stored as-is. Writes are skipped while ReadFromEE sets the selection,
        ' so reading never writes the same value back.
        If Not _readingFromEE Then
            EE.MultKZone(Multiplier_K_Zone.K_Cool) = _zoneCoolCmb.SelectedIndex
        End If
    End Sub

    ' KEmerg
    Private Sub OnZoneEMChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _zoneEMCmb.SelectedIndexChanged
        If Not _readingFromEE Then
            EE.MultKZone(Multiplier_K_Zone.K_Emerg) = _zoneEMCmb.SelectedIndex
        End If
    End Sub

    ' KHeat
    Private Sub OnZoneHeatChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _zoneHeatCmb.SelectedIndexChanged
        If Not _readingFromEE Then
            EE.MultKZone(Multiplier_K_Zone.K_Heat) = _zoneHeatCmb.SelectedIndex
        End If
    End Sub

    ' KHP
    Private Sub OnZoneHPChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _zoneHPCmb.SelectedIndexChanged
        If Not _readingFromEE Then
            EE.MultKZone(Multiplier_K_Zone.K_HP) = _zoneHPCmb.SelectedIndex
        End If
    End Sub

#End Region

    'Constant Airflow writing
#Region "Constant Airflow Writing"
    Private Sub _airFlowConstCtrl_ValueChanged() Handles _airFlowConstCtrl.ValueChanged
        ' The current state of the emulation checkbox is passed with each write, so the same typed
        ' constants are stored differently depending on that box.
        EE.DemandConstant_Airflow(ConstantLetter.Const_A, _emulate2P3AirflowChk.Checked) = _airFlowConstCtrl.ConstantA1
        EE.DemandConstant_Airflow(ConstantLetter.Const_B, _emulate2P3AirflowChk.Checked) = _airFlowConstCtrl.ConstantA2
        EE.DemandConstant_Airflow(ConstantLetter.Const_C, _emulate2P3AirflowChk.Checked) = _airFlowConstCtrl.ConstantA3
        EE.DemandConstant_Airflow(ConstantLetter.Const_D, _emulate2P3AirflowChk.Checked) = _airFlowConstCtrl.ConstantA4

        ' Reads the four values back so the control shows what EE stored for the current mode.
        _airFlowConstCtrl.ConstantA1 = EE.DemandConstant_Airflow(ConstantLetter.Const_A)
        _airFlowConstCtrl.ConstantA2 = EE.DemandConstant_Airflow(ConstantLetter.Const_B)
        _airFlowConstCtrl.ConstantA3 = EE.DemandConstant_Airflow(ConstantLetter.Const_C)
        _airFlowConstCtrl.ConstantA4 = EE.DemandConstant_Airflow(ConstantLetter.Const_D)
    End Sub
    Private Sub _airFlowConstCtrl2_ValueChanged() Handles _airFlowConstCtrl2.ValueChanged
        ' Writes all seven CCFM2 constants whenever any of them changes.
        EE.AirflowConstant_CCFM2(ConstantLetter.Const_a0) = _airFlowConstCtrl2.ConstantA0
        EE.AirflowConstant_CCFM2(ConstantLetter.Const_a1) = _airFlowConstCtrl2.ConstantA1
        EE.AirflowConstant_CCFM2(ConstantLetter.Const_a2) = _airFlowConstCtrl2.ConstantA2
        EE.AirflowConstant_CCFM2(ConstantLetter.Const_a3) = _airFlowConstCtrl2.ConstantA3
        EE.AirflowConstant_CCFM2(ConstantLetter.Const_a4) = _airFlowConstCtrl2.ConstantA4
        EE.AirflowConstant_CCFM2(ConstantLetter.Const_a5) = _airFlowConstCtrl2.ConstantA5
        EE.AirflowConstant_CCFM2(ConstantLetter.Const_a6) = _airFlowConstCtrl2.ConstantA6

        ' Reads them back so the control reflects the stored values.
        _airFlowConstCtrl2.ConstantA0 = EE.AirflowConstant_CCFM2(ConstantLetter.Const_a0)
        _airFlowConstCtrl2.ConstantA1 = EE.AirflowConstant_CCFM2(ConstantLetter.Const_a1)
        _airFlowConstCtrl2.ConstantA2 = EE.AirflowConstant_CCFM2(ConstantLetter.Const_a2)
        _airFlowConstCtrl2.ConstantA3 = EE.AirflowConstant_CCFM2(ConstantLetter.Const_a3)
        _airFlowConstCtrl2.ConstantA4 = EE.AirflowConstant_CCFM2(ConstantLetter.Const_a4)
        _airFlowConstCtrl2.ConstantA5 = EE.AirflowConstant_CCFM2(ConstantLetter.Const_a5)
        _airFlowConstCtrl2.ConstantA6 = EE.AirflowConstant_CCFM2(ConstantLetter.Const_a6)
    End Sub

    ' Minimum Torque
    Private Sub OnMinTorqueValidating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
        ' Check for int
        Dim value As Short
        ' A parse failure cancels, and value 0 is then checked against the bounds.
        If Not Short.TryParse(_MinTorqueValue.Text, value) Then
            MessageBox.Show("Min Torque must be a integer value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        End If
        ' Set bounds
        Dim minBound As Short = EE.ConvertDemand(MinMinTorque, UnitsType.NativeUnits, EE.DemandUnits)
        ' The upper bound is half of DemandMax in display units; for example a DemandMax of 1000
        ' native converts from 500. The converted values are narrowed to Short.
        Dim maxBound As Short = EE.ConvertDemand(EE.DemandMax / 2, UnitsType.NativeUnits, EE.DemandUnits)
        ' Check bounds
        If value < minBound Or value > maxBound Then
            MessageBox.Show(String.Format("Min Torque must be a integer between {0} and {1}.", minBound, maxBound),
                            "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        End If
    End Sub
    Private Sub cboMinTorque_SelectedItemChanged(sender As Object, e As System.EventArgs) Handles cboMinTorque.SelectedIndexChanged
        ' Acts only in torque regulation, so the shared DemandFloor is not overwritten from the
        ' hidden torque list while airflow mode is active.
        If EE.RegMode = ECM_Objects.UserMemory.RegulationMode.Torque Then

            EE.DemandFloor = cboMinTorque.SelectedIndex
            ' Index 8 gives 8/32 = 0.25. With a DemandMax of 1000, Int truncates 0.25 × 1000 to
            ' 250, and the native-to-native conversion is passed through. The list built by
            ' calculateMinDemandIndex labels index 8 as "25%", matching this fraction.
            Dim hexAmount As Single = (cboMinTorque.SelectedIndex / 32)
            Dim minTorque As Short = EE.ConvertDemand((Int(hexAmount * EE.DemandMax)), ECM_Objects.UserMemory.UnitsType.NativeUnits, ECM_Objects.UserMemory.UnitsType.NativeUnits)
            _MinTorqueValue.Text = CStr(minTorque)
        End If
    End Sub
    Private Sub cboMinAirflow_SelectedItemChanged(sender As Object, e As System.EventArgs) Handles cboMinAirflow.SelectedIndexChanged
        ' The airflow version of the handler. It stores the index as DemandFloor and shows EE's
        ' own computed minimum airflow in native units.
        If EE.RegMode = ECM_Objects.UserMemory.RegulationMode.Airflow Then
            EE.DemandFloor = cboMinAirflow.SelectedIndex
            _minAirflowValueTxt.Text = CStr(EE.MinAirFlowValue(ECM_Objects.UserMemory.UnitsType.NativeUnits))
        End If
    End Sub

#End Region

#End Region


    ' Pass helptext changed event upwards
#Region "_ctrlAFConstants_HelpTextChanged"
    ''' <summary>
    ''' Help text from the first constants control is passed on to this control's listeners
    ''' unchanged.
    ''' </summary>
    Private Sub OnHelpTextChanged(ByVal helpText As String) Handles _airFlowConstCtrl.HelpTextChanged
        RaiseEvent HelpTextChanged(helpText)
    End Sub
#End Region

#Region "Control Events"

#Region "_valueChanged on ControlEnter and TextChanged"
    Private Sub OnControlEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _zoneCoolCmb.Enter,
                                                                                                    _zoneHeatCmb.Enter,
                                                                                                    _zoneHPCmb.Enter,
                                                                                                    _zoneEMCmb.Enter,
                                                                                                    _hiLimitSpeedTxt.Enter,
                                                                                                    _hiLimitRateCmb.Enter,
                                                                                                    _auxOutCmb.Enter,
                                                                                                    _auxOutLoSpeedCmb.Enter,
                                                                                                    _auxOutBlinkTxt.Enter,
                                                                                                    _kCombTxt.Enter,
                                                                                                    _kEMTxt.Enter,
                                                                                                    _kFanCmb.Enter,
                                                                                                    _kDeHumTxt.Enter,
                                                                                                    _k2SpdHiTxt.Enter,
                                                                                                    _k2SpdLoTxt.Enter,
                                                                                                    _maxAirflowTxt.Enter,
                                                                                                    _maxTorqueTxt.Enter,
                                                                                                    _pasteConstBtn.Enter

        ' Entering a field clears valueChanged, so only typing after focus arrives makes the
        ' Validated handlers write. The field's tooltip is raised as help text.
        valueChanged = False
        RaiseEvent HelpTextChanged(_toolTips.GetToolTip(CType(sender, Control)))
    End Sub

    Private Sub OnControlTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _hiLimitSpeedTxt.TextChanged,
        _auxOutBlinkTxt.TextChanged,
        _kCombTxt.TextChanged,
        _kEMTxt.TextChanged,
        _kDeHumTxt.TextChanged,
        _k2SpdHiTxt.TextChanged,
        _k2SpdLoTxt.TextChanged
        ' Any text change sets the flag, including changes made by code while the field has focus.
        valueChanged = True
    End Sub

#End Region

#Region "Validating _maxTorqueTxt and _maxAirflowTxt"
    'Max Airflow
    Private Sub OnMaxAirflowValidating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _maxAirflowTxt.Validating
        ' Check for int
        Dim value As Short
        ' Returns early on a parse failure, so the minimum-airflow text is left alone.
        If Not Short.TryParse(_maxAirflowTxt.Text, value) Then
            MessageBox.Show("Airflow Max must be an integer value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
            Exit Sub
        End If
        ' Check for range
        Dim minValue As Short = EE.ConvertDemand(EE.GetMinimumOutputAirflow(), UnitsType.NativeUnits, EE.DemandUnits)
        ' The allowed range is the minimum to full output airflow for the current horsepower,
        ' converted to display units.
        Dim maxValue As Short = EE.ConvertDemand(EE.GetFullOutputAirflow(), UnitsType.NativeUnits, EE.DemandUnits)
        If value < minValue Or value > maxValue Then
            MessageBox.Show(String.Format("Airflow Max must be a integer between {0} and {1}.",
                                          minValue, maxValue),
                            "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        End If

        ' Set min airflow setpoint as well, as done in cboMinAirflow.SelectedItemChanged
        Dim hexAmount As Single = (cboMinAirflow.SelectedIndex / 32)
        ' Computed from the maximum already stored in EE, not from the typed value, which
        ' Validated writes afterwards. For example, index 4 with a stored 800 gives Int(0.125 ×
        ' 800) = 100.
        Dim minAirflowValue As Short = EE.ConvertDemand((Int(hexAmount * EE.AirflowDemandMax)), ECM_Objects.UserMemory.UnitsType.NativeUnits, ECM_Objects.UserMemory.UnitsType.NativeUnits)
        _minAirflowValueTxt.Text = CStr(minAirflowValue)
    End Sub

    Private Sub OnMaxAirflowValidated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _maxAirflowTxt.Validated
        ' Runs only when Validating did not cancel. It stores the typed maximum in native units
        ' and refreshes the UI, which rebuilds the minimum list from the new maximum.
        EE.AirflowDemandMax = EE.ConvertDemand(Single.Parse(_maxAirflowTxt.Text), EE.DemandUnits,
                                               UnitsType.NativeUnits)
        UpdateUserInterface(EE.OpMode)
    End Sub

    'Max Torque 
    Private Sub OnMaxTorqueValidated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _maxTorqueTxt.Validated

        ' Recomputes the minimum-torque text from the selected floor index and the stored
        ' DemandMax, using the same sum as cboMinTorque_SelectedItemChanged.
        Dim hexAmount As Single = (cboMinTorque.SelectedIndex / 32)
        Dim minTorqueValue As Short = EE.ConvertDemand((Int(hexAmount * EE.DemandMax)), ECM_Objects.UserMemory.UnitsType.NativeUnits, ECM_Objects.UserMemory.UnitsType.NativeUnits)
        _MinTorqueValue.Text = CStr(minTorqueValue)

    End Sub
#End Region

#End Region

    ' Constant Airflow Control
#Region "Constant Airflow Control"

    Private Sub _emulate2P3AirflowChk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _emulate2P3AirflowChk.CheckedChanged
        ' Changing the checkbox stores the emulation flag and reloads the four version-1
        ' constants, which EE may report differently under the new flag. During ReadFromEE nothing
        ' is written.
        If Not _readingFromEE Then
            EE.Emulate2P3Airflow = _emulate2P3AirflowChk.Checked
            _airFlowConstCtrl.ConstantA1 = EE.DemandConstant_Airflow(ConstantLetter.Const_A)
            _airFlowConstCtrl.ConstantA2 = EE.DemandConstant_Airflow(ConstantLetter.Const_B)
            _airFlowConstCtrl.ConstantA3 = EE.DemandConstant_Airflow(ConstantLetter.Const_C)
            _airFlowConstCtrl.ConstantA4 = EE.DemandConstant_Airflow(ConstantLetter.Const_D)
        End If
    End Sub

    ' Copy original 2.3 constants to clipboard
    Private Sub _copyOrigBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If App IsNot Nothing Then
            With App.Clipboard
                ' Copies the stored original constants rather than the current ones, together with
                ' the current maximum airflow. The CCFM2 slots in the clipboard are left as they
                ' were.
                .DemandConstant(ConstantLetter.Const_A) = EE.OriginalAirflowConstant(ConstantLetter.Const_A)
                .DemandConstant(ConstantLetter.Const_B) = EE.OriginalAirflowConstant(ConstantLetter.Const_B)
                .DemandConstant(ConstantLetter.Const_C) = EE.OriginalAirflowConstant(ConstantLetter.Const_C)
                .DemandConstant(ConstantLetter.Const_D) = EE.OriginalAirflowConstant(ConstantLetter.Const_D)
                .AirFlowDemandMax = EE.AirflowDemandMax
                UpdatePasteFromClipBoardEnabled()
            End With
        End If
    End Sub

#End Region

    ''' <summary>
    ''' A property to return the string for demand units
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private ReadOnly Property DemandUnitsString() As String
        Get
            ' Percentage units give "%" for every mode. English and Metric give a flow or torque
            ' unit by regulation mode, and any other case returns an empty string.
            Select Case EE.DemandUnits
                Case UnitsType.Percentage
                    Return "%"
                Case UnitsType.English
                    If EE.RegMode = RegulationMode.Airflow Then
                        Return "ft^3/min"
                    ElseIf EE.RegMode = RegulationMode.Torque Then
                        Return "oz-ft"
                    End If
                Case UnitsType.Metric
                    If EE.RegMode = RegulationMode.Airflow Then
                        Return "m^3/hr"
                    ElseIf EE.RegMode = RegulationMode.Torque Then
                        Return "Nm"
                    End If
            End Select

            Return String.Empty

        End Get
    End Property

    ''' <summary>
    ''' calculateMinDemandIndex
    ''' </summary>
    ''' <param name="comboBox"></param>
    ''' <param name="demandFloor"></param>
    ''' <remarks></remarks>
    Private Shared Sub calculateMinDemandIndex(ByVal comboBox As ComboBox, ByVal demandFloor As Integer)
        ' re-build the list
        comboBox.Items.Clear()
        ' Builds 16 items, one per floor step of 8/256. For example i = 1 gives 3.125, shown as
        ' "3%", and i = 5 gives 15.625, shown as "16%". demandFloor must be 0–15, or setting the
        ' index throws ArgumentOutOfRangeException.
        For i As Integer = 0 To 15
            Dim textList As Double = (((i * 8)) / 256) * 100
            comboBox.Items.Add(Math.Round((textList), 0).ToString() & "%")
        Next

        'reset it to the value
        comboBox.SelectedIndex = demandFloor

    End Sub

    ''' <summary>
    ''' OnHiLimitSpeedValidating Event
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub OnHiLimitSpeedValidating()
        ' Moving focus into the speed box and then to the rate combo makes the speed box lose
        ' focus, which raises its Validating and Validated handlers when a caller needs the typed
        ' value checked and stored.
        _hiLimitSpeedTxt.Focus()
        _hiLimitRateCmb.Focus()
    End Sub

    Private Sub cmbAlgVer_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbAlgVer.SelectedIndexChanged
        ' Item 1 selects algorithm version 2 and shows the seven-constant control. Any other
        ' index, including none, selects version 1 and the four-constant control. EE is updated
        ' only when it is set.
        If (cmbAlgVer.SelectedIndex = 1) Then
            _airFlowConstCtrl.Visible = False
            _airFlowConstCtrl2.Visible = True
            If EE IsNot Nothing Then
                EE.CCFM_Version = 2
            End If
        Else
            _airFlowConstCtrl.Visible = True
            _airFlowConstCtrl2.Visible = False
            If EE IsNot Nothing Then
                EE.CCFM_Version = 1
            End If
        End If

    End Sub
End Class
