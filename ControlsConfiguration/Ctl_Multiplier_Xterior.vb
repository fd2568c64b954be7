' Binds a UserMemoryXterior object to a configuration panel that selects the auxiliary output mode
' and the PID feedback coefficients. Assigning EE pulls values into the combos and text boxes
' through ReadFromEE and then UpdateUserInterface. User edits write straight back to EE and call
' UpdateUserInterface to redisplay what EE now holds. The _readingFromEE and _EnableUIUpdates
' flags stop selection changes made while loading from being written back, and stop the refresh
' from re-entering itself. EE.GUIDAutoUpdateAllowed is switched off while values are pushed into
' the controls.
Option Explicit On

Imports ECM_Objects

Public Class Ctl_Multiplier_Xterior
#Region "Member Variables"
    ''' <summary>
    ''' Position in this array is the _auxOutCmb item index, so the combo items must stay in this
    ''' order: MotorSpeed is index 0 and Rpm is index 1.
    ''' </summary>
    Private ReadOnly OutputStates As UserMemory.Output_Mode() = New UserMemory.Output_Mode() _
        {UserMemory.Output_Mode.MotorSpeed, _
            UserMemory.Output_Mode.Rpm}

    Private Const MinMultHiLimitSpeed As Int16 = 500
    Private Const MaxMultHiLimitSpeed As Int16 = 1800
    Private Const MinAirflowDemandMax As Int16 = 100
    Private Const MaxAirflowDemandMax As Int16 = 9999

    Private m_EE As UserMemoryXterior = Nothing
    ''' <summary>
    ''' True only inside ReadFromEE, so the combo handlers skip writing the values being loaded back
    ''' into EE.
    ''' </summary>
    Private _readingFromEE As Boolean = False
    ''' <summary>
    ''' Re-entrancy guard for UpdateUserInterface, cleared while controls are being filled so that
    ''' handlers they trigger cannot start a nested refresh.
    ''' </summary>
    Private _EnableUIUpdates As Boolean = True
    Private m_App As ECM_Toolbox_Application.ECMApplication = Nothing
    ''' <summary>
    ''' Values double as _PIDCmb indices (Normal=0 through Custom=3), so the combo's item order must
    ''' match this enum.
    ''' </summary>
    Private Enum PIDPreset
        Normal
        Light
        Heavy
        Custom
    End Enum
#End Region

#Region "Events"
    Public Event ControlValuesUpdate()

    Public Event HelpTextChanged(ByVal helpText As String)

#End Region

#Region "Properties"

    ''' <summary>
    ''' Kept out of the property grid and out of designer-generated code, so it is only set at run
    ''' time.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <System.ComponentModel.Browsable(False)> _
    Public Property EE() As UserMemoryXterior
        Get
            Return m_EE
        End Get
        Set(ByVal value As UserMemoryXterior)
            m_EE = value

            ' Loading comes first so the combos and the preset choice reflect the new object
            ' before the text boxes are refreshed. A Nothing value makes both calls do nothing
            ' with EE.
            ReadFromEE()
            UpdateUserInterface()
        End Set
    End Property

    Private ReadOnly Property EEIsSet() As Boolean
        Get
            Return Not m_EE Is Nothing
        End Get
    End Property

    Public Property App() As ECM_Toolbox_Application.ECMApplication
        Get
            Return m_App
        End Get
        Set(ByVal value As ECM_Toolbox_Application.ECMApplication)
            ' Nothing is ignored, so the previous application reference is kept.
            If Not value Is Nothing Then
                m_App = value
                UpdateUserInterface()
            End If
        End Set
    End Property

#End Region

#Region "Functions"

    ''' <summary>
    ''' Disables every editing control and group on the panel at once.
    ''' </summary>
    Public Sub DisableInteraction()
        _airFlowConstCtrl.Enabled = False
        _auxOutCmb.Enabled = False
        _outChannelGrp.Enabled = False
        _PIDGrp.Enabled = False
        _PIDCmb.Enabled = False
        _feedbackCoeffPTxt.Enabled = False
        _feedbackCoeffITxt.Enabled = False
        _feedbackCoeffDTxt.Enabled = False
    End Sub

    Public Sub UpdateUserInterface()
        ' A nested call, for example from a SelectedIndexChanged handler fired by the assignments
        ' below, falls through without doing anything.
        If _EnableUIUpdates Then
            _EnableUIUpdates = False

            Dim originalGUIDAutoUpdate As Boolean
            If EE IsNot Nothing Then
                ' The caller's setting is saved here and restored at the end, unlike ReadFromEE,
                ' which always leaves it True.
                originalGUIDAutoUpdate = EE.GUIDAutoUpdateAllowed
                EE.GUIDAutoUpdateAllowed = False
            End If

            If EE IsNot Nothing Then
                _feedbackCoeffPTxt.Text = EE.FeedbackCoeffP.ToString
                _feedbackCoeffITxt.Text = EE.FeedbackCoeffI.ToString
                _feedbackCoeffDTxt.Text = EE.FeedbackCoeffD.ToString
                ' Setting SelectedIndex here fires _auxOutCmb_SelectedIndexChanged, which rewrites
                ' the same OutputState. Its own UpdateUserInterface call is swallowed by the
                ' guard.
                ReadOutputChannelFromEE()
            End If

            _EnableUIUpdates = True
            If EE IsNot Nothing Then
                EE.GUIDAutoUpdateAllowed = originalGUIDAutoUpdate
            End If
        End If
    End Sub

    Private Sub UpdateOutputChannelVisibility()
        If EEIsSet Then
            _outChannelGrp.Visible = True
            If ((EE.OutputState = UserMemory.Output_Mode.LoadModulationSpeed) Or _
                (EE.OutputState = UserMemory.Output_Mode.SystemMaxMode)) Then
            ElseIf (EE.OutputState = UserMemory.Output_Mode.MotorSpeed) Then
            End If
        Else
            ' A control with no data stays visible in the designer so it can be laid out, but is
            ' hidden at run time.
            If Me.DesignMode Then
                _outChannelGrp.Visible = True
            Else
                _outChannelGrp.Visible = False
            End If
        End If
    End Sub

    Private Sub UpdateTorqueCutbackVisibility()
        If EEIsSet Then
            _PIDGrp.Visible = True
        Else
            If Me.DesignMode Then
                _PIDGrp.Visible = True
            Else
                _PIDGrp.Visible = False
            End If
        End If
    End Sub

    Private Sub ReadFromEE()
        ' The flag check prevents re-entry if loading triggers another read.
        If EEIsSet And Not _readingFromEE Then
            Try
                EE.GUIDAutoUpdateAllowed = False
                _EnableUIUpdates = False
                _readingFromEE = True

                ReadOutputChannelFromEE()
                ReadPIDSettingsFromEE()

                EE.GUIDAutoUpdateAllowed = True
            Catch ex As Exception
                ' Any failure during loading, including an out-of-range output state, is rewrapped
                ' with context. The Finally block still clears both flags.
                Throw New ECM_Toolbox_Exception_Lib.CustomerConfigException("Error Reading from EE while in Customer Configuration Screen.", ex)
            Finally
                _EnableUIUpdates = True
                _readingFromEE = False
            End Try
        End If
    End Sub

    Private Sub ReadOutputChannelFromEE()
        ' Maps the stored mode to a combo index, for example Rpm gives 1. Any mode not in
        ' OutputStates gives -1 and throws instead of leaving a mismatched selection.
        Dim indexCurrent As Integer = Array.IndexOf(OutputStates, EE.OutputState)
        If indexCurrent = -1 Then
            Throw New ArgumentOutOfRangeException("Output State Auxiliary from EE was out of range expected by UI")
        End If
        _auxOutCmb.SelectedIndex = indexCurrent
    End Sub

    Private Sub ReadPIDSettingsFromEE()
        _feedbackCoeffPTxt.Text = EE.FeedbackCoeffP.ToString
        _feedbackCoeffITxt.Text = EE.FeedbackCoeffI.ToString
        _feedbackCoeffDTxt.Text = EE.FeedbackCoeffD.ToString

        ' Only the exact triples below count as presets: 32/32/48 is Normal, 16/64/0 is Light and
        ' 96/160/0 is Heavy. For example, 32/64/0 matches none and selects Custom.
        If EE.FeedbackCoeffP = 32 And EE.FeedbackCoeffI = 32 And EE.FeedbackCoeffD = 48 Then
            _PIDCmb.SelectedIndex = PIDPreset.Normal
        ElseIf EE.FeedbackCoeffP = 16 And EE.FeedbackCoeffI = 64 And EE.FeedbackCoeffD = 0 Then
            _PIDCmb.SelectedIndex = PIDPreset.Light
        ElseIf EE.FeedbackCoeffP = 96 And EE.FeedbackCoeffI = 160 And EE.FeedbackCoeffD = 0 Then
            _PIDCmb.SelectedIndex = PIDPreset.Heavy
        Else
            _PIDCmb.SelectedIndex = PIDPreset.Custom
        End If

        ' The text boxes are editable only in Custom, so preset values cannot be altered without
        ' first switching to Custom.
        Dim isCustom As Boolean = (_PIDCmb.SelectedIndex = PIDPreset.Custom)
        _feedbackCoeffPTxt.ReadOnly = Not isCustom
        _feedbackCoeffITxt.ReadOnly = Not isCustom
        _feedbackCoeffDTxt.ReadOnly = Not isCustom
    End Sub

    Private Sub _auxOutCmb_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _auxOutCmb.SelectedIndexChanged
        If Not _readingFromEE Then
            ' The selected index picks the mode from OutputStates, and the refresh then reloads
            ' the panel from EE.
            EE.OutputState = OutputStates(_auxOutCmb.SelectedIndex)
            UpdateUserInterface()
        End If
    End Sub

    Private Sub _PIDCmb_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _PIDCmb.SelectedIndexChanged
        If Not _readingFromEE Then
            ' Each named preset writes its fixed triple to EE and locks the boxes. Custom leaves
            ' EE's current coefficients untouched and only unlocks them.
            Select Case _PIDCmb.SelectedIndex
                Case PIDPreset.Normal
                    EE.FeedbackCoeffP = 32
                    EE.FeedbackCoeffI = 32
                    EE.FeedbackCoeffD = 48

                    _feedbackCoeffPTxt.ReadOnly = True
                    _feedbackCoeffITxt.ReadOnly = True
                    _feedbackCoeffDTxt.ReadOnly = True
                Case PIDPreset.Light
                    EE.FeedbackCoeffP = 16
                    EE.FeedbackCoeffI = 64
                    EE.FeedbackCoeffD = 0

                    _feedbackCoeffPTxt.ReadOnly = True
                    _feedbackCoeffITxt.ReadOnly = True
                    _feedbackCoeffDTxt.ReadOnly = True
                Case PIDPreset.Heavy
                    EE.FeedbackCoeffP = 96
                    EE.FeedbackCoeffI = 160
                    EE.FeedbackCoeffD = 0

                    _feedbackCoeffPTxt.ReadOnly = True
                    _feedbackCoeffITxt.ReadOnly = True
                    _feedbackCoeffDTxt.ReadOnly = True
                Case PIDPreset.Custom
                    _feedbackCoeffPTxt.ReadOnly = False
                    _feedbackCoeffITxt.ReadOnly = False
                    _feedbackCoeffDTxt.ReadOnly = False
            End Select
            UpdateUserInterface()
        End If
    End Sub

    ''' <summary>
    ''' Runs after focus leaves a box that passed validation. Text that does not parse, such as an
    ''' empty box, leaves EE unchanged. Values above 255 are shown and stored as 255, so "300"
    ''' becomes 255. The preset combo is not re-evaluated here.
    ''' </summary>
    Private Sub _feedbackCoeffPTxt_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles _feedbackCoeffPTxt.Validated
        Dim feedbackCoeff As Int16
        If Int16.TryParse(_feedbackCoeffPTxt.Text, feedbackCoeff) Then
            If feedbackCoeff > 255 Then
                _feedbackCoeffPTxt.Text = Byte.MaxValue
                feedbackCoeff = Byte.MaxValue
            End If
            EE.FeedbackCoeffP = feedbackCoeff
            UpdateUserInterface()
        End If
    End Sub

    Private Sub _feedbackCoeffITxt_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles _feedbackCoeffITxt.Validated
        Dim feedbackCoeff As Int16
        If Int16.TryParse(_feedbackCoeffITxt.Text, feedbackCoeff) Then
            If feedbackCoeff > 255 Then
                _feedbackCoeffITxt.Text = Byte.MaxValue
                feedbackCoeff = Byte.MaxValue
            End If
            EE.FeedbackCoeffI = feedbackCoeff
            UpdateUserInterface()
        End If
    End Sub

    Private Sub _feedbackCoeffDTxt_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles _feedbackCoeffDTxt.Validated
        Dim feedbackCoeff As Int16
        If Int16.TryParse(_feedbackCoeffDTxt.Text, feedbackCoeff) Then
            If feedbackCoeff > 255 Then
                _feedbackCoeffDTxt.Text = Byte.MaxValue
                feedbackCoeff = Byte.MaxValue
            End If
            EE.FeedbackCoeffD = feedbackCoeff
            UpdateUserInterface()
        End If
    End Sub

    Private Sub _feedbackCoeff_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _feedbackCoeffPTxt.KeyPress, _feedbackCoeffITxt.KeyPress, _feedbackCoeffDTxt.KeyPress
        ' Key code 8 is backspace. Any other key that IsNumeric rejects is beeped and swallowed
        ' before it reaches the box.
        If Not Asc(e.KeyChar) = 8 AndAlso Not IsNumeric(e.KeyChar) Then
            Beep()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Forwards help text from the embedded airflow control to this control's listeners.
    ''' </summary>
    Private Sub OnHelpTextChanged(ByVal helpText As String) Handles _airFlowConstCtrl.HelpTextChanged
        RaiseEvent HelpTextChanged(helpText)
    End Sub

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

#End Region


End Class
