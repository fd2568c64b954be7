Imports System.Text.RegularExpressions
Imports System.Windows

Public Class ctlNewAppPgm

    ''' <summary>
    ''' These hold the text box values copied at the last OK attempt; the property setters change
    ''' only these fields, never the text boxes.
    ''' </summary>
    Private _appName As String
    Private _appNotes As String
    Private _filter As String
    Private _pgmName As String
    Public Event OKEvent()
    Public Event CancelEvent()

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Handles the enter key as the "OK" command and the esc key as the "Cancel" command.
    ''' </summary>
    ''' <param name="sender">The sender.</param>
    ''' <param name="e">The EventArgs.</param>
    ''' <remarks></remarks>
    Private Sub Enter(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.KeyDown

        ' Key presses from the child text boxes bubble up here, so Enter in any field runs the
        ' same checks as the OK button.
        If e.Key = Input.Key.Enter Then
            Call OK()
        ElseIf e.Key = Input.Key.Escape Then
            ' Escape skips the field copy, so the properties keep the values from the last OK
            ' attempt.
            RaiseEvent CancelEvent()
        End If

    End Sub

    ''' <summary>
    ''' Handels the clickevent of the OK button.
    ''' </summary>
    ''' <param name="sender">The sender.</param>
    ''' <param name="e">The EventArgs.</param>
    ''' <remarks></remarks>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        Call OK()

    End Sub

    ''' <summary>
    ''' Handles the clickevent of the Cancel button.
    ''' </summary>
    ''' <param name="sender">The sender.</param>
    ''' <param name="e">The EventArgs.</param>
    ''' <remarks></remarks>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        RaiseEvent CancelEvent()

    End Sub

    ''' <summary>
    ''' Performs a check on the fields and raises the OK-event if they pass.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub OK()

        ' The values are copied before the checks, so the properties show this attempt even when a
        ' check fails and OKEvent is not raised.
        _appName = txtAppName.Text
        _appNotes = txtAppNotes.Text
        _filter = txtFilter.Text
        _pgmName = txtPgmName.Text

        'Make sure that the app name and pgm names are entered.
        If _appName = String.Empty OrElse _pgmName = String.Empty Then
            MessageBox.Show("Please enter values for all required fields.")
            Exit Sub
        End If

        'Make sure that a motor product type is selected.
        If ctlMPT.SelectedProductType Is Nothing Then
            MessageBox.Show("Please select a motor product type before continuing.")
            Exit Sub
        End If

        'do everything else.
        RaiseEvent OKEvent()

    End Sub

    ''' <summary>
    ''' Loads the product types into the child usercontrol and set their valid status.
    ''' </summary>
    ''' <param name="dicValidPrograms">The dictionary of valid program types indexed by the product type.</param>
    ''' <remarks></remarks>
    Public Sub LoadMPTs(ByRef dicValidPrograms As Dictionary(Of ECM_Objects.UserMemory.ProductTypes, Boolean), ByVal intNumberOfMotors As Integer)

        ctlMPT.LoadMPTs(dicValidPrograms, intNumberOfMotors)

    End Sub

    Public Property AppName As String
        Get
            Return _appName
        End Get
        Set(value As String)
            _appName = value
        End Set
    End Property

    Public Property AppNotes As String
        Get
            Return _appNotes
        End Get
        Set(value As String)
            _appNotes = value
        End Set
    End Property

    Public Property Filter As String
        Get
            Return _filter
        End Get
        Set(value As String)
            _filter = value
        End Set
    End Property

    Public Property PgmName As String
        Get
            Return _pgmName
        End Get
        Set(value As String)
            _pgmName = value
        End Set
    End Property

    Public ReadOnly Property SelectedProductType As ECM_Objects.UserMemory.ProductTypes
        Get
            ' OK never raises OKEvent without a selection, so after OKEvent this returns the
            ' chosen type.
            If ctlMPT.SelectedProductType Is Nothing = False Then
                Return ctlMPT.SelectedProductType.Type
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the motor type dictionary.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>The dictionary contains each Motor Product Type, the image path, and current speed of the motor.</remarks>
    Public Property MotorTypeDictionary As ECM_Objects.MotorProductTypes
        Get
            Return ctlMPT.MotorTypeDictionary
        End Get
        Set(value As ECM_Objects.MotorProductTypes)
            ctlMPT.MotorTypeDictionary = value
        End Set
    End Property

    ''' <summary>
    ''' Get or set the absolute application source path for the MPT icons.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ApplicationPath As String
        Get
            Return ctlMPT.ApplicationPath
        End Get
        Set(value As String)
            ctlMPT.ApplicationPath = value
        End Set
    End Property

    ''' <summary>
    ''' Prevents some illegal characters from being entered.
    ''' From MSDN.
    ''' </summary>
    ''' <param name="sender">The sender.</param>
    ''' <param name="e">The EventArgs.</param>
    ''' <remarks></remarks>
    Private Sub txtPgmName_PreviewTextInput(ByVal sender As System.Object, ByVal e As System.Windows.Input.TextCompositionEventArgs)

        'Sets the regex for "Enter a single character that is alphanumeric or punctuation".
        'Reference : http://www.regular-expressions.info/charclass.html

        'Declare regular expression and set the pattern to match.
        Dim strRegex As String = "^[a-zA-Z0-9_-]*$"

        Dim FirstNameRegEx As New _
              System.Text.RegularExpressions.Regex(strRegex)

        ' Each typed chunk is checked on its own, e.g. "a" or "-" passes while "." beeps and is
        ' dropped; a single space is let through although the pattern excludes it.
        If FirstNameRegEx.IsMatch(e.Text) = False AndAlso e.Text <> " " Then
            ' Default invalid entry processing. 
            Beep() 'terrible way to do that.
            ' Marking the event handled stops the text from being inserted.
            e.Handled = True
        End If

    End Sub

End Class
