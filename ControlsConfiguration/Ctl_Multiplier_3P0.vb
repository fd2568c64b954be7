' A WinForms user control that shows and edits the multiplier settings held in a UserMemory3P0
' object: high-limit speed and rate, auxiliary output mode and blink multiplier, and the airflow
' constants with their maximum airflow. Assigning EE loads every control through ReadFromEE and
' then refreshes labels and visibility through UpdateUserInterface. User edits go back through
' Validating/Validated and SelectedIndexChanged handlers, which check ranges, convert display
' units to imperial and write into EE. The flags _EnableUIUpdates and _readingFromEE and
' EE.GUIDAutoUpdateAllowed are switched off during bulk updates, so control events raised while
' the controls are being filled do not start a nested refresh. Airflow constants can be copied and
' pasted through the shared App.Clipboard.
Imports ECM_Objects
Imports System.Math


Public Class Ctl_Multiplier_3P0

#Region "Variables"
    'Property Statement Private Variables
    Private m_EE As UserMemory3P0 = Nothing 'Private backing field for the EE property.
    ''' <summary>
    ''' Set only while ReadFromEE runs; ReadFromEE returns at once while it is True, so a nested
    ''' call cannot start a second read.
    ''' </summary>
    Private _readingFromEE As Boolean = False           'Flag to indicate reading is being performed to prevent change events from acting on the electronic expansion card.
    ''' <summary>
    ''' While False, UpdateUserInterface does nothing. ReadOutputChannelFromEE sets
    ''' _auxOutCmb.SelectedIndex, which raises OnAuxOutputChanged and its call to
    ''' UpdateUserInterface; clearing this flag during reads turns that call into a no-op.
    ''' </summary>
    Private _EnableUIUpdates As Boolean = True
    Private m_App As ECM_Toolbox_Application.ECMApplication = Nothing

    'Format
    Private Const PCT_FORMAT As String = "0.##"     'Formatting string for percent texts
    ''' <summary>
    ''' "0" rounds to a whole number, e.g. 1234.6 shows as "1235".
    ''' </summary>
    Private Const CFM_FORMAT As String = "0"        'Formatting string for airflow texts
    Private Const TQ_FORMAT As String = "0.##"      'Formatting string for torque texts

    ''' <summary>
    ''' The three modes appear in the same order as the _auxOutCmb indices 0, 1 and 2 that
    ''' ReadOutputChannelFromEE and OnAuxOutputChanged map by hand.
    ''' </summary>
    Private ReadOnly OutputStates() As UserMemory.Output_Mode = {UserMemory.Output_Mode.Off, _
                                                                 UserMemory.Output_Mode.RPM_MODE, _
                                                                 UserMemory.Output_Mode.Blink_Code}

    'Ranges and Limits
    Private Const MinMultHiLimitSpeed As Int16 = 200    'RPM
    ''' <summary>
    ''' OnHiLimitSpeedValidating accepts 200 to 2000 inclusive; ReadTorqueCutbackFromEE clamps only
    ''' values above the maximum.
    ''' </summary>
    Private Const MaxMultHiLimitSpeed As Int16 = 2000   'RPM

    Private Const MinAirflowDemandMax As Int16 = 400    'CFM
    Private Const MaxAirflowDemandMax As Int16 = 9999   'CFM

#End Region

#Region "Properties"
    ''' <summary>
    ''' Raised after a new maximum airflow is written to EE in OnMaxAirflowValidated.
    ''' </summary>
    Public Event ControlValuesUpdate()

    ''' <summary>
    ''' Hidden from the designer. The setter loads the controls from the new object first and then
    ''' applies labels and visibility. Assigning Nothing skips the read, and UpdateUserInterface
    ''' then skips every EE-dependent step.
    ''' </summary>
    <System.ComponentModel.Browsable(False), _
     System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Property EE() As UserMemory3P0
        Get
            Return Me.m_EE
        End Get
        Set(ByVal value As UserMemory3P0)
            Me.m_EE = value
            ReadFromEE()
            UpdateUserInterface()
        End Set
    End Property

    ''' <summary>
    ''' Used as the guard before EE members are read. Several handlers below read EE without this
    ''' check.
    ''' </summary>
    Private ReadOnly Property EEIsSet() As Boolean
        Get
            Return (Me.m_EE IsNot Nothing)
        End Get
    End Property

    ''' <summary>
    ''' The setter ignores Nothing, so once an application is set it cannot be cleared here. Setting
    ''' it refreshes the UI so the paste button follows the clipboard state.
    ''' </summary>
    Public Property App() As ECM_Toolbox_Application.ECMApplication
        Get
            Return Me.m_App
        End Get
        Set(ByVal value As ECM_Toolbox_Application.ECMApplication)
            If value IsNot Nothing Then
                Me.m_App = value
                UpdateUserInterface()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Lower limit for the blink multiplier in imperial units, from CalcMultAuxOutBlink(255);
    ''' MaxMultAuxOutBlink uses CalcMultAuxOutBlink(1). Both read EE, so EE must be set.
    ''' OnAuxOutBlinkValidating converts them to display units.
    ''' </summary>
    Private ReadOnly Property MinMultAuxOutBlink() As Single
        Get
            Return Me.EE.CalcMultAuxOutBlink(255)
        End Get
    End Property

    Private ReadOnly Property MaxMultAuxOutBlink() As Single
        Get
            Return Me.EE.CalcMultAuxOutBlink(1)
        End Get
    End Property

    ''' <summary>
    ''' Carries the tooltip text of the focused control, or help text forwarded from the airflow
    ''' constants control, to the host.
    ''' </summary>
    Public Event HelpTextChanged(ByVal helpText As String)

#End Region

#Region "Methods"

    ''' <summary>
    ''' Disables the editing controls and groups. Nothing in this class enables them again, except
    ''' UpdatePasteFromClipBoardEnabled, which sets _pasteConstBtn.Enabled to True again when App is
    ''' set and its clipboard is not empty.
    ''' </summary>
    Public Sub DisableInteraction()
        Me._airFlowConstCtrl.Enabled = False
        Me._auxOutBlinkTxt.Enabled = False
        Me._auxOutCmb.Enabled = False
        Me._constantAirflowGrp.Enabled = False
        Me._constants5p0Grp.Enabled = False
        Me._copyConstBtn.Enabled = False
        Me._hiLimitRateCmb.Enabled = False
        Me._hiLimitSpeedTxt.Enabled = False
        Me._maxAirflowTxt.Enabled = False
        Me._outChannelGrp.Enabled = False
        Me._pasteConstBtn.Enabled = False
        Me._torqueCutGrp.Enabled = False
        Me._torqueCutPnl.Enabled = False
    End Sub

    ''' <summary>
    ''' Does nothing while _EnableUIUpdates is False. Percent units take priority when choosing the
    ''' number format, so airflow regulation shown in percent uses "0.##" and not "0".
    ''' </summary>
    Public Sub UpdateUserInterface()
        ' Update the user interface with the settings in the expansion card class.
        ' Get the neccessary format codes.
        If Me._EnableUIUpdates Then
            Dim formatCodeTorque As String = TQ_FORMAT

            If Me.EE IsNot Nothing Then
                If Me.EE.DemandUnits = UserMemory.UnitsType.Percent Then
                    formatCodeTorque = PCT_FORMAT
                ElseIf Me.EE.RegMode = UserMemory.RegulationMode.Airflow_CFM Then
                    formatCodeTorque = CFM_FORMAT
                End If
            End If

            ' Disable GUID Updates Temporarily.
            ' Do this for the entire UI update.
            _EnableUIUpdates = False
            ' The previous GUID flag is saved and restored rather than forced to True, so a caller
            ' that had it off keeps it off.
            Dim oldGUIDAutoUpdateAllowed As Boolean
            If Me.EE IsNot Nothing Then
                oldGUIDAutoUpdateAllowed = Me.EE.GUIDAutoUpdateAllowed
                Me.EE.GUIDAutoUpdateAllowed = False
            End If

            ' HiLimit Rate Options.
            UpdateHiLimitRateOptions()

            ' Control Viisibility.
            UpdateControlVisibility()

            ' Enable the clipboard paste.
            UpdatePasteFromClipBoardEnabled()

            ' Now renable all UI updates.
            Me._EnableUIUpdates = True
            ' UI updates are turned back on before the blink and unit labels below are set, but
            ' those lines only change label and textbox properties.
            If Me.EE IsNot Nothing Then
                Me.EE.GUIDAutoUpdateAllowed = oldGUIDAutoUpdateAllowed
            End If

            If Me.EE IsNot Nothing Then
                ' Any output mode other than Blink_Code hides the blink multiplier textbox and its
                ' labels.
                If Me.EE.OutputState <> UserMemory.Output_Mode.Blink_Code Then
                    ' Clear the value and turn the blink mode textbox and unit label off.
                    Me.Label1.Visible = False
                    Me.Label2.Visible = False
                    Me._auxOutBlinkTxt.Visible = False
                Else
                    ' Display the value and textbox and set the unit label.
                    Me.Label1.Visible = True
                    Me.Label2.Visible = True
                    ' A regulation mode or unit type other than the ones listed leaves Label2 with
                    ' its previous text.
                    Select Case Me.EE.RegMode
                        Case UserMemory.RegulationMode.Torque_ftlb
                            Select Case Me.EE.DemandUnits
                                Case UserMemory.UnitsType.Imperial
                                    Me.Label2.Text = "oz-ft/blink"
                                Case UserMemory.UnitsType.Metric
                                    Me.Label2.Text = "Nm/blink"
                                Case UserMemory.UnitsType.Percent
                                    Me.Label2.Text = "%/blink"
                            End Select
                        Case UserMemory.RegulationMode.Airflow_CFM
                            Select Case Me.EE.DemandUnits
                                Case UserMemory.UnitsType.Imperial
                                    Me.Label2.Text = "CFM/blink"
                                Case UserMemory.UnitsType.Metric
                                    Me.Label2.Text = "CMH/blink"
                                Case UserMemory.UnitsType.Percent
                                    Me.Label2.Text = "%/blink"
                            End Select
                    End Select

                    ' The blink multiplier is stored in imperial units and is converted to the
                    ' current demand units for display.
                    Me._auxOutBlinkTxt.Text = Me.EE.ConvertDemand(CDbl(Me.EE.MultAuxOutBlink), UserMemory.UnitsType.Imperial, Me.EE.DemandUnits).ToString(formatCodeTorque)
                    Me._auxOutBlinkTxt.Visible = True
                End If


                ' Show the torque cutback rate unit label unless the units are percent.
                Select Case Me.EE.DemandUnits
                    ' Label4 is shown for imperial and metric units and hidden for percent. Any
                    ' other unit value leaves its visibility unchanged.
                    Case UserMemory.UnitsType.Imperial
                        Me.Label4.Visible = True
                    Case UserMemory.UnitsType.Metric
                        Me.Label4.Visible = True
                    Case UserMemory.UnitsType.Percent
                        Me.Label4.Visible = False
                    Case Else

                End Select
            End If

        End If
    End Sub

    ''' <summary>
    ''' HiLimRates supplies the combobox texts, and HiLimRateSlopes supplies the values at the same
    ''' indices (OnHiLimitRateChanged reads the slope at SelectedIndex). Setting SelectedIndex here
    ''' raises that handler, which writes the slope back to EE.
    ''' </summary>
    Private Sub UpdateHiLimitRateOptions()
        ' Updates the items in the HiLimit Rate combobox.
        ' Redefine combobox items from the list of predefined values stored in the zee file.
        If Me.EEIsSet Then
            ' Array.IndexOf matches by Equals, so the stored byte must equal an entry exactly.
            ' Otherwise it returns -1 and the combobox's current index is kept.
            Dim saveSelect As Integer = Array.IndexOf(Me.EE.HiLimRateSlopes, Me.m_EE.ByteValueAt("_nvCutNL"))
            If saveSelect = -1 Then     ' If the setting is not in the list of allowed values, keep the current selection.
                saveSelect = Me._hiLimitRateCmb.SelectedIndex
            End If

            Me._hiLimitRateCmb.Items.Clear()
            Me._hiLimitRateCmb.Items.AddRange(Me.EE.HiLimRates)
            ' Items.Clear resets the selection, so the index saved above is reapplied after the
            ' new items are added.
            Me._hiLimitRateCmb.SelectedIndex = saveSelect
        End If
    End Sub

    ''' <summary>
    ''' Refreshes once the control loads, so the visibility rules, including the design-mode cases,
    ''' apply before the control is first shown.
    ''' </summary>
    Private Sub Ctl_Multiplier_3P0_Load(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) Handles MyBase.Load
        UpdateUserInterface()
    End Sub

    ''' <summary>
    ''' Only the constant-airflow group's visibility is recomputed here.
    ''' </summary>
    Private Sub UpdateControlVisibility()
        UpdateConstantAirflowVisibility()
    End Sub

    ''' <summary>
    ''' The constant-airflow group is shown only for airflow regulation. While it is shown, the max
    ''' airflow textbox is refilled from EE in display units.
    ''' </summary>
    Private Sub UpdateConstantAirflowVisibility()
        If Me.EEIsSet AndAlso Me.EE.RegMode = UserMemory.RegulationMode.Airflow_CFM Then
            ' Make the constants visible.
            Me._constantAirflowGrp.Visible = True

            ' Set the max airflow demand, in CFM, from the hex file value.
            Dim temp As Double = Me.EE.ConvertDemand(Me.EE.AirflowDemandMax, UserMemory.UnitsType.Imperial, Me.EE.DemandUnits)
            ' "F0" rounds to whole units, e.g. 1234.6 becomes "1235".
            Me._maxAirflowTxt.Text = temp.ToString("F0")

        Else
            ' In the designer the group stays visible so it can be laid out without an EE object.
            If Me.DesignMode Then
                Me._constantAirflowGrp.Visible = True
            Else
                Me._constantAirflowGrp.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' The output channel group is visible whenever EE is set; the blink textbox inside it is
    ''' visible only in Blink_Code mode.
    ''' </summary>
    Private Sub UpdateOutputChannelVisibility()
        If Me.EEIsSet Then
            Me._outChannelGrp.Visible = True
            If Me.EE.OutputState = UserMemory.Output_Mode.Blink_Code Then
                Me._auxOutBlinkTxt.Visible = True
            Else
                Me._auxOutBlinkTxt.Visible = False
            End If
        Else
            If Me.DesignMode Then
                Me._outChannelGrp.Visible = True
            Else
                Me._outChannelGrp.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' The torque cutback group is visible when EE is set, and always visible in the designer.
    ''' </summary>
    Private Sub UpdateTorqueCutbackVisibility()
        If Me.EEIsSet Then
            Me._torqueCutGrp.Visible = True
        Else
            If Me.DesignMode Then
                Me._torqueCutGrp.Visible = True
            Else
                Me._torqueCutGrp.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' The paste button tracks whether the shared clipboard holds data. When App is Nothing, the
    ''' button keeps its current state.
    ''' </summary>
    Private Sub UpdatePasteFromClipBoardEnabled()
        If Me.App IsNot Nothing Then
            ' Update the "Paste From Constant Clipboard"
            If Me.App.Clipboard.IsEmpty Then
                Me._pasteConstBtn.Enabled = False
            Else
                Me._pasteConstBtn.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the four airflow constants and the imperial max airflow from EE into the application
    ''' clipboard, then enables the paste button. EE is read without a check, so it must be set.
    ''' </summary>
    Private Sub OnCopyAFConstantsClick(ByVal sender As System.Object, _
                                       ByVal e As System.EventArgs) Handles _copyConstBtn.Click
        If Me.App IsNot Nothing Then
            With Me.App.Clipboard
                .DemandConstant(UserMemory.ConstantLetter.A1) = Me.EE.DemandConstant_Airflow(UserMemory.ConstantLetter.A1)
                .DemandConstant(UserMemory.ConstantLetter.A2) = Me.EE.DemandConstant_Airflow(UserMemory.ConstantLetter.A2)
                .DemandConstant(UserMemory.ConstantLetter.A3) = Me.EE.DemandConstant_Airflow(UserMemory.ConstantLetter.A3)
                .DemandConstant(UserMemory.ConstantLetter.A4) = Me.EE.DemandConstant_Airflow(UserMemory.ConstantLetter.A4)
                .AirFlowDemandMax = Me.EE.AirflowDemandMax
            End With

            UpdatePasteFromClipBoardEnabled()
        End If
    End Sub

    ''' <summary>
    ''' A paste is single-use: after the constants and max airflow are written into EE, the
    ''' clipboard is cleared, the paste button is disabled, and the airflow controls are refilled
    ''' from EE.
    ''' </summary>
    Private Sub OnPasteAFConstantsClick(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) Handles _pasteConstBtn.Click
        If Me.App IsNot Nothing Then
            ' Paste the constant information from the Clipboard into the current ECM file.
            With Me.App.Clipboard
                If Not .IsEmpty Then
                    Me.EE.DemandConstant_Airflow(UserMemory.ConstantLetter.A1) = .DemandConstant(UserMemory.ConstantLetter.A1)
                    Me.EE.DemandConstant_Airflow(UserMemory.ConstantLetter.A2) = .DemandConstant(UserMemory.ConstantLetter.A2)
                    Me.EE.DemandConstant_Airflow(UserMemory.ConstantLetter.A3) = .DemandConstant(UserMemory.ConstantLetter.A3)
                    Me.EE.DemandConstant_Airflow(UserMemory.ConstantLetter.A4) = .DemandConstant(UserMemory.ConstantLetter.A4)

                    ' Set the airflow values
                    Me.EE.AirflowDemandMax = .AirFlowDemandMax

                    ' Clear the clipboard after pasting constants into the ECM.
                    .Clear()


                    ' Update the paste function.
                    UpdatePasteFromClipBoardEnabled()

                    ' Update the constant controls.
                    ReadConstantAirflowFromEE()
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Or evaluates both operands, so the check is the same as OrElse here because EEIsSet has no
    ''' side effects. When the read completes, GUIDAutoUpdateAllowed is set to True regardless of
    ''' its earlier value.
    ''' </summary>
    Private Sub ReadFromEE()
        If Not Me.EEIsSet Or _readingFromEE Then
            Return
        End If

        ' Order matters: UpdateHiLimitRateOptions fills the rate combobox before
        ' ReadTorqueCutbackFromEE selects an index in it. Any failure is rethrown as
        ' CustomerConfigException with the original as the inner exception.
        Try
            Me.EE.GUIDAutoUpdateAllowed = False
            Me._EnableUIUpdates = False
            Me._readingFromEE = True

            UpdateHiLimitRateOptions()
            ReadTorqueCutbackFromEE()
            ReadOutputChannelFromEE()
            ReadConstantAirflowFromEE()

            Me._EnableUIUpdates = True
            Me._readingFromEE = False
            Me.EE.GUIDAutoUpdateAllowed = True
        Catch ex As Exception
            Throw New ECM_Toolbox_Exception_Lib.CustomerConfigException("Error Reading from EE while in Customer Configuration Screen.", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Speeds above 2000 are clamped and written back to EE, e.g. 2500 becomes 2000 in both EE and
    ''' the textbox. Speeds below 200 are shown unchanged.
    ''' </summary>
    Private Sub ReadTorqueCutbackFromEE()
        ' Torque Cutback
        ' Torque Cutback Speed.
        Dim tempShort As Int16 = Me.EE.MultHiLimitSpeed
        If tempShort > MaxMultHiLimitSpeed Then
            tempShort = MaxMultHiLimitSpeed
            Me.EE.MultHiLimitSpeed = tempShort
        End If
        Me._hiLimitSpeedTxt.Text = Me.EE.MultHiLimitSpeed.ToString

        ' Torque Cutback Rate
        Dim tempDbl As Double
        ' Math.Round rounds halves to even, e.g. a rate of 18 gives 4.5, which rounds to 4, so 16;
        ' a rate of 22 gives 5.5, which rounds to 6, so 24.
        tempDbl = Round(Me.EE.MultHiLimitRate / 4) * 4.0                                            ' Value must be muliple of 4.
        ' Rates above the last entry of HiLimRateSlopes are capped to that entry.
        If tempDbl > Me.EE.HiLimRateSlopes(Me.EE.HiLimRateSlopes.Count - 1) Then                    ' Value must be <= max value.
            tempDbl = Me.EE.HiLimRateSlopes(Me.EE.HiLimRateSlopes.Count - 1)
        End If

        ' A For loop that finishes without Exit For leaves ctr equal to Count, which marks the
        ' no-match case below.
        Dim ctr As Integer = 0
        For ctr = 0 To Me.EE.HiLimRateSlopes.Count - 1
            If tempDbl = Me.EE.HiLimRateSlopes(ctr) Then Exit For
        Next
        If ctr < Me.EE.HiLimRateSlopes.Count Then
            Me._hiLimitRateCmb.SelectedIndex = ctr
        Else
            ' When the rounded rate matches no slope, the second combobox entry is selected.
            ' Because this raises OnHiLimitRateChanged, EE's rate becomes that entry's slope.
            Me._hiLimitRateCmb.SelectedIndex = 1
        End If
    End Sub

    ''' <summary>
    ''' Percent units take priority over airflow regulation when choosing the format, the same as in
    ''' UpdateUserInterface.
    ''' </summary>
    Private Sub ReadOutputChannelFromEE()
        ' Get the neccessary format codes.
        Dim formatCodeTorque As String = TQ_FORMAT

        If Me.EE.DemandUnits = UserMemory.UnitsType.Percent Then
            formatCodeTorque = PCT_FORMAT
        ElseIf Me.EE.RegMode = UserMemory.RegulationMode.Airflow_CFM Then
            formatCodeTorque = CFM_FORMAT
        End If

        ' Read Output States
        Select Case Me.EE.OutputState
            Case UserMemory.Output_Mode.Off
                Me._auxOutCmb.SelectedIndex = 0
            Case UserMemory.Output_Mode.RPM_MODE
                Me._auxOutCmb.SelectedIndex = 1
            Case UserMemory.Output_Mode.Blink_Code
                Me._auxOutCmb.SelectedIndex = 2
        End Select

        ' Read A/O Blink multiplier
        Me._auxOutBlinkTxt.Text = Me.EE.MultAuxOutBlink.ToString(formatCodeTorque)
    End Sub

    ''' <summary>
    ''' Called by ReadFromEE and after a paste. It converts the imperial max airflow to display
    ''' units and copies the four constants into the constants control.
    ''' </summary>
    Private Sub ReadConstantAirflowFromEE()
        ' Udpated the airflow ansd speed ranges.
        Dim tempDouble As Double = Me.EE.ConvertDemand(Me.EE.AirflowDemandMax, UserMemory.UnitsType.Imperial, Me.EE.DemandUnits)
        Me._maxAirflowTxt.Text = tempDouble.ToString("F0")

        Me._airFlowConstCtrl.ConstantA1 = Me.EE.DemandConstant_Airflow(UserMemory.ConstantLetter.A1)
        Me._airFlowConstCtrl.ConstantA2 = Me.EE.DemandConstant_Airflow(UserMemory.ConstantLetter.A2)
        Me._airFlowConstCtrl.ConstantA3 = Me.EE.DemandConstant_Airflow(UserMemory.ConstantLetter.A3)
        Me._airFlowConstCtrl.ConstantA4 = Me.EE.DemandConstant_Airflow(UserMemory.ConstantLetter.A4)
    End Sub

    ''' <summary>
    ''' A successful parse is written back in normalized form even when the range check fails, e.g.
    ''' "0500" becomes "500". e.Cancel keeps focus in the textbox.
    ''' </summary>
    Private Sub OnHiLimitSpeedValidating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _hiLimitSpeedTxt.Validating
        Dim parseResult As Int16

        ' A failed TryParse leaves parseResult at 0, so the handler returns before the range check
        ' and the text is left as typed.
        If Not Int16.TryParse(Me._hiLimitSpeedTxt.Text, parseResult) Then
            MessageBox.Show("High Limit Speed Multiplier must be an integer value.", _
                            "ECM Toolbox - Input Error", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
            e.Cancel = True
            Exit Sub
        End If

        ' Or evaluates both comparisons. Both ends of the 200 to 2000 range are accepted.
        If parseResult < MinMultHiLimitSpeed Or parseResult > MaxMultHiLimitSpeed Then
            MessageBox.Show(String.Format("High Limit Speed Multiplier must be an integer between {0} and {1}.", _
                                          MinMultHiLimitSpeed, _
                                          MaxMultHiLimitSpeed), _
                            "ECM Toolbox - Input Error", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
            e.Cancel = True
        End If

        Me._hiLimitSpeedTxt.Text = parseResult.ToString

    End Sub

    ''' <summary>
    ''' Validated runs only when Validating was not cancelled, so the text here parses as an Int16
    ''' within range.
    ''' </summary>
    Private Sub OnHiLimitSpeedValidated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _hiLimitSpeedTxt.Validated
        ' Update the EE when complete.
        Me.EE.MultHiLimitSpeed = Int16.Parse(Me._hiLimitSpeedTxt.Text)

    End Sub

    ''' <summary>
    ''' Writes the slope at the selected index, which relies on HiLimRates and HiLimRateSlopes
    ''' having the same order.
    ''' </summary>
    Private Sub OnHiLimitRateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _hiLimitRateCmb.SelectedIndexChanged
        Me.EE.MultHiLimitRate = Me.EE.HiLimRateSlopes(Me._hiLimitRateCmb.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Maps combobox indices 0, 1 and 2 to Off, RPM_MODE and Blink_Code, then refreshes the UI so
    ''' the blink textbox and its labels appear or hide.
    ''' </summary>
    Private Sub OnAuxOutputChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _auxOutCmb.SelectedIndexChanged
        Select Case Me._auxOutCmb.SelectedIndex
            Case 0
                Me.EE.OutputState = UserMemory.Output_Mode.Off
            Case 1
                Me.EE.OutputState = UserMemory.Output_Mode.RPM_MODE
            Case 2
                Me.EE.OutputState = UserMemory.Output_Mode.Blink_Code
        End Select
        UpdateUserInterface()
    End Sub

    ''' <summary>
    ''' A failed parse does not exit here: parseResult stays 0, the range check still runs on it,
    ''' and the last line rewrites the text as 0 in the current format.
    ''' </summary>
    Private Sub OnAuxOutBlinkValidating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _auxOutBlinkTxt.Validating
        Dim parseResult As Single

        ' Get the neccessary format codes.
        Dim formatCodeTorque As String = TQ_FORMAT

        If Me.EE.DemandUnits = UserMemory.UnitsType.Percent Then
            formatCodeTorque = PCT_FORMAT
        ElseIf Me.EE.RegMode = UserMemory.RegulationMode.Airflow_CFM Then
            formatCodeTorque = CFM_FORMAT
        End If

        ' Check that the result can be parsed into a Single
        If Not Single.TryParse(Me._auxOutBlinkTxt.Text, parseResult) Then
            MessageBox.Show("Auxiliary Output Blink Multiplier must be an integer value.", _
                            "ECM Toolbox - Input Error", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
            e.Cancel = True
        End If

        ' Check that the result is within the ranges listed in the documentation.
        If parseResult < Me.EE.ConvertDemand(Me.MinMultAuxOutBlink, UserMemory.UnitsType.Imperial, Me.EE.DemandUnits) _
            OrElse parseResult > Me.EE.ConvertDemand(Me.MaxMultAuxOutBlink, UserMemory.UnitsType.Imperial, Me.EE.DemandUnits) Then
            Dim formatCode As String = "Auxiliary Output Blink Multiplier must be an integer between {0:N0} and {1:N0} {2}."
            ' Airflow values appear in the message with no decimals; torque or percent values
            ' appear with two. The unit suffix is taken from Label2's text.
            If Me.EE.RegMode = UserMemory.RegulationMode.Torque_ftlb OrElse Me.EE.DemandUnits = UserMemory.UnitsType.Percent Then
                formatCode = "Auxiliary Output Blink Multiplier must be an integer between {0:N2} and {1:N2} {2}."
            End If

            MessageBox.Show(String.Format(formatCode, _
                                          Me.EE.ConvertDemand(Me.MinMultAuxOutBlink, UserMemory.UnitsType.Imperial, Me.EE.DemandUnits), _
                                          Me.EE.ConvertDemand(Me.MaxMultAuxOutBlink, UserMemory.UnitsType.Imperial, Me.EE.DemandUnits), _
                                          Me.Label2.Text), _
                            "ECM Toolbox - Input Error", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
            e.Cancel = True
        End If

        ' Reformats the typed value, e.g. "12.345" with "0.##" becomes "12.35".
        Me._auxOutBlinkTxt.Text = parseResult.ToString(formatCodeTorque)

    End Sub

    ''' <summary>
    ''' Converts the display value to imperial and stores it as an Int16. Convert.ToInt16 rounds
    ''' halves to even, e.g. 12.5 gives 12. The textbox is then refilled from the stored value, so
    ''' it shows what EE actually holds after rounding.
    ''' </summary>
    Private Sub OnAuxOutBlinkValidated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _auxOutBlinkTxt.Validated
        Dim parseResult As Single = Single.Parse(Me._auxOutBlinkTxt.Text)

        ' Get the neccessary format codes.
        Dim formatCodeTorque As String = TQ_FORMAT

        If Me.EE.DemandUnits = UserMemory.UnitsType.Percent Then
            formatCodeTorque = PCT_FORMAT
        ElseIf Me.EE.RegMode = UserMemory.RegulationMode.Airflow_CFM Then
            formatCodeTorque = CFM_FORMAT
        End If

        Me.EE.MultAuxOutBlink = Convert.ToInt16(Me.EE.ConvertDemand(parseResult, Me.EE.DemandUnits, UserMemory.UnitsType.Imperial))
        Me._auxOutBlinkTxt.Text = Me.EE.ConvertDemand(Me.EE.MultAuxOutBlink, UserMemory.UnitsType.Imperial, Me.EE.DemandUnits).ToString(formatCodeTorque)
    End Sub

    ''' <summary>
    ''' Any change in the constants control writes all four airflow constants back to EE.
    ''' </summary>
    Private Sub _airFlowConstCtrl_ValueChanged() Handles _airFlowConstCtrl.ValueChanged
        Me.EE.DemandConstant_Airflow(UserMemory.ConstantLetter.A1) = Me._airFlowConstCtrl.ConstantA1
        Me.EE.DemandConstant_Airflow(UserMemory.ConstantLetter.A2) = Me._airFlowConstCtrl.ConstantA2
        Me.EE.DemandConstant_Airflow(UserMemory.ConstantLetter.A3) = Me._airFlowConstCtrl.ConstantA3
        Me.EE.DemandConstant_Airflow(UserMemory.ConstantLetter.A4) = Me._airFlowConstCtrl.ConstantA4
    End Sub

    ''' <summary>
    ''' Passes the constants control's help text on to this control's host.
    ''' </summary>
    Private Sub OnHelpTextChanged(ByVal helpText As String) Handles _airFlowConstCtrl.HelpTextChanged
        RaiseEvent HelpTextChanged(helpText)
    End Sub
    ''' <summary>
    ''' The tooltip text of the control that received focus is published as help text. DirectCast
    ''' requires each sender to be a Control.
    ''' </summary>
    Private Sub OnControlEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles _hiLimitSpeedTxt.Enter, _
                                                                                            _hiLimitRateCmb.Enter, _
                                                                                            _auxOutCmb.Enter, _
                                                                                            _auxOutBlinkTxt.Enter, _
                                                                                            _maxAirflowTxt.Enter, _
                                                                                            _pasteConstBtn.Enter
        ' Event stub for displaying help for controls.
        RaiseEvent HelpTextChanged(Me._toolTips.GetToolTip(DirectCast(sender, Control)))
    End Sub

#End Region

#Region "Boxes Script"
    ''' <summary>
    ''' Int16 parsing rejects decimals and values above 32767, e.g. "1200.5" fails. The allowed
    ''' range comes from EE.DemandMin and EE.DemandMax converted to display units, not from the
    ''' class constants.
    ''' </summary>
    Private Sub OnMaxAirflowValidating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _maxAirflowTxt.Validating
        Dim parseResult As Int16

        ' Test that the value in the textbox can be parsed into a Int16.
        If Not Int16.TryParse(Me._maxAirflowTxt.Text, parseResult) Then
            MessageBox.Show("Airflow Max must be a integer value.", _
                            "ECM Toolbox - Input Error", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
            e.Cancel = True
            Exit Sub
        End If

        ' Get the units used for validation.
        Dim MinVal As Double = Me.EE.ConvertDemand(Me.EE.DemandMin, UserMemory.UnitsType.Imperial, Me.EE.DemandUnits)
        Dim MaxVal As Double = Me.EE.ConvertDemand(Me.EE.DemandMax, UserMemory.UnitsType.Imperial, Me.EE.DemandUnits)
        ' The units text appears only in the range message; imperial units are the default.
        Dim units As String = "ft^3/m"
        If Me.EE.DemandUnits = UserMemory.UnitsType.Metric Then
            units = "m^3/h"
        ElseIf Me.EE.DemandUnits = UserMemory.UnitsType.Percent Then
            units = "%"
        End If

        ' Test that the value is within range.
        If parseResult < MinVal Or parseResult > MaxVal Then
            MessageBox.Show(String.Format("Airflow Max must be an integer between {0} and {1} {2}.", _
                                          MinVal, _
                                          MaxVal, _
                                          units), _
                            "ECM Toolbox - Input Error", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Converts the display value back to imperial and rounds it to Int16. The host is then
    ''' notified, and the UI refresh rewrites the textbox from the stored value through
    ''' UpdateConstantAirflowVisibility.
    ''' </summary>
    Private Sub OnMaxAirflowValidated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _maxAirflowTxt.Validated
        ' Update EE value when complete.  Save max airflow for CDT mode.
        Me.EE.AirflowDemandMax = Convert.ToInt16(Me.EE.ConvertDemand(Single.Parse(Me._maxAirflowTxt.Text), Me.EE.DemandUnits, UserMemory.UnitsType.Imperial))
        RaiseEvent ControlValuesUpdate()
        UpdateUserInterface()
    End Sub


#End Region
 
End Class
