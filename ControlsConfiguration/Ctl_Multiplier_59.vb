Imports System.ComponentModel
Imports ECM_Objects
Imports ECM_Toolbox_Application
Imports ECM_Toolbox_Exception_Lib

Public Class Ctl_Multiplier_59

#Region "Private Members"
    Private m_EE As UserMemory59 = Nothing 'UserMemory object variable to access EE values
    Private _readingFromEE As Boolean = False	'Bool to prevent feedback while mass reading from EE
    Private _EnableUIUpdates As Boolean = True	'Bool to disable updating user interface
    Private m_App As ECMApplication = Nothing              'var to store reference to Application Object
    ''' <summary>
    ''' Combo index i maps to OutputStates(i), so this array must keep the same length and order as
    ''' the _auxOutCmb items.
    ''' </summary>
    Private ReadOnly OutputStates As UserMemory.Output_Mode() = New UserMemory.Output_Mode() {UserMemory.Output_Mode.RPM_Mode, UserMemory.Output_Mode.Dual_MODE}

    Private Const MinMultHiLimitSpeed As Short = 500      'Min. allowed value of High Limit Speed Multipliers
    Private Const MaxMultHiLimitSpeed As Short = 1800	  'Max. allowed value of Speed High Limit Multiplier

    ''' <summary>
    ''' This limit is in CFM and is converted to the display units before it is checked.
    ''' </summary>
    Private Const MinAirflowDemandMax As Short = 100 'Min. value for Max Airflow Demand. When mapped from % demand.
    Private Const MaxAirflowDemandMax As Short = 9999	 'Max value for Max A/F demand Airflow CFM or M3H
#End Region

#Region "Public Interface"

    'Update the User interface with settings from UserMemory, strictly a one way read. 
    Public Sub UpdateUserInterface()
        Dim GUIDAutoUpdateAllowedState As Boolean
        ' Make sure we don't nest any UI updates.  This will keep the order
        ' of events handled by the UI clean.
        If _EnableUIUpdates = True Then
            ' Clearing this first makes nested calls return at once, for example from combo change
            ' events raised while controls are refreshed.
            _EnableUIUpdates = False

            ' Prevent recursinve calls due to updating UI.
            If (EE IsNot Nothing) Then
                GUIDAutoUpdateAllowedState = EE.GUIDAutoUpdateAllowed
                ' Auto update is turned off while the UI is refreshed. The earlier value is saved
                ' so it can be restored, rather than forced to True.
                EE.GUIDAutoUpdateAllowed = False
            End If

            UpdateControlVisibility()
            UpdatePasteFromClipBoardEnabled()

            'Enable processing of UI changes
            _EnableUIUpdates = True
            If (EE IsNot Nothing) Then
                EE.GUIDAutoUpdateAllowed = GUIDAutoUpdateAllowedState
            End If
        End If
    End Sub

#Region "Event Handling"
    'Handle Oad Events for control
    Private Sub Ctl_Multiplier_59_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        UpdateUserInterface()
    End Sub
#End Region


#End Region

#Region "User Interface Updates"

    Private Sub UpdateControlVisibility()
        UpdateConstantAirflowVisibility()
        UpdateOutputChannelVisibility()
    End Sub


    Private Sub UpdateConstantAirflowVisibility()
        Dim DisplayDemandMax As Double
        ' The airflow group is shown only in CFM regulation mode. The stored CFM value is
        ' converted to the current display units before it is shown.
        If (EEIsSet = True) AndAlso (EE.RegMode = UserMemory.RegulationMode.CFM_Mode) Then
            _constantAirflowGrp.Visible = True
            DisplayDemandMax = EE.ConvertDemand(EE.AirflowDemandMax, UserMemory.UnitsType.CFM_uS, EE.DemandUnits)
            _maxAirflowTxt.Text = DisplayDemandMax.ToString("F0")
        Else
            'Currently registered as a user control only, need to show the group.
            If Me.DesignMode() Then
                _constantAirflowGrp.Visible = True
                ' In design mode both groups stay visible so the layout can be edited without an
                ' EE object.
                Return
            End If
            _constantAirflowGrp.Visible = False
        End If
    End Sub


    Private Sub UpdateOutputChannelVisibility()
        If EEIsSet = True Then
            _outChannelGrp.Visible = True
            If EE.OutputState = ECM_Objects.UserMemory.Output_Mode.Control_Mode Or EE.OutputState = ECM_Objects.UserMemory.Output_Mode.Flow_Mode Then
                Return
            End If
            Return
        Else
            'Currently registered as a user control only, need to show the group.
            If Me.DesignMode() Then
                _outChannelGrp.Visible = True
                Return
            End If
            _outChannelGrp.Visible = False
        End If
    End Sub

    Private Sub UpdatePasteFromClipBoardEnabled()
        If Not (App Is Nothing) Then
            If App.Clipboard.IsEmpty Then
                _pasteConstBtn.Enabled = False
            Else
                _pasteConstBtn.Enabled = True
            End If
        End If
    End Sub

#Region "Constant Airflow Event Handlers"

    'Clicked on Copy 59 Constants Button, copy the values to the clip board
    Private Sub OnCopyAFConstantsClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _copyConstBtn.Click

        If Not (App Is Nothing) Then
            With App.Clipboard
                ' The four constants and the max airflow are copied together so that a paste
                ' restores a matching set.
                .DemandConstant(UserMemory.ConstantLetter.A1) = EE.DemandConstant_Airflow(UserMemory.ConstantLetter.A1)
                .DemandConstant(UserMemory.ConstantLetter.A2) = EE.DemandConstant_Airflow(UserMemory.ConstantLetter.A2)
                .DemandConstant(UserMemory.ConstantLetter.A3) = EE.DemandConstant_Airflow(UserMemory.ConstantLetter.A3)
                .DemandConstant(UserMemory.ConstantLetter.A4) = EE.DemandConstant_Airflow(UserMemory.ConstantLetter.A4)
                '------5.0 Maxflow Demand Constant------
                .AirFlowDemandMax = EE.AirflowDemandMax
            End With
            'Enable the paste from clipboard button.
            UpdatePasteFromClipBoardEnabled()
        End If
    End Sub

    'Clicked on Paste 59 Constants Button, copy constants from the clipboard.
    Private Sub OnPasteAFConstantsClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _pasteConstBtn.Click
        If Not (App Is Nothing) Then
            With App.Clipboard
                If Not (.IsEmpty) Then
                    ' The four constants and the max airflow are pasted as one set. The clipboard
                    ' is then cleared, so one copy can be pasted only once.
                    EE.DemandConstant_Airflow(UserMemory.ConstantLetter.A1) = .DemandConstant(UserMemory.ConstantLetter.A1)
                    EE.DemandConstant_Airflow(UserMemory.ConstantLetter.A2) = .DemandConstant(UserMemory.ConstantLetter.A2)
                    EE.DemandConstant_Airflow(UserMemory.ConstantLetter.A3) = .DemandConstant(UserMemory.ConstantLetter.A3)
                    EE.DemandConstant_Airflow(UserMemory.ConstantLetter.A4) = .DemandConstant(UserMemory.ConstantLetter.A4)
                    '------5.0 Max Airflow Demand ------
                    EE.AirflowDemandMax = .AirFlowDemandMax
                    'Finished with clip board clear it out
                    .Clear()
                    'Prevent duplicate pastes
                    UpdatePasteFromClipBoardEnabled()
                    ' Refreshes the text box and the constants control from the values just
                    ' pasted.
                    ReadConstantAirflowFromEE()
                End If
            End With
        End If
    End Sub

#End Region

#End Region

#Region "Read EE From"

    'Read from EE and fill GUI
    Private Sub ReadFromEE()
        ' Returns without reading when no EE is set or a read is already running, which stops
        ' reentrant reads.
        If EEIsSet = False Or _readingFromEE = True Then Return
        Try
            ' All three flags stay off until every section is read. This stops control events from
            ' writing partial values back to EE.
            EE.GUIDAutoUpdateAllowed = False
            _EnableUIUpdates = False
            'Setup ReadFrom EE.
            _readingFromEE = True

            ReadTorqueCutbackFromEE()
            ReadOutputChannelFromEE()
            ReadConstantAirflowFromEE()

        Catch ex As Exception
            Throw New CustomerConfigException("Error Reading from EE while in Customer Configuration Screen.", ex)
        Finally
            'Restore the GUI Paramters.
            _EnableUIUpdates = True
            _readingFromEE = False
            EE.GUIDAutoUpdateAllowed = True
        End Try
    End Sub

    'Read Torque Cutback Parameters
    Private Sub ReadTorqueCutbackFromEE()
        Dim iMultSpd As Short = EE.MultHiLimitSpeed
        Dim iMLimRate As Short
        Dim index As Integer

        'Read High Limit Speed Multiplier
        'Legacy: EVT fix. Convert speed multipliers of 1835 RPM to 1800.
        If iMultSpd > 1800 Then
            iMultSpd = 1800
            EE.MultHiLimitSpeed = iMultSpd
        End If

        'Read Speed limit Rate Multiplier
        'NOTE: Hi Lim Rate is rounded after eeprom is written to 
        'to force it into a multiple of 4 RPS as required by firmware
        iMLimRate = Convert.ToInt16(Math.Round(EE.MultHiLimitRate / 4) * 4)

        'If the Limit Rate is greater than Maximum available, set to max. value
        If iMLimRate > EE.HiLimRateSlopes(EE.HiLimRateSlopes.Count - 1) Then
            iMLimRate = EE.HiLimRateSlopes(EE.HiLimRateSlopes.Count - 1)
        End If

        ' Find the match in the RateSlopesArray.
        For index = 0 To EE.HiLimRateSlopes.Count - 1
            If iMLimRate = EE.HiLimRateSlopes(index) Then
                Exit For
            End If
        Next

    End Sub

    'Set the Output Channel Aux Output control from the EE Value
    Private Sub ReadOutputChannelFromEE()

        ' An EE state that is not in OutputStates throws here. ReadFromEE then wraps the error in
        ' a CustomerConfigException.
        Dim outputStateIndex As Integer = Array.IndexOf(OutputStates, EE.OutputState)
        If outputStateIndex = -1 Then
            Throw New System.ArgumentOutOfRangeException("Output State Auxiliary from EE was out of range expected by UI")
        Else
            ' Setting SelectedIndex raises OnAuxOutputChanged, which writes the same state back to
            ' EE and calls UpdateUserInterface. That call does nothing here because ReadFromEE has
            ' already cleared _EnableUIUpdates.
            _auxOutCmb.SelectedIndex = outputStateIndex
        End If

    End Sub

    Private Sub ReadConstantAirflowFromEE()
        Dim DisplayMaxFlow As Double

        'Read the Airflow demand max
        DisplayMaxFlow = EE.ConvertDemand(EE.AirflowDemandMax, UserMemory.UnitsType.CFM_uS, EE.DemandUnits)
        _maxAirflowTxt.Text = DisplayMaxFlow.ToString("F0")


        _airFlowConstCtrl.ConstantA1 = EE.DemandConstant_Airflow(UserMemory.ConstantLetter.A1)
        _airFlowConstCtrl.ConstantA2 = EE.DemandConstant_Airflow(UserMemory.ConstantLetter.A2)
        _airFlowConstCtrl.ConstantA3 = EE.DemandConstant_Airflow(UserMemory.ConstantLetter.A3)
        _airFlowConstCtrl.ConstantA4 = EE.DemandConstant_Airflow(UserMemory.ConstantLetter.A4)

    End Sub

#End Region

#Region "Validating Event Handlers"

    'Speed Multiplier validating handler: Trap for Key events and raise handled event
    Private Sub OnHiLimitSpeedValidating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Dim MultiplierValue As Short
        If (MultiplierValue < MinMultHiLimitSpeed) Or (MultiplierValue > MaxMultHiLimitSpeed) Then
            MessageBox.Show(String.Format("High Limit Speed Multiplier must be an integer between {0} and {1}.", _
                                          MinMultHiLimitSpeed, MaxMultHiLimitSpeed), "ECM Toolbox - Input Error", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        End If
    End Sub

#End Region

#Region "Event Handlers"
    'Event handler to handle text changes to the OutputChannel Controls Aux MotorEnable Combo Box
    Private Sub OnAuxOutputChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _auxOutCmb.SelectedIndexChanged
        EE.OutputState = OutputStates(_auxOutCmb.SelectedIndex)
        UpdateUserInterface()
    End Sub

    Private Sub _airFlowConstCtrl_ValueChanged() Handles _airFlowConstCtrl.ValueChanged
        EE.DemandConstant_Airflow(UserMemory.ConstantLetter.A1) = _airFlowConstCtrl.ConstantA1
        EE.DemandConstant_Airflow(UserMemory.ConstantLetter.A2) = _airFlowConstCtrl.ConstantA2
        EE.DemandConstant_Airflow(UserMemory.ConstantLetter.A3) = _airFlowConstCtrl.ConstantA3
        EE.DemandConstant_Airflow(UserMemory.ConstantLetter.A4) = _airFlowConstCtrl.ConstantA4
    End Sub

    Private Sub OnHelpTextChanged(ByVal helpText As String) Handles _airFlowConstCtrl.HelpTextChanged
        RaiseEvent HelpTextChanged(helpText)
    End Sub
#End Region

#Region "User Control"

#Region "Public Interface"
    Public Event ControlValuesUpdate()

#Region "Properties"

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(False)>
    Public Property EE() As UserMemory59
        Get
            Return m_EE
        End Get
        Set
            ' Assigning EE reloads every section and then refreshes the UI.
            m_EE = Value
            ReadFromEE()
            UpdateUserInterface()
        End Set
    End Property

    Private ReadOnly Property EEIsSet() As Boolean
        Get
            Return Not (m_EE Is Nothing)
        End Get
    End Property

    Public Property App() As ECMApplication
        Get
            Return m_App
        End Get
        Set
            ' Nothing is ignored, so the previous application reference is kept.
            If Not (Value Is Nothing) Then
                m_App = Value
                UpdateUserInterface()
            End If
        End Set
    End Property

    Private ReadOnly Property MinMultAuxOutBlink As Double
        Get
            Return Math.Ceiling(EE.CalcMultAuxOutBlink(255))
        End Get
    End Property

    Private ReadOnly Property MaxMultAuxOutBlink As Double
        Get
            Return Math.Floor(EE.CalcMultAuxOutBlink(1))
        End Get
    End Property

#End Region

#End Region
#End Region

    Public Event HelpTextChanged(ByVal helpText As String)

    ''' <summary>
    ''' Help text comes from the tooltips. Controls without a tooltip give an empty string.
    ''' </summary>
    Private Sub OnControlEnter(sender As Object, e As EventArgs) Handles _auxOutCmb.Enter, _maxAirflowTxt.Enter, _pasteConstBtn.Enter
        RaiseEvent HelpTextChanged(_toolTips.GetToolTip(sender))
    End Sub

    'Validate that the Aireflow Maximum value is withing tolerence
    Private Sub OnMaxAirflowValidating(sender As Object, e As CancelEventArgs) Handles _maxAirflowTxt.Validating
        Dim newMaxAirflow As Short
        Dim DisplayMinAirflowDemandMax As Double
        Dim DisplayMaxAirflowDemandMax As Double
        ' Short.TryParse rejects decimals such as "12.5" and values outside -32768 to 32767 such
        ' as "40000".
        If Short.TryParse(_maxAirflowTxt.Text, newMaxAirflow) = False Then
            'Error, input not an integer value
            MessageBox.Show("Airflow Max must be a integer value.",
                        "ECM Toolbox - Input Error",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Error)
            e.Cancel = True
            Return
        End If

        'Convert to the correct display units
        DisplayMinAirflowDemandMax = EE.ConvertDemand(MinAirflowDemandMax, UserMemory.UnitsType.CFM_uS, EE.DemandUnits)
        DisplayMaxAirflowDemandMax = EE.ConvertDemand(EE.DemandMax, UserMemory.UnitsType.CFM_uS, EE.DemandUnits)

        'Processing Max Airflow script
        Dim FlowUnits As String = "ft^3/m"
        'Convert the Speed Units
        If EE.DemandUnits = UserMemory.UnitsType.CMH_uS Then
            FlowUnits = "m^3/h"
        ElseIf EE.DemandUnits = UserMemory.UnitsType.Percent Then
            FlowUnits = "%"
        End If
        'Check Max Airflow limits
        If (newMaxAirflow < DisplayMinAirflowDemandMax) Or (newMaxAirflow > DisplayMaxAirflowDemandMax) Then
            MessageBox.Show(String.Format("Airflow Max must be an integer between {0} and {1} {2}.", _
                                          DisplayMinAirflowDemandMax, DisplayMaxAirflowDemandMax, FlowUnits), _
                            "ECM Toolbox - Input Error", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
            e.Cancel = True
        End If
    End Sub
    Private Sub OnMaxAirflowValidated(sender As Object, e As EventArgs) Handles _maxAirflowTxt.Validated
        ' Update the UserMemory Object.
        'Write Max Airflow Demand
        EE.AirflowDemandMax = Convert.ToInt16(EE.ConvertDemand(Single.Parse(_maxAirflowTxt.Text), EE.DemandUnits, UserMemory.UnitsType.CFM_uS))
        RaiseEvent ControlValuesUpdate()
    End Sub


    ''' <summary>
    ''' This is a one-way lock. A later UpdateUserInterface can set _pasteConstBtn.Enabled again,
    ''' but the button stays unusable because its group remains disabled.
    ''' </summary>
    Public Sub DisableInteraction()
        _airFlowConstCtrl.Enabled = False
        _auxOutCmb.Enabled = False
        _constantAirflowGrp.Enabled = False
        _constants5p0Grp.Enabled = False
        _copyConstBtn.Enabled = False
        _maxAirflowTxt.Enabled = False
        _outChannelGrp.Enabled = False
        _pasteConstBtn.Enabled = False
    End Sub

End Class
