''' <summary>
''' Hosts a WPF welcome control in ElementHost1, passing it the startup folder for images and the
''' Globals.App permission flags. The form closes when that control raises MenuSelectionChanged.
''' MenuSelection and DoNotShow forward straight to the hosted control.
''' </summary>
Public Class frmWelcome

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _welcome = New WPF_Controls.ctlWelcome
        _welcome.ImagePath = Application.StartupPath
        _welcome.AllowAirflowFunctions = Globals.App.AllowAirflowFunctions
        _welcome.AllowApplicationAndProgramFunctions = Globals.App.AllowApplicationAndProgramFunctions
        _welcome.AllowGroupAndMacroFunctions = Globals.App.AllowGroupAndMacroFunctions
        Me.ElementHost1.Child = _welcome

    End Sub

    Public ReadOnly Property MenuSelection() As Integer
        Get
            Return _welcome.MenuSelection
        End Get
    End Property

    Public Property DoNotShow() As Boolean
        Get
            Return _welcome.DoNotShow
        End Get
        Set(ByVal Value As Boolean)
            _welcome.DoNotShow = Value
        End Set
    End Property

    Private WithEvents _welcome As New WPF_Controls.ctlWelcome

    ''' <summary>
    ''' Closing hands control back to whoever showed the form, which can then read MenuSelection.
    ''' </summary>
    Private Sub OnSelectionChanged() Handles _welcome.MenuSelectionChanged
        Me.Close()
    End Sub

End Class
