''' <summary>
''' Hosts a WPF label-printing control inside a Windows Forms dialog and exposes its settings as
''' properties. The constructor sizes the label from the configured printer's default paper. The
''' control can ask for a size again through its WidthNeeded and HeightNeeded events, which repeat
''' the same lookup for one side only. Each public property reads or writes straight through to the
''' hosted control, so the control holds the only copy of the settings. The three Create2P3
''' functions copy those settings onto one shared label generator, then delegate to it and return
''' its string result.
''' </summary>
Public Class dlgLabelPrinting

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _newAppPgm = New WPF_Controls.ctlLabelPrinting
        ' PaperSize is in hundredths of an inch, so dividing by 100 gives inches. The longer side
        ' always becomes the width: a portrait 150 by 550 paper gives width 5.5 and height 1.5,
        ' and a landscape 550 by 150 paper gives the same. If setting the printer name or reading
        ' the paper size throws, the fixed defaults below are used instead.
        Try
            Dim pd As New Printing.PrintDocument
            pd.DefaultPageSettings.PrinterSettings.PrinterName = ECM_Toolbox.Globals.Settings.PRINTER
            If pd.DefaultPageSettings.PaperSize.Height > pd.DefaultPageSettings.PaperSize.Width Then
                _newAppPgm.LabelHeight = pd.DefaultPageSettings.PaperSize.Width / 100
                _newAppPgm.LabelWidth = pd.DefaultPageSettings.PaperSize.Height / 100
            Else
                _newAppPgm.LabelWidth = pd.DefaultPageSettings.PaperSize.Width / 100
                _newAppPgm.LabelHeight = pd.DefaultPageSettings.PaperSize.Height / 100
            End If
        Catch ex As Exception
            ' These are the fallback sizes in inches when the printer lookup fails; the string
            ' literals are converted implicitly to numbers.
            _newAppPgm.LabelWidth = "3.5"
            _newAppPgm.LabelHeight = "1.5"
        End Try
        ' The generator is created once here and reused by all three Create2P3 functions.
        _func2P3Label = New WPF_Controls.func2P3Label
        ' Places the WPF control in the dialog's ElementHost. The event handlers below are already
        ' wired at this point, because the WithEvents field was assigned above.
        ElementHost1.Child = _newAppPgm

    End Sub


    ''' <summary>
    ''' WithEvents lets the Handles clauses below subscribe to the control's OKEvent, WidthNeeded
    ''' and HeightNeeded events whenever this field is assigned.
    ''' </summary>
    Private WithEvents _newAppPgm As WPF_Controls.ctlLabelPrinting

    ''' <summary>
    ''' Setting DialogResult to OK is how code that opened this dialog with ShowDialog learns that
    ''' the user confirmed.
    ''' </summary>
    Private Sub Ok_Event() Handles _newAppPgm.OKEvent
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Re-reads the printer's paper and resets only the width to the longer side in inches. Its
    ''' fallback is 5.5, whereas the constructor's fallback is 3.5.
    ''' </summary>
    Private Sub WidthNeeded_Event() Handles _newAppPgm.WidthNeeded
        Try
            Dim pd As New Printing.PrintDocument
            pd.DefaultPageSettings.PrinterSettings.PrinterName = ECM_Toolbox.Globals.Settings.PRINTER
            If pd.DefaultPageSettings.PaperSize.Height > pd.DefaultPageSettings.PaperSize.Width Then
                _newAppPgm.LabelWidth = pd.DefaultPageSettings.PaperSize.Height / 100
            Else
                _newAppPgm.LabelWidth = pd.DefaultPageSettings.PaperSize.Width / 100
            End If
        Catch ex As Exception
            _newAppPgm.LabelWidth = "5.5"
        End Try
    End Sub

    ''' <summary>
    ''' Resets only the height to the shorter paper side in inches, falling back to 1.5, the same
    ''' rule the constructor applies.
    ''' </summary>
    Private Sub HeightNeeded_Event() Handles _newAppPgm.HeightNeeded
        Try
            Dim pd As New Printing.PrintDocument
            pd.DefaultPageSettings.PrinterSettings.PrinterName = ECM_Toolbox.Globals.Settings.PRINTER
            If pd.DefaultPageSettings.PaperSize.Height > pd.DefaultPageSettings.PaperSize.Width Then
                _newAppPgm.LabelHeight = pd.DefaultPageSettings.PaperSize.Width / 100
            Else
                _newAppPgm.LabelHeight = pd.DefaultPageSettings.PaperSize.Height / 100
            End If
        Catch ex As Exception
            _newAppPgm.LabelHeight = "1.5"
        End Try
    End Sub

    '----------------------------------------------------------------------------------------------------------------------------------
    '-----------------------------------------[    Public Properties    ]---------------------------------------------------------------
    '----------------------------------------------------------------------------------------------------------------------------------
    Public Property CustomBarCode() As String
        Get
            ' Nothing is stored in the dialog itself; every property below reads and writes the
            ' hosted control directly, so values set before ShowDialog appear in the control.
            Return _newAppPgm.CustomBarCode
        End Get
        Set(ByVal value As String)
            _newAppPgm.CustomBarCode = value
        End Set
    End Property

    Public Property Symbology() As WPF_Controls.DrawableBarcode.ZALVOLORSymbologies
        Get
            Return _newAppPgm.Symbology
        End Get
        Set(ByVal value As WPF_Controls.DrawableBarcode.ZALVOLORSymbologies)
            _newAppPgm.Symbology = value
        End Set
    End Property

    Public Property LabelLocation() As String
        Get
            Return _newAppPgm.LabelLocation
        End Get
        Set(ByVal value As String)
            _newAppPgm.LabelLocation = value
        End Set
    End Property

    ''' <summary>
    ''' Width and height are in inches, matching the paper-size conversion in the constructor.
    ''' </summary>
    Public Property LabelWidth() As Double
        Get
            Return _newAppPgm.LabelWidth
        End Get
        Set(ByVal value As Double)
            _newAppPgm.LabelWidth = value
        End Set
    End Property

    Public Property LabelHeight() As Double
        Get
            Return _newAppPgm.LabelHeight
        End Get
        Set(ByVal value As Double)
            _newAppPgm.LabelHeight = value
        End Set
    End Property


    Public Property LabelOptions() As WPF_Controls.ctlLabelPrinting.LabelOptions
        Get
            Return _newAppPgm.LabelOpts
        End Get
        Set(ByVal value As WPF_Controls.ctlLabelPrinting.LabelOptions)
            _newAppPgm.LabelOpts = value
        End Set
    End Property

    Public Property BarCodeOptions() As WPF_Controls.ctlLabelPrinting.BarCodeOptions
        Get
            Return _newAppPgm.BarCodeOpts
        End Get
        Set(ByVal value As WPF_Controls.ctlLabelPrinting.BarCodeOptions)
            _newAppPgm.BarCodeOpts = value
        End Set
    End Property

    Public Property BarCodeType() As WPF_Controls.ctlLabelPrinting.BarCodeTypes
        Get
            Return _newAppPgm.BarCodeType
        End Get
        Set(ByVal value As WPF_Controls.ctlLabelPrinting.BarCodeTypes)
            _newAppPgm.BarCodeType = value
        End Set
    End Property

    '----------------------------------------------------------------------------------------------------------------------------------
    '-----------------------------------------[    Public Methods    ]---------------------------------------------------------------
    '----------------------------------------------------------------------------------------------------------------------------------

    Private _func2P3Label As WPF_Controls.func2P3Label
    ''' <summary>
    ''' Copies every current setting from the hosted control onto the shared generator before
    ''' delegating. Because of this, a change made in the control between calls is picked up. The
    ''' copy must come first, or the generator would use the values from a previous call. The model
    ''' and file name pass through unchanged, and the generator's string is returned as is.
    ''' </summary>
    Public Function Create2P3Label(ByVal model As ECM_Objects.ECM_Model_2P3, _
                                   ByVal FileName As String) As String

        _func2P3Label.LabelWidth = _newAppPgm.LabelWidth
        _func2P3Label.LabelHeight = _newAppPgm.LabelHeight
        _func2P3Label.LabelOpts = _newAppPgm.LabelOpts
        _func2P3Label.LabelLocation = _newAppPgm.LabelLocation
        _func2P3Label.BarCodeOpts = _newAppPgm.BarCodeOpts
        _func2P3Label.BarCodeType = _newAppPgm.BarCodeType
        _func2P3Label.CustomBarCode = _newAppPgm.CustomBarCode
        _func2P3Label.Symbology = _newAppPgm.Symbology
        _func2P3Label.LabelOpts = _newAppPgm.LabelOpts
        Return _func2P3Label.Create2P3Label(model, FileName)

    End Function

    ''' <summary>
    ''' Uses the same copy-then-delegate sequence as Create2P3Label, ending in the generator's
    ''' distributor variant.
    ''' </summary>
    Public Function Create2P3LabelDistributor(ByVal model As ECM_Objects.ECM_Model_2P3, _
                                              ByVal FileName As String) As String

        _func2P3Label.LabelWidth = _newAppPgm.LabelWidth
        _func2P3Label.LabelHeight = _newAppPgm.LabelHeight
        _func2P3Label.LabelOpts = _newAppPgm.LabelOpts
        _func2P3Label.LabelLocation = _newAppPgm.LabelLocation
        _func2P3Label.BarCodeOpts = _newAppPgm.BarCodeOpts
        _func2P3Label.BarCodeType = _newAppPgm.BarCodeType
        _func2P3Label.CustomBarCode = _newAppPgm.CustomBarCode
        _func2P3Label.Symbology = _newAppPgm.Symbology
        _func2P3Label.LabelOpts = _newAppPgm.LabelOpts
        Return _func2P3Label.Create2P3LabelDistributor(model, FileName)

    End Function

    ''' <summary>
    ''' Uses the same sequence again, ending in the generator's replacement variant. Any setting
    ''' added to the control must be copied in all three functions to reach the generator.
    ''' </summary>
    Public Function Create2P3LabelReplacement(ByVal model As ECM_Objects.ECM_Model_2P3, _
                                              ByVal FileName As String) As String

        _func2P3Label.LabelWidth = _newAppPgm.LabelWidth
        _func2P3Label.LabelHeight = _newAppPgm.LabelHeight
        _func2P3Label.LabelOpts = _newAppPgm.LabelOpts
        _func2P3Label.LabelLocation = _newAppPgm.LabelLocation
        _func2P3Label.BarCodeOpts = _newAppPgm.BarCodeOpts
        _func2P3Label.BarCodeType = _newAppPgm.BarCodeType
        _func2P3Label.CustomBarCode = _newAppPgm.CustomBarCode
        _func2P3Label.Symbology = _newAppPgm.Symbology
        _func2P3Label.LabelOpts = _newAppPgm.LabelOpts
        Return _func2P3Label.Create2P3LabelReplacement(model, FileName)

    End Function

End Class
