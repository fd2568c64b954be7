' Windows Forms user control that shows and edits the multiplier settings held in a user-memory
' object: high-limit speed and rate, auxiliary output mode and blink multiplier, and the
' constant-airflow constants and maximum. Assigning EE runs ReadFromEE to fill the controls, then
' UpdateUserInterface to set visibility, unit labels and converted values. Edits flow back through
' Validating/Validated and SelectedIndexChanged handlers that write into EE. Demand values are
' stored in CFM and converted to the selected DemandUnits for display, then back to CFM on write.
' The _readingFromEE and _EnableUIUpdates flags block nested refreshes, and GUIDAutoUpdateAllowed
' is switched off during bulk reads and refreshes; copy and paste of airflow constants go through
' App.Clipboard, so App must be set first.
Imports ECM_Objects
Imports ECM_Objects.UserMemory
Imports ECM_Toolbox_Application
Imports ECM_Toolbox_Exception_Lib

''' <summary>
''' Settings panel bound to a UserMemoryDECStarEVRALIX image. Every read and write casts EE to
''' UserMemory5P0, so the object assigned must also be of that type.
''' </summary>
Public Class Ctl_Multiplier_DEC_Star_EVRALIX

#Region " Construction / Destruction "

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

#End Region ' Construction / Destruction

#Region " Member Data "

    Private ReadOnly OutputStates As Output_Mode() = {Output_Mode.Pulse_Disabled, Output_Mode.Pulse_Enabled_Active, Output_Mode.Pulse_Enabled_NonActive}

    ''' <summary>
    ''' Inclusive bounds checked in OnHiLimitSpeedValidating. ReadTorqueCutbackFromEE separately
    ''' clamps stored values above 2000 down to 2000, but it does not raise stored values below 200.
    ''' </summary>
    Private Const MinMultHiLimitSpeed As Int16 = 200
    Private Const MaxMultHiLimitSpeed As Int16 = 2000

    Private Const MinAirflowDemandMax As Int16 = 400
    Private Const MaxAirflowDemandMax As Int16 = 9999

    ''' <summary>
    ''' Backing field for EE, which stays Nothing until EE is assigned. EEIsSet tests it, and most
    ''' refresh paths skip their work while it is Nothing.
    ''' </summary>
    Private m_EE As UserMemoryDECStarEVRALIX = Nothing
    ''' <summary>
    ''' Set for the duration of ReadFromEE so that a nested call made while a read is in progress
    ''' returns without doing anything.
    ''' </summary>
    Private _readingFromEE As Boolean = False
    ''' <summary>
    ''' UpdateUserInterface only runs while this is True. ReadFromEE clears it while reading, so
    ''' when ReadOutputChannelFromEE sets _auxOutCmb.SelectedIndex and OnAuxOutputChanged calls
    ''' UpdateUserInterface, that nested call does nothing.
    ''' </summary>
    Private _EnableUIUpdates As Boolean = True
    Private m_App As ECMApplication = Nothing

#End Region ' Member Data

#Region " Events "
    ''' <summary>
    ''' Raised only from OnMaxAirflowValidated, after a new maximum airflow has been written to EE.
    ''' </summary>
    Public Event ControlValuesUpdate()
#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Get or Set UserMemory Object EE (EEPROM)
    ''' </summary>
    ''' <value>EE =  [EEPROM Object]</value>
    ''' <returns>[EEPROM Object] =  EE</returns>
    ''' <remarks></remarks>

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.ComponentModel.Browsable(False)> _
    Public Property EE() As UserMemoryDECStarEVRALIX
        Get
            Return m_EE
        End Get
        Set(ByVal value As UserMemoryDECStarEVRALIX)
            ' The order matters: ReadFromEE first loads the stored values into the controls, and
            ' UpdateUserInterface then converts and relabels them. Assigning Nothing skips the
            ' read, and the refresh hides the EE-dependent groups.
            m_EE = value

            ReadFromEE()
            UpdateUserInterface()
        End Set
    End Property

    'State Indication Flag If EE Set yet.
    Private ReadOnly Property EEIsSet() As Boolean
        Get
            Return Not m_EE Is Nothing
        End Get
    End Property

    Public Property App() As ECMApplication
        Get
            Return m_App
        End Get
        Set(ByVal value As ECMApplication)
            ' Nothing is ignored, so once App has been set this property cannot clear it.
            If Not value Is Nothing Then
                m_App = value
                ' Refreshing here lets the paste button pick up the state of the newly supplied
                ' clipboard.
                UpdateUserInterface()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The limit comes from CalcMultAuxOutBlink at a fixed raw input. OnAuxOutBlinkValidating
    ''' treats the result as CFM and converts it to DemandUnits to form the lower bound of the
    ''' allowed range.
    ''' </summary>
    Private ReadOnly Property MinMultAuxOutBlink() As Double
        Get
            'Min Out = 255
            Return DirectCast(EE, UserMemory5P0).CalcMultAuxOutBlink(CType(255, Int16))
        End Get
    End Property

    ''' <summary>
    ''' The counterpart of MinMultAuxOutBlink, evaluated at raw input 1, which supplies the upper
    ''' bound in OnAuxOutBlinkValidating.
    ''' </summary>
    Private ReadOnly Property MaxMultAuxOutBlink() As Double
        Get
            'Max Out = 1
            Return DirectCast(EE, UserMemory5P0).CalcMultAuxOutBlink(CType(1, Int16))
        End Get
    End Property

    ''' <summary>
    ''' Raised by OnControlEnter with the entered control's tooltip, and forwarded unchanged from
    ''' _airFlowConstCtrl.HelpTextChanged.
    ''' </summary>
    Public Event HelpTextChanged(ByVal helpText As String)
#End Region 'Public Properties

#Region " Public Methods "

    ''' <summary>
    ''' Disables all controls that allow the user to change the EE contents.
    ''' </summary>
    ''' <remarks></remarks>

    Public Sub DisableInteraction()

        '5P0
        _airFlowConstCtrl.Enabled = False
        ' Both group boxes and their individual inputs are disabled. No member of this class sets
        ' them back to Enabled.
        _auxOutBlinkTxt.Enabled = False
        _auxOutCmb.Enabled = False
        _constantAirflowGrp.Enabled = False
        _constants5p0Grp.Enabled = False
        _copyConstBtn.Enabled = False
        _hiLimitRateCmb.Enabled = False
        _hiLimitSpeedTxt.Enabled = False
        _maxAirflowTxt.Enabled = False
        _outChannelGrp.Enabled = False
        _pasteConstBtn.Enabled = False
        _torqueCutGrp.Enabled = False
        _torqueCutPnl.Enabled = False

    End Sub

    ''' <summary>
    ''' Refreshes the dependent parts of the panel: the rate choices, the constant-airflow group,
    ''' the paste button, and the blink multiplier with its unit labels.
    ''' </summary>
    Public Sub UpdateUserInterface()
        If _EnableUIUpdates Then
            ' Clearing the flag first makes any UpdateUserInterface call triggered by control
            ' events during this refresh return immediately.
            _EnableUIUpdates = False

            Dim autoUpdateState As Boolean

            If EE IsNot Nothing Then
                ' The current auto-update setting is saved so it can be restored afterwards rather
                ' than forced to True.
                autoUpdateState = EE.GUIDAutoUpdateAllowed

                EE.GUIDAutoUpdateAllowed = False
            End If

            UpdateHiLimitRateOptions()
            UpdateControlVisibility()
            UpdatePasteFromClipBoardEnabled()

            If Not EE Is Nothing Then
                Try
                    ' Reloads the stored blink value before the unit conversion further down. If
                    ' reading it throws, the exception is swallowed and the text keeps its
                    ' previous content.
                    Me._auxOutBlinkTxt.Text = DirectCast(EE, UserMemory5P0).MultAuxOutBlink.ToString
                Catch ex As Exception

                End Try


            End If

            ' The flag is restored before the label section, so that section is not guarded
            ' against re-entry.
            _EnableUIUpdates = True

            If Not EE Is Nothing Then EE.GUIDAutoUpdateAllowed = autoUpdateState

            If Not EE Is Nothing Then
                ' The blink text and its two labels are shown only for Pulse_Enabled_NonActive and
                ' Pulse_AutoEnabled_NonActive. Every other output state hides all three.
                If DirectCast(EE, UserMemory5P0).OutputState <> Output_Mode.Pulse_Enabled_NonActive AndAlso DirectCast(EE, UserMemory5P0).OutputState <> Output_Mode.Pulse_AutoEnabled_NonActive Then
                    Label1.Visible = False
                    Label2.Visible = False
                    _auxOutBlinkTxt.Visible = False
                Else
                    Label1.Visible = True
                    Label2.Visible = True

                    Select Case EE.RegMode
                        Case RegulationMode.Airflow_CFM

                            Select Case EE.DemandUnits
                                Case UnitsType.CFM
                                    Me.Label2.Text = "CFM/blink"
                                    Me.lblUnits.Text = "CFM"

                                Case UnitsType.CMH
                                    Me.Label2.Text = "CMH/blink"
                                    Me.lblUnits.Text = "CMH"
                                ' In percentage mode the blink rate reads "%/blink", but lblUnits
                                ' shows CFM, matching the CFM display of max airflow used in
                                ' percentage mode.
                                Case UnitsType.Percentage
                                    Me.Label2.Text = "%/blink"
                                    Me.lblUnits.Text = "CFM"
                            End Select
                        Case RegulationMode.Torque

                            ' In torque mode only Label2 changes, and lblUnits keeps whatever it
                            ' last showed.
                            Select Case EE.DemandUnits
                                Case UnitsType.Foot_lb
                                    Me.Label2.Text = "oz-ft/blink"
                                Case UnitsType.NewtonMeter
                                    Me.Label2.Text = "Nm/blink"
                                Case UnitsType.Percentage
                                    Me.Label2.Text = "%/blink"

                            End Select
                    End Select

                    ' Takes the raw value just placed in the text, treats it as CFM (airflow) or
                    ' Foot_lb (torque), converts it to DemandUnits and rounds with F0. For
                    ' example, a converted 12.6 displays as "13".
                    Me._auxOutBlinkTxt.Text = CType(EE, UserMemory5P0).ConvertDemand(Double.Parse(Me._auxOutBlinkTxt.Text), If(EE.RegMode = RegulationMode.Airflow_CFM, UnitsType.CFM, UnitsType.Foot_lb), EE.DemandUnits).ToString("F0")

                    _auxOutBlinkTxt.Visible = True
                End If
            End If


        End If

    End Sub

#End Region ' Public Methods

#Region " Internal Methods "

    ''' <summary>
    ''' Update the UI hi limit rate combo box.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateHiLimitRateOptions()
        If EEIsSet Then
            ' Looks up the raw "_nvCutNL" byte among HiLimRateSlopes. If there is no match, the
            ' combo's current index is kept.
            Dim selectedIndex As Integer = Array.IndexOf(CType(EE, UserMemory5P0).HiLimRateSlopes, CType(m_EE.ByteValueAt("_nvCutNL"), Int32))

            If -1 = selectedIndex Then
                selectedIndex = _hiLimitRateCmb.SelectedIndex
            End If

            ' Clearing and refilling the combo reloads the labels from HiLimRates. Reassigning
            ' SelectedIndex raises SelectedIndexChanged when the index changes, so
            ' OnHiLimitRateChanged writes the matching slope back into EE.
            _hiLimitRateCmb.Items.Clear()
            _hiLimitRateCmb.Items.AddRange(CType(EE, UserMemory5P0).HiLimRates)
            _hiLimitRateCmb.SelectedIndex = selectedIndex
        End If
    End Sub

    Private Sub Ctl_Multiplier_3P0_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Refreshes once the control loads, which covers EE or App being assigned before the
        ' control was shown.
        UpdateUserInterface()
    End Sub

    Private Sub UpdateControlVisibility()
        UpdateConstantAirflowVisibility()

    End Sub

    Private Sub UpdateConstantAirflowVisibility()
        ' The constant-airflow group appears only in Airflow_CFM regulation. In the designer it is
        ' always shown so it can be laid out.
        If EEIsSet AndAlso EE.RegMode = RegulationMode.Airflow_CFM Then
            _constantAirflowGrp.Visible = True

            Dim multUnit As UnitsType = EE.DemandUnits
            ' Percentage has no airflow unit of its own, so the maximum is shown in CFM.
            If multUnit = UnitsType.Percentage Then
                multUnit = UnitsType.CFM
            End If
            ' AirflowDemandMax is stored in CFM. For example, in CFM mode it passes through
            ' unchanged and is only rounded by F0.
            Dim intValue As Double = DirectCast(EE, UserMemory5P0).ConvertDemand(CType(DirectCast(EE, UserMemory5P0).AirflowDemandMax, Double), UnitsType.CFM, multUnit)
            _maxAirflowTxt.Text = intValue.ToString("F0")
        Else
            If Me.DesignMode Then

                _constantAirflowGrp.Visible = True
            Else
                _constantAirflowGrp.Visible = False
            End If
        End If

    End Sub

    Private Sub UpdateOutputChannelVisibility()
        If EEIsSet Then
            ' When EE is set the output group is shown, and the blink text is visible only in
            ' Pulse_Enabled_NonActive.
            _outChannelGrp.Visible = True

            Dim hasNewBlinkMode As Boolean = DirectCast(EE, UserMemory5P0).OutputState = (Output_Mode.Pulse_Disabled Or Output_Mode.Pulse_Enabled_NonActive) Or DirectCast(EE, UserMemory5P0).OutputState = (Output_Mode.Pulse_Enabled_Active Or Output_Mode.Pulse_Enabled_NonActive)

            If DirectCast(EE, UserMemory5P0).OutputState = Output_Mode.Pulse_Enabled_NonActive Then
                _auxOutBlinkTxt.Visible = True
            Else
                _auxOutBlinkTxt.Visible = False
            End If
        Else
            If Me.DesignMode Then
                _outChannelGrp.Visible = True
            Else
                _outChannelGrp.Visible = False
            End If
        End If
    End Sub

    Private Sub UpdateTorqueCutbackVisibility()
        If EEIsSet Then
            ' The torque cutback group is visible whenever EE is set, and in the designer.
            _torqueCutGrp.Visible = True
        Else
            If Me.DesignMode Then
                _torqueCutGrp.Visible = True
            Else
                _torqueCutGrp.Visible = False
            End If
        End If
    End Sub

    Private Sub UpdatePasteFromClipBoardEnabled()
        ' The paste button follows the clipboard's IsEmpty state. With App not set, the button is
        ' left as it is.
        If Not App Is Nothing Then
            If App.Clipboard.IsEmpty Then
                _pasteConstBtn.Enabled = False
            Else
                _pasteConstBtn.Enabled = True
            End If
        End If
    End Sub

    Private Sub OnCopyAFConstantsClick(ByVal sender As Object, ByVal e As EventArgs) Handles _copyConstBtn.Click
        If Not App Is Nothing Then
            ' Copies the four airflow constants and the maximum into the application-wide
            ' clipboard, which other panels can share.
            Dim cpyBuf As Clip_Board = App.Clipboard

            cpyBuf.DemandConstant(UserMemory.ConstantLetter.A1) = CType(EE, UserMemory5P0).DemandConstant_Airflow(UserMemory.ConstantLetter.A1)
            cpyBuf.DemandConstant(UserMemory.ConstantLetter.A2) = CType(EE, UserMemory5P0).DemandConstant_Airflow(UserMemory.ConstantLetter.A2)
            cpyBuf.DemandConstant(UserMemory.ConstantLetter.A3) = CType(EE, UserMemory5P0).DemandConstant_Airflow(UserMemory.ConstantLetter.A3)
            cpyBuf.DemandConstant(UserMemory.ConstantLetter.A4) = CType(EE, UserMemory5P0).DemandConstant_Airflow(UserMemory.ConstantLetter.A4)

            ' The maximum is copied in its stored CFM form, so pasting needs no unit conversion.
            cpyBuf.AirFlowDemandMax = CType(EE, UserMemory5P0).AirflowDemandMax

            UpdatePasteFromClipBoardEnabled()
        End If
    End Sub

    Private Sub OnPasteAFConstantsClick(ByVal sender As Object, ByVal e As EventArgs) Handles _pasteConstBtn.Click
        If Not App Is Nothing Then
            Dim cpyBuf As Clip_Board = App.Clipboard

            If Not cpyBuf.IsEmpty Then
                CType(EE, UserMemory5P0).DemandConstant_Airflow(UserMemory.ConstantLetter.A1) = cpyBuf.DemandConstant(UserMemory.ConstantLetter.A1)
                CType(EE, UserMemory5P0).DemandConstant_Airflow(UserMemory.ConstantLetter.A2) = cpyBuf.DemandConstant(UserMemory.ConstantLetter.A2)
                CType(EE, UserMemory5P0).DemandConstant_Airflow(UserMemory.ConstantLetter.A3) = cpyBuf.DemandConstant(UserMemory.ConstantLetter.A3)
                CType(EE, UserMemory5P0).DemandConstant_Airflow(UserMemory.ConstantLetter.A4) = cpyBuf.DemandConstant(UserMemory.ConstantLetter.A4)

                CType(EE, UserMemory5P0).AirflowDemandMax = cpyBuf.AirFlowDemandMax

                ' Pasting consumes the clipboard: it is cleared, the paste button disables, and
                ' another paste needs a fresh copy.
                cpyBuf.Clear()
                cpyBuf = Nothing

                UpdatePasteFromClipBoardEnabled()
                ' Only the airflow controls are redisplayed, and ControlValuesUpdate is not
                ' raised.
                ReadConstantAirflowFromEE()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads every EE-backed control in a fixed order: rate choices, torque cutback, output
    ''' channel, then constant airflow.
    ''' </summary>
    Private Sub ReadFromEE()
        If EEIsSet AndAlso Not _readingFromEE Then
            Try
                ' Make sure the EE doesn't do automatic UpdateChecksum()
                ' calls while we are reading from it
                EE.GUIDAutoUpdateAllowed = False
                ' Suppresses UpdateUserInterface while the SelectedIndex and Text assignments
                ' below fire their change handlers.
                _EnableUIUpdates = False
                _readingFromEE = True

                UpdateHiLimitRateOptions()

                ReadTorqueCutbackFromEE()
                ReadOutputChannelFromEE()
                ReadConstantAirflowFromEE()

                _EnableUIUpdates = True
                _readingFromEE = False
                ' On success, auto-update is set to True regardless of its value before the read.
                EE.GUIDAutoUpdateAllowed = True
            Catch ex As Exception
                _EnableUIUpdates = True
                _readingFromEE = False
                ' The failure is rethrown as CustomerConfigException, so it propagates out of the
                ' EE setter.
                Throw New CustomerConfigException("Error Reading from EE while in Customer Configuration Screen.", ex)
            End Try
        End If
    End Sub


    Private Sub ReadTorqueCutbackFromEE()
        Dim tempValue As Int16
        tempValue = CType(EE, UserMemory5P0).MultHiLimitSpeed
        ' A stored speed above 2000 is clamped and written back into EE, so merely loading can
        ' change the memory contents.
        If tempValue > 2000 Then
            tempValue = 2000
            CType(EE, UserMemory5P0).MultHiLimitSpeed = tempValue
        End If
        _hiLimitSpeedTxt.Text = CType(EE, UserMemory5P0).MultHiLimitSpeed.ToString

        ' Rounds the stored rate to the nearest multiple of 4 using Math.Round's banker's
        ' rounding. For example, 13 gives 3.25, then 3, then 12; 14 gives 3.5, then 4, then 16; 10
        ' gives 2.5, then 2, then 8.
        Dim slope As Double = Math.Round(CType(EE, UserMemory5P0).MultHiLimitRate / 4) * 4
        ' A rate above the largest entry is capped to the last element of HiLimRateSlopes.
        If slope > CType(EE, UserMemory5P0).HiLimRateSlopes(CType(EE, UserMemory5P0).HiLimRateSlopes.Count - 1) Then
            slope = CType(EE, UserMemory5P0).HiLimRateSlopes(CType(EE, UserMemory5P0).HiLimRateSlopes.Count - 1)
        End If
        Dim slopeIndex As Int32
        ' This is a linear search. When nothing matches, the loop leaves slopeIndex equal to
        ' Count, which selects the fallback below.
        For slopeIndex = 0 To CType(EE, UserMemory5P0).HiLimRateSlopes.Count - 1
            If slope = CType(EE, UserMemory5P0).HiLimRateSlopes(slopeIndex) Then
                Exit For
            End If
        Next
        If slopeIndex < CType(EE, UserMemory5P0).HiLimRateSlopes.Count Then
            _hiLimitRateCmb.SelectedIndex = slopeIndex
        Else
            ' An unmatched slope falls back to the second entry in the rate list.
            _hiLimitRateCmb.SelectedIndex = 1
        End If

    End Sub

    Private Sub ReadOutputChannelFromEE()
        ' The combo index order here must match the mapping in OnAuxOutputChanged. Pulse_HiLine
        ' leaves the combo selection unchanged.
        Select Case CType(EE, UserMemory5P0).OutputState
            Case Output_Mode.Pulse_Disabled
                _auxOutCmb.SelectedIndex = 0
            Case Output_Mode.Pulse_Enabled_Active
                _auxOutCmb.SelectedIndex = 1
            Case Output_Mode.Pulse_Enabled_NonActive
                _auxOutCmb.SelectedIndex = 2
            Case Output_Mode.Pulse_AutoEnabled_NonActive
                _auxOutCmb.SelectedIndex = 3
            Case Output_Mode.Pulse_HiLine
                'nothing 
        End Select

        Try
            ' Loads the raw stored value, which UpdateUserInterface later converts to DemandUnits
            ' for display.
            _auxOutBlinkTxt.Text = CType(EE, UserMemory5P0).MultAuxOutBlink.ToString
        Catch ex As Exception

        End Try
        
    End Sub

    Private Sub ReadConstantAirflowFromEE()
        'convert max flow in selected unit before passing it to control.
        Dim intValue As Double = CType(EE, UserMemory5P0).ConvertDemand(CType(EE, UserMemory5P0).AirflowDemandMax, UnitsType.CFM, If(EE.DemandUnits = UnitsType.Percentage, UnitsType.CFM, EE.DemandUnits))
        _maxAirflowTxt.Text = intValue.ToString("F0")
        _airFlowConstCtrl.ConstantA1 = CType(EE, UserMemory5P0).DemandConstant_Airflow(UserMemory.ConstantLetter.A1)
        _airFlowConstCtrl.ConstantA2 = CType(EE, UserMemory5P0).DemandConstant_Airflow(UserMemory.ConstantLetter.A2)
        _airFlowConstCtrl.ConstantA3 = CType(EE, UserMemory5P0).DemandConstant_Airflow(UserMemory.ConstantLetter.A3)
        _airFlowConstCtrl.ConstantA4 = CType(EE, UserMemory5P0).DemandConstant_Airflow(UserMemory.ConstantLetter.A4)
    End Sub

    ''' <summary>
    ''' An entry that is not an Int16 cancels leaving the field. An out-of-range value also cancels,
    ''' but the text is still normalised; for example, "0150" becomes "150" and is rejected.
    ''' </summary>
    Private Sub OnHiLimitSpeedValidating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _hiLimitSpeedTxt.Validating
        Dim setting As Int16

        'check that there is only the number between 200 - 2000 
        If Not Int16.TryParse(_hiLimitSpeedTxt.Text, setting) Then
            MessageBox.Show("High Limit Speed Multiplier must be an integer value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
            Exit Sub
        End If

        'Added new limitation on input value for High Limit Speed 200 - 2000 01/10/07 
        If setting < MinMultHiLimitSpeed Or setting > MaxMultHiLimitSpeed Then
            MessageBox.Show(String.Format("High Limit Speed Multiplier must be an integer between {0} and {1}.", MinMultHiLimitSpeed, MaxMultHiLimitSpeed), "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        End If

        'convert to string regardless of validation 
        _hiLimitSpeedTxt.Text = setting.ToString
    End Sub

    Private Sub OnHiLimitSpeedValidated(ByVal sender As Object, ByVal e As System.EventArgs) Handles _hiLimitSpeedTxt.Validated
        ' Validated follows only an uncancelled Validating, so Parse sees an integer within
        ' 200–2000.
        CType(EE, UserMemory5P0).MultHiLimitSpeed = CType(Int16.Parse(_hiLimitSpeedTxt.Text), Int16)
    End Sub

    Private Sub OnHiLimitRateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _hiLimitRateCmb.SelectedIndexChanged
        ' The combo index maps directly into HiLimRateSlopes, so the combo's items must stay in
        ' the same order as those slopes.
        CType(EE, UserMemory5P0).MultHiLimitRate = CType(EE, UserMemory5P0).HiLimRateSlopes(_hiLimitRateCmb.SelectedIndex)
    End Sub

    Private Sub OnAuxOutputChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _auxOutCmb.SelectedIndexChanged
        ' Indices 0–3 map to output modes, and any other index leaves OutputState unchanged. The
        ' refresh afterwards shows or hides the blink field to suit the new mode.
        Select Case _auxOutCmb.SelectedIndex
            Case 0
                CType(EE, UserMemory5P0).OutputState = Output_Mode.Pulse_Disabled
            Case 1
                CType(EE, UserMemory5P0).OutputState = Output_Mode.Pulse_Enabled_Active
            Case 2
                CType(EE, UserMemory5P0).OutputState = Output_Mode.Pulse_Enabled_NonActive
            Case 3
                CType(EE, UserMemory5P0).OutputState = Output_Mode.Pulse_AutoEnabled_NonActive
        End Select

        UpdateUserInterface()
    End Sub

    Private Sub OnAuxOutBlinkValidating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _auxOutBlinkTxt.Validating
        Dim setting As Single
        If Not Single.TryParse(_auxOutBlinkTxt.Text, setting) Then
            MessageBox.Show("Auxiliary Output Blink Multiplier must be an integer value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        End If
        ' The allowed range is the two CFM limits from MinMultAuxOutBlink and MaxMultAuxOutBlink,
        ' converted into the current DemandUnits.
        If setting < CType(EE, UserMemory5P0).ConvertDemand(MinMultAuxOutBlink, UnitsType.CFM, EE.DemandUnits) Or setting > CType(EE, UserMemory5P0).ConvertDemand(MaxMultAuxOutBlink, UnitsType.CFM, EE.DemandUnits) Then
            MessageBox.Show(String.Format("Auxiliary Output Blink Multiplier must be between {0} and {1}.", CType(EE, UserMemory5P0).ConvertDemand(MinMultAuxOutBlink, UnitsType.CFM, EE.DemandUnits), _
                CType(EE, UserMemory5P0).ConvertDemand(MaxMultAuxOutBlink, UnitsType.CFM, EE.DemandUnits)), "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            e.Cancel = True
        End If
        'convert to string regardless of validation
        _auxOutBlinkTxt.Text = setting.ToString
    End Sub

    Private Sub OnAuxOutBlinkValidated(ByVal sender As Object, ByVal e As System.EventArgs) Handles _auxOutBlinkTxt.Validated
        Dim tempValue As Single
        tempValue = Single.Parse(_auxOutBlinkTxt.Text)

        Try
            ' The entry is converted from display units to CFM before storing. Convert.ToInt16
            ' rounds half to even and throws outside the Int16 range, and that error is shown in a
            ' message box.
            CType(EE, UserMemory5P0).MultAuxOutBlink = Convert.ToInt16(CType(EE, UserMemory5P0).ConvertDemand(tempValue, EE.DemandUnits, UnitsType.CFM))
        Catch ex As Exception
            MsgBox(ex.Message, , "Error setting Out Blink")
        End Try

        'Convert back from CFM to Selected Unit
        _auxOutBlinkTxt.Text = CType(EE, UserMemory5P0).ConvertDemand(CType(EE, UserMemory5P0).MultAuxOutBlink, UnitsType.CFM, EE.DemandUnits).ToString("F0")
    End Sub

    Private Sub _airFlowConstCtrl_ValueChanged() Handles _airFlowConstCtrl.ValueChanged
        ' Mirrors every edit in the constants control straight into EE, with no separate
        ' validation step in this class.
        CType(EE, UserMemory5P0).DemandConstant_Airflow(UserMemory.ConstantLetter.A1) = _airFlowConstCtrl.ConstantA1
        CType(EE, UserMemory5P0).DemandConstant_Airflow(UserMemory.ConstantLetter.A2) = _airFlowConstCtrl.ConstantA2
        CType(EE, UserMemory5P0).DemandConstant_Airflow(UserMemory.ConstantLetter.A3) = _airFlowConstCtrl.ConstantA3
        CType(EE, UserMemory5P0).DemandConstant_Airflow(UserMemory.ConstantLetter.A4) = _airFlowConstCtrl.ConstantA4
    End Sub

    Private Sub OnHelpTextChanged(ByVal helpText As String) Handles _airFlowConstCtrl.HelpTextChanged
        RaiseEvent HelpTextChanged(helpText)

    End Sub

    Private Sub OnControlEnter(ByVal sender As Object, ByVal e As EventArgs) Handles _hiLimitSpeedTxt.Enter, _hiLimitRateCmb.Enter, _auxOutBlinkTxt.Enter, _auxOutCmb.Enter, _maxAirflowTxt.Enter, _pasteConstBtn.Enter

        ' The entered control's tooltip text doubles as its help text.
        RaiseEvent HelpTextChanged(_toolTips.GetToolTip(DirectCast(sender, Control)))

    End Sub

    Private Sub OnMaxAirflowValidating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _maxAirflowTxt.Validating
        Dim setting As Int16
        If Not Int16.TryParse(_maxAirflowTxt.Text, setting) Then
            MessageBox.Show("Airflow Max must be a integer value.", "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
            Exit Sub
        End If
        ' The only bound checked is the upper one: DemandMax converted from CFM to the display
        ' unit, using CFM in percentage mode. There is no lower-bound check.
        Dim maxOut As Double = CType(EE, UserMemory5P0).ConvertDemand(CType(EE, UserMemory5P0).DemandMax, UnitsType.CFM, If(EE.DemandUnits = UnitsType.Percentage, UnitsType.CFM, EE.DemandUnits))
        Dim maxOutStr As String = "ft^3/m"
        ' The unit text in the message is ft^3/m for both CFM and percentage, and m^3/h only for
        ' CMH.
        If EE.DemandUnits = UnitsType.CMH Then
            maxOutStr = "m^3/h"
        End If
        If setting > maxOut Then
            MessageBox.Show(String.Format("Airflow Max must be less than or equal to {0} {1}.", maxOut, maxOutStr), "ECM Toolbox - Input Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
            Exit Sub
        End If
    End Sub

    Private Sub OnMaxAirflowValidated(ByVal sender As Object, ByVal e As System.EventArgs) Handles _maxAirflowTxt.Validated
        'first convert the value in cfm, which is actually needed for calulations.
        CType(EE, UserMemory5P0).AirflowDemandMax = Convert.ToInt16(CType(EE, UserMemory5P0).ConvertDemand(Double.Parse(_maxAirflowTxt.Text), If(EE.DemandUnits = UnitsType.Percentage, UnitsType.CFM, EE.DemandUnits), UnitsType.CFM))

        ' Listeners are notified before the panel refreshes itself with the new maximum.
        RaiseEvent ControlValuesUpdate()
        UpdateUserInterface()
    End Sub

#End Region ' Internal Methods

End Class
