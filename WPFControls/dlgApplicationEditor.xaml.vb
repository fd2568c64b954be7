' A WPF dialog for creating or editing an application record. Its name, notes, filter, program
' name and motor product type are dependency properties, so they can take part in WPF binding, and
' the caller reads them back after the dialog closes. The constructor records whether the
' application is new before the window is built, and the Initialized and Loaded handlers use that
' flag to choose the title and whether to show the motor type selector. Callers set MotorTypesAll
' first and then call SetValidMotorTypes to fill the combo box. OK and Cancel set DialogResult and
' close the window.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports ECM_Objects
''' <summary>
''' Interaction logic for dlgApplicationEditor.xaml
''' </summary>
Partial Public Class dlgApplicationEditor : Inherits System.Windows.Window

#Region "   Properties"

    ''' <summary>
    ''' Defaults to True, but the constructor always overwrites it.
    ''' </summary>
    Private m_isNewApp As Boolean = True
    Private m_allMPTs As MotorProductTypes
    ''' <summary>
    ''' Must be assigned before SetValidMotorTypes runs, because that method looks up keys in it
    ''' without a null check.
    ''' </summary>
    Private m_motorTypesAll As MotorProductTypes
    ''' <summary>
    ''' Keyed by each motor type's Name, so the combo box lists entries sorted by name and every
    ''' item is a KeyValuePair of name and type.
    ''' </summary>
    Private m_motorTypesAvailable As SortedList(Of String, MotorProductType) = New SortedList(Of String, MotorProductType)

    Public Shared ReadOnly ApplicationNameProperty As DependencyProperty = DependencyProperty.Register("ApplicationName", GetType(String), GetType(dlgApplicationEditor), New FrameworkPropertyMetadata("New Application"))
    Public Shared ReadOnly ApplicationNotesProperty As DependencyProperty = DependencyProperty.Register("ApplicationNotes", GetType(String), GetType(dlgApplicationEditor), New FrameworkPropertyMetadata(String.Empty))
    Public Shared ReadOnly ApplicationFilterProperty As DependencyProperty = DependencyProperty.Register("ApplicationFilter", GetType(String), GetType(dlgApplicationEditor), New FrameworkPropertyMetadata(String.Empty))
    Public Shared ReadOnly ApplicationMotorTypeProperty As DependencyProperty = DependencyProperty.Register("ApplicationMotorType", GetType(UserMemory.ProductTypes), GetType(dlgApplicationEditor), New FrameworkPropertyMetadata())
    Public Shared ReadOnly ProgramNameProperty As DependencyProperty = DependencyProperty.Register("ProgramName", GetType(String), GetType(dlgApplicationEditor), New FrameworkPropertyMetadata("New Program"))

    Public Property IsNewApplication() As Boolean
        Get
            Return m_isNewApp
        End Get
        Private Set(ByVal value As Boolean)
            m_isNewApp = value
        End Set
    End Property

    Public Property MotorTypesAll() As MotorProductTypes
        Get
            Return m_motorTypesAll
        End Get
        Set(ByVal value As MotorProductTypes)
            m_motorTypesAll = value
        End Set
    End Property

    Public Property MotorTypesAvailable() As SortedList(Of String, MotorProductType)
        Get
            Return m_motorTypesAvailable
        End Get
        Set(ByVal value As SortedList(Of String, MotorProductType))
            m_motorTypesAvailable = value
        End Set
    End Property

    Public Property ApplicationName() As String
        Get
            Return CType(Me.GetValue(ApplicationNameProperty), String)
        End Get
        Set(ByVal value As String)
            Me.SetValue(ApplicationNameProperty, value)
        End Set
    End Property

    Public Property ApplicationNotes() As String
        Get
            Return CType(Me.GetValue(ApplicationNotesProperty), String)
        End Get
        Set(ByVal value As String)
            Me.SetValue(ApplicationNotesProperty, value)
        End Set
    End Property

    Public Property ApplicationFilter() As String
        Get
            Return CType(Me.GetValue(ApplicationFilterProperty), String)
        End Get
        Set(ByVal value As String)
            Me.SetValue(ApplicationFilterProperty, value)
        End Set
    End Property

    Public Property ApplicationMotorType() As UserMemory.ProductTypes
        Get
            Return CType(Me.GetValue(ApplicationMotorTypeProperty), UserMemory.ProductTypes)
        End Get
        Set(ByVal value As UserMemory.ProductTypes)
            Me.SetValue(ApplicationMotorTypeProperty, value)
        End Set
    End Property

    Public Property ProgramName() As String
        Get
            Return CType(Me.GetValue(ProgramNameProperty), String)
        End Get
        Set(ByVal value As String)
            Me.SetValue(ProgramNameProperty, value)
        End Set
    End Property

#End Region

#Region "   Constructor"

    ''' <summary>
    ''' The flag is set before InitializeComponent because the Initialized event fires while the
    ''' component is being built, and OnDlgInitialized reads the flag to pick the title.
    ''' </summary>
    Public Sub New(ByVal isNewApp As Boolean)
        Me.IsNewApplication = isNewApp
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Rebuilds the selectable list from scratch. Requested types missing from MotorTypesAll are
    ''' skipped, and two entries with the same Name would make Add throw. For example, two known
    ''' types give two items and show the selector, while one or none hide it.
    ''' </summary>
    Sub SetValidMotorTypes(ByVal validTypes As List(Of UserMemory.ProductTypes))

        Me.MotorTypesAvailable.Clear()
        Dim motorType As MotorProductType = Nothing
        For Each type In validTypes

            If Me.MotorTypesAll.ContainsKey(type) Then
                motorType = Me.MotorTypesAll(type)
                Me.MotorTypesAvailable.Add(motorType.Name, motorType)
            End If
        Next
        ' Binding the SortedList means each selected item is a KeyValuePair, which
        ' cmbMPT_SelectionChanged unwraps.
        Me.cmbMPT.ItemsSource = Me.MotorTypesAvailable
        If cmbMPT.Items.Count > 1 Then
            lblMPT.Visibility = System.Windows.Visibility.Visible
            cmbMPT.Visibility = System.Windows.Visibility.Visible
        Else
            lblMPT.Visibility = System.Windows.Visibility.Collapsed
            cmbMPT.Visibility = System.Windows.Visibility.Collapsed
        End If
    End Sub

#Region "Event Handlers"


    Private Sub OnLoaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded

        ' A new application shows the selector only when more than one motor type is offered, so
        ' this depends on SetValidMotorTypes having run before the window loads.
        If Me.IsNewApplication Then 'Creating NEW Application
            If cmbMPT.Items.Count > 1 Then 'multiple motor type versions. Otherwise, hide options.
                Me.lblMPT.Visibility = System.Windows.Visibility.Visible
                Me.cmbMPT.Visibility = System.Windows.Visibility.Visible
            Else
                Me.lblMPT.Visibility = System.Windows.Visibility.Collapsed
                Me.cmbMPT.Visibility = System.Windows.Visibility.Collapsed
            End If

        Else 'Editing EXISTING Application
            ' An existing application keeps its motor type, so the selector stays hidden even if
            ' SetValidMotorTypes made it visible.
            Me.lblMPT.Visibility = System.Windows.Visibility.Collapsed
            Me.cmbMPT.Visibility = System.Windows.Visibility.Collapsed
        End If
    End Sub

    Private Sub OnDlgInitialized(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Initialized
        If Me.IsNewApplication Then 'Creating NEW Application
            Me.Title = "Create New Application"
        Else
            Me.Title = "Edit Application"
        End If
    End Sub

    Private Sub OnOkClicked(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles btnOk.Click
        ' Gives the caller a True result from ShowDialog, which signals that the dependency
        ' property values should be read back.
        Me.DialogResult = True
        Me.Close()
    End Sub

    Private Sub OnCancelClicked(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles btnCancel.Click
        ' A False result tells the caller to ignore any edits made in the dialog.
        Me.DialogResult = False
        Me.Close()
    End Sub

#End Region

    Private Sub cmbMPT_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cmbMPT.SelectionChanged
        ' SelectedValue is Nothing when the selection is cleared, and in that case the current
        ' motor type is left unchanged.
        If Not cmbMPT.SelectedValue Is Nothing Then
            ' Reads the KeyValuePair's Value late-bound, takes its type member and converts it
            ' through Integer into the ProductTypes value stored in ApplicationMotorType.
            Me.ApplicationMotorType = CInt(cmbMPT.SelectedItem.value.type)
        End If
    End Sub
End Class
