' A modal window that collects how a graph should be output: as an image or as data, whether to
' print the date and time and the legend, and free-text notes. Each choice lives in a dependency
' property whose default applies until a handler changes it. The radio button and check box
' handlers write those properties as soon as the user toggles a control, so they change even if
' the dialog is later cancelled. Continue copies the notes text and sets DialogResult to True, and
' Cancel sets it to False. Choosing data disables the output options group.
Imports System.Windows
Imports System.Windows.Controls

''' <summary>
''' Interaction logic for GraphOutputOptions.xaml
''' </summary>
Partial Public Class GraphOutputOptions
    Inherits Window

    ''' <summary>
    ''' Defaults to Image, so a caller reading the choice before any radio handler runs gets Image.
    ''' </summary>
    Public Shared ReadOnly OutputTypeProperty As DependencyProperty = DependencyProperty.Register("OutputType", _
                                                                                                  GetType(OutputType), _
                                                                                                   GetType(GraphOutputOptions), _
                                                                                                   New PropertyMetadata(OutputType.Image))
    ''' <summary>
    ''' Both print flags default to True, so a caller sees True unless a check box handler changes
    ''' them.
    ''' </summary>
    Public Shared ReadOnly PrintDateTimeProperty As DependencyProperty = DependencyProperty.Register("PrintDateTime", _
                                                                                                        GetType(Boolean), _
                                                                                                        GetType(GraphOutputOptions), _
                                                                                                        New PropertyMetadata(True))
    Public Shared ReadOnly PrintLegendProperty As DependencyProperty = DependencyProperty.Register("PrintLegend", _
                                                                                                    GetType(Boolean), _
                                                                                                    GetType(GraphOutputOptions), _
                                                                                                    New PropertyMetadata(True))
    ''' <summary>
    ''' Defaults to the empty string rather than Nothing, so Notes is never Nothing unless a caller
    ''' assigns it.
    ''' </summary>
    Public Shared ReadOnly NotesProperty As DependencyProperty = DependencyProperty.Register("Notes", _
                                                                                              GetType(String), _
                                                                                              GetType(GraphOutputOptions), _
                                                                                              New PropertyMetadata(""))


    Public Sub New()
        Me.InitializeComponent()
    End Sub

    ''' <summary>
    ''' The null check is needed because Checked can fire while InitializeComponent is still loading
    ''' the XAML, before the named group box field is connected.
    ''' </summary>
    Private Sub rbGraphImage_Checked(sender As System.Object, e As System.Windows.RoutedEventArgs)

        Me.OutputType = OutputType.Image

        If Not gbOutputOptions Is Nothing Then
            gbOutputOptions.IsEnabled = True
        End If
    End Sub

    ''' <summary>
    ''' Turning the group box off greys out the image-only settings while data output is selected.
    ''' </summary>
    Private Sub rbGraphData_Checked(sender As System.Object, e As System.Windows.RoutedEventArgs)

        Me.OutputType = OutputType.Data

        If Not gbOutputOptions Is Nothing Then
            gbOutputOptions.IsEnabled = False
        End If
    End Sub

    Private Sub cbPrintDateTime_Checked(sender As System.Object, e As System.Windows.RoutedEventArgs)
        ' This handler reads the box's real state instead of assuming True, so it stays correct if
        ' the box is unchecked; .Value requires IsChecked to hold a value and not be Nothing.
        Me.PrintDateTime = cbPrintDateTime.IsChecked.Value
    End Sub

    Private Sub cbPrintLegend_Checked(sender As System.Object, e As System.Windows.RoutedEventArgs)
        Me.PrintLegend = cbPrintLegend.IsChecked.Value
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.Windows.RoutedEventArgs)
        ' Only Notes goes uncopied here, because the other properties already hold whatever the
        ' handlers set.
        Me.DialogResult = False
        Me.Close()
    End Sub

    Private Sub btnContinue_Click(sender As System.Object, e As System.Windows.RoutedEventArgs)
        ' Notes is read from the text box only at this point, so text typed before a cancel never
        ' reaches the property.
        Me.Notes = txtNotes.Text
        Me.DialogResult = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' This is a typed wrapper over the dependency property, so bindings and code share one stored
    ''' value.
    ''' </summary>
    Public Property OutputType As OutputType
        Get
            Return CType(GetValue(OutputTypeProperty), OutputType)
        End Get
        Set(value As OutputType)
            SetValue(OutputTypeProperty, value)
        End Set
    End Property

    Public Property PrintDateTime As Boolean
        Get
            Return CType(GetValue(PrintDateTimeProperty), Boolean)
        End Get
        Set(value As Boolean)
            SetValue(PrintDateTimeProperty, value)
        End Set
    End Property

    Public Property PrintLegend As Boolean
        Get
            Return CType(GetValue(PrintLegendProperty), Boolean)
        End Get
        Set(value As Boolean)
            SetValue(PrintLegendProperty, value)
        End Set
    End Property

    Public Property Notes As String
        Get
            Return CType(GetValue(NotesProperty), String)
        End Get
        Set(value As String)
            SetValue(NotesProperty, value)
        End Set
    End Property
End Class

''' <summary>
''' Image enables the output options group box and Data disables it.
''' </summary>
Public Enum OutputType As Integer
    Image
    Data
End Enum
