' A WPF user control and its view model let a user edit the CFM rating and blower type held in a
' Leapfrog user-memory object (EE). The control creates a LeapfrogViewModel, makes it the
' DataContext, and passes the view model's MemoryChanged event on to its container. The view
' model's rating and blower setters write straight into EE and raise PropertyChanged. When EE
' itself is replaced, the control clears and reassigns its DataContext so every binding re-reads.
' Changing the CFM rating also rebuilds the blower choices and resets the blower type to SSF.
Imports System.ComponentModel
Imports System.Windows.Forms.ListBox
Imports NeoLoader = SerialBoxFlashLoaderControlLibrary

''' <summary>
''' Interaction logic for Customer_Configuration_Leapfrog.xaml
''' </summary>
Partial Public Class Customer_Configuration_Leapfrog
    Inherits System.Windows.Controls.UserControl

    Private WithEvents _ViewModel As LeapfrogViewModel
    Public ReadOnly Property ViewModel() As LeapfrogViewModel
        Get
            Return _ViewModel
        End Get
    End Property

    Public Sub New()
        ' In the designer nothing here runs, so no view model is created and DataContext stays
        ' unset.
        If System.ComponentModel.LicenseManager.UsageMode <> LicenseUsageMode.Designtime Then
            ' This call is required by the designer.
            InitializeComponent()

            ' Add any initialization after the InitializeComponent() call.
            _ViewModel = New LeapfrogViewModel
            Me.DataContext = _ViewModel
        End If
    End Sub

    ''' <summary>
    ''' This constructor has no design-time check and always calls InitializeComponent.
    ''' </summary>
    Public Sub New(ByVal p_EE As ECM_Objects.UserMemoryLeapfrog, ByVal p_App As ECM_Toolbox_Application.ECMApplication)
        InitializeComponent()
        _ViewModel = New LeapfrogViewModel(p_EE, p_App)
        Me.DataContext = _ViewModel
    End Sub

    ''' <summary>
    ''' Only the two combo boxes and the help box are disabled, and nothing in this class enables
    ''' them again.
    ''' </summary>
    Public Sub DisableInteraction()
        'Disables interaction with window when EE selection is in the BLANK position.
        cboBlowerType.IsEnabled = False
        cboCFMRating.IsEnabled = False
        txtHelp.IsEnabled = False


    End Sub

    ''' <summary>
    ''' Copies the focused combo box's tooltip into txtHelp; a control without a tooltip leaves the
    ''' previous help text showing.
    ''' </summary>
    Private Sub ChangeHelpText(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCFMRating.GotFocus, cboBlowerType.GotFocus
        ' Event fired when the control gets focus
        Dim theToolTip As Object = CType(sender, System.Windows.Controls.Control).ToolTip
        If theToolTip IsNot Nothing Then txtHelp.Text = theToolTip.ToString
    End Sub

    Public Event MemoryChanged(ByVal EE As ECM_Objects.UserMemory)
    ''' <summary>
    ''' Relays the view model's event unchanged, so containers can subscribe to the control instead
    ''' of to the view model.
    ''' </summary>
    Private Sub OnMemoryChanged(ByVal EE As ECM_Objects.UserMemory) Handles _ViewModel.MemoryChanged
        ' This event is fired when the Application Code has changed.
        ' This event indicates to the Containing User Control that the
        ' Memory has changed to the UI needs to be updated.
        RaiseEvent MemoryChanged(EE)
    End Sub

    Private Sub OnRaisePropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Handles _ViewModel.PropertyChanged
        ' This event is fired when a Property Changes in the ViewModel.
        ' This event will eventually propagate to the UI which will display
        ' the changes to the user.
        ' When the EE Property changes on the ViewModel, reset the DataContext in order
        ' to update the UI.
        If e.PropertyName = "EE" Then
            ' Setting DataContext to Nothing first forces the bindings to re-evaluate, because
            ' assigning the same instance again would not count as a change.
            Me.DataContext = Nothing
            Me.DataContext = _ViewModel
        End If
    End Sub
End Class

''' <summary>
''' Holds the selection lists and forwards edits to the EE memory object, reporting each change
''' through PropertyChanged.
''' </summary>
Public Class LeapfrogViewModel
    Implements INotifyPropertyChanged

    'Private Variables
    Private _CFMRatingChoices As String()
    Private _BlowerTypeChoices As String()
    Private _App As ECM_Toolbox_Application.ECMApplication
    Private _EE As ECM_Objects.UserMemoryLeapfrog
    Private _ZALVOLORUser As Boolean
    Private _MotorTypeImage As New System.Windows.Media.Imaging.BitmapImage
    Private _MotorTypeLabel As String

    Public Sub New()
        ' A placeholder memory object gives CFMRating and BlowerType an object to read before a
        ' real one is supplied.
        EE = New ECM_Objects.UserMemoryLeapfrog("")

        _CFMRatingChoices = {"50", "80", "90", "110"}
        _BlowerTypeChoices = {"SSF", "SSFL", "MSF", "MSFL"}
    End Sub

    Public Sub New(ByVal p_EE As ECM_Objects.UserMemoryLeapfrog, ByVal p_App As ECM_Toolbox_Application.ECMApplication)
        ' Runs the parameterless constructor first, so the placeholder and default choice lists
        ' exist; if p_EE is Nothing, the EE setter ignores it and the placeholder stays.
        Me.New
        App = p_App
        EE = p_EE
    End Sub

    Public Property App() As ECM_Toolbox_Application.ECMApplication
        Get
            Return _App
        End Get
        Set(ByVal p_App As ECM_Toolbox_Application.ECMApplication)
            _App = p_App
            RaisePropertyChanged("App")
        End Set
    End Property

    Public Property EE() As ECM_Objects.UserMemoryLeapfrog
        Get
            Return _EE
        End Get
        Set(ByVal p_EE As ECM_Objects.UserMemoryLeapfrog)
            ' Nothing is ignored without error. Every other assignment, even of the same instance,
            ' raises both PropertyChanged("EE") and MemoryChanged.
            If IsNothing(p_EE) = False Then
                _EE = p_EE
                RaisePropertyChanged("EE")
                RaiseEvent MemoryChanged(EE)
            End If
        End Set
    End Property

    Public Property ZALVOLORUser() As Boolean
        Get
            Return _ZALVOLORUser
        End Get
        Set(ByVal p_ZALVOLORUser As Boolean)
            _ZALVOLORUser = p_ZALVOLORUser
        End Set
    End Property


    Public Property MotorTypeLabel() As String
        Get
            Return _MotorTypeLabel
        End Get
        Set(ByVal p_label As String)
            _MotorTypeLabel = p_label
            RaisePropertyChanged("MotorTypeLabel")
        End Set
    End Property

    Public ReadOnly Property MotorTypeImage As System.Windows.Media.Imaging.BitmapImage
        Get
            Return _MotorTypeImage
        End Get
    End Property

    ''' <summary> Update the URL for the Motor Type Icon Image </summary>
    Public WriteOnly Property MotorTypeImageSource As String
        Set(value As String)
            ' The Uri constructor throws for a relative or malformed string, so value must be an
            ' absolute URI.
            Dim uriSource As New Uri(value)
            ' A fresh BitmapImage is built each time because its source and decode size can only
            ' be set between BeginInit and EndInit; decoding at 100 by 100 keeps the bitmap small.
            _MotorTypeImage = New System.Windows.Media.Imaging.BitmapImage
            _MotorTypeImage.BeginInit()
            _MotorTypeImage.UriSource = uriSource
            _MotorTypeImage.DecodePixelWidth = 100
            _MotorTypeImage.DecodePixelHeight = 100
            _MotorTypeImage.EndInit()
            RaisePropertyChanged("MotorTypeImage")
        End Set
    End Property

    Public Event MemoryChanged(ByVal EE As ECM_Objects.UserMemory)


    Public Property CFMRating() As Integer
        Get
            ' Reads straight from EE, so the value always reflects the memory object currently
            ' held.
            Return EE.CFM_Rating
        End Get
        Set(ByVal Value As Integer)
            ' Acts only on a real change, so choosing the same rating again keeps the current
            ' blower type. For example, x50 limits the choices to SSF and SSFL, any other rating
            ' restores all four, and in both cases the blower type is reset to sSF.
            If EE.CFM_Rating <> Value Then
                EE.CFM_Rating = CType(Value, ECM_Objects.UserMemoryLeapfrog.CFMRatings)
                RaisePropertyChanged("CFMRating")

                Select Case Value
                    Case ECM_Objects.UserMemoryLeapfrog.CFMRatings.x50
                        BlowerTypeChoices = {"SSF", "SSFL"}
                    Case Else
                        BlowerTypeChoices = {"SSF", "SSFL", "MSF", "MSFL"}
                End Select
                RaisePropertyChanged("BlowerTypeChoices")

                BlowerType = ECM_Objects.UserMemoryLeapfrog.BlowerTypes.sSF
                RaisePropertyChanged("BlowerType")

            End If
        End Set
    End Property

    Public  Property BlowerType() As Integer
        Get
            Return EE.BlowerType
        End Get
        Set(ByVal Value As Integer)
            ' The integer is cast straight to BlowerTypes, so it is expected to be a defined value
            ' of that enum.
            EE.BlowerType = CType(Value, ECM_Objects.UserMemoryLeapfrog.BlowerTypes)
            RaisePropertyChanged("BlowerType")
        End Set
    End Property

    Public Property CFMRatingChoices() As String()
        Get
            Return _CFMRatingChoices
        End Get
        Set(ByVal Value As String())
            _CFMRatingChoices = Value
            RaisePropertyChanged("CFMRatingChoices")
        End Set
    End Property


    Public Property BlowerTypeChoices() As String()
        Get
            Return _BlowerTypeChoices
        End Get
        Set(ByVal Value As String())
            _BlowerTypeChoices = Value
            RaisePropertyChanged("BlowerTypeChoices")
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' The name must match the property name exactly for bindings to refresh; the control also
    ''' watches for "EE" to rebuild its DataContext.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal name As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(name))
    End Sub


End Class
