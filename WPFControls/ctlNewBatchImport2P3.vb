' Scans one folder for model files whose extension equals the customer ID, or any extension for
' internal use, and works through them in two background passes. The first pass imports each file
' as a 2P3 model and adds a CSV row named after the file, suffixing a counter when an equal row
' already exists. The second pass converts each 2P3 model to 5P0 and copies any label text into
' report definitions. It then saves the model in a new application under DataFilePath and can
' write a Motorola hex file beside the source. Both passes check a stop flag before each file,
' report progress through base-class callbacks, and clear their busy flag at the end; the second
' reads CurrentData, which the first fills, to set part numbers.
Imports System.IO
Imports ECM_Objects
Imports ECM_Toolbox_Exception_Lib
Imports ECM_Logger.ClsLogger
Imports FentaFen.Reports

Public Class ctlNewBatchImport2P3 : Inherits ctlBatchImport

    ''' <summary>
    ''' The import target group is disabled and hidden, because ImportThread always writes
    ''' applications under DataFilePath.
    ''' </summary>
    Public Sub New()
        gbImportTo.IsEnabled = False
        gbImportTo.Visibility = Windows.Visibility.Hidden
    End Sub

    Friend Overrides Sub ImportCurrentDataThread(importPath As String)
        Dim custID As String = Nothing
        Dim dirInfo As New DirectoryInfo(importPath)
        Dim fileInfo() As FileInfo = Nothing
        Dim mdlFile As FileInfo = Nothing
        Dim filename As String = Nothing
        Dim mdlName As String = Nothing
        Dim mdl As ECM_Model_2P3 = Nothing
        Dim csvData As New ctlBatchImportCSVFile.CSVData
        Dim cnt As Integer = 0
        Dim dupMdlName As String = Nothing
        Dim dupCnt As Integer = 0

        If Not InternalUse Then
            custID = CustomerID
        Else
            custID = "*"
        End If

        ' With custID "*" the pattern is "*.*", matching every file in the folder itself;
        ' otherwise only files with the customer ID as extension are matched, and subfolders are
        ' never searched.
        fileInfo = dirInfo.GetFiles("*." & custID, SearchOption.TopDirectoryOnly)

        For i As Integer = 0 To fileInfo.Count - 1
            If StopImportCurrentData Then Exit For

            mdlFile = fileInfo(i)

            filename = mdlFile.Name
            ' Row names use the text before the first dot, so "Fan.abc.x" yields "Fan".
            mdlName = filename.Split(".")(0)

            mdl = New ECM_Model_2P3("")
            ' A file that fails to import adds no row, but it is still counted below so progress
            ' reaches the total.
            If mdl.ImportModel(mdlFile.FullName) Then
                'Check that model has not already been imported
                csvData = New ctlBatchImportCSVFile.CSVData(mdlName, mdlName, mdlName, mdl.EE.MotorVoltage.ToString, "")
                ' Example: if a "Fan" row exists, the loop tries "Fan (2)", then "Fan (3)", and so
                ' on until no equal row is found.
                If CurrentData.Contains(csvData) Then
                    'Renaming model with a duplicate counter
                    dupMdlName = Nothing
                    dupCnt = 2
                    Do While CurrentData.Contains(csvData)
                        dupMdlName = String.Format("{0} ({1})", mdlName, dupCnt)
                        dupCnt += 1
                        csvData = New ctlBatchImportCSVFile.CSVData(dupMdlName, dupMdlName, dupMdlName, mdl.EE.MotorVoltage.ToString, "")
                    Loop

                    'Add csv data item
                    CurrentData.Add(csvData)
                Else
                    'Add csv data item
                    CurrentData.Add(csvData)
                End If
            Else
                'Else show in list file could not be imported
                UpdateFileProcessed(filename, False)
            End If

            cnt += 1

            'Update data import progress
            UpdateDataImported(cnt, fileInfo.Length)
        Next

        'Update if data import is complete 
        UpdateImportCurrentDataComplete(StopImportCurrentData)

        ' Cleared only after the completion callback, so the busy flag stays set until the listing
        ' is fully reported.
        IsImportingCurrentData = False

        custID = Nothing
        fileInfo = Nothing
        mdlFile = Nothing
        filename = Nothing
        mdlName = Nothing
        mdl = Nothing
        csvData = Nothing
        cnt = Nothing
        dupMdlName = Nothing
        dupCnt = Nothing
    End Sub

    Friend Overrides Sub ImportThread(importPath As String, bolConvertAsPublished As Boolean, bolUseCSVFile As Boolean)
        Dim custID As String = Nothing
        Dim ext As String = Nothing
        If Not InternalUse Then
            custID = CustomerID
        Else
            custID = "*"
        End If
        Dim dir As New DirectoryInfo(importPath)
        Dim files() As FileInfo = dir.GetFiles("*." & custID, SearchOption.TopDirectoryOnly)
        Dim fi As FileInfo
        Dim filename As String
        Dim mdl2P3 As ECM_Model_2P3
        Dim mdl5P0 As ECM_Model_5P0
        Dim app As ECM_Application
        Dim listCSVData As New List(Of ctlBatchImportCSVFile.CSVData)
        Dim labelFound As Boolean = False
        Dim appFileSpec As String = Nothing
        Dim appFilename As String = Nothing

        'Retrieving the list of CSVData items from the UI, only if one exists and should be used 
        If CurrentData IsNot Nothing Then listCSVData = CurrentData

        For i As Integer = 0 To files.Count - 1

            If StopImport Then Exit For

            fi = files(i)
            filename = fi.Name
            ' The last three characters of the file name decide the "GEM" case, which stays InWork
            ' and never gets a part number.
            ext = Right(filename, 3)

            UpdateCurrentFile(filename, i + 1, files.Count)

            Dim tmpMdlName As String = filename.Split(".")(0)

            'Import 2P3 model
            mdl2P3 = New ECM_Model_2P3("")
            If Not mdl2P3.ImportModel(fi.FullName) Then
                UpdateFileImported(fi.Name, appFileSpec, False)
                Continue For
            Else
                ' The model name becomes the full file name including its extension, unlike the
                ' base name used for CSV matching and labels.
                mdl2P3.MdlName = fi.Name
            End If

            'Convert and update 2P3 to 5P0
            mdl5P0 = New ECM_Model_5P0(mdl2P3)

            'Checking if model contains any labels
            If Not labelFound Then
                If ContainsLabel(mdl2P3) OrElse ContainsLabelDistributor(mdl2P3) OrElse ContainsLabelReplacement(mdl2P3) Then
                    labelFound = True
                End If
            End If

            'Import model's labels
            Dim labelConfig As New func2P3Label
            ' Label settings come from the base control and are the same for every file; a fresh
            ' config object is built per file.
            labelConfig.LabelWidth = GetWidth()
            labelConfig.LabelHeight = GetHeight()
            labelConfig.LabelOpts = LabelOpts
            labelConfig.LabelLocation = LabelLocation
            labelConfig.BarCodeOpts = BarCodeOpts
            labelConfig.BarCodeType = BarCodeType
            labelConfig.CustomBarCode = CustomBarCode
            labelConfig.Symbology = Symbology
            ' Each of the three label kinds is checked on its own, so a model may get any
            ' combination of main, distributor and replacement labels.
            If ContainsLabel(mdl2P3) Then
                mdl5P0.EE.Label = New LabelInfo(False)
                mdl5P0.EE.Label.ReportDefinition = labelConfig.Create2P3Label(mdl2P3, tmpMdlName)
            End If
            If ContainsLabelDistributor(mdl2P3) Then
                mdl5P0.EE.LabelDistributor = New LabelInfo(True)
                mdl5P0.EE.LabelDistributor.ReportDefinition = labelConfig.Create2P3LabelDistributor(mdl2P3, tmpMdlName)
            End If
            If ContainsLabelReplacement(mdl2P3) Then
                mdl5P0.EE.LabelReplacement = New LabelInfo(True)
                mdl5P0.EE.LabelReplacement.ReportDefinition = labelConfig.Create2P3LabelReplacement(mdl2P3, tmpMdlName)
            End If

            tmpMdlName = Nothing

            'Create application from imported model
            app = New ECM_Application("")
            app.Info.AppName = mdl5P0.MdlName
            app.Info.Notes = ECM_Objects.ECM_Model.RemoveInvalidNotesChars("App created from ECM 2_3 import file " & filename)
            app.Info.MotorProductType = UserMemory.ProductTypes.ICM
            ' Published only when the caller asks for it and the extension is not "GEM"; every
            ' other case is InWork.
            If bolConvertAsPublished And ext.ToUpper <> "GEM" Then mdl5P0.PublicationStatus = ECM_Objects.ECM_Model.PubState.Published Else mdl5P0.PublicationStatus = ECM_Objects.ECM_Model.PubState.InWork
            appFileSpec = DataFilePath & app.Info.AppName & "." & ECM_Application.AppFileType

            ' Example: if "Name.app" already exists under DataFilePath, "Name (2).app" is tried,
            ' then "Name (3).app", with AppFileType as the real extension.
            Dim cnt As Integer = 2
            Do While System.IO.File.Exists(appFileSpec)
                appFileSpec = String.Format("{0}{1} ({2}).{3}", DataFilePath, app.Info.AppName, cnt, ECM_Application.AppFileType)
                cnt += 1
            Loop
            cnt = Nothing

            app.Info.FileSpec = appFileSpec

            'Setting Part Number if CSVData exists for the model and doesn't equal "GEM"
            If ext.ToUpper <> "GEM" Then
                ' Matched like the current-data scan names its rows: the source file's text before
                ' the first dot, whatever the data folder or a renamed application file is called.
                appFilename = filename.Split(".")(0)

                ' With the CSV option, the part number comes from the first row whose
                ' ApplicationName equals the base name; if no row matches, none is set. Without
                ' it, a published model uses its own name.
                If bolConvertAsPublished AndAlso bolUseCSVFile AndAlso listCSVData.Count > 0 Then
                    For Each csvData As ctlBatchImportCSVFile.CSVData In listCSVData
                        If appFilename = csvData.ApplicationName Then
                            mdl5P0.OEMPartNumber = csvData.PartNumber
                            Exit For
                        End If
                    Next
                ElseIf bolConvertAsPublished Then
                    mdl5P0.OEMPartNumber = mdl5P0.MdlName
                End If
            End If

            app.Models.Add(mdl5P0)
            ' The compiler's product type is shared state, so it is set just before every save.
            ECM_Objects.ECM_ModelFileCompiler.MotorProductType = UserMemory.ProductTypes.ICM
            app.Save(app.Info.FileSpec, "", "")

            'Generate Motorola Hex File
            If GenMotFiles() Then
                Dim motDir As String = fi.DirectoryName
                ' Every occurrence of the extension text is removed, so "Fan.123" gives "Fan".
                Dim motBaseName As String = fi.Name.Replace(fi.Extension, "")
                Dim motFileSpec As String = Path.Combine(motDir, motBaseName & ".mot")
                Dim motSaved As Boolean = False
                Dim motCnt As Integer = 0
                ' Example: if "Fan.mot" exists, "Fan (1).mot" is tried next; this counter starts
                ' at 1, unlike the application name's counter, which starts at 2.
                Do While Not motSaved
                    If Not System.IO.File.Exists(motFileSpec) Then
                        mdl5P0.EE.SaveToMotorolaHexFile(motFileSpec)
                        motSaved = True
                    Else
                        motCnt += 1
                        motFileSpec = Path.Combine(motDir, String.Format("{0} ({1}).mot", motBaseName, motCnt))
                    End If
                Loop
            End If

            ' Success is reported with the final, possibly renamed, application path.
            UpdateFileImported(filename, appFileSpec, True)
        Next

        'Update if ImportThread complete or stopped 
        UpdateImportComplete(StopImport)

        ' The busy flag is cleared only after UpdateImportComplete, mirroring the current-data
        ' pass.
        IsImporting = False

        custID = Nothing
        files = Nothing
        fi = Nothing
        filename = Nothing
        mdl2P3 = Nothing
        mdl5P0 = Nothing
        app = Nothing
        listCSVData = Nothing
        labelFound = Nothing
        appFileSpec = Nothing
        appFilename = Nothing
    End Sub

    ''' <summary>
    ''' Returns True on the first non-empty entry; an empty collection, or entries that are all
    ''' empty or Nothing, gives False, since in VB Nothing compares equal to an empty string.
    ''' </summary>
    Public Shared Function ContainsLabel(ByVal model As ECM_Objects.ECM_Model_2P3) As Boolean
        For Each e As String In model.Label
            If e <> String.Empty Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Same test as ContainsLabel, applied to the distributor label lines.
    ''' </summary>
    Public Shared Function ContainsLabelDistributor(ByVal model As ECM_Objects.ECM_Model_2P3) As Boolean
        For Each e As String In model.LabelDistributor
            If e <> String.Empty Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Same test as ContainsLabel, applied to the replacement label lines.
    ''' </summary>
    Public Shared Function ContainsLabelReplacement(ByVal model As ECM_Objects.ECM_Model_2P3) As Boolean
        For Each e As String In model.LabelReplacement
            If e <> String.Empty Then
                Return True
            End If
        Next
        Return False
    End Function

End Class
