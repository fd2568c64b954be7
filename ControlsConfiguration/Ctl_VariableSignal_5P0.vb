Option Explicit On

Imports System.ComponentModel
Imports ECM_Objects
Imports ECM_Toolbox_Exception_Lib
''' <summary>
''' Panel for choosing the input signal's frequency range. It is visible only while the bound
''' memory's operating mode is pulse-width modulated.
''' </summary>
Public Class Ctl_VariableSignal_5P0

    ''' <summary>
    ''' Cleared while the control is being set up or refreshed so that UpdateUserInterface does not
    ''' run again from inside itself.
    ''' </summary>
    Private EnableUIUpdates As Boolean = True
    Private ReadingFromEE As Boolean = False
    Private UIInitialized As Boolean = False

#Region "Events"

    ''' <summary>
    ''' Raised to change the content displayed in the help text window.
    ''' </summary>
    ''' <param name="helpText">Help text relavant to the parameter currently in focus.</param>

    Public Event HelpTextChanged(ByVal helpText As String)

#End Region

#Region "Constructors"

#End Region

#Region "Properties"
    Private WithEvents m_EE As UserMemory5P0

    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property EE() As UserMemory5P0
        Get
            Return m_EE
        End Get
        Set(ByVal value As UserMemory5P0)
            ' Assigning Nothing is ignored, so the memory already bound stays in place.
            If Not (value Is Nothing) Then
                m_EE = value
                ' m_EE must be assigned first so EEIsSet is true and the combo takes the stored
                ' range. Defaults load once, on the first assignment.
                If Not UIInitialized Then SetUIDefaults()
                ReadFromEE()
                UpdateUserInterface()

            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns True is the CurrentUserMemory is populated.
    ''' </summary>
    Private ReadOnly Property EEIsSet() As Boolean
        Get
            Return Not (m_EE Is Nothing)
        End Get
    End Property

#End Region

#Region "Methods"
    Private Sub cboSignalFrequency_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSignalFrequency.SelectedValueChanged
        ' These indexes must follow the item order set in the designer: 0 is "70 - 93 Hz" and 1 is
        ' "70 - 110 Hz". Any other index, such as -1 when nothing is selected, leaves EE
        ' unchanged.
        Select Case cboSignalFrequency.SelectedIndex

            Case Is = 0
                EE.PWMFrequencyRange = UserMemory.PWM_Frequency_Range.low_70_93
            Case Is = 1
                EE.PWMFrequencyRange = UserMemory.PWM_Frequency_Range.high_70_110
        End Select
    End Sub

    Private Sub SetUIDefaults()
        EnableUIUpdates = False
        'let's load the default settings!
        If EEIsSet Then
            ' The stored range is used directly as the item index, so the enum values must line up
            ' with the item order. Setting the index raises SelectedValueChanged, which writes the
            ' same range back to EE.
            cboSignalFrequency.SelectedIndex = EE.PWMFrequencyRange
        Else
            cboSignalFrequency.SelectedIndex = 0
        End If
        EnableUIUpdates = True
        UIInitialized = True
    End Sub

    Public Sub UpdateUserInterface()
        If EEIsSet() AndAlso EnableUIUpdates Then
            'disable ui updates so that a recursive looping event does not occur
            EnableUIUpdates = False
            'disable EE guid updates since we do not need the data guids
            'to be affected by setting the UI controls below
            Dim enableGUIDUpdates As Boolean
            ' The GUID flag is saved here and restored at the end, so the caller's setting
            ' survives.
            If Not EE Is Nothing Then
                enableGUIDUpdates = EE.GUIDAutoUpdateAllowed
                EE.GUIDAutoUpdateAllowed = False
            End If
            Try
                If EE.OpMode = UserMemory.OperatingMode.PulseWidthModulated Then
                    lblSignalFrequency.Visible = True
                    cboSignalFrequency.Visible = True
                  
                Else
                    lblSignalFrequency.Visible = False
                    cboSignalFrequency.Visible = False
                 
                End If
            Catch ex As Exception
                Throw New CustomerConfigException("Customer Configuration Update User Interface Error", ex)
            End Try

            EnableUIUpdates = True
            'reset the guid auto update status to what it was when we entered this method.
            If Not EE Is Nothing Then EE.GUIDAutoUpdateAllowed = enableGUIDUpdates
        End If
    End Sub

    Private Sub cboSignalFrequency_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSignalFrequency.Enter
        ' The help pane shows the combo's tooltip text, so editing the tooltip also changes the
        ' help text.
        RaiseEvent HelpTextChanged(_toolTips.GetToolTip(sender))
    End Sub

    Private Sub ReadFromEE()

        Dim enableGUIDUpdates As Boolean = EE.GUIDAutoUpdateAllowed
        Try
            EE.GUIDAutoUpdateAllowed = False
            EnableUIUpdates = False
            ReadingFromEE = True
            EnableUIUpdates = True
            ReadingFromEE = False
            'reset the guid auto update status to what it was when we entered this method.
            EE.GUIDAutoUpdateAllowed = enableGUIDUpdates
        Catch ex As Exception
            Throw New CustomerConfigException("Error Reading from EE while in Customer Configuration Screen.", ex)
        End Try
    End Sub

    Private Sub WriteSignalFrequencyToEE()
    
        If ReadingFromEE Then Exit Sub
    End Sub

#End Region

End Class
