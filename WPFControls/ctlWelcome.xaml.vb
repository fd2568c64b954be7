' A welcome control that offers a start-up choice through a combo box and reports it as a
' MenuState value. The host sets the three Allow flags before the control's Loaded event, because
' Load reads them only once to add menu entries. The host sets ImagePath to load four logo images.
' Picking an entry stores the matching state in _menuItem and raises MenuSelectionChanged, and the
' host then reads MenuSelection.
Imports System.Windows.Media.Imaging
Partial Public Class ctlWelcome

    Public Enum MenuState
        Cancel = 0
        MotorSelection = 1
        OpenMacroEditor = 2
        OpenNewMotorApplication = 3
        OpenExistingMotorProgram = 4
        OpenNewAirflow = 5
        OpenExistingAirflow = 6
    End Enum

    Dim _imagePath As String = String.Empty
    Dim _allowAirflowFunctions As Boolean = False
    Dim _allowGroupAndMacroFunctions As Boolean = False
    Dim _allowApplicationAndProgramFunctions As Boolean = False
    ''' <summary>
    ''' Holds a MenuState as an Integer and starts at 0, so MenuSelection reports Cancel until a
    ''' recognised entry is picked.
    ''' </summary>
    Dim _menuItem As Integer

    Public Property DoNotShow() As Boolean
        Get
            ' IsChecked is a nullable Boolean, and .Value throws if the box is ever in the
            ' indeterminate state.
            Return chkDoNotShow.IsChecked.Value
        End Get
        Set(ByVal value As Boolean)
            chkDoNotShow.IsChecked = value
        End Set
    End Property

    Public Property ImagePath() As String
        Get
            Return _imagePath
        End Get
        Set(value As String)
            _imagePath = value
            ' For each logo, the folder itself is checked first. If the file is absent there, the
            ' graphics subfolder is used without checking whether the file exists in it.
            Dim uriSrc As Uri = Nothing
            If (IO.File.Exists(value & "\Genteqlogo.jpg")) Then
                ' New Uri needs an absolute path here; a relative folder makes the constructor
                ' throw.
                uriSrc = New Uri((value & "\Genteqlogo.jpg"))
            Else
                uriSrc = New Uri((value & "\graphics\Genteqlogo.jpg"))
            End If
            ' Properties of a BitmapImage must be set between BeginInit and EndInit, so UriSource
            ' is assigned inside that pair.
            Dim bmi As New BitmapImage()
            bmi.BeginInit()
            bmi.UriSource = uriSrc
            bmi.EndInit()
            imgPELREREN.Source = bmi
            If (IO.File.Exists(value & "\melogo.jpg")) Then
                uriSrc = New Uri((value & "\melogo.jpg"))
            Else
                uriSrc = New Uri((value & "\graphics\melogo.jpg"))
            End If
            bmi = New BitmapImage()
            bmi.BeginInit()
            bmi.UriSource = uriSrc
            bmi.EndInit()
            imgMarathon.Source = bmi

            If (IO.File.Exists(value & "\Zensanex Logo.jpg")) Then
                uriSrc = New Uri((value & "\Zensanex Logo.jpg"))
            Else
                uriSrc = New Uri((value & "\graphics\Zensanex Logo.jpg"))
            End If
            bmi = New BitmapImage()
            bmi.BeginInit()
            bmi.UriSource = uriSrc
            bmi.EndInit()
            imgZensanex.Source = bmi

            If (IO.File.Exists(value & "\dordarenlogo.jpg")) Then
                uriSrc = New Uri((value & "\dordarenlogo.jpg"))
            Else
                uriSrc = New Uri((value & "\graphics\dordarenlogo.jpg"))
            End If
            bmi = New BitmapImage()
            bmi.BeginInit()
            bmi.UriSource = uriSrc
            bmi.EndInit()
            imgDordaren.Source = bmi


        End Set
    End Property

    Public Property AllowAirflowFunctions() As Boolean
        Get
            Return _allowAirflowFunctions
        End Get
        Set(value As Boolean)
            _allowAirflowFunctions = value
        End Set
    End Property

    Public Property AllowGroupAndMacroFunctions() As Boolean
        Get
            Return _allowGroupAndMacroFunctions
        End Get
        Set(value As Boolean)
            _allowGroupAndMacroFunctions = value
        End Set
    End Property

    Public Property AllowApplicationAndProgramFunctions() As Boolean
        Get
            Return _allowApplicationAndProgramFunctions
        End Get
        Set(value As Boolean)
            _allowApplicationAndProgramFunctions = value
        End Set
    End Property

    Public ReadOnly Property MenuSelection() As MenuState
        Get
            ' Converts the stored Integer back to the enum. With no recognised pick yet, this
            ' gives Cancel.
            Return CType(_menuItem, MenuState)
        End Get
    End Property

    Private Sub Load(sender As Object, e As EventArgs) Handles Me.Loaded
        ' Index 0 is selected before any optional entries are added, so the first entry is
        ' whatever the combo box held beforehand.
        cboSelectApp.SelectedIndex = 0
        ' Entries are appended in airflow, macro/group, then application/program order. Enabling
        ' only the program flag, for example, gives the two program entries at indices 1 and 2.
        If AllowAirflowFunctions = True Then
            cboSelectApp.Items.Add("Airflow(New Session)")
            cboSelectApp.Items.Add("Airflow Open Session")
        End If
        If AllowGroupAndMacroFunctions = True Then
            cboSelectApp.Items.Add("Open Macro/Group Editor")
        End If
        If AllowApplicationAndProgramFunctions = True Then
            cboSelectApp.Items.Add("New Motor Program (New Application)")
            cboSelectApp.Items.Add("Open Motor Program")
        End If
    End Sub

    Private Sub cboSelectApp_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSelectApp.SelectionChanged
        If cboSelectApp.SelectedItem Is Nothing = False Then
            ' Matching is on the exact display text. Each string here must stay identical to the
            ' one added in Load, or that choice silently sets nothing and raises no event.
            Select Case cboSelectApp.SelectedItem.ToString
                Case "Airflow(New Session)"
                    _menuItem = MenuState.OpenNewAirflow
                    RaiseEvent MenuSelectionChanged()
                Case "Airflow Open Session"
                    _menuItem = MenuState.OpenExistingAirflow
                    RaiseEvent MenuSelectionChanged()
                Case "Open Macro/Group Editor"
                    _menuItem = MenuState.OpenMacroEditor
                    RaiseEvent MenuSelectionChanged()
                Case "New Motor Program (New Application)"
                    _menuItem = MenuState.OpenNewMotorApplication
                    RaiseEvent MenuSelectionChanged()
                Case "Open Motor Program"
                    _menuItem = MenuState.OpenExistingMotorProgram
                    RaiseEvent MenuSelectionChanged()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Carries no arguments; handlers read MenuSelection to learn the choice.
    ''' </summary>
    Public Event MenuSelectionChanged()

End Class
