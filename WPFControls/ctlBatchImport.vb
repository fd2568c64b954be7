' Base class for a WPF batch-import panel: it collects label, barcode and import settings from its
' controls and leaves the import work itself to a derived class. Start and the CSV-data actions
' launch the derived class's two worker methods on the thread pool through delegate BeginInvoke,
' with a completion callback that reports any exception. The workers read settings through the
' Get* helpers and report progress through the Update* helpers. Each helper touches the control
' directly and, when that fails off the UI thread, repeats itself through the Dispatcher. Flags
' for running, stop requests and close-on-cancel are shared between the UI handlers, the callbacks
' and the completion methods.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows
Imports FentaFen.Reports
Imports ECM_Toolbox_Application

Public MustInherit Class ctlBatchImport

#Region " Enums"
    ''' <summary>
    ''' Where barcode content comes from is read only through BarCodeType. Its getter does not
    ''' consult the stored field.
    ''' </summary>
    Public Enum BarCodeTypes
        Text
        Code
        Actual
    End Enum
    ''' <summary>
    ''' Bit flags that combine into one value. For example, Location and FileName together give 1 +
    ''' 4 = 5, and each checkbox handler adds or removes its own bit.
    ''' </summary>
    Public Enum LabelOptions
        None = 0
        Location = 1
        LabelDate = 2
        FileName = 4
        SerialNumber = 8
        SecondLabel = 16
        BarCodeSecondLabel = 32
        Center = 64
    End Enum
    ''' <summary>
    ''' Set only by the four barcode radio buttons. Only None disables the symbology group and the
    ''' barcode-on-second-label option.
    ''' </summary>
    Public Enum BarCodeOptions
        None
        LastLine
        FileName
        Custom
    End Enum
#End Region

#Region " Global Variables "

    ''' <summary>
    ''' Flag set built up by the checkbox handlers and exposed through LabelOpts.
    ''' </summary>
    Private _labelOptions As LabelOptions
    Private _barCodeOptions As BarCodeOptions
    Private _barCodeType As BarCodeTypes

    ''' <summary>
    ''' Backs InternalUse, whose setter also shows or hides and clears chkGenMotFiles.
    ''' </summary>
    Private _internalUse As Boolean
    Private _allowendura As Boolean
    Private _allowMPT28 As Boolean

    'Input/Output Variables
    Private _stopImport As Boolean = False
    ''' <summary>
    ''' Stop requests for the two workers. Their property setters accept True only while the
    ''' matching job is running.
    ''' </summary>
    Private _stopImportCurrentData As Boolean = False
    ''' <summary>
    ''' Running flags that make the Start and CSV buttons toggle between launching and stopping.
    ''' </summary>
    Private _isImporting As Boolean = False
    Private _isImportingCurrentData As Boolean = False
    ''' <summary>
    ''' Set when Close is pressed during an import, so the completion methods raise CloseEvent
    ''' instead of resetting the UI.
    ''' </summary>
    Private _importCancelled As Boolean = False

    Private _customerID As String
    Private _customerName As String

    Private _dataFilePath As String

    ''' <summary>
    ''' Each delegate is passed as the AsyncState of its own BeginInvoke call, so the completion
    ''' callback can call EndInvoke on that same delegate.
    ''' </summary>
    Private _importThreadStart As ImportThreadDelegate = Nothing
    Private _importAsyncResult As IAsyncResult = Nothing

    Private _importCurrentDataThreadStart As ImportCurrentDataThreadDelegate = Nothing
    Private _importCurrentDataAsyncResult As IAsyncResult = Nothing

    ' IN/OUT
    Private _lstCurrentData As New List(Of ctlBatchImportCSVFile.CSVData)

#End Region

#Region " Events "

    ''' <summary>
    ''' Raised when the width or height box loses focus holding zero or text that is not a number.
    ''' </summary>
    Public Event WidthNeeded()
    Public Event HeightNeeded()

    Public Event StartEvent()
    Public Event CloseEvent()

    ''' <summary>
    ''' Raised for the host when the CSV button is clicked while no data-gathering job is running.
    ''' </summary>
    Public Event ImportCSVClicked()

#End Region

#Region " Form Methods "

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Fills the symbology list with the enum names in declaration order, so a list index maps
        ' to an enum value through the offset used by Symbology.
        For Each sSym As String In [Enum].GetNames(GetType(DrawableBarcode.ZALVOLORSymbologies))
            cboSymbology.Items.Add(sSym)
        Next

        If cboSymbology.Items.Count > 0 Then cboSymbology.SelectedIndex = 0

        ' If the path box already holds a path, data gathering runs here by a direct call on the
        ' constructing thread, not through BeginInvoke.
        If Not (ImportPath = "" Or ImportPath Is Nothing) Then
            ImportCurrentDataThread(ImportPath)
        End If
        btnStart.IsEnabled = True
    End Sub
#End Region

#Region " Label Opts Methods "

    Private Sub cbLocation_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cbLocation.Checked, cbLocation.Unchecked
        ' Checked and Unchecked alternate, so the Xor on uncheck flips off the bit that the
        ' earlier Or set. The location text box is usable only while the option is on.
        If cbLocation.IsChecked Then
            _labelOptions = _labelOptions Or LabelOptions.Location
        Else
            _labelOptions = _labelOptions Xor LabelOptions.Location
        End If

        txtLocation.IsEnabled = CBool(cbLocation.IsChecked)
    End Sub


    Private Sub cbDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cbDate.Checked, cbDate.Unchecked
        If cbDate.IsChecked Then
            _labelOptions = _labelOptions Or LabelOptions.LabelDate
        Else
            _labelOptions = _labelOptions Xor LabelOptions.LabelDate
        End If
    End Sub

    Private Sub cbFileName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cbFileName.Checked, cbFileName.Unchecked
        If cbFileName.IsChecked Then
            _labelOptions = _labelOptions Or LabelOptions.FileName
        Else
            _labelOptions = _labelOptions Xor LabelOptions.FileName
        End If
    End Sub

    Private Sub cbSerialNumber_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cbSerialNumber.Checked, cbSerialNumber.Unchecked
        If cbSerialNumber.IsChecked Then
            _labelOptions = _labelOptions Or LabelOptions.SerialNumber
        Else
            _labelOptions = _labelOptions Xor LabelOptions.SerialNumber
        End If
    End Sub

    ''' <summary>
    ''' Turning off the second label also unchecks barcode-on-second-label, whose own handler then
    ''' removes that bit.
    ''' </summary>
    Private Sub cb2ndLabel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cb2ndLabel.Checked, cb2ndLabel.Unchecked
        If cb2ndLabel.IsChecked = True Then
            _labelOptions = _labelOptions Or LabelOptions.SecondLabel
        Else
            _labelOptions = _labelOptions Xor LabelOptions.SecondLabel
            cbBarcode2ndLabel.IsChecked = False
        End If

        ' Barcode-on-second-label is enabled only when a second label is wanted and some barcode
        ' source other than None is chosen.
        If (rbBarCodeNone.IsChecked <> True) AndAlso (cb2ndLabel.IsChecked = True) Then
            cbBarcode2ndLabel.IsEnabled = True
        Else : cbBarcode2ndLabel.IsEnabled = False
        End If
    End Sub

    Private Sub cbBarcode2ndLabel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cbBarcode2ndLabel.Checked, cbBarcode2ndLabel.Unchecked
        If cbBarcode2ndLabel.IsChecked Then
            _labelOptions = _labelOptions Or LabelOptions.BarCodeSecondLabel
        Else
            _labelOptions = _labelOptions Xor LabelOptions.BarCodeSecondLabel
        End If
    End Sub

#End Region

#Region " BarCode Opts Methods "

    ''' <summary>
    ''' These handlers test controls for Nothing because Checked can fire while InitializeComponent
    ''' is still building the later named elements.
    ''' </summary>
    Private Sub rbBarCodeNone_Checked(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbBarCodeNone.Checked
        _barCodeOptions = BarCodeOptions.None
        If gbSymbology IsNot Nothing Then gbSymbology.IsEnabled = False
        Me.cbBarcode2ndLabel.IsEnabled = False
        If txtBarCodeCustom IsNot Nothing Then txtBarCodeCustom.IsEnabled = False
    End Sub

    Private Sub rbBarCodeLastLine_Checked(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbBarCodeLastLine.Checked
        _barCodeOptions = BarCodeOptions.LastLine
        If gbSymbology IsNot Nothing Then gbSymbology.IsEnabled = True
        ' Each non-None barcode source enables the symbology group. It allows a barcode on the
        ' second label only if the second label is checked.
        If Me.cb2ndLabel.IsChecked Then
            Me.cbBarcode2ndLabel.IsEnabled = True
        Else
            Me.cbBarcode2ndLabel.IsEnabled = False
        End If
        If txtBarCodeCustom IsNot Nothing Then txtBarCodeCustom.IsEnabled = False
    End Sub

    Private Sub rbBarCodeFileName_Checked(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbBarCodeFileName.Checked
        _barCodeOptions = BarCodeOptions.FileName
        If gbSymbology IsNot Nothing Then gbSymbology.IsEnabled = True
        If Me.cb2ndLabel.IsChecked Then
            Me.cbBarcode2ndLabel.IsEnabled = True
        Else
            Me.cbBarcode2ndLabel.IsEnabled = False
        End If
        If txtBarCodeCustom IsNot Nothing Then txtBarCodeCustom.IsEnabled = False
    End Sub

    ''' <summary>
    ''' Only Custom enables the free-text barcode box.
    ''' </summary>
    Private Sub rbBarCodeCustom_Checked(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbBarCodeCustom.Checked
        _barCodeOptions = BarCodeOptions.Custom
        If gbSymbology IsNot Nothing Then gbSymbology.IsEnabled = True
        If Me.cb2ndLabel.IsChecked Then
            Me.cbBarcode2ndLabel.IsEnabled = True
        Else
            Me.cbBarcode2ndLabel.IsEnabled = False
        End If
        If txtBarCodeCustom IsNot Nothing Then txtBarCodeCustom.IsEnabled = True
    End Sub

#End Region

#Region " Label Dims Methods "

    Private Sub txtWidth_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtWidth.LostFocus
        Try
            If Convert.ToDouble(txtWidth.Text) = 0 Then Throw New System.Exception
        Catch ex As Exception
            RaiseEvent WidthNeeded()
        End Try
    End Sub

    Private Sub txtHeight_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHeight.LostFocus
        Try
            If Convert.ToDouble(txtHeight.Text) = 0 Then Throw New System.Exception
        Catch exx As Exception
            RaiseEvent HeightNeeded()
        End Try

    End Sub

    ''' <summary>
    ''' Start is enabled only while the typed path names an existing directory. Otherwise an error
    ''' box is shown and Start is disabled.
    ''' </summary>
    Private Sub OnImportPathValidating(sender As Object, e As EventArgs) Handles txtImportPath.LostFocus
        If Not IO.Directory.Exists(txtImportPath.Text) Then
            txtImportPath.IsEnabled = True
            MessageBox.Show("Import Path value does not represent a valid path", "Input Error", MessageBoxButton.OK, MessageBoxImage.Error)
            btnStart.IsEnabled = False
        Else
            txtImportPath.IsEnabled = True
            btnStart.IsEnabled = True
        End If
    End Sub

    ''' <summary>
    ''' A cancelled dialog changes nothing. After a selection, the cached CSV data is replaced with
    ''' an empty list, because it belonged to the previous folder.
    ''' </summary>
    Private Sub OnBrowseClick(sender As Object, e As EventArgs) Handles btnBrowse.Click
        Dim ofDialog As New System.Windows.Forms.FolderBrowserDialog
        With ofDialog
            .Description = "Select the directory you want to import programs from"
            .ShowNewFolderButton = False
            ' ImportPath's setter ignores folders that do not exist, so a nonexistent selection
            ' leaves the path box unchanged.
            .SelectedPath = ImportPath
            If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
                ofDialog.Dispose()
                Exit Sub
            End If
            ImportPath = .SelectedPath
            'clear CurrentData
            CurrentData = New List(Of ctlBatchImportCSVFile.CSVData)
            ' Gathering CSV data for the new folder starts only when Published and CSV-file mode
            ' are both selected and no gathering job is already running.
            If rbPublished.IsChecked = True And rbCSVFile.IsChecked = True Then
                If Not IsImportingCurrentData Then
                    IsImportingCurrentData = True

                    lblStatus.Content = "Status: Preparing to process files..."
                    txtStatus.Text = String.Empty

                    btnImportCSV.Content = "Stop"
                    btnImportCSV.IsEnabled = True

                    _importCurrentDataThreadStart = AddressOf Me.ImportCurrentDataThread
                    ' The worker runs on a thread pool thread. OnImportCurrentDataDone runs on
                    ' that thread when it finishes, and it uses the delegate passed as state to
                    ' call EndInvoke.
                    _importCurrentDataAsyncResult = _importCurrentDataThreadStart.BeginInvoke(ImportPath, AddressOf OnImportCurrentDataDone, _importCurrentDataThreadStart)
                End If
            End If
        End With
        ofDialog.Dispose()
    End Sub

    ''' <summary>
    ''' The Start button toggles. The first click launches the import and relabels the button
    ''' Cancel, and a second click only sets the stop request.
    ''' </summary>
    Private Sub OnImportClick(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles btnStart.Click
        If Not IsImporting Then
            IsImporting = True

            txtImportPath.IsEnabled = False

            Me.btnStart.Content = "Cancel"
            Me.lblStatus.Content = "Status: Preparing to import files..."
            Me.txtStatus.Text = String.Empty

            _importThreadStart = AddressOf Me.ImportThread
            ' The radio button states are read here on the UI thread and passed as arguments, so
            ' the worker receives them as plain Booleans.
            _importAsyncResult = _importThreadStart.BeginInvoke(ImportPath, _
                                                                rbPublished.IsChecked.Value, _
                                                                rbCSVFile.IsChecked.Value, _
                                                                AddressOf OnImportDone, _importThreadStart)
        Else
            StopImport = True
            btnStart.Content = "Start"
        End If

    End Sub

    Private Sub OnCloseClick(sender As Object, e As EventArgs) Handles btnClose.Click
        ' While an import runs, it is stopped and closing is deferred. UpdateImportComplete raises
        ' CloseEvent once the worker reports completion.
        If IsImporting Then
            ImportCancelled = True
            StopImport = True
        Else
            RaiseEvent CloseEvent()
        End If
    End Sub

    ''' <summary>
    ''' Choosing CSV-file mode starts data gathering only if no data is cached yet. With data
    ''' already present, it just enables the CSV button so the data can be viewed.
    ''' </summary>
    Private Sub rbCSVFile_Checked(sender As Object, e As Windows.RoutedEventArgs) Handles rbCSVFile.Checked
        If CurrentData Is Nothing Or CurrentData.Count = 0 Then
            If Not IsImportingCurrentData Then
                IsImportingCurrentData = True

                lblStatus.Content = "Status: Preparing to process files..."
                txtStatus.Text = String.Empty

                btnImportCSV.Content = "Stop"
                btnImportCSV.IsEnabled = True

                _importCurrentDataThreadStart = AddressOf Me.ImportCurrentDataThread
                _importCurrentDataAsyncResult = _importCurrentDataThreadStart.BeginInvoke(ImportPath, AddressOf OnImportCurrentDataDone, _importCurrentDataThreadStart)
            End If
        Else
            btnImportCSV.IsEnabled = True
        End If

    End Sub

    ''' <summary>
    ''' Switching to program-name mode requests a stop of any gathering in progress and disables the
    ''' CSV button.
    ''' </summary>
    Private Sub rbProgramName_Checked(sender As Object, e As Windows.RoutedEventArgs) Handles rbProgramName.Checked
        'stop import of current data if in progress
        If IsImportingCurrentData Then
            StopImportCurrentData = True
        End If
        If btnImportCSV IsNot Nothing Then btnImportCSV.IsEnabled = False

    End Sub

    Private Sub rbCurrent_Checked(sender As Object, e As Windows.RoutedEventArgs) Handles rbCurrent.Checked
        If gbAssignPartNumber IsNot Nothing Then gbAssignPartNumber.IsEnabled = False
    End Sub

    ''' <summary>
    ''' Published mode enables part-number assignment. Combined with CSV-file mode and an empty
    ''' cache, it also starts data gathering, following the same steps as the CSV-file handler.
    ''' </summary>
    Private Sub rbPublished_Checked(sender As Object, e As Windows.RoutedEventArgs) Handles rbPublished.Checked
        If gbAssignPartNumber IsNot Nothing Then gbAssignPartNumber.IsEnabled = True

        If (rbPublished.IsChecked = True) AndAlso rbCSVFile.IsChecked = True Then
            If (CurrentData Is Nothing Or CurrentData.Count = 0) Then
                If Not IsImportingCurrentData Then
                    IsImportingCurrentData = True

                    lblStatus.Content = "Status: Preparing to process files..."
                    txtStatus.Text = String.Empty

                    btnImportCSV.Content = "Stop"
                    btnImportCSV.IsEnabled = True

                    _importCurrentDataThreadStart = AddressOf Me.ImportCurrentDataThread
                    _importCurrentDataAsyncResult = _importCurrentDataThreadStart.BeginInvoke(ImportPath, AddressOf OnImportCurrentDataDone, _importCurrentDataThreadStart)
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' While gathering runs, the CSV button acts as Stop and is relabelled View. Otherwise the
    ''' click is passed on to the host through ImportCSVClicked.
    ''' </summary>
    Private Sub OnImportCSVClick(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles btnImportCSV.Click
        If IsImportingCurrentData Then
            StopImportCurrentData = True
            btnImportCSV.Content = "View"
        Else
            RaiseEvent ImportCSVClicked()
        End If

    End Sub

#End Region

#Region " Properties "

    Public Property CustomerID() As String
        Get
            Return _customerID
        End Get
        Set(ByVal value As String)
            _customerID = value
        End Set
    End Property

    Public Property CustomerName() As String
        Get
            Return _customerName
        End Get
        Set(ByVal value As String)
            _customerName = value
        End Set
    End Property

    Public Property DataFilePath() As String
        Get
            Return _dataFilePath
        End Get
        Set(ByVal value As String)
            _dataFilePath = value
        End Set
    End Property

    ''' <summary>
    ''' True is stored only while an import is running, so a stop request made while idle is
    ''' dropped. False is always stored, which is how UpdateImportComplete clears a request.
    ''' </summary>
    Friend Property StopImport() As Boolean
        Get
            Return _stopImport
        End Get
        Set(ByVal value As Boolean)
            If value AndAlso _isImporting Then
                _stopImport = value
            ElseIf value = False Then
                _stopImport = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same rule as StopImport, applied to the data-gathering job and its running flag.
    ''' </summary>
    Friend Property StopImportCurrentData() As Boolean
        Get
            Return _stopImportCurrentData
        End Get
        Set(ByVal value As Boolean)
            If value AndAlso _isImportingCurrentData Then
                _stopImportCurrentData = value
            ElseIf value = False Then
                _stopImportCurrentData = value
            End If
        End Set
    End Property

    Friend Property IsImporting() As Boolean
        Get
            Return _isImporting
        End Get
        Set(ByVal value As Boolean)
            _isImporting = value
        End Set
    End Property

    Friend Property IsImportingCurrentData() As Boolean
        Get
            Return _isImportingCurrentData
        End Get
        Set(value As Boolean)
            _isImportingCurrentData = value
        End Set
    End Property

    Private Property ImportCancelled() As Boolean
        Get
            Return _importCancelled
        End Get
        Set(ByVal value As Boolean)
            _importCancelled = value
        End Set
    End Property

    ''' <summary>
    ''' Backed directly by the path text box. Assigning a path that is not an existing directory
    ''' leaves the box unchanged.
    ''' </summary>
    Public Property ImportPath() As String
        Get
            Return txtImportPath.Text
        End Get
        Set(ByVal value As String)
            If IO.Directory.Exists(value) Then

                txtImportPath.Text = value

            End If
        End Set
    End Property

    ''' <summary>
    ''' When internal use is off, the MOT-file checkbox is hidden and unchecked, so GenMotFiles then
    ''' returns False.
    ''' </summary>
    Public Property InternalUse() As Boolean
        Get
            Return _internalUse
        End Get
        Set(ByVal value As Boolean)
            _internalUse = value
            If _internalUse = False Then
                chkGenMotFiles.Visibility = Visibility.Collapsed
                chkGenMotFiles.IsChecked = False
            Else : chkGenMotFiles.Visibility = Visibility.Visible
            End If
        End Set
    End Property

    Public Property AllowMPT28() As Boolean
        Get
            Return _allowMPT28
        End Get
        Set(ByVal value As Boolean)
            _allowMPT28 = value
            If value Then
                Me.rbMPT28.Visibility = Visibility.Visible
                Me.lblMPT28.Visibility = Visibility.Visible
            Else
                Me.rbMPT28.Visibility = Visibility.Collapsed
                Me.lblMPT28.Visibility = Visibility.Collapsed
            End If
        End Set
    End Property

    Public Property AllowEndura() As Boolean
        Get
            Return _allowendura
        End Get
        Set(ByVal value As Boolean)
            _allowendura = value
            If value Then
                Me.rbEndura.Visibility = Visibility.Visible
                Me.lblEndura.Visibility = Visibility.Visible
            Else
                Me.rbEndura.Visibility = Visibility.Collapsed
                Me.lblEndura.Visibility = Visibility.Collapsed
            End If
        End Set
    End Property

    ''' <summary>
    ''' The index and the enum value differ by one. Setting symbology value 3 selects list index 2,
    ''' and index 2 is read back as value 3.
    ''' </summary>
    Public Property Symbology() As DrawableBarcode.ZALVOLORSymbologies
        Get
            Return GetSymbology()
        End Get
        Set(value As DrawableBarcode.ZALVOLORSymbologies)
            cboSymbology.SelectedIndex = value - 1
        End Set
    End Property

    Private Function GetSymbology() As DrawableBarcode.ZALVOLORSymbologies
        Try
            ' Off the UI thread, reading SelectedIndex throws, and the catch below repeats this
            ' call on the Dispatcher thread.
            Return (CType(cboSymbology.SelectedIndex + 1, DrawableBarcode.ZALVOLORSymbologies))
        Catch ex As Exception
            'need to do this since function may be called from a non-UI thread
            'so we call it on the Dispatcher thread and return it to the invoking thread
            Return CType(Me.Dispatcher.Invoke(New GetValueDelegate(Function() GetSymbology())), DrawableBarcode.ZALVOLORSymbologies)
        End Try
    End Function

    Public Property CustomBarCode As String
        Get
            Return GetCustomBarCode()
        End Get
        Set(value As String)
            txtBarCodeCustom.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Works the same way as GetSymbology. A direct read on the UI thread, and a Dispatcher round
    ''' trip when the read throws on a worker thread.
    ''' </summary>
    Private Function GetCustomBarCode() As String
        Try
            Return txtBarCodeCustom.Text
        Catch ex As Exception
            'need to do this since function may be called from a non-UI thread
            'so we call it on the Dispatcher thread and return it to the invoking thread
            Return CType(Me.Dispatcher.Invoke(New GetValueDelegate(AddressOf GetCustomBarCode)), String)
        End Try
    End Function

    Public Property LabelLocation As String
        Get
            Return GetLabelLocation()
        End Get
        Set(value As String)
            txtLocation.Text = value
        End Set
    End Property

    Private Function GetLabelLocation() As String
        Try
            Return txtLocation.Text
        Catch ex As Exception
            'need to do this since function may be called from a non-UI thread
            'so we call it on the Dispatcher thread and return it to the invoking thread
            Return CType(Me.Dispatcher.Invoke(New GetValueDelegate(AddressOf GetLabelLocation)), String)
        End Try
    End Function

    ''' <summary>
    ''' CDbl is applied directly with no Dispatcher fallback, so these getters are for the UI
    ''' thread. Workers use GetWidth and GetHeight.
    ''' </summary>
    Public Property LabelWidth() As Double
        Get
            Return CDbl(txtWidth.Text)
        End Get
        Set(ByVal value As Double)
            txtWidth.Text = value.ToString
        End Set
    End Property

    Public Property LabelHeight() As Double
        Get
            Return CDbl(txtHeight.Text)
        End Get
        Set(ByVal value As Double)
            txtHeight.Text = value.ToString
        End Set
    End Property

    Public Property LabelOpts() As LabelOptions
        Get
            Return _labelOptions
        End Get
        Set(ByVal value As LabelOptions)
            _labelOptions = value
        End Set
    End Property

    Public Property BarCodeOpts() As BarCodeOptions
        Get
            Return _barCodeOptions
        End Get
        Set(ByVal value As BarCodeOptions)
            _barCodeOptions = value
        End Set
    End Property

    Public Property BarCodeType() As BarCodeTypes
        Get
            Return BarCodeTypes.Code
        End Get
        Set(value As BarCodeTypes)
            _barCodeType = value
        End Set
    End Property

    ''' <summary>
    ''' The list is replaced rather than cleared whenever the cache is reset. A caller holding the
    ''' old reference keeps the old contents.
    ''' </summary>
    Public Property CurrentData() As List(Of ctlBatchImportCSVFile.CSVData)
        Get
            Return _lstCurrentData
        End Get
        Set(value As List(Of ctlBatchImportCSVFile.CSVData))
            _lstCurrentData = value
        End Set
    End Property

#End Region

#Region " Protected Methods "

    ''' <summary>
    ''' Tries Tahoma sizes from 25 down to 1 and returns the first one whose measured width is below
    ''' LabelWidth × 100 − 20. For LabelWidth 2.0, the limit is 180 units, and the largest size
    ''' narrower than that is returned. If even size 1 is too wide, it returns 0.
    ''' </summary>
    Public Shared Function FindStringSize(ByVal value As String, ByVal g As Graphics, ByVal LabelWidth As Double) As Integer
        Const strFont As String = "Tahoma"
        Dim stfFormat As New StringFormat
        Dim sf As Font
        Dim SizeF As SizeF

        stfFormat.Alignment = StringAlignment.Near
        stfFormat.LineAlignment = StringAlignment.Near
        stfFormat.Trimming = StringTrimming.Character

        For i As Integer = 25 To 1 Step -1
            ' Each trial font is disposed straight after measuring. The StringFormat is disposed
            ' on both return paths.
            sf = New Font(strFont, i)

            SizeF = g.MeasureString(value, sf, New PointF(0.0F, 0.0F), _
                                    stfFormat)
            sf.Dispose()

            'NOTE: 100 = dpi
            If SizeF.ToSize.Width < ((LabelWidth * 100) - 20) Then
                stfFormat.Dispose()
                Return i
            End If
        Next

        stfFormat.Dispose()
        Return 0
    End Function

#End Region

#Region " MustOverride Methods "

    ''' <summary>
    ''' Signatures match the two MustOverride methods, so AddressOf can bind them and their
    ''' BeginInvoke calls can take the same arguments plus a callback and state.
    ''' </summary>
    Friend Delegate Sub ImportCurrentDataThreadDelegate(ByVal importPath As String)
    Friend Delegate Sub ImportThreadDelegate(ByVal importPath As String, ByVal bolConvertAsPublished As Boolean, ByVal bolUseCSVFile As Boolean)

    ''' <summary>
    ''' Implemented by the derived class and started on a thread pool thread. Any control access
    ''' from it has to go through the Get* and Update* helpers.
    ''' </summary>
    Friend MustOverride Sub ImportCurrentDataThread(ByVal importPath As String)
    Friend MustOverride Sub ImportThread(ByVal importPath As String, ByVal bolConvertAsPublished As Boolean, ByVal bolUseCSVFile As Boolean)

    ''' <summary>
    ''' EndInvoke rethrows any exception the worker raised. The message box is marshalled to the UI
    ''' thread, and the import is then marked interrupted and no longer running. A normal return
    ''' changes no state here.
    ''' </summary>
    Private Sub OnImportDone(ByVal ar As IAsyncResult)
        Try
            CType(ar.AsyncState, ImportThreadDelegate).EndInvoke(ar)
        Catch ex As Exception
            Me.Dispatcher.Invoke(New Action(Sub() MessageBox.Show(ex.Message, "Import Error", MessageBoxButton.OK, MessageBoxImage.Error)))
            UpdateImportComplete(True)
            IsImporting = False
        End Try
    End Sub

    ''' <summary>
    ''' Failure handling for data gathering: the message is shown, the partial data is discarded
    ''' through the stopped path, and the running flag is cleared.
    ''' </summary>
    Private Sub OnImportCurrentDataDone(ByVal ar As IAsyncResult)
        Try
            CType(ar.AsyncState, ImportCurrentDataThreadDelegate).EndInvoke(ar)
        Catch ex As Exception
            Me.Dispatcher.Invoke(New Action(Sub() MessageBox.Show(ex.Message, "Import Error", MessageBoxButton.OK, MessageBoxImage.Error)))
            UpdateImportCurrentDataComplete(True)
            IsImportingCurrentData = False
        End Try
    End Sub

#End Region

#Region " Get Values From Parent Form "

    ''' <summary>
    ''' Returns Object so one delegate type can serve every getter. Each caller casts the
    ''' Dispatcher.Invoke result back to its own type.
    ''' </summary>
    Friend Delegate Function GetValueDelegate() As Object

    ''' <summary>
    ''' The exception filter retries through the Dispatcher only when called off the UI thread. On
    ''' the UI thread, a bad value such as "abc" raises FormatException to the caller.
    ''' </summary>
    Friend Function GetWidth() As Double
        Try
            Return Convert.ToDouble(txtWidth.Text)
        Catch ex As Exception When Not Me.Dispatcher.CheckAccess()
            'need to do this since function may be called from a non-UI thread
            'so we call it on the Dispatcher thread and return it to the invoking thread
            Return CDbl(Me.Dispatcher.Invoke(New GetValueDelegate(Function() GetWidth())))
        End Try
    End Function

    Friend Function GetHeight() As Double
        Try
            Return Convert.ToDouble(txtHeight.Text)
        Catch ex As Exception When Not Me.Dispatcher.CheckAccess()
            'need to do this since function may be called from a non-UI thread
            'so we call it on the Dispatcher thread and return it to the invoking thread
            Return CDbl(Me.Dispatcher.Invoke(New GetValueDelegate(Function() GetHeight())))
        End Try
    End Function

    ''' <summary>
    ''' IsChecked.Value is read directly, and a failed read is repeated through the Dispatcher, as
    ''' in the helpers below.
    ''' </summary>
    Friend Function GenMotFiles() As Boolean
        Try
            Return chkGenMotFiles.IsChecked.Value
        Catch ex As Exception
            'need to do this since function may be called from a non-UI thread
            'so we call it on the Dispatcher thread and return it to the invoking thread
            Return CBool(Me.Dispatcher.Invoke(New GetValueDelegate(Function() GenMotFiles())))
        End Try
    End Function

    Friend Function GetImportEndura() As Boolean
        Try
            Return Me.rbEndura.IsChecked.Value
        Catch ex As Exception
            'need to do this since function may be called from a non-UI thread
            'so we call it on the Dispatcher thread and return it to the invoking thread
            Return CBool(Me.Dispatcher.Invoke(New GetValueDelegate(Function() GetImportEndura())))
        End Try
    End Function
    Friend Function GetImportMPT28() As Boolean
        Try
            Return Me.rbMPT28.IsChecked.Value
        Catch ex As Exception
            'need to do this since function may be called from a non-UI thread
            'so we call it on the Dispatcher thread and return it to the invoking thread
            Return CBool(Me.Dispatcher.Invoke(New GetValueDelegate(Function() GetImportMPT28())))
        End Try
    End Function


#End Region

#Region " Update UI From Threads "

    Private Delegate Sub UpdateCurrentFileDelegate(ByVal curFile As String, _
                                                   ByVal fileIdx As Integer, _
                                                   ByVal fileCnt As Integer)
    ''' <summary>
    ''' Shows progress such as "Status: Importing File a.txt (File 3 of 10)". From a worker thread,
    ''' the label write throws and the same call is marshalled to the Dispatcher with the same
    ''' arguments.
    ''' </summary>
    Friend Sub UpdateCurrentFile(ByVal curFile As String, ByVal fileIdx As Integer, _
                                 ByVal fileCnt As Integer)
        Try
            lblStatus.Content = String.Format("Status: Importing File {0} (File {1} of {2})", _
                                              curFile, fileIdx, fileCnt)
        Catch ex As Exception
            Me.Dispatcher.Invoke(New UpdateCurrentFileDelegate(AddressOf UpdateCurrentFile), curFile, fileIdx, fileCnt)
        End Try
    End Sub

    Private Delegate Sub UpdateDataImportedDelegate(ByVal intFilesProcessed As Integer, ByVal intTotalFiles As Integer)
    Friend Sub UpdateDataImported(ByVal intFilesProcessed As Integer, ByVal intTotalFiles As Integer)
        Try
            lblStatus.Content = String.Format("Status: Processed {0} of {1} files", intFilesProcessed, intTotalFiles)
        Catch ex As Exception
            Me.Dispatcher.Invoke(New UpdateDataImportedDelegate(AddressOf UpdateDataImported), intFilesProcessed, intTotalFiles)
        End Try
    End Sub

    Private Delegate Sub UpdateFileImportedDelegate(ByVal oldFileName As String, _
                                                    ByVal newFileName As String, _
                                                    ByVal success As Boolean)
    ''' <summary>
    ''' Appends one log line per file to the status box, giving the new name on success and FAILED
    ''' otherwise.
    ''' </summary>
    Friend Sub UpdateFileImported(ByVal oldFileName As String, ByVal newFileName As String, _
                                  ByVal success As Boolean)
        Try
            If success Then
                txtStatus.AppendText(String.Format("File {0} imported successfully as {1}" + vbCrLf, oldFileName, newFileName))
            Else
                txtStatus.AppendText(String.Format("File {0} import FAILED" + vbCrLf, oldFileName))
            End If
        Catch ex As Exception
            Me.Dispatcher.Invoke(New UpdateFileImportedDelegate(AddressOf UpdateFileImported), oldFileName, newFileName, success)
        End Try
    End Sub

    Private Delegate Sub UpdateFileProcessedDelegate(ByVal fileName As String, _
                                                   ByVal success As Boolean)
    ''' <summary>
    ''' Logs only failures, so successful files add nothing to the status box.
    ''' </summary>
    Friend Sub UpdateFileProcessed(ByVal fileName As String, ByVal success As Boolean)
        Try
            If Not success Then
                txtStatus.AppendText(String.Format("File {0} processing FAILED" + vbCrLf, fileName))
            End If
        Catch ex As Exception
            Me.Dispatcher.Invoke(New UpdateFileProcessedDelegate(AddressOf UpdateFileProcessed), fileName, success)
        End Try
    End Sub

    ''' <summary>
    ''' A close requested during the import takes priority: CloseEvent is raised and the buttons are
    ''' left as they are. Otherwise the stop request is cleared and the status and Start button are
    ''' restored.
    ''' </summary>
    Friend Sub UpdateImportComplete(ByVal stopped As Boolean)
        Try
            If ImportCancelled Then
                RaiseEvent CloseEvent()
            Else
                StopImport = False

                ' The stopped value decides between the Interrupted and Complete wording.
                If stopped Then
                    lblStatus.Content = "Status: Import Interrupted"
                Else
                    lblStatus.Content = "Status: Import Complete"
                End If

                btnStart.Content = "Start"
                txtImportPath.IsEnabled = True
            End If

        Catch ex As Exception
            Me.Dispatcher.Invoke(New System.Action(Of Boolean)(AddressOf UpdateImportComplete), stopped)
        End Try
    End Sub

    ''' <summary>
    ''' The first statement writes to a control, so a call from a worker thread fails before any
    ''' state changes and the whole method is repeated on the UI thread.
    ''' </summary>
    Friend Sub UpdateImportCurrentDataComplete(ByVal stopped As Boolean)
        Try
            btnImportCSV.Content = "View"

            If ImportCancelled Then
                CurrentData = New List(Of ctlBatchImportCSVFile.CSVData)
                RaiseEvent CloseEvent()
            Else
                StopImportCurrentData = False

                ' An interrupted run discards the partial data and disables View. A completed run
                ' leaves the gathered data cached and enables View.
                If stopped Then
                    CurrentData = New List(Of ctlBatchImportCSVFile.CSVData)
                    lblStatus.Content = "Status: File Data Processing Interrupted"
                    If btnImportCSV IsNot Nothing Then btnImportCSV.IsEnabled = False
                Else
                    lblStatus.Content = "Status: File Data Processing Complete"
                    If btnImportCSV IsNot Nothing Then btnImportCSV.IsEnabled = True
                End If

            End If

        Catch ex As Exception
            Me.Dispatcher.Invoke(New System.Action(Of Boolean)(AddressOf UpdateImportCurrentDataComplete), stopped)
        End Try
    End Sub


#End Region

End Class
