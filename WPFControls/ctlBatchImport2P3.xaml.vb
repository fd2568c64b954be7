' Batch-converts the version 2.3 model files in a chosen folder into new applications, with
' optional label and Motorola hex output. Checkbox and radio handlers keep the label flags and the
' barcode mode fields in step with the UI. The Start button hands the folder path to ImportThread
' through a delegate's BeginInvoke, so the work runs off the UI thread. The worker reads its
' settings through getters that fall back to Dispatcher.Invoke when a control cannot be touched
' from its thread, and it reports progress through the Update methods in the same way. Stop and
' Close set flags that the loop polls between files, OnImportDone collects any exception, and
' UpdateImportComplete either resets the buttons or raises CancelEvent.
Imports System.IO
Imports System.Threading

Public Class ctlBatchImport2P3

#Region "Nested ENUMs"

    'Nested ENUMs =========================================================================================================
    Public Enum LabelOptions
        ''' <summary>
        ''' Values are powers of two so several options can be combined into one field with Or; for
        ''' example, Location plus FileName gives 5.
        ''' </summary>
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
    ''' Only one mode is held at a time, and it is chosen by the barcode radio buttons.
    ''' </summary>
    Public Enum BarCodeOptions
        None
        LastLine
        FileName
        Custom
    End Enum

    Public Enum BarCodeTypes
        Text
        Code
        Actual
    End Enum

#End Region

#Region "Private Declarations"

    'Private Declarations
    '========================================================================================

    Private _labelOptions As LabelOptions
    ''' <summary>
    ''' Set by whichever barcode radio button was checked last.
    ''' </summary>
    Private _barCodeOptions As BarCodeOptions
    Private _barCodeType As BarCodeTypes

    ''' <summary>
    ''' When False, the import picks only files whose extension equals CustomerID and always writes
    ''' .mot files; see InternalUse and ImportThread.
    ''' </summary>
    Private _internalUse As Boolean

    ''' <summary>
    ''' Polled by the worker between files; the StopImport setter lets it become True only while an
    ''' import runs.
    ''' </summary>
    Private _stopImport As Boolean = False
    ''' <summary>
    ''' True from the Start click until the worker finishes or OnImportDone catches a failure; it
    ''' decides whether btnStart starts or stops an import and whether Close cancels or closes.
    ''' </summary>
    Private _isImporting As Boolean = False
    ''' <summary>
    ''' Once Close sets this during an import, it stops the loop and makes UpdateImportComplete
    ''' raise CancelEvent instead of resetting the UI.
    ''' </summary>
    Private _importCancelled As Boolean = False
    Private _customerID As String
    Private _dataFilePath As String

    ''' <summary>
    ''' Kept so that OnImportDone can call EndInvoke on the same delegate instance, which it also
    ''' receives back as the async state.
    ''' </summary>
    Private _importThreadStart As ImportThreadDelegate = Nothing
    Private _importAsyncResult As IAsyncResult = Nothing


#End Region

#Region "Constructor"

    'Constructor
    '========================================================================================
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        For Each sSym As String In System.Enum.GetNames(GetType(DrawableBarcode.ZALVOLORSymbologies))
            ' Items are added in the order Enum.GetNames returns them, and the Symbology property
            ' maps index to enum value with an offset of one.
            Me.cboSymbology.Items.Add(sSym)
        Next

        ' Selects the first symbology so that a fresh control reports it rather than reading index
        ' -1.
        If Me.cboSymbology.Items.Count > 0 Then Me.cboSymbology.SelectedIndex = 0

        btnStart.IsEnabled = True
    End Sub

#End Region

#Region "Event Handlers"

    'Event Handlers
    '========================================================================================

    Private Sub cbLocation_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbLocation.Checked, _
                                                                                                        cbLocation.Unchecked
        ' Adds the flag on Checked; Xor in the other branch removes the same bit, so 5 (Location
        ' and FileName) Xor 1 leaves 4.
        If cbLocation.IsChecked Then
            Me._labelOptions = Me._labelOptions Or LabelOptions.Location
        Else
            Me._labelOptions = Me._labelOptions Xor LabelOptions.Location
        End If

        ' The location text box is editable only while its option is on.
        Me.txtLocation.IsEnabled = cbLocation.IsChecked

    End Sub

    Private Sub cbDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDate.Checked, _
                                                                                                  cbDate.Unchecked
        ' Same add-or-clear pattern as cbLocation, applied to the date flag.
        If cbDate.IsChecked Then
            Me._labelOptions = Me._labelOptions Or LabelOptions.LabelDate
        Else
            Me._labelOptions = Me._labelOptions Xor LabelOptions.LabelDate
        End If
    End Sub

    Private Sub cbFileName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbFileName.Checked, _
                                                                                                          cbFileName.Unchecked
        If cbFileName.IsChecked Then
            Me._labelOptions = Me._labelOptions Or LabelOptions.FileName
        Else
            Me._labelOptions = Me._labelOptions Xor LabelOptions.FileName
        End If
    End Sub

    Private Sub cbSerialNumber_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSerialNumber.Checked, _
                                                                                                                 cbSerialNumber.Unchecked
        If cbSerialNumber.IsChecked Then
            Me._labelOptions = Me._labelOptions Or LabelOptions.SerialNumber
        Else
            Me._labelOptions = Me._labelOptions Xor LabelOptions.SerialNumber
        End If
    End Sub

    Private Sub cb2ndLabel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb2ndLabel.Checked, _
                                                                                                             cb2ndLabel.Unchecked
        If cb2ndLabel.IsChecked Then
            Me._labelOptions = Me._labelOptions Or LabelOptions.SecondLabel
        Else
            Me._labelOptions = Me._labelOptions Xor LabelOptions.SecondLabel
            ' Unchecking here also fires the Unchecked handler of cbBarcode2ndLabel, which clears
            ' BarCodeSecondLabel, so the barcode flag does not outlive the second label.
            Me.cbBarcode2ndLabel.IsChecked = False 'Uncheck the BC2nd Checkbox
        End If

        ' The barcode-on-second-label box is usable only when a barcode mode other than None is
        ' chosen and a second label is on; the radio handlers apply the same rule.
        If (Not Me.rbBarCodeNone.IsChecked) Then
            If (Me.cb2ndLabel.IsChecked) Then
                Me.cbBarCode2ndLabel.IsEnabled = True
            Else 'cb2ndLabel.checked=false
                Me.cbBarCode2ndLabel.IsEnabled = False
            End If
        Else 'rbbarcodenone.checked=true
            Me.cbBarCode2ndLabel.IsEnabled = False
        End If
    End Sub

    Private Sub cbBarcode2ndLabel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbBarcode2ndLabel.Checked, _
                                                                                                                    cbBarcode2ndLabel.Unchecked
        If cbBarCode2ndLabel.IsChecked Then
            Me._labelOptions = Me._labelOptions Or LabelOptions.BarCodeSecondLabel
        Else
            Me._labelOptions = Me._labelOptions Xor LabelOptions.BarCodeSecondLabel
        End If
    End Sub

    Private Sub rbBarCodeNone_Checked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbBarCodeNone.Checked
        Me._barCodeOptions = BarCodeOptions.None

        ' The null checks guard against Checked firing while InitializeComponent is still building
        ' the control, before later elements are assigned.
        If Me.gbSymbology IsNot Nothing Then Me.gbSymbology.IsEnabled = False
        Me.cbBarcode2ndLabel.IsEnabled = False
        If Me.txtBarCodeCustom IsNot Nothing Then Me.txtBarCodeCustom.IsEnabled = False
    End Sub

    Private Sub rbBarCodeLastLine_Checked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbBarCodeLastLine.Checked
        Me._barCodeOptions = BarCodeOptions.LastLine

        ' Any real barcode mode enables the symbology choice; the custom text box stays off
        ' because only Custom uses it.
        If Me.gbSymbology IsNot Nothing Then Me.gbSymbology.IsEnabled = True
        If (cb2ndLabel.IsChecked) Then
            Me.cbBarcode2ndLabel.IsEnabled = True
        Else 'cb2ndLabel.checked=false
            Me.cbBarcode2ndLabel.IsEnabled = False
        End If

        If Me.txtBarCodeCustom IsNot Nothing Then Me.txtBarCodeCustom.IsEnabled = False
    End Sub

    Private Sub rbBarCodeFileName_Checked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbBarCodeFileName.Checked
        Me._barCodeOptions = BarCodeOptions.FileName

        If Me.gbSymbology IsNot Nothing Then Me.gbSymbology.IsEnabled = True
        If (cb2ndLabel.IsChecked) Then
            Me.cbBarcode2ndLabel.IsEnabled = True
        Else 'cb2ndLabel.checked=false
            Me.cbBarcode2ndLabel.IsEnabled = False
        End If
        If Me.txtBarCodeCustom IsNot Nothing Then Me.txtBarCodeCustom.IsEnabled = False
    End Sub

    Private Sub rbBarCodeCustom_Checked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbBarCodeCustom.Checked
        Me._barCodeOptions = BarCodeOptions.Custom

        If Me.gbSymbology IsNot Nothing Then Me.gbSymbology.IsEnabled = True
        If (cb2ndLabel.IsChecked) Then
            Me.cbBarcode2ndLabel.IsEnabled = True
        Else 'cb2ndLabel.checked=false
            Me.cbBarcode2ndLabel.IsEnabled = False
        End If
        ' Only the Custom mode lets the user type the barcode text that is read later through
        ' CustomBarCode.
        If Me.txtBarCodeCustom IsNot Nothing Then Me.txtBarCodeCustom.IsEnabled = True
    End Sub

    Private Sub txtWidth_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtWidth.LostFocus
        Try
            If Convert.ToDouble(txtWidth.Text) = 0 Then
                Throw New Exception()
            End If
        Catch ex As Exception
            RaiseEvent WidthNeeded()
        End Try
    End Sub

    Private Sub txtHeight_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHeight.LostFocus
        Try
            ' Same check as for the width: unparsable or zero height raises HeightNeeded for the
            ' host to handle.
            If Convert.ToDouble(txtHeight.Text) = 0 Then
                Throw New Exception()
            End If
        Catch ex As Exception
            RaiseEvent HeightNeeded()
        End Try
    End Sub

    Private Sub OnImportPathValidating(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtImportPath.LostFocus
        ' Checked only on LostFocus; an invalid path shows an error but leaves the Start button as
        ' it was.
        If Not Directory.Exists(Me.txtImportPath.Text) Then
            MessageBox.Show("Import Path value does not represent a valid path", "Input Error", MessageBoxButton.OK, MessageBoxImage.Error)
        Else
            Me.txtImportPath.IsEnabled = True
            Me.btnStart.IsEnabled = True
        End If
    End Sub

    Private Sub OnBrowseClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnBrowse.Click

        Dim dlg As New System.Windows.Forms.FolderBrowserDialog

        With dlg
            .Description = "Select the directory you want to import ECM 2.3 programs from"
            .ShowNewFolderButton = False
            ' The dialog opens at the current path; setting ImportPath back ignores folders that
            ' do not exist.
            .SelectedPath = Me.ImportPath
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                Me.ImportPath = .SelectedPath
            End If
        End With
        dlg.Dispose()

    End Sub

    Private Sub OnImportClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnStart.Click

        ' The same button starts an import or, while one runs, requests a stop.
        If Not Me.IsImporting Then

            'Start the import
            Me.IsImporting = True
            Me.txtImportPath.IsEnabled = False

            'Reset the UI for a new import
            Me.btnStart.Content = "Stop"
            Me.lblStatus.Content = "Status: Preparing to import files..."
            Me.txtStatus.Text = String.Empty

            'Start a thread to perform the import
            Me._importThreadStart = New ImportThreadDelegate(AddressOf Me.ImportThread)
            ' BeginInvoke runs ImportThread on a thread-pool thread, and OnImportDone runs when it
            ' ends, getting the delegate back as AsyncState so it can call EndInvoke. ImportPath
            ' is read here on the UI thread and passed in, so the worker never reads the text box
            ' for it.
            Me._importAsyncResult = Me._importThreadStart.BeginInvoke(ImportPath, AddressOf OnImportDone, Me._importThreadStart)
        Else
            ' The stop takes effect at the next file boundary; the file in progress is finished
            ' first.
            Me.StopImport = True
        End If
    End Sub

    Private Sub OnCancelClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click

        'Called to interject a model import
        If Me.IsImporting Then
            ' The worker sees this flag at its next file, and UpdateImportComplete then raises
            ' CancelEvent; when no import is running, Close raises CancelEvent at once.
            Me.ImportCancelled = True
        Else
            RaiseEvent CancelEvent()
        End If
    End Sub

#End Region

#Region "Properties"

    'Properties ==============================================================================================================================
    Public Property CustomerID As String
        Get
            Return Me._customerID
        End Get
        Set(ByVal value As String)
            Me._customerID = value
        End Set
    End Property

    Public Property DataFilePath As String
        Get
            Return Me._dataFilePath
        End Get
        Set(ByVal value As String)
            Me._dataFilePath = value
        End Set
    End Property

    Private Property StopImport As Boolean
        Get
            Return Me._stopImport
        End Get
        Set(ByVal value As Boolean)
            ' Setting True is ignored unless an import is running, so a late Stop click cannot
            ' leave a stale flag for the next run; False is always accepted.
            If value Then
                If Me._isImporting Then Me._stopImport = value
            Else
                Me._stopImport = value
            End If
        End Set
    End Property

    Private Property IsImporting As Boolean
        Get
            Return Me._isImporting
        End Get
        Set(ByVal value As Boolean)
            Me._isImporting = value
        End Set
    End Property

    Private Property ImportCancelled As Boolean
        Get
            Return Me._importCancelled
        End Get
        Set(ByVal value As Boolean)
            Me._importCancelled = value
        End Set
    End Property

    Public Property ImportPath() As String

        Get
            ' Read only on the UI thread; the worker receives the path as an argument instead.
            Return Me.txtImportPath.Text
        End Get
        Set(ByVal value As String)
            ' A path to a folder that does not exist is dropped without notice, and the old text
            ' stays.
            If Directory.Exists(value) Then Me.txtImportPath.Text = value
        End Set
    End Property

    Public Property InternalUse() As Boolean
        Get
            Return Me._internalUse
        End Get
        Set(ByVal Value As Boolean)
            _internalUse = Value
            ' Outside internal use the option is hidden and forced on, so every imported file also
            ' gets a .mot file.
            If Not _internalUse Then
                chkGenMotFiles.Visibility = Windows.Visibility.Collapsed
                chkGenMotFiles.IsChecked = True
            Else
                chkGenMotFiles.Visibility = Windows.Visibility.Visible
            End If
        End Set
    End Property

    Public Property Symbology As DrawableBarcode.ZALVOLORSymbologies
        Get
            Return Me.GetSymbology()
        End Get
        Set(ByVal value As DrawableBarcode.ZALVOLORSymbologies)
            ' The combo index is one less than the enum value: value 1 selects index 0, and index
            ' 0 reads back as 1.
            Me.cboSymbology.SelectedIndex = value - 1
        End Set
    End Property

    Private Function GetSymbology() As DrawableBarcode.ZALVOLORSymbologies
        Try
            ' Touching the combo from the worker throws because WPF controls belong to the UI
            ' thread; the catch reruns this function on that thread through Dispatcher.Invoke.
            Return Me.cboSymbology.SelectedIndex + 1
        Catch ex As Exception
            Return CType(Me.Dispatcher.Invoke(New GetValueDelegate(Function() GetSymbology())), DrawableBarcode.ZALVOLORSymbologies)
        End Try
    End Function

    Public Property CustomBarCode() As String
        Get
            Return Me.GetCustomBarCode()
        End Get
        Set(ByVal value As String)
            Me.txtBarCodeCustom.Text = value
        End Set
    End Property

    Private Function GetCustomBarCode() As String
        Try
            Return Me.txtBarCodeCustom.Text
        Catch ex As Exception
            ' Same cross-thread fallback as GetSymbology, used when the worker builds each label.
            Return CStr(Me.Dispatcher.Invoke(New GetValueDelegate(AddressOf GetCustomBarCode)))
        End Try
    End Function

    Public Property LabelLocation() As String
        Get
            Return Me.GetLabelLocation()
        End Get
        Set(ByVal value As String)
            Me.txtLocation.Text = value
        End Set
    End Property

    Private Function GetLabelLocation() As String
        Try
            Return Me.txtLocation.Text
        Catch ex As Exception
            Return CStr(Me.Dispatcher.Invoke(New GetValueDelegate(AddressOf GetLabelLocation)))
        End Try
    End Function

    Public Property LabelWidth() As Double
        Get
            ' CDbl throws on text that is not a number; the worker reads the width through
            ' GetWidth instead.
            Return CDbl(Me.txtWidth.Text)
        End Get
        Set(ByVal value As Double)
            Me.txtWidth.Text = value.ToString()
        End Set
    End Property

    Public Property LabelHeight() As Double
        Get
            Return CDbl(Me.txtHeight.Text)
        End Get
        Set(ByVal value As Double)
            Me.txtHeight.Text = value.ToString()
        End Set
    End Property

    Public Property LabelOpts As LabelOptions
        Get
            Return Me._labelOptions
        End Get
        Set(ByVal value As LabelOptions)
            Me._labelOptions = value
        End Set
    End Property

    Public Property BarCodeOpts As BarCodeOptions
        Get
            Return Me._barCodeOptions
        End Get
        Set(ByVal value As BarCodeOptions)
            Me._barCodeOptions = value
        End Set
    End Property

    Public Property BarCodeType As BarCodeTypes
        Get
            Return BarCodeTypes.Code
        End Get
        Set(ByVal value As BarCodeTypes)
            Me._barCodeType = value
        End Set
    End Property

#End Region

#Region "RaiseEvents"

    'RaiseEvents
    '========================================================================================
    Public Event WidthNeeded()
    Public Event HeightNeeded()
    Public Event StartEvent()
    Public Event CancelEvent()

#End Region

#Region "Code and Actions"

    'Code and Actions
    '========================================================================================

    Private Delegate Sub ImportThreadDelegate(ByVal importPath As String)

    ''' <summary>
    ''' The return type is Object so one delegate type can serve every cross-thread getter; callers
    ''' cast the result.
    ''' </summary>
    Private Delegate Function GetValueDelegate() As Object

    Private Sub ImportThread(ByVal importPath As String)

        'ECM 2.3 application files are saved as .000, .001, etc
        Dim defaultSearchPattern As String

        ' Customer runs see only files whose extension is their CustomerID, while internal use
        ' searches every extension; for example, CustomerID 001 gives the pattern *.001 and
        ' internal use gives *.*.
        If Not Me.InternalUse Then
            defaultSearchPattern = Me.CustomerID
        Else
            defaultSearchPattern = "*"
        End If

        'Get a list of relevant files
        Dim importDirInfo As DirectoryInfo = New DirectoryInfo(importPath)
        ' Only the top folder is searched; subfolders are ignored.
        Dim importList() As FileInfo = importDirInfo.GetFiles("*." & defaultSearchPattern, SearchOption.TopDirectoryOnly)

        Dim fileInfo As FileInfo, fileName As String
        Dim appHasLabel As Boolean = False

        'Loop through each file and import
        For i As Integer = 0 To importList.Count - 1

            ' The flags are checked before each file, so a stop or cancel lets the current file
            ' finish.
            If Me.StopImport OrElse Me.ImportCancelled Then Exit For

            fileInfo = importList(i)
            fileName = fileInfo.Name

            ' The index is shown one-based, so the first of 12 files reads File 1 of 12.
            UpdateCurrentFile(fileName, i + 1, importList.Count)

            'The filename without extension is the model name
            Dim modelName As String = fileName.Split(".")(0)

            Dim ecmModel As ECM_Objects.ECM_Model_2P3 = New ECM_Objects.ECM_Model_2P3("")

            ' A file that fails to import is reported as failed and skipped, and the loop goes on
            ' with the next one.
            If Not ecmModel.ImportModel(fileInfo.FullName) Then
                UpdateFileImported(fileInfo.Name, False)
                Continue For
            Else
                'Get the new ECM5 model and save it to the model directory
                Dim newModel As ECM_Objects.ECM_Model = New ECM_Objects.ECM_Model_5P0(ecmModel.EE)
                ' The converted model is built from the old model's EE data and copies its edit
                ' details and notes; its ID is reset to 0 and it is marked as imported from 2.3.
                newModel.LastEdited = ecmModel.LastEdited
                newModel.Editor = ecmModel.Editor
                newModel.Notes = ecmModel.Notes
                ' MdlName keeps everything before the last dot, while modelName, which is used for
                ' the labels, keeps only the text before the first dot; for a.b.001 they are a.b
                ' and a.
                newModel.MdlName = System.IO.Path.GetFileNameWithoutExtension(fileName)
                newModel.ID = "0"
                CType(newModel, ECM_Objects.ECM_Model_5P0).ImportedFrom2P3 = True

                If Not appHasLabel Then
                    If Me.ContainsLabel(ecmModel) OrElse Me.ContainsLabelDistributor(ecmModel) Then
                        appHasLabel = True
                    End If
                End If

                'Create labels, if needed
                Dim model23Label As func2P3Label = New func2P3Label()
                ' Label settings are read from the UI again for every file through the
                ' cross-thread getters, so changes made during an import can affect later files.
                model23Label.LabelWidth = Me.GetWidth 'So we don't do the cross-thread thing every single file
                model23Label.LabelHeight = Me.GetHeight
                ' The enums are converted by numeric value into the ctlLabelPrinting enums, so the
                ' numbers in both sets must stay aligned.
                model23Label.LabelOpts = CType(Me.LabelOpts, ctlLabelPrinting.LabelOptions)
                model23Label.LabelLocation = Me.LabelLocation
                model23Label.BarCodeOpts = CType(Me.BarCodeOpts, ctlLabelPrinting.BarCodeOptions)
                model23Label.BarCodeType = CType(Me.BarCodeType, ctlLabelPrinting.BarCodeTypes)
                model23Label.CustomBarCode = Me.CustomBarCode
                model23Label.Symbology = Me.Symbology

                'Main Label
                If Me.ContainsLabel(ecmModel) Then
                    newModel.EE.Label = New ECM_Objects.LabelInfo(False)
                    newModel.EE.Label.ReportDefinition = model23Label.Create2P3Label(ecmModel, modelName)
                End If
                'LabelDistributor
                If Me.ContainsLabelDistributor(ecmModel) Then
                    newModel.EE.LabelDistributor = New ECM_Objects.LabelInfo(True)
                    newModel.EE.LabelDistributor.ReportDefinition = model23Label.Create2P3LabelDistributor(ecmModel, modelName)
                End If


                'Instantiate an ECM5 application, add our model to it, and save it to the application directory
                Dim app As ECM_Objects.ECM_Application = New ECM_Objects.ECM_Application("")
                app.Info.AppName = newModel.MdlName
                ' The notes pass through RemoveInvalidNotesChars before they are stored.
                app.Info.Notes = ECM_Objects.ECM_Model.RemoveInvalidNotesChars("App created from ECM 2_3 import file " & fileName)
                app.Info.MotorProductType = ECM_Objects.MotorTypeConstants.ProductType.Motor_2P3 'should be default
                newModel.PublicationStatus = 3 'Default to Working state for imported models

                ' The saved application is named after the model, and a counter is added on
                ' collision: if Pump.ext exists it tries Pump (2).ext, then Pump (3).ext, until a
                ' name is free.
                Dim saveFileSpec As String = Path.Combine(Me.DataFilePath, String.Concat(app.Info.AppName, ".", ECM_Objects.ECM_Application.AppFileType))

                Dim suffix As Integer = 2
                Do While File.Exists(saveFileSpec)
                    saveFileSpec = Path.Combine(Me.DataFilePath, String.Format("{0} ({1}).{2}", app.Info.AppName, suffix, ECM_Objects.ECM_Application.AppFileType))
                    suffix += 1
                Loop

                app.Info.FileSpec = saveFileSpec
                app.Models.Add(newModel)

                'Set up the compiler
                ECM_Objects.ECM_ModelFileCompiler.MotorProductType = ECM_Objects.MotorTypeConstants.ProductType.Motor_2P3

                ' The application file goes to DataFilePath, not to the import folder; the
                ' compiler's product type is set just before the save.
                app.Save(app.Info.FileSpec, "", "")

                ' The .mot file is written beside the source file, and unlike the application file
                ' its counter starts at 1, so Pump.mot is followed by Pump (1).mot.
                If Me.GenMotFiles Then
                    'Save the motorola file
                    Dim fPath As String = fileInfo.DirectoryName
                    Dim sFile As String = fileInfo.Name.Replace(fileInfo.Extension, "")
                    Dim mfile As String = Path.Combine(fPath, String.Concat(sFile, ".mot"))
                    Dim saved As Boolean = False
                    Dim i2 As Integer = 0
                    Do Until saved
                        If Not File.Exists(mfile) Then
                            newModel.EE.SaveToMotorolaHexFile(mfile)
                            saved = True
                        Else
                            i2 += 1
                            mfile = Path.Combine(fPath, String.Format("{0} ({1}).mot", sFile, i2))
                        End If
                    Loop
                End If

                UpdateFileImported(fileName, True)

            End If
        Next

        ' StopImport is passed in before UpdateImportComplete resets it, so the status reads
        ' Interrupted only after a user stop; IsImporting is cleared last, after the UI reset.
        UpdateImportComplete(Me.StopImport)

        Me.IsImporting = False

    End Sub

    Private Sub OnImportDone(ByVal ar As IAsyncResult)
        Try
            ' EndInvoke rethrows any exception raised inside ImportThread; on success nothing more
            ' happens here because ImportThread has already updated the UI.
            CType(ar.AsyncState, ImportThreadDelegate).EndInvoke(ar)
        Catch ex As Exception
            ' The callback does not run on the UI thread, so the message box is marshalled there;
            ' the import is then reported as interrupted and the busy flag cleared so Start works
            ' again.
            Me.Dispatcher.Invoke(New Action(Sub() MessageBox.Show(ex.Message, "Import Error", MessageBoxButton.OK, MessageBoxImage.Error)))
            UpdateImportComplete(True)
            Me.IsImporting = False
        End Try
    End Sub

    Private Function GetWidth() As Double
        Try
            Return Convert.ToDouble(txtWidth.Text)
        Catch ex As Exception
            ' On the UI thread the failure can only come from bad text, so it is rethrown instead
            ' of recursing; from the worker the call is repeated on the UI thread.
            If Me.Dispatcher.CheckAccess() Then Throw
            Return CDbl(Me.Dispatcher.Invoke(New GetValueDelegate(Function() GetWidth())))
        End Try
    End Function

    Private Function GetHeight() As Double
        Try
            Return Convert.ToDouble(txtHeight.Text)
        Catch ex As Exception
            If Me.Dispatcher.CheckAccess() Then Throw
            Return CDbl(Me.Dispatcher.Invoke(New GetValueDelegate(Function() GetHeight())))
        End Try
    End Function

    Private Function GenMotFiles() As Boolean
        Try
            Return chkGenMotFiles.IsChecked
        Catch ex As Exception
            ' Same cross-thread fallback as the other getters; it is evaluated once per imported
            ' file.
            Return CBool(Me.Dispatcher.Invoke(New GetValueDelegate(Function() GenMotFiles())))
        End Try
    End Function

    Private Function ContainsLabel(ByVal model As ECM_Objects.ECM_Model_2P3) As Boolean
        ' A model counts as having a label when any of its lines is non-empty; VB string equality
        ' treats Nothing as empty, so Nothing lines do not count.
        For Each s As String In model.Label
            If Not s = String.Empty Then Return True
        Next
        Return False
    End Function

    Private Function ContainsLabelDistributor(ByVal model As ECM_Objects.ECM_Model_2P3) As Boolean
        ' Same test as ContainsLabel, applied to the distributor label lines.
        For Each s As String In model.LabelDistributor
            If Not s = String.Empty Then Return True
        Next
        Return False
    End Function

    Private Function FindStringSize(ByVal value As String, ByVal g As System.Drawing.Graphics, _
                                    ByVal LabelWidth As Double) As Integer
        Dim eStrFormat As System.Drawing.StringFormat = New System.Drawing.StringFormat
        eStrFormat.Alignment = System.Drawing.StringAlignment.Near
        eStrFormat.LineAlignment = System.Drawing.StringAlignment.Near
        eStrFormat.Trimming = System.Drawing.StringTrimming.Character

        Dim fontSize As Integer
        ' Tries Tahoma from size 25 down to 1 and stops at the first size whose measured width is
        ' under LabelWidth*100 minus 20; for LabelWidth 2 the limit is 180. If no size fits, the
        ' loop ends with fontSize at 0, and 0 is returned.
        For fontSize = 25 To 1 Step -1
            Using sf As New System.Drawing.Font("Tahoma", fontSize)
                If g.MeasureString(value, sf, New System.Drawing.PointF(0, 0), eStrFormat).ToSize.Width < (LabelWidth * 100) - 20 Then Exit For
            End Using
        Next
        eStrFormat.Dispose()
        Return fontSize
    End Function

#End Region

#Region "Update UI"

    Private Delegate Sub UpdateCurrentFileDelegate(ByVal curFile As String, ByVal fileIdx As Integer, ByVal fileCnt As Integer)

    Private Sub UpdateCurrentFile(ByVal curFile As String, ByVal fileIdx As Integer, ByVal fileCnt As Integer)
        Try
            ' This throws when called from the worker; the catch reposts the same call with its
            ' arguments to the UI thread.
            Me.lblStatus.Content = String.Format("Status: Importing File {0} (File {1} of {2})", curFile, fileIdx, fileCnt)
        Catch ex As Exception
            Me.Dispatcher.Invoke(New UpdateCurrentFileDelegate(AddressOf UpdateCurrentFile), New Object() {curFile, fileIdx, fileCnt})
        End Try
    End Sub

    Private Delegate Sub UpdateFileImportedDelegate(ByVal fileName As String, ByVal success As Boolean)

    Private Sub UpdateFileImported(ByVal fileName As String, ByVal success As Boolean)
        Try
            If success Then
                ' Each attempted file adds exactly one line to the log, marked as success or
                ' failure.
                Me.txtStatus.AppendText(String.Format("File {0} imported successfully" & vbNewLine, fileName))
            Else
                Me.txtStatus.AppendText(String.Format("File {0} import FAILED" & vbNewLine, fileName))
            End If
        Catch ex As Exception
            Me.Dispatcher.Invoke(New UpdateFileImportedDelegate(AddressOf UpdateFileImported), New Object() {fileName, success})
        End Try
    End Sub

    Private Sub UpdateImportComplete(ByVal stopped As Boolean)
        Try

            ' The cancelled branch touches no control, so it raises CancelEvent on whichever
            ' thread calls it, including the worker.
            If Me.ImportCancelled Then
                RaiseEvent CancelEvent()
            Else
                ' Reset here so the next import starts without a pending stop.
                Me.StopImport = False

                If stopped Then
                    Me.lblStatus.Content = "Status: Import Interrupted"
                Else
                    Me.lblStatus.Content = "Status: Import Complete"
                End If

                Me.btnStart.Content = "Start"
                Me.txtImportPath.IsEnabled = True
            End If
        Catch ex As Exception
            ' From the worker, the first control access throws and the whole method reruns on the
            ' UI thread; StopImport may already be False by then, but stopped was passed in
            ' beforehand.
            Me.Dispatcher.Invoke(New Action(Of Boolean)(AddressOf UpdateImportComplete), New Object() {stopped})
        End Try
    End Sub

#End Region

End Class
