' Hosts a WPF batch-import control inside a Windows Forms dialog, and the subclasses choose which
' control and product type it uses. Each subclass constructor creates the concrete control in
' _newAppPgm and then calls InitializeControl. That call builds the matching CSV import dialog,
' copies license and path settings into the control, sizes the label from the printer's paper and
' hosts the control. After that, control events drive the rest: the CSV button round-trips
' CurrentData, and closing saves the import path before both dialogs are torn down.
Option Explicit On

Imports ECM_Objects.UserMemory
Imports System.Drawing.Printing
Public Class dlgBatchImport
#Region " Controls "
    Friend WithEvents _newAppPgm As WPF_Controls.ctlBatchImport
    Friend WithEvents _newImportDialog As dlgBatchImportCSVFile
#End Region  '" Controls "
#Region " Properties "

    ''' <summary>
    ''' The setter changes the control only when the value differs, and writes and saves Settings
    ''' only when the stored path differs, so setting the same path again causes no save.
    ''' </summary>
    Public Property ImportPath() As String
        Get
            Return _newAppPgm.ImportPath
        End Get
        Set(ByVal Value As String)
            If _newAppPgm.ImportPath <> Value Then
                _newAppPgm.ImportPath = Value
            End If
            If Settings.IMPORT_FILE_PATH <> Value Then
                Settings.IMPORT_FILE_PATH = _newAppPgm.ImportPath
                Settings.Save()
            End If
        End Set
    End Property
#End Region  'Properties
#Region " Code "
#Region " Initialize Methods "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' This must run after _newAppPgm is assigned, because almost every step reads or writes it.
    ''' The CSV dialog is picked by runtime type name, so any other type leaves _newImportDialog as
    ''' Nothing.
    ''' </summary>
    Public Sub InitializeControl()
        If Me.GetType.Name.ToString = "dlgBatchImport2p3" OrElse Me.GetType.Name.ToString = "dlgNewBatchImport2p3" Then
            _newImportDialog = New dlgBatchImportCSVFile(_newAppPgm.CurrentData, ProductTypes.PH2P3)
        ElseIf Me.GetType.Name.ToString = "dlgBatchImportX13" Then
            _newImportDialog = New dlgBatchImportCSVFile(_newAppPgm.CurrentData, ProductTypes.PHX13)
        End If

        ' An empty import path falls back to the data file path.
        If Settings.IMPORT_FILE_PATH = "" Then
            Settings.IMPORT_FILE_PATH = Settings.DATA_FILE_PATH
        End If
        _newAppPgm.InternalUse = App.License.InternalUse
        _newAppPgm.CustomerID = App.License.CustomerID
        _newAppPgm.CustomerName = App.License.CustomerName
        _newAppPgm.AllowEndura = App.License.AllowApplicationAndProgramFunctions_Endura
        _newAppPgm.AllowMPT28 = App.License.AllowApplicationAndProgramFunctions_MPT_28
        _newAppPgm.DataFilePath = Settings.DATA_FILE_PATH

        Try
            ' The label size comes from the default paper of Settings.PRINTER. PaperSize is in
            ' hundredths of an inch, so dividing by 100 gives inches.
            Dim p As New PrintDocument()
            p.DefaultPageSettings.PrinterSettings.PrinterName = Settings.PRINTER

            ' The longer side always becomes the width: a 150 x 550 portrait paper gives width 5.5
            ' and height 1.5, the same as a 550 x 150 landscape paper.
            If p.DefaultPageSettings.PaperSize.Height > p.DefaultPageSettings.PaperSize.Width Then
                _newAppPgm.LabelHeight = p.DefaultPageSettings.PaperSize.Width / 100
                _newAppPgm.LabelWidth = p.DefaultPageSettings.PaperSize.Height / 100
            Else
                _newAppPgm.LabelWidth = p.DefaultPageSettings.PaperSize.Width / 100
                _newAppPgm.LabelHeight = p.DefaultPageSettings.PaperSize.Height / 100
            End If
        Catch ex As Exception
            ' Any exception while reading the printer, such as an unknown printer name, falls back
            ' to a 5.5 x 1.5 inch label.
            _newAppPgm.LabelWidth = "5.5"
            _newAppPgm.LabelHeight = "1.5"
        End Try

        ElementHost1.Child = _newAppPgm
        If Me.GetType().Name.ToString = "dlgBatchImportX13" Then
            Me.Height = 397
        Else
            Me.Height = 597
        End If

    End Sub

#End Region 'Initialize Methods
#Region " New Event Handlers "

    Private Sub _newAppPgm_CloseEvent() Handles _newAppPgm.CloseEvent
        ' The path is saved before _newAppPgm is cleared, because both accessors of ImportPath go
        ' through it. The setter also persists the path to Settings.
        ImportPath = _newAppPgm.ImportPath
        _newAppPgm = Nothing
        _newImportDialog.Dispose()
        Me.Close()
        Me.Dispose()
    End Sub

    ''' <summary>Resets only the width the control found invalid, to the longer paper side as above, or 5.5.</summary>
    Private Sub _newAppPgm_WidthNeeded() Handles _newAppPgm.WidthNeeded
        _newAppPgm.LabelWidth = LabelPaperSide(True, 5.5)
    End Sub

    ''' <summary>Resets only the height, to the shorter paper side, or 1.5.</summary>
    Private Sub _newAppPgm_HeightNeeded() Handles _newAppPgm.HeightNeeded
        _newAppPgm.LabelHeight = LabelPaperSide(False, 1.5)
    End Sub

    Private Sub _newAppPgm_ImportCSVClicked() Handles _newAppPgm.ImportCSVClicked
        Dim newCSVImportControl As WPF_Controls.ctlBatchImportCSVFile = Nothing
        ' The two branches differ only in the concrete control type, and both treat it as
        ' ctlBatchImport for CurrentData. The host's data goes into the CSV control, and the CSV
        ' dialog is shown modally. The edited data is copied back only on OK, so Cancel leaves the
        ' host's data unchanged.
        If TypeOf (ElementHost1.Child) Is WPF_Controls.ctlNewBatchImport2P3 Then
            Dim newControl As WPF_Controls.ctlNewBatchImport2P3 = Nothing
            newControl = CType(ElementHost1.Child, WPF_Controls.ctlNewBatchImport2P3)
            newCSVImportControl = CType(_newImportDialog.ehCtlBatchImportCSVFile.Child, WPF_Controls.ctlBatchImportCSVFile)
            newCSVImportControl.CurrentData = CType(newControl, WPF_Controls.ctlBatchImport).CurrentData
            _newImportDialog.ehCtlBatchImportCSVFile.Child = newCSVImportControl
            If _newImportDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                CType(newControl, WPF_Controls.ctlBatchImport).CurrentData = newCSVImportControl.CurrentData
                ElementHost1.Child = newControl
            End If
            newControl = Nothing
        ElseIf TypeOf (ElementHost1.Child) Is WPF_Controls.ctlBatchImportX13 Then
            Dim newControl As WPF_Controls.ctlBatchImportX13 = Nothing
            newControl = CType(ElementHost1.Child, WPF_Controls.ctlBatchImportX13)
            newCSVImportControl = CType(_newImportDialog.ehCtlBatchImportCSVFile.Child, WPF_Controls.ctlBatchImportCSVFile)
            newCSVImportControl.CurrentData = CType(newControl, WPF_Controls.ctlBatchImport).CurrentData
            _newImportDialog.ehCtlBatchImportCSVFile.Child = newCSVImportControl
            If _newImportDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                CType(newControl, WPF_Controls.ctlBatchImport).CurrentData = newCSVImportControl.CurrentData
                ElementHost1.Child = newControl
            End If
            newControl = Nothing
        End If
        newCSVImportControl = Nothing
    End Sub

#End Region  'New Event Handlers
#End Region  'Code
End Class
''' <summary>
''' MyBase.New runs InitializeComponent first, so ElementHost1 exists. The control is created before
''' InitializeControl reads it. This type name selects the PH2P3 CSV dialog and the 597 height.
''' </summary>
Public Class dlgNewBatchImport2p3
    Inherits dlgBatchImport

#Region " Initialize Methods "

    Public Sub New()
        MyBase.New()
        _newAppPgm = New WPF_Controls.ctlNewBatchImport2P3
        InitializeControl()
        Me.Text = "ECM 2.3 Program Batch Import"
    End Sub

#End Region  'Initialize Methods

End Class
''' <summary>
''' This uses the same construction order as the 2.3 form. Its type name selects the PHX13 CSV
''' dialog and the 397 height.
''' </summary>
Public Class dlgBatchImportX13
    Inherits dlgBatchImport

#Region " Initialize Methods "

    Public Sub New()
        MyBase.New()
        _newAppPgm = New WPF_Controls.ctlBatchImportX13

        InitializeControl()
        Me.Text = "ECM X13 Program Batch Import"
    End Sub

#End Region  'Initialize Methods

End Class
