''' <summary>
''' Windows Forms shell around a WPF control, hosted in ElementHost1, that collects a new
''' application and program. The constructor gives the control the startup path and the main form's
''' motor type dictionary. The caller then calls LoadMPTs before showing the dialog. The control's
''' OK and Cancel events set the dialog result and close the form. The public properties pass
''' straight through to the control, so all entered values live there.
''' </summary>
Public Class dlgNewAppPgm

    Private WithEvents _newAppPgm As New WPF_Controls.ctlNewAppPgm

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()
        _newAppPgm = New WPF_Controls.ctlNewAppPgm
        _newAppPgm.ApplicationPath = Windows.Forms.Application.StartupPath
        _newAppPgm.MotorTypeDictionary = Globals.MainForm.MotorTypeDictionary
        ElementHost1.Child = _newAppPgm

    End Sub

    Public Sub LoadMPTs()

        ' The same permission flag picks the motor count, so the list content and the motor count
        ' stay consistent.
        Dim allowAppAndPgm = Globals.GetAllowApplicationAndProgramFunctions
        _newAppPgm.LoadMPTs(allowAppAndPgm, Globals.NumberOfMotors(allowAppAndPgm))

    End Sub

    ''' <summary>
    ''' The dialog result comes only from the control's events, so the hosted control decides when
    ''' input is accepted.
    ''' </summary>
    Private Sub Ok_Event() Handles _newAppPgm.OKEvent

        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Cancel_Event() Handles _newAppPgm.CancelEvent

        Me.DialogResult = DialogResult.Cancel
        Me.Close()

    End Sub

    Public Property AppName As String
        Get
            Return _newAppPgm.AppName
        End Get
        Set(ByVal value As String)
            _newAppPgm.AppName = value
        End Set
    End Property

    Public Property AppNotes As String
        Get
            Return _newAppPgm.AppNotes
        End Get
        Set(ByVal value As String)
            _newAppPgm.AppNotes = value
        End Set
    End Property

    Public Property Filter As String
        Get
            Return _newAppPgm.Filter
        End Get
        Set(ByVal value As String)
            _newAppPgm.Filter = value
        End Set
    End Property

    Public Property PgmName As String
        Get
            Return _newAppPgm.PgmName
        End Get
        Set(ByVal value As String)
            _newAppPgm.PgmName = value
        End Set
    End Property

    ''' <summary>
    ''' This property is read-only, so the product type can be chosen only inside the control.
    ''' </summary>
    Public ReadOnly Property SelectedProductType As ECM_Objects.UserMemory.ProductTypes
        Get
            Return _newAppPgm.SelectedProductType
        End Get
    End Property

End Class
