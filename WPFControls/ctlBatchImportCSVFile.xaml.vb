' Provides a WPF user control that loads rows of application, program, part number and voltage
' from a comma-separated file whose lines end in carriage returns, shows them in a C1 FlexGrid for
' editing, writes them back out as CSV, and commits or discards them on Save or Cancel. Two lists
' hold the state: CurrentData is the committed set and ImportedData is the working copy that
' import, cell edits and export act on. Both property setters store a copy, so changes only take
' effect once written back through the setter. The product type passed to the constructor decides
' whether Voltage is read, written and shown.
Imports C1.WPF.FlexGrid
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports ECM_Objects
Imports C1.WPF

<CLSCompliant(True)> _
Public Class ctlBatchImportCSVFile

#Region "Structs"
    ''' <summary>
    ''' One grid row; every change builds a new value rather than mutating fields in place.
    ''' </summary>
    Structure CSVData
        ''' <summary>
        ''' Empty part number and original name fall back to the program name, e.g. ("App1", "P100",
        ''' "", "230") gives PartNumber "P100" and OriginalProgramName "P100".
        ''' </summary>
        Friend Sub New(ByVal strApplicationName As String, strProgramName As String, strPartNumber As String, strVoltage As String, Optional strOriginalProgramName As String = "")
            If strPartNumber = "" Then strPartNumber = strProgramName
            If strOriginalProgramName = "" Then strOriginalProgramName = strProgramName
            ApplicationName = strApplicationName
            ProgramName = strProgramName
            PartNumber = strPartNumber
            Voltage = strVoltage
            OriginalProgramName = strOriginalProgramName
        End Sub
        Public Property ApplicationName As String
        Public Property OriginalProgramName As String
        Public Property ProgramName As String
        Public Property PartNumber As String
        Public Property Voltage As String
    End Structure
#End Region

#Region "Event Delegates"
    Public Delegate Sub CancelEventEventHandler()
    Public Delegate Sub SaveEventEventHandler()
#End Region

#Region "Private Members"
    Private _customerID As String = ""
    ''' <summary>
    ''' Selects whether the fourth CSV field (Voltage) is imported, exported and shown; only
    ''' MotorCapacitor reads and writes it, and PermanentSplitCapacitor hides its column.
    ''' </summary>
    Private _mptMotorType As UserMemory.ProductTypes = 0
    Private _dataFilePath As String = ""
    Private _lstCurrentData As New List(Of CSVData)
    Private _lstImportedData As New List(Of CSVData)
    ''' <summary>
    ''' Shared default file name for both the open and save dialogs, so an export proposes the file
    ''' last imported.
    ''' </summary>
    Private _csvFilename As String = ""
    Private _vwImportedData As ListCollectionView = Nothing
#End Region

#Region "Constructor"
    ''' <summary>
    ''' The product type must be fixed here, before FormatCSVTable runs, because the column layout
    ''' depends on it.
    ''' </summary>
    Sub New(Optional ByVal mptMotorType As UserMemory.ProductTypes = UserMemory.ProductTypes.MotorCapacitor)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        _mptMotorType = mptMotorType
        If CurrentData Is Nothing Then CurrentData = New List(Of CSVData)
        If ImportedData Is Nothing Then ImportedData = New List(Of CSVData)
        ' The grid starts on the committed rows; import later swaps it to ImportedData.
        fgData.ItemsSource = CurrentData
        FormatCSVTable(fgData)
    End Sub
#End Region

#Region "Properties"

    Public Property CustomerID As String
        Get
            Return _customerID
        End Get
        Set(ByVal value As String)
            _customerID = value
        End Set
    End Property
    Public Property DataFilePath As String
        Get
            Return _dataFilePath
        End Get
        Set(ByVal value As String)
            _dataFilePath = value
        End Set
    End Property
    ''' <summary>
    ''' The getter returns the live list, but the setter stores a copy, so later changes to the list
    ''' passed in are not seen here.
    ''' </summary>
    Public Property CurrentData() As List(Of CSVData)
        Get
            Return _lstCurrentData
        End Get
        Set(ByVal lstCurrentData As List(Of CSVData))
            _lstCurrentData = lstCurrentData.ToList
        End Set
    End Property
    ''' <summary>
    ''' Same copy-on-set rule as CurrentData; the grid can end up bound to an older instance once
    ''' this is reassigned.
    ''' </summary>
    Public Property ImportedData() As List(Of CSVData)
        Get
            Return _lstImportedData
        End Get
        Set(ByVal lstImportedData As List(Of CSVData))
            _lstImportedData = lstImportedData.ToList
        End Set
    End Property
    Public Property CSVFilename As String
        Get
            Return _csvFilename
        End Get
        Set(ByVal value As String)
            _csvFilename = value
        End Set
    End Property

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Merges the file's rows into a copy of CurrentData and stores the result in ImportedData. A
    ''' row whose second field matches an existing ProgramName replaces that entry in place; any
    ''' other row is appended. A line with too few fields raises an index error, which the click
    ''' handler's Catch reports.
    ''' </summary>
    Private Sub ImportCSVData(ByVal chrRawData() As Byte)
        Dim strLineData As String = ""
        Dim lstData As List(Of CSVData) = CurrentData.ToList
        Dim arrItems(3) As String
        Dim bolFoundItemInCurrentData As Boolean = False
        Dim structCSVData As New CSVData
        Dim intIndex As Integer = -1

        ' Each byte becomes one character, and only byte 13 ends a line, so an LF after a CR is
        ' left at the start of the next line and trimmed off there.
        For Each chrData As Byte In chrRawData
            If chrData <> 13 Then
                strLineData += ChrW(chrData)
                Continue For
            End If

            ' Fields are trimmed of spaces, nulls, LF and CR, e.g. "App1, P100 ,, 230" gives
            ' {"App1", "P100", "", "230"}.
            arrItems = Split(strLineData, ",").Select(Function(strItem) strItem.Trim(" "c, Chr(0), vbLf, vbCr)).ToArray

            ' The first entry with an equal ProgramName wins, so duplicate program names in the
            ' list are never both updated.
            For Each dataItem In lstData
                If dataItem.ProgramName = arrItems(1).Trim(" "c, Chr(0), vbLf, vbCr) Then
                    'Need to find struct object
                    structCSVData = dataItem
                    bolFoundItemInCurrentData = True
                    Exit For
                End If
            Next

            If bolFoundItemInCurrentData Then
                ' IndexOf uses value equality, so it returns the first entry equal to the match,
                ' which is the match itself because the scan stopped at the first equal
                ' ProgramName.
                intIndex = lstData.IndexOf(structCSVData)
                ' Only MotorCapacitor reads the fourth field; other types need just three fields
                ' and store an empty Voltage.
                If _mptMotorType = UserMemory.ProductTypes.MotorCapacitor Then
                    ' An empty part-number field takes the program name, and OriginalProgramName
                    ' is not passed, so it becomes the row's new program name.
                    If Not arrItems(2).Trim(" "c, Chr(0), vbLf, vbCr) = "" Then
                        lstData(intIndex) = New CSVData(arrItems(0).Trim(" "c, Chr(0), vbLf, vbCr), arrItems(1), arrItems(2), arrItems(3).Trim(" "c, Chr(0), vbLf, vbCr))
                    Else
                        lstData(intIndex) = New CSVData(arrItems(0).Trim(" "c, Chr(0), vbLf, vbCr), arrItems(1), arrItems(1), arrItems(3).Trim(" "c, Chr(0), vbLf, vbCr))
                    End If
                Else
                    If Not arrItems(2).Trim(" "c, Chr(0), vbLf, vbCr) = "" Then
                        lstData(intIndex) = New CSVData(arrItems(0).Trim(" "c, Chr(0), vbLf, vbCr), arrItems(1), arrItems(2), "")
                    Else
                        lstData(intIndex) = New CSVData(arrItems(0).Trim(" "c, Chr(0), vbLf, vbCr), arrItems(1), arrItems(1), "")
                    End If
                End If
            Else
                If _mptMotorType = UserMemory.ProductTypes.MotorCapacitor Then
                    If Not arrItems(2).Trim(" "c, Chr(0), vbLf, vbCr) = "" Then
                        lstData.Add(New CSVData(arrItems(0).Trim(" "c, Chr(0), vbLf, vbCr), arrItems(1), arrItems(2), arrItems(3).Trim(" "c, Chr(0), vbLf, vbCr)))
                    Else
                        lstData.Add(New CSVData(arrItems(0).Trim(" "c, Chr(0), vbLf, vbCr), arrItems(1), arrItems(1), arrItems(3).Trim(" "c, Chr(0), vbLf, vbCr)))
                    End If
                Else
                    If Not arrItems(2).Trim(" "c, Chr(0), vbLf, vbCr) = "" Then
                        lstData.Add(New CSVData(arrItems(0).Trim(" "c, Chr(0), vbLf, vbCr), arrItems(1), arrItems(2), ""))
                    Else
                        lstData.Add(New CSVData(arrItems(0).Trim(" "c, Chr(0), vbLf, vbCr), arrItems(1), arrItems(1), ""))
                    End If
                End If
            End If

            ' Per-line state is reset so the next line's lookup starts clean.
            strLineData = ""
            arrItems = New String() {}
            bolFoundItemInCurrentData = False
            intIndex = -1
        Next

        'Add the last line
        If Not strLineData.Trim(" "c, Chr(0), vbLf, vbCr) = "" Then
            ' Text after the last CR is handled here with the same merge rules; the trailing zero
            ' byte from the read buffer is removed by the Chr(0) trim.
            arrItems = New String() {"", "", "", ""}
            arrItems = Split(strLineData, ",").Select(Function(strItem) strItem.Trim(" "c, Chr(0), vbLf, vbCr)).ToArray
            bolFoundItemInCurrentData = False
            structCSVData = New CSVData
            For Each dataItem In lstData
                If dataItem.ProgramName = arrItems(1).Trim(" "c, Chr(0), vbLf, vbCr) Then
                    'Need to find struct object
                    structCSVData = dataItem
                    bolFoundItemInCurrentData = True
                    Exit For
                End If
            Next

            If bolFoundItemInCurrentData Then
                intIndex = lstData.IndexOf(structCSVData)
                If _mptMotorType = UserMemory.ProductTypes.MotorCapacitor Then
                    If Not arrItems(2).Trim(" "c, Chr(0), vbLf, vbCr) = "" Then
                        lstData(intIndex) = New CSVData(arrItems(0).Trim(" "c, Chr(0), vbLf, vbCr), arrItems(1), arrItems(2), arrItems(3).Trim(" "c, Chr(0), vbLf, vbCr))
                    Else
                        lstData(intIndex) = New CSVData(arrItems(0).Trim(" "c, Chr(0), vbLf, vbCr), arrItems(1), arrItems(1), arrItems(3).Trim(" "c, Chr(0), vbLf, vbCr))
                    End If
                Else
                    If Not arrItems(2).Trim(" "c, Chr(0), vbLf, vbCr) = "" Then
                        lstData(intIndex) = New CSVData(arrItems(0).Trim(" "c, Chr(0), vbLf, vbCr), arrItems(1), arrItems(2), "")
                    Else
                        lstData(intIndex) = New CSVData(arrItems(0).Trim(" "c, Chr(0), vbLf, vbCr), arrItems(1), arrItems(1), "")
                    End If
                End If
            Else
                If _mptMotorType = UserMemory.ProductTypes.MotorCapacitor Then
                    If Not arrItems(2).Trim(" "c, Chr(0), vbLf, vbCr) = "" Then
                        lstData.Add(New CSVData(arrItems(0).Trim(" "c, Chr(0), vbLf, vbCr), arrItems(1), arrItems(2), arrItems(3).Trim(" "c, Chr(0), vbLf, vbCr)))
                    Else
                        lstData.Add(New CSVData(arrItems(0).Trim(" "c, Chr(0), vbLf, vbCr), arrItems(1), arrItems(1), arrItems(3).Trim(" "c, Chr(0), vbLf, vbCr)))
                    End If
                Else
                    If Not arrItems(2).Trim(" "c, Chr(0), vbLf, vbCr) = "" Then
                        lstData.Add(New CSVData(arrItems(0).Trim(" "c, Chr(0), vbLf, vbCr), arrItems(1), arrItems(2), ""))
                    Else
                        lstData.Add(New CSVData(arrItems(0).Trim(" "c, Chr(0), vbLf, vbCr), arrItems(1), arrItems(1), ""))
                    End If
                End If
            End If
        End If

        ' Stored through the copying setter, so ImportedData no longer shares an instance with
        ' lstData.
        ImportedData = lstData.ToList

        strLineData = Nothing
        lstData = Nothing
        arrItems = Nothing
        bolFoundItemInCurrentData = Nothing
        structCSVData = Nothing
        intIndex = Nothing
    End Sub

#End Region

#Region "Public Methods"
    ''' <summary>
    ''' When column 1 is not ProgramName, the column at index 1 is moved to index 4; the check stops
    ''' a second call from moving another column. The visible order ApplicationName, ProgramName,
    ''' PartNumber, Voltage must match the indices 0–3 that OnFgDataCellEditEnded maps.
    ''' </summary>
    Public Sub FormatCSVTable(ByRef fgData As C1FlexGrid)
        If Not fgData.Columns(1) Is fgData.Columns("ProgramName") Then fgData.Columns.Move(1, 4)

        ' OriginalProgramName stays in the data but is never shown or exported.
        fgData.Columns("OriginalProgramName").Visible = False
        If _mptMotorType = UserMemory.ProductTypes.PermanentSplitCapacitor Then
            fgData.Columns("Voltage").Visible = False
        End If
        ' Sizing runs last so it measures only the final layout.
        fgData.AutoSizeColumns(0, fgData.Columns.Count - 1, 0, False)
    End Sub
#End Region

#Region "Events"
    ''' <summary>
    ''' Raised after Save has committed ImportedData into CurrentData and rebound the grid; Cancel
    ''' raises CancelEvent after discarding the imported rows.
    ''' </summary>
    Public Event SaveEvent As SaveEventEventHandler
    Public Event CancelEvent As CancelEventEventHandler
#End Region

#Region "Control Event Methods"

    ''' <summary>
    ''' Reads the chosen file into memory, merges it through ImportCSVData and rebinds the grid to
    ''' ImportedData. The rebind also runs when the dialog is cancelled. On any error the message is
    ''' shown and ImportedData is emptied, while the grid keeps its previous source.
    ''' </summary>
    Private Sub OnImportCSVFileClick(sender As Object, e As RoutedEventArgs) Handles btnImportCSVFile.Click
        Dim openFileDialog As New Forms.OpenFileDialog
        Dim sstream As IO.Stream = Nothing
        Dim chrData() As Byte = {}

        Try
            With openFileDialog
                .Filter = "All files (*.*)|*.*|CSV files (*.csv)|*.csv"
                ' Index 2 preselects the "CSV files" entry, since filter indices start at 1.
                .FilterIndex = 2
                .FileName = CSVFilename
                If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    CSVFilename = .FileName
                    sstream = .OpenFile()
                    ' ReDim takes an upper bound, so the array has Length + 1 elements and its
                    ' last byte stays zero.
                    ReDim chrData(sstream.Length)
                    sstream.Read(chrData, 0, sstream.Length)
                    ImportCSVData(chrData)
                    sstream.Dispose()
                End If
            End With
            _vwImportedData = New ListCollectionView(ImportedData)
            ' Clearing ItemsSource first makes the grid regenerate rows and columns for the new
            ' list.
            fgData.ItemsSource = Nothing
            fgData.Invalidate()
            fgData.ItemsSource = ImportedData
            FormatCSVTable(fgData)
        Catch ex As Exception
            MsgBox(ex.Message)
            If Not sstream Is Nothing Then sstream.Dispose()
            ImportedData = New List(Of CSVData)
        End Try

        openFileDialog.Dispose()
        chrData = Nothing
    End Sub

    Private Sub OnExportCSVFileClick(sender As Object, e As RoutedEventArgs) Handles btnExportCSVFile.Click
        ' Export writes ImportedData only; with nothing imported it stops before any dialog opens.
        If ImportedData Is Nothing OrElse ImportedData.Count = 0 Then
            MsgBox("No files found in selected import directory. CSV file will not be created.")
            Exit Sub
        End If
        Dim saveFileDialog As New Forms.SaveFileDialog
        Dim sstreamWrite As IO.Stream = Nothing
        Dim chrData() As Byte = {}
        Try
            With saveFileDialog
                .Filter = "All files (*.*)|*.*|CSV files (*.csv)|*.csv"
                .FilterIndex = 2
                .FileName = CSVFilename
                If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    CSVFilename = .FileName
                    ' An existing file is deleted first so OpenFile starts from an empty file.
                    If IO.File.Exists(CSVFilename) Then
                        IO.File.Delete(CSVFilename)
                        sstreamWrite = .OpenFile()
                    Else
                        sstreamWrite = .OpenFile()
                    End If

                    If Not sstreamWrite Is Nothing Then
                        ' Each row is built byte by byte as ApplicationName, ProgramName,
                        ' PartNumber and, for MotorCapacitor, Voltage, joined by commas and ended
                        ' by byte 13 to match the importer's line delimiter. For example, {"App1",
                        ' "P100", "X7", "230"} is written as "App1,P100,X7,230" plus CR.
                        ' Convert.ToByte throws for any character above 255, and with no Catch the
                        ' error leaves this method after Finally disposes the stream.
                        For Each data As CSVData In ImportedData
                            For Each chrAppName In data.ApplicationName
                                ReDim Preserve chrData(chrData.Length)
                                chrData(chrData.Length - 1) = Convert.ToByte(chrAppName)
                            Next
                            ReDim Preserve chrData(chrData.Length)
                            chrData(chrData.Length - 1) = Convert.ToByte(","c)
                            For Each chrProgName In data.ProgramName
                                ReDim Preserve chrData(chrData.Length)
                                chrData(chrData.Length - 1) = Convert.ToByte(chrProgName)
                            Next
                            ReDim Preserve chrData(chrData.Length)
                            chrData(chrData.Length - 1) = Convert.ToByte(","c)
                            ' An empty part number is written as the program name, the same
                            ' fallback the importer and constructor use.
                            If Not data.PartNumber = "" Then
                                For Each chrProgName In data.PartNumber
                                    ReDim Preserve chrData(chrData.Length)
                                    chrData(chrData.Length - 1) = Convert.ToByte(chrProgName)
                                Next
                            Else
                                For Each chrProgName In data.ProgramName
                                    ReDim Preserve chrData(chrData.Length)
                                    chrData(chrData.Length - 1) = Convert.ToByte(chrProgName)
                                Next
                            End If
                            If _mptMotorType = UserMemory.ProductTypes.MotorCapacitor Then
                                ReDim Preserve chrData(chrData.Length)
                                chrData(chrData.Length - 1) = Convert.ToByte(","c)
                                For Each chrProgName In data.Voltage
                                    ReDim Preserve chrData(chrData.Length)
                                    chrData(chrData.Length - 1) = Convert.ToByte(chrProgName)
                                Next
                            End If
                            ReDim Preserve chrData(chrData.Length)
                            chrData(chrData.Length - 1) = Convert.ToByte(13)

                            sstreamWrite.Write(chrData, 0, chrData.Length)
                            ' An upper bound of -1 makes an empty array, so the next row starts
                            ' from zero bytes.
                            ReDim chrData(-1)
                        Next
                    End If

                    MsgBox("Data successfully exported to CSV file: " & CSVFilename, , "Export CSV File")
                End If
            End With

        Finally
            ' Disposal runs even when a write or byte conversion throws.
            saveFileDialog.Dispose()
            If Not sstreamWrite Is Nothing Then sstreamWrite.Dispose()
        End Try
        chrData = Nothing
    End Sub

    ''' <summary>
    ''' Commits the working rows only when there are any, so saving with an empty ImportedData keeps
    ''' the previous CurrentData.
    ''' </summary>
    Private Sub OnSaveClick(sender As Object, e As RoutedEventArgs) Handles btnSave.Click
        If Not ImportedData Is Nothing AndAlso ImportedData.Count <> 0 Then
            CurrentData = ImportedData.ToList
            ImportedData = New List(Of CSVData)
        End If
        If CurrentData Is Nothing Then CurrentData = New List(Of CSVData)
        fgData.ItemsSource = Nothing
        fgData.ItemsSource = CurrentData
        RaiseEvent SaveEvent()
    End Sub

    ''' <summary>
    ''' Discards imported rows, leaves CurrentData untouched and points the grid back at it.
    ''' </summary>
    Private Sub OnCancelClick(sender As Object, e As RoutedEventArgs) Handles btnCancel.Click
        If Not (ImportedData Is Nothing Or ImportedData.Count = 0) Then ImportedData = New List(Of CSVData)
        If CurrentData Is Nothing Then CurrentData = New List(Of CSVData)
        fgData.ItemsSource = CurrentData
        RaiseEvent CancelEvent()
    End Sub

    ''' <summary>
    ''' Each time the control becomes visible, the grid shows the committed rows again with its
    ''' layout reapplied.
    ''' </summary>
    Private Sub OnCtlBatchImportCSVFileIsVisibleChanged(sender As Object, e As DependencyPropertyChangedEventArgs) Handles Me.IsVisibleChanged
        If e.NewValue = True Then
            ' When the counts differ, ImportedData is reset to a copy of CurrentData so row
            ' indices used by cell edits line up with the grid rows; equal counts keep
            ' ImportedData as it is.
            If ImportedData Is Nothing Or ImportedData.Count <> CurrentData.Count Then
                ImportedData = CurrentData.ToList
            End If
            fgData.ItemsSource = Nothing
            fgData.ItemsSource = CurrentData
            FormatCSVTable(fgData)

            ' Puts the selection on the first cell of the rebuilt grid.
            fgData.Select(0, 0)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the edited row's struct from the grid's cell value and writes it back into
    ''' ImportedData at the same row index. Editing ProgramName keeps OriginalProgramName, so the
    ''' name from import is kept. Clearing PartNumber makes the constructor reset it to the program
    ''' name.
    ''' </summary>
    Private Sub OnFgDataCellEditEnded(ByVal sender As Object, ByVal e As C1.WPF.FlexGrid.CellEditEventArgs) Handles fgData.CellEditEnded
        'When a cell edit ends, lets update what is stored in the list
        Dim lstData As List(Of CSVData) = ImportedData.ToList
        ' e.Row is taken as an index into ImportedData, so the grid's rows must be in the same
        ' order as that list.
        Dim structCSVData As CSVData = lstData.Item(e.Row)

        ' Column numbers assume the order set by FormatCSVTable, with OriginalProgramName moved
        ' past index 3.
        Select Case e.Column
            Case 0
                structCSVData = New CSVData(fgData.Item(e.Row, e.Column).ToString, structCSVData.ProgramName, structCSVData.PartNumber, structCSVData.Voltage, structCSVData.OriginalProgramName)
            Case 1
                structCSVData = New CSVData(structCSVData.ApplicationName, fgData.Item(e.Row, e.Column).ToString, structCSVData.PartNumber, structCSVData.Voltage, structCSVData.OriginalProgramName)
            Case 2
                structCSVData = New CSVData(structCSVData.ApplicationName, structCSVData.ProgramName, fgData.Item(e.Row, e.Column).ToString, structCSVData.Voltage, structCSVData.OriginalProgramName)
            Case 3
                structCSVData = New CSVData(structCSVData.ApplicationName, structCSVData.ProgramName, structCSVData.PartNumber, fgData.Item(e.Row, e.Column).ToString, structCSVData.OriginalProgramName)
            Case Else
                ' Any other column index has no field to update, so the edit is rejected with an
                ' exception.
                Throw New Exception("Error reading updated flexgrid data from control.")
        End Select

        lstData.Item(e.Row) = structCSVData
        ' The setter stores a copy, so the edit only reaches ImportedData through this assignment.
        ImportedData = lstData
        structCSVData = Nothing
        lstData = Nothing
    End Sub
#End Region

End Class
