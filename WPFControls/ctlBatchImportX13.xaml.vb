' Specialises the batch import control for X13 application files. The constructor disables and
' hides the option groups that do not apply and collapses the first options row.
' ImportCurrentDataThread scans the import folder and fills CurrentData with one row per
' qualifying model. ImportThread scans the same folder again and converts each qualifying file's
' models to Endura or enduraOne programs, taking names and part numbers from matching CurrentData
' rows, then saves a new application under DataFilePath. Both methods check their stop flag before
' each file, report progress through the base class, and clear their busy flag when done.
Imports ECM_Objects
Imports C1.WPF
Imports System.IO

Public Class ctlBatchImportX13

    Inherits ctlBatchImport

    Public Sub New()
        MyBase.New()

        ' Only the part-number group stays usable; the other groups are disabled so they ignore
        ' input even while hidden.
        gbBarCodeOptions.IsEnabled = False
        gbSymbology.IsEnabled = False
        gbLabelDims.IsEnabled = False
        gbLabelOptions.IsEnabled = False
        gbImportAs.IsEnabled = False
        gbAssignPartNumber.IsEnabled = True

        gbBarCodeOptions.Visibility = Windows.Visibility.Hidden
        gbSymbology.Visibility = Windows.Visibility.Hidden
        gbLabelDims.Visibility = Windows.Visibility.Hidden
        gbLabelOptions.Visibility = Windows.Visibility.Hidden
        gbImportAs.Visibility = Windows.Visibility.Hidden

        Dim cd1 As ColumnDefinition = gdOptions.ColumnDefinitions(0)
        Dim cd2 As ColumnDefinition = gdOptions.ColumnDefinitions(1)
        Dim cd3 As New ColumnDefinition
        Dim rd1 As RowDefinition = gdOptions.RowDefinitions(0)
        Dim rd2 As RowDefinition = gdOptions.RowDefinitions(1)
        ' A zero height squeezes the first options row out of view, removing the space that the
        ' hidden groups would still reserve.
        rd1.Height = New GridLength(0)

    End Sub


#Region "Private Methods"

    ''' <summary>
    ''' Builds the preview list in CurrentData: for each file whose customer matches, or any file
    ''' when InternalUse is set, and whose product type is 7, it adds one CSVData row per model and
    ''' reports per-file progress.
    ''' </summary>
    Friend Overrides Sub ImportCurrentDataThread(ByVal importPath As String)

        Dim di As New DirectoryInfo(importPath)
        ' Files from the three patterns are concatenated without removing duplicates, so a file
        ' matching two patterns is visited twice; fi.Count walks this combined sequence for the
        ' progress total.
        Dim fi As IEnumerable(Of FileInfo) = di.GetFiles(My.MySettings.Default.PROGRAMS_FILTER, SearchOption.TopDirectoryOnly).Concat(di.GetFiles("*." & ECM_Application.AppFileType, SearchOption.TopDirectoryOnly)).Concat(di.GetFiles("*.X13_Application", SearchOption.TopDirectoryOnly))
        Dim currentFileAppName As String = Nothing
        Dim app As ECM_Application = Nothing
        Dim newData As New ctlBatchImportCSVFile.CSVData
        Dim cntr As Integer = 1
        Dim appFileSpec As String = Nothing
        Dim cntr2 As Integer = 0

        For Each file As FileInfo In fi

            ' Checked once per file, so a stop request takes effect only after the current file's
            ' models are all listed.
            If StopImportCurrentData Then
                Exit For
            End If

            ' Text before the first dot, so 'Pump.v2.X13_Application' gives 'Pump'; this stem
            ' becomes the row's application name.
            currentFileAppName = file.Name.Split(CChar("."))(0)
            app = New ECM_Application
            ' Every file is loaded before filtering; the customer must equal CustomerName unless
            ' InternalUse lets all files through, and only product type 7 files add rows.
            app.Load(file.FullName, "")

            'Make sure only import files with customer in filter list
            If app.Info.Customer = CustomerName OrElse InternalUse Then

                'Make sure that the file is an X13 product type
                If Convert.ToInt32(app.Info.MotorProductType) = 7 Then

                    For Each model As ECM_Model In app.Models

                        ' A blank part number is filled in with the model name on the loaded model
                        ' itself, so the row below carries a part number whenever the model has a
                        ' name.
                        If model.OEMPartNumber = "" Then
                            model.OEMPartNumber = model.MdlName
                        End If

                        ' Row fields are the application stem, the model name, the part number,
                        ' the motor voltage text and the model name again.
                        newData = New ctlBatchImportCSVFile.CSVData(currentFileAppName, model.MdlName.ToString, model.OEMPartNumber.ToString, model.EE.MotorVoltage.ToString, model.MdlName.ToString)

                        ' Equality is whatever CSVData defines; on a clash the application name
                        ' gets ' (2)', then ' (3)' and so on, so a second equal 'Pump' row becomes
                        ' 'Pump (2)'.
                        If Me.CurrentData.Contains(newData) Then
                            appFileSpec = Nothing
                            cntr2 = 2
                            While Me.CurrentData.Contains(newData)
                                appFileSpec = String.Format("{0} ({1})", currentFileAppName, cntr2)
                                cntr2 += 1
                                newData = New ctlBatchImportCSVFile.CSVData(appFileSpec, model.MdlName.ToString, model.OEMPartNumber.ToString, model.EE.MotorVoltage.ToString, model.MdlName.ToString)
                            End While
                            Me.CurrentData.Add(newData)
                        Else
                            Me.CurrentData.Add(newData)
                        End If

                    Next

                End If
            End If

            ' Reported for every file visited, including those filtered out, so the count reaches
            ' the total unless the loop was stopped.
            UpdateDataImported(cntr, fi.Count)
            cntr += 1

        Next

        ' Passes whether the run was stopped; the busy flag is cleared only after this call.
        UpdateImportCurrentDataComplete(StopImportCurrentData)

        IsImportingCurrentData = False

        di = Nothing
        fi = Nothing
        currentFileAppName = Nothing
        app = Nothing
        newData = Nothing
        cntr = 0
        appFileSpec = Nothing
        cntr2 = 0


    End Sub
    ''' <summary>
    ''' Converts each qualifying file into a new application. With GetImportEndura every model must
    ''' be an X13 model allowed to cross to GenI Endura; otherwise, with GetImportMPT28, every model
    ''' must have a voltage other than Voltage230Unknown and be allowed to cross to enduraOne. The
    ''' first failing model ends that file's loop, so the application is saved only when the file
    ''' has at least one model and all of them convert.
    ''' </summary>
    Friend Overrides Sub ImportThread(ByVal importPath As String, ByVal bolConvertAsPublished As Boolean, ByVal bolUseCSVFile As Boolean)
        'Threaded loop for importing data from specfile directory.

        Dim di As New DirectoryInfo(importPath)
        Dim fi As IEnumerable(Of FileInfo) = di.GetFiles(My.MySettings.Default.PROGRAMS_FILTER, SearchOption.TopDirectoryOnly).Concat(di.GetFiles("*." & ECM_Application.AppFileType, SearchOption.TopDirectoryOnly)).Concat(di.GetFiles("*.X13_Application", SearchOption.TopDirectoryOnly))

        ' Sorted by name so files are converted and reported in alphabetical order.
        fi = fi.OrderBy(Function(obj) obj.Name)

        Dim currentImportFile As String = ""
        Dim strAppFile As String = ""
        Dim cntr As Integer = 1
        Dim x13App As ECM_Application = Nothing
        Dim endApp As ECM_Application = Nothing
        Dim endModel As ECM_Model_Endura = Nothing
        Dim xOneModel As ECM_Model_MPT_28 = Nothing
        Dim myData As New List(Of ctlBatchImportCSVFile.CSVData)
        Dim strAppFileSpec As String = Nothing
        Dim bolCreatedModel As Boolean = False

        ' myData refers to the same list as CurrentData when one exists; otherwise it stays empty
        ' and no CSV overrides apply.
        If Not CurrentData Is Nothing Then
            myData = CurrentData
        End If

        For Each file As FileInfo In fi

            If StopImport Then
                Exit For
            End If

            currentImportFile = file.Name

            ' The file name, its one-based position and the total are reported before the file is
            ' loaded.
            Me.UpdateCurrentFile(currentImportFile, cntr, fi.Count)
            Dim fileNameNoExtension As String = currentImportFile.Split(CChar("."))(0)

            ' Per-file state is reset here so a skipped file reports an empty target name and the
            ' naming counter starts from zero.
            Dim cntr2 As Integer = 0
            bolCreatedModel = False
            strAppFile = ""

            'Convert files to ECM application

            x13App = New ECM_Application
            x13App.Load(file.FullName, "")

            ' Files with another customer (unless InternalUse is set), or with a product type
            ' other than 7, 13 or 26, are reported as not imported, with no target name.
            If CustomerName = x13App.Info.Customer OrElse InternalUse Then

                'Make sure that the file is an X13 product type
                If CInt(x13App.Info.MotorProductType) = 7 _
                    OrElse CInt(x13App.Info.MotorProductType) = 13 _
                    OrElse CInt(x13App.Info.MotorProductType) = 26 Then

                    'If import file is MPT and user wants to import
                    If Me.GetImportEndura = True Then

                        ' The Endura option takes precedence and the enduraOne option is consulted
                        ' only when it is off; with neither set, the file passes without any
                        ' UpdateFileImported report.
                        endApp = New ECM_Application
                        strAppFileSpec = IO.Path.Combine(DataFilePath, fileNameNoExtension & " (endura)" & "." & ECM_Application.AppFileType)

                        ' Bumps a counter until no file of that name exists, so the first clash
                        ' yields '(endura) (1)' and the next '(endura) (2)'; strAppFile holds the
                        ' chosen name without its folder, for reporting.
                        While IO.File.Exists(strAppFileSpec)
                            cntr2 += 1
                            strAppFileSpec = String.Format("{0}{1} (endura) ({2}).{3}", DataFilePath, fileNameNoExtension, cntr2, ECM_Application.AppFileType)
                        End While

                        If cntr2 > 0 Then
                            strAppFile = String.Format("{0} (endura) ({1}).{2}", fileNameNoExtension, cntr2, ECM_Application.AppFileType)
                        Else
                            strAppFile = String.Format("{0} (endura).{1}", fileNameNoExtension, ECM_Application.AppFileType)
                        End If

                        endApp.Info.FileSpec = strAppFileSpec

                        cntr2 = 0

                        ' AppName and Notes of the new application are overwritten for each model,
                        ' so the last converted model's name ends up as the application name.
                        For Each xMdl As ECM_Model In x13App.Models

                            bolCreatedModel = False

                            If TypeOf xMdl Is ECM_Model_X13 AndAlso xMdl.EE.OKToCrossProgram(UserMemory.ProductTypes.GenI_Endura, xMdl.EE.ModelOverrides) Then

                                endModel = New ECM_Model_Endura(CType(xMdl, ECM_Model_X13))
                                endApp.Info.AppName = endModel.MdlName

                                endApp.Info.Notes = ECM_Model.RemoveInvalidNotesChars("App created from ECM X13 import file " & currentImportFile)
                                endApp.Info.MotorProductType = CInt(UserMemory.ProductTypes.GenI_Endura)
                                Dim strPath As String = endApp.Info.FileSpec.Split(CChar("."))(0)
                                strPath = Mid(strPath, strPath.LastIndexOf("\") + 2)


                                ' With CSV data in use, the first row whose application name
                                ' equals the source AppName or the file stem, and whose original
                                ' program name equals the source model name, supplies the new
                                ' program name and part number; without a match the converted
                                ' values stay, even a blank part number.
                                If bolUseCSVFile AndAlso myData.Count > 0 Then

                                    For Each pgmData As ctlBatchImportCSVFile.CSVData In myData

                                        If (x13App.Info.AppName = pgmData.ApplicationName OrElse fileNameNoExtension = pgmData.ApplicationName) AndAlso xMdl.MdlName = pgmData.OriginalProgramName Then

                                            endModel.MdlName = pgmData.ProgramName
                                            endModel.OEMPartNumber = pgmData.PartNumber
                                            Exit For

                                        End If
                                    Next

                                ElseIf endModel.OEMPartNumber = "" Then
                                    ' Without CSV data, a blank part number falls back to the
                                    ' model name.
                                    endModel.OEMPartNumber = endModel.MdlName
                                End If

                                endApp.Models.Add(endModel)

                                'Save EE file
                                ECM_ModelFileCompiler.MotorProductType = CInt(UserMemory.ProductTypes.GenI_Endura)

                                ' The compiler's product type has just been set to the target type
                                ' before any hex file is written. The .mot file sits beside the
                                ' source file and is named after it, not after the model: first
                                ' 'name.mot', then 'name (endura).mot', then 'name (endura)
                                ' (1).mot', '(2)' and so on, so each model from one file gets its
                                ' own file.
                                If GenMotFiles() Then
                                    Dim strDirPath As String = file.DirectoryName
                                    Dim strFileName As String = file.Name.Replace(file.Extension, "")

                                    Dim strEEFileSpec As String = IO.Path.Combine(strDirPath, strFileName & ".mot")

                                    Dim bolSaved As Boolean = False
                                    ' -1 marks that only the plain name has been tried; the first
                                    ' clash switches to the '(endura)' name without a number.
                                    Dim intcntr As Integer = -1

                                    While bolSaved = False

                                        'File does not exist.  save and update flag
                                        If Not IO.File.Exists(strEEFileSpec) Then

                                            'Save File

                                            endModel.EE.SaveToMotorolaHexFile(strEEFileSpec)
                                            bolSaved = True

                                        Else
                                            'File has already been create, change file name and try again
                                            If intcntr = -1 Then
                                                intcntr += 1
                                                strEEFileSpec = IO.Path.Combine(strDirPath, String.Format("{0} (endura).mot", strFileName))
                                            Else
                                                intcntr += 1
                                                strEEFileSpec = IO.Path.Combine(strDirPath, String.Format("{0} (endura) ({1}).mot", strFileName, intcntr))
                                            End If

                                        End If

                                    End While

                                End If


                                ' Set for each model; a later failing model resets it to False
                                ' before the loop exits.
                                bolCreatedModel = True


                            Else

                                ' One unconvertible model stops the whole file; .mot files already
                                ' written for earlier models stay on disk and the application is
                                ' not saved.
                                bolCreatedModel = False
                                Exit For

                            End If

                        Next

                        ' True only if the loop ran to the end with the last model converted,
                        ' which, given the early exit, means every model was.
                        If bolCreatedModel Then
                            endApp.Save(endApp.Info.FileSpec, "", "")
                            UpdateFileImported(currentImportFile, strAppFile, True)
                        Else
                            UpdateFileImported(currentImportFile, strAppFile, False)
                        End If

                        'If import file is ender and user wants to import
                    ElseIf GetImportMPT28() = True Then


                        ' Same pattern as the Endura branch with '(enduraOne)' names and the
                        ' enduraOne product type, but any source model type is accepted.
                        endApp = New ECM_Application
                        strAppFileSpec = IO.Path.Combine(DataFilePath, fileNameNoExtension & " (enduraOne)." & ECM_Application.AppFileType)

                        While IO.File.Exists(strAppFileSpec)
                            cntr2 += 1
                            strAppFileSpec = String.Format("{0}{1} (enduraOne) ({2}).{3}", DataFilePath, fileNameNoExtension, cntr2, ECM_Application.AppFileType)
                        End While

                        If cntr2 > 0 Then
                            strAppFile = String.Format("{0} (enduraOne) ({1}).{2}", fileNameNoExtension, cntr2, ECM_Application.AppFileType)
                        Else
                            strAppFile = String.Format("{0} (enduraOne).{1}", fileNameNoExtension, ECM_Application.AppFileType)
                        End If

                        endApp.Info.FileSpec = strAppFileSpec

                        cntr2 = 0


                        For Each xMdl As ECM_Model In x13App.Models

                            bolCreatedModel = False


                            'Create and save model to hard drive
                            If Not xMdl.EE.MotorVoltage = UserMemory.MotorVoltageType.Voltage230Unknown Then

                                ' A model whose voltage is Voltage230Unknown, or that may not
                                ' cross to enduraOne, ends the file without a save.
                                If xMdl.EE.OKToCrossProgram(UserMemory.ProductTypes.enduraOne, xMdl.EE.ModelOverrides) Then

                                    xOneModel = New ECM_Model_MPT_28(xMdl)
                                    endApp.Info.AppName = xOneModel.MdlName

                                    If TypeOf xMdl Is ECM_Model_Endura_Pro Then
                                        endApp.Info.Notes = ECM_Model.RemoveInvalidNotesChars("App created from endura Pro import file " & currentImportFile)
                                    Else
                                        endApp.Info.Notes = ECM_Model.RemoveInvalidNotesChars("App created from ECM X13 import file " & currentImportFile)
                                    End If

                                    endApp.Info.MotorProductType = CInt(UserMemory.ProductTypes.enduraOne)
                                    Dim strPath As String = endApp.Info.FileSpec.Split(CChar("."))(0)
                                    strPath = Mid(strPath, strPath.LastIndexOf("\") + 2)


                                    If bolUseCSVFile AndAlso myData.Count > 0 Then

                                        For Each pgmData As ctlBatchImportCSVFile.CSVData In myData

                                            If (x13App.Info.AppName = pgmData.ApplicationName OrElse fileNameNoExtension = pgmData.ApplicationName) AndAlso xMdl.MdlName = pgmData.OriginalProgramName Then

                                                xOneModel.MdlName = pgmData.ProgramName
                                                xOneModel.OEMPartNumber = pgmData.PartNumber
                                                Exit For

                                            End If
                                        Next

                                    ElseIf xOneModel.OEMPartNumber = "" Then
                                        xOneModel.OEMPartNumber = xOneModel.MdlName
                                    End If

                                    'Add pgm to app
                                    endApp.Models.Add(xOneModel)


                                    'Save EE file

                                    ECM_ModelFileCompiler.MotorProductType = CInt(UserMemory.ProductTypes.enduraOne)

                                    If GenMotFiles() Then
                                        Dim strDirPath As String = file.DirectoryName
                                        Dim strFileName As String = file.Name.Replace(file.Extension, "")

                                        Dim strEEFileSpec As String = IO.Path.Combine(strDirPath, strFileName & ".mot")

                                        Dim bolSaved As Boolean = False
                                        ' As in the Endura branch, but the fallback .mot names use
                                        ' the '(enduraProDPT)' suffix as written.
                                        Dim intcntr As Integer = -1

                                        While bolSaved = False

                                            'File does not exist.  save and update flag
                                            If Not IO.File.Exists(strEEFileSpec) Then

                                                'Save File

                                                xOneModel.EE.SaveToMotorolaHexFile(strEEFileSpec)
                                                bolSaved = True

                                            Else
                                                'File has already been create, change file name and try again
                                                If intcntr = -1 Then
                                                    intcntr += 1
                                                    strEEFileSpec = IO.Path.Combine(strDirPath, String.Format("{0} (enduraProDPT).mot", strFileName))
                                                Else
                                                    intcntr += 1
                                                    strEEFileSpec = IO.Path.Combine(strDirPath, String.Format("{0} (enduraProDPT) ({1}).mot", strFileName, intcntr))
                                                End If

                                            End If

                                        End While


                                    End If

                                    bolCreatedModel = True

                                Else
                                    'Do nothing, cannot cross pgm
                                    bolCreatedModel = False
                                    Exit For
                                End If


                            Else
                                bolCreatedModel = False
                                Exit For
                            End If

                        Next

                        ' Saves the application to its unique FileSpec and reports the new file
                        ' name as imported.
                        If bolCreatedModel Then
                            'Save App
                            endApp.Save(endApp.Info.FileSpec, "", "")
                            UpdateFileImported(currentImportFile, strAppFile, True)
                        Else
                            UpdateFileImported(currentImportFile, strAppFile, False)
                        End If

                    End If


                Else

                    UpdateFileImported(currentImportFile, strAppFile, False)

                End If

            Else
                'app not imported
                UpdateFileImported(currentImportFile, strAppFile, False)
            End If

            cntr = cntr + 1


        Next

        ' Completion is reported with the stop flag before IsImporting is cleared; the locals are
        ' then released.
        UpdateImportComplete(StopImport)

        IsImporting = False

        di = Nothing
        fi = Nothing
        currentImportFile = Nothing
        cntr = 0
        x13App = Nothing
        endApp = Nothing
        endModel = Nothing
        xOneModel = Nothing
        myData = Nothing
        strAppFileSpec = Nothing


    End Sub

#End Region

End Class
