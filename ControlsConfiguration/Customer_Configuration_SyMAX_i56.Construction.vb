Option Explicit On
Option Strict On

Imports ECM_Objects
Imports ECM_Objects.ECM_Enumerations
Imports ECM_ComPort_IO_Lib
Imports ECM_Toolbox_Exception_Lib
Imports Motors.ECM.Exceptions
Imports System.ComponentModel
Imports ECM_Toolbox_Application

Partial Public Class Customer_Configuration_SyMAX_i56
    Inherits CustomerConfigurationBase

    'License used for checking EE writes

    ''' <summary>
    ''' This assignment goes through the EE setter, so it runs the same load path as the public
    ''' constructor.
    ''' </summary>
    Private Sub New()
        Me.EE = New UserMemorySyMAXi56("")
    End Sub

    'Form initialization
    Friend _IsLoading As Boolean = False

    Private TorqueUpdated As Boolean = False   'Flag to show if the torque value has been entered
    Private ReadingFromEE As Boolean = False    'Used to prevent DC Torque being cleared when the DC timers are read from the ECM

    ''' <summary>
    ''' This table has 16 entries (indexes 0 to 15), rising from 0 to 255, so each value fits in one
    ''' byte.
    ''' </summary>
    Private DelayFactors() As Integer = New Integer() {0, 5, 7, 9, 12, 15, 20, 27, 36, 47, 63, 83, 110, 145, 193, 255}
    Private bolValidating As Boolean = False
    Private _interactionDisabled As Boolean = False

#Region "Customer Config Variables"
#End Region

    ''' <summary>
    ''' EE is assigned last so that the controls exist and the dropdown lists are filled before the
    ''' setter reads values into them.
    ''' </summary>
    Public Sub New(ByVal EE As UserMemorySyMAXi56, ByVal app As ECMApplication, ByVal model As ECM_Model)

        'Update the license for checking EE writes
        currentLicense = app.License

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Copy parameters to local variable
        _model = model

        'Set UI Defaults
        SetUIDefaults()

        'Set UI dropdowns (for lists which are different from Class I, II or III)
        SetUIDropdowns()

        'This is initialized here to avoid adding information to the Customer base class.
        Me.App = app

        'Update the EE stored in this customer calibration page
        Me.EE = EE
    End Sub

#Region "Part 3: Interface Routines between User Interface and Calibration Object"
    Public Overrides Property EE() As UserMemory
        Get
            Return m_EE
        End Get
        Set(ByVal value As UserMemory)
            ' A Nothing value is ignored, so the previous memory image and the values already
            ' shown stay in place.
            If Not (value Is Nothing) Then
                ' _IsLoading stays True while the values are read into the controls and the mode
                ' is applied, and is cleared only after both finish.
                _IsLoading = True
                ' DirectCast throws if the image is any other kind of UserMemory, so only a SyMAX
                ' i56 image can be loaded here.
                m_EE = DirectCast(value, UserMemorySyMAXi56)
                'UI Is loaded with values from EE
                ReadFromEE()
                'and UI is updated to enable/diable visible properties for the mode
                'when the form is being loaded
                UpdateUserInterface(True, ECM_Objects.UserMemory.OperatingMode.Cab)
                'Throttle UI
                _IsLoading = False
            End If
        End Set
    End Property

#End Region

#Region "Windows Form Designer generated code "

    'Required by the Windows Form Designer

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

#End Region

#Region "Part 4: UpdateUserInterface Code"

    Private _MinDemandCancelled As Boolean = False
    Private _MaxDemandCancelled As Boolean = False
    Private _OnDCCancelled As Boolean = False
    Private _MinDCCancelled As Boolean = False

#End Region
End Class
