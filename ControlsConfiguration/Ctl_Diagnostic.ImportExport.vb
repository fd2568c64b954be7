' Loads diagnostic records from a CSV file and shows them one at a time, and writes the record
' currently held in EE out as one CSV line. On import, InitializeImportDataTable parses the file
' into ImportDataTable. DisplayImportData then rebuilds EE and m_MotorProductType from one table
' row, and the grids are filled from EE. The import table, its initialized flag, its row counter
' and the current row index are shared by the import and navigation methods. Export builds a
' header line and a data line from the LD, Totals, Additional and g1 grids, so both lines must
' walk the grids in the same order with the same visibility filter.
Option Explicit On
Option Infer Off
Option Strict On

Imports System.IO
Imports ECM_Objects
Imports ECM_Objects.UserMemory

Partial Public Class Ctl_Diagnostic
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents txtRecordNumber As System.Windows.Forms.TextBox
    Friend WithEvents btnPrev As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button

#Region "Private Variables"

    ''' <summary>
    ''' One row per imported CSV record, with four columns: RowID, firmware, the pipe-separated
    ''' memory bytes and the product type derived from the record's group.
    ''' </summary>
    Private ImportDataTable As DataTable
    ''' <summary>
    ''' ImportData(FileName) parses the file only while this is False, and ClearImportData resets it
    ''' before each import.
    ''' </summary>
    Private ImportDataTableInitialized As Boolean
    ''' <summary>
    ''' Source of RowID values; ClearImportData leaves it unchanged, so RowIDs of a later import
    ''' continue from the previous count.
    ''' </summary>
    Private ImportDataTableRowCounter As Integer
    ''' <summary>
    ''' Zero-based index into ImportDataTable of the record now shown; UpdateRecordNavigation shows
    ''' it one-based.
    ''' </summary>
    Private ImportDataTableRowCurrent As Integer
    ''' <summary>
    ''' Used for export only; the importer splits on a literal comma whatever this holds.
    ''' </summary>
    Private m_DelimChar As Char = ","c

    ''' <summary>
    ''' Subfolder under Globals.DocumentPath where exports are written; ExportData creates it if it
    ''' is missing.
    ''' </summary>
    Private Const dataFoldername As String = "Diagnostic Data"

#End Region ' Private Variables

#Region "User Interface"

    ''' <summary>
    ''' Column 2 of each gAdditional row holds a field key, and this writes the matching EE value
    ''' into column 1; keys with no case keep "N/A". The grid is rebuilt first when it is
    ''' uninitialized or the product type changed, because its rows depend on the type.
    ''' </summary>
    Private Sub PopulateAdditionalGrid()
        Dim iRow, lCurrentRow As Integer
        Dim lFieldString As String
        Dim lParameterValue As Object = Nothing

        If Not gAdditionalInitialized Or Not m_MotorProductType = m_CurrentProductType Then
            InitializeAdditionalGrid()
        End If

        lCurrentRow = gAdditional.Row

        ' Redraw stays off while every row is written, so the grid repaints once rather than once
        ' per cell.
        gAdditional.Redraw = False

        ' Row 0 is the header row.
        For iRow = 1 To gAdditional.Rows.Count - 1
            lFieldString = CType(gAdditional.Item(iRow, 2), String)
            lParameterValue = "N/A"

            Select Case lFieldString
                Case "eeMax_temp"
                    ' For iMND3, EE must be a SecondaryUserMemory3P0 or CType throws
                    ' InvalidCastException, and the max-temperature slots show the input-watts
                    ' maximum and its time instead.
                    If m_MotorProductType = ProductTypes.iMND3 Then
                        lParameterValue = CType(EE, SecondaryUserMemory3P0).InputWattsMaxRecorded
                    Else
                        lParameterValue = EE.TemperatureMaxRecorded
                    End If
                Case "eeTime_mxtmp_L"
                    If m_MotorProductType = ProductTypes.iMND3 Then
                        lParameterValue = CType(EE, SecondaryUserMemory3P0).InputWattsMaxRecordedTime
                    Else
                        lParameterValue = EE.TemperatureMaxRecordedTime
                    End If
                Case "eeMin_temp"
                    lParameterValue = EE.TemperatureMinRecorded
                Case "eeTime_mntmp_L"
                    ' For iMND3 only the time slot switches, to the last module trip time;
                    ' eeMin_temp still shows the temperature minimum.
                    If m_MotorProductType = ProductTypes.iMND3 Then
                        lParameterValue = CType(EE, SecondaryUserMemory3P0).ModuleTripLastRecordedTime
                    Else
                        lParameterValue = EE.TemperatureMinRecordedTime
                    End If
                Case "eeMax_busV"
                    lParameterValue = EE.BusVoltageMaxRecorded
                Case "eeTime_mxbusv_L"
                    lParameterValue = EE.BusVoltageMaxRecordedTime
                Case "eeMfrDate0"
                    lParameterValue = EE.ControlManufacturedDate
                Case "eeICT_Fixt"
                    lParameterValue = EE.TestCellNumberICT
                Case "eeContFixt"
                    lParameterValue = EE.TestCellNumberControl
                Case "eeMotrFixt"
                    lParameterValue = EE.TestCellNumberMotor
                Case "eeTestCountMotor"
                    lParameterValue = EE.TestCountMotor
                Case "eeTestCountControl"
                    lParameterValue = EE.TestCountControl
                Case "eeProgBy"
                    lParameterValue = EE.LastProgrammedBy
                Case "eePassmarks"
                    ' PassMarks is narrowed to Int16, which throws if it doesn't fit, and is then
                    ' shown as a binary string.
                    lParameterValue = ECM_Objects.SecondaryUserMemory.DecToBin(Convert.ToInt16(EE.PassMarks))
                Case "eePassmarksNew_0"
                    ' Keys _0 to _7 each map to a separate pass or burn-in property of EE.
                    lParameterValue = EE.PassedBurnIn
                Case "eePassmarksNew_1"
                    lParameterValue = EE.PassedControlTestInitialRead
                Case "eePassmarksNew_2"
                    lParameterValue = EE.PassedControlTestHipot
                Case "eePassmarksNew_3"
                    lParameterValue = EE.PassedMotorTestInitialRead
                Case "eePassmarksNew_4"
                    lParameterValue = EE.PassedMotorTestAfterBurnIn
                Case "eePassmarksNew_5"
                    lParameterValue = EE.PassedCustomerInitialRead
                Case "eePassmarksNew_6"
                    lParameterValue = EE.BurnedIn
                Case "eePassmarksNew_7"
                    lParameterValue = EE.PassedMotorTestHipot
                Case "eeUL_fault"
                    ' The grid shows the decoded text; DataLine exports the raw EE.ULFault for
                    ' this row instead.
                    lParameterValue = DecodeULFault(EE)
                Case "eeTB_ver_major"
                    lParameterValue = EE.ECMToolboxVersionMajor
                Case "eeTB_ver_minor"
                    lParameterValue = EE.ECMToolboxVersionMinor
                Case "eeTB_ver_build"
                    lParameterValue = EE.ECMToolboxVersionBuild
                Case "eeTB_ver_rev"
                    lParameterValue = EE.ECMToolboxVersionRevision
            End Select

            gAdditional(iRow, 1) = lParameterValue
        Next

        ' Restores the selected row so a refresh doesn't move the user's place.
        gAdditional.Row = lCurrentRow

        gAdditional.Redraw = True
    End Sub

#End Region ' User Interface

#Region " Import / Export "

    ''' <summary>
    ''' Clearing happens before the dialog opens, so even a cancelled import leaves the table empty
    ''' and the grids flagged for rebuild. Exit Sub inside Try still runs Finally, which resets the
    ''' cursor.
    ''' </summary>
    Private Sub ImportData()
        ClearImportData()

        Dim dOpen As New OpenFileDialog
        Dim theFile As String

        dOpen.DefaultExt = "csv"
        dOpen.Filter = "ECM BlaKBox Diagnostic File|*.csv"
        dOpen.Title = "Open ECM BlaKBox Diagnostic File"

        Cursor.Current = Cursors.WaitCursor

        Try
            With dOpen
                If .ShowDialog = DialogResult.OK Then
                    theFile = .FileName
                Else
                    Exit Sub
                End If
            End With

            ' Blanks the value column of each grid so no value from an earlier record stays on
            ' screen.
            If Not IsNothing(gLD) Then
                For Each row As Global.C1.Win.C1FlexGrid.Row In gLD.Rows
                    row.Item(1) = String.Empty
                Next
            End If

            If Not IsNothing(gTotals) Then
                For Each row As Global.C1.Win.C1FlexGrid.Row In gTotals.Rows
                    row.Item(1) = String.Empty
                Next
            End If

            If Not IsNothing(gAdditional) Then
                For Each row As Global.C1.Win.C1FlexGrid.Row In gAdditional.Rows
                    row.Item(1) = String.Empty
                Next
            End If

            ' Any parse error from the overload, including an empty file, lands in the Catch below
            ' with the full exception text.
            ImportData(theFile)

            Me.Cursor = Cursors.Default

            ' The record counter is shown only after a successful import.
            txtRecordNumber.Visible = True

            MessageBox.Show("Importing diagnostic data complete.", "BlaKBox Diagnostic Data - Import from CSV", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show("Unable to import Diagnostic data." & vbCrLf & vbCrLf & ex.ToString, "BlaKBox Diagnostic Data - Import Failure", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' After ClearImportData the flag is always False, so the file is parsed again; the first
    ''' record is then shown. If the file has no data lines, Rows(0) throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Private Sub ImportData(ByVal FileName As String)

        If Not ImportDataTableInitialized Then InitializeImportDataTable(FileName)

        DisplayImportData(0)

    End Sub

    ''' <summary>
    ''' Rebuilds EE from one stored record: column 3 chooses the memory type, column 1 sets
    ''' firmware, and column 2 is split on "|" and written byte by byte from offset 0.
    ''' </summary>
    Private Sub DisplayImportData(ByVal RowNumber As Integer)
        Dim drTest As DataRow = ImportDataTable.Rows(RowNumber)
        Dim motorVersion As String = CType(drTest.Item(1), String)
        Dim motorBytes As String = CType(drTest.Item(2), String)
        Dim motorBytesArray() As String = motorBytes.Split(CChar("|"))
        Dim lLastDataByteIndex As Short
        Dim iByte As Short

        ' The type is set before EE is created because NewSecondaryMemory chooses the object by
        ' type and PopulateAdditionalGrid branches on it.
        m_MotorProductType = CType(drTest.Item(3), ProductTypes)
        EE = Globals.NewSecondaryMemory(m_MotorProductType, ECM_Objects.SecondaryUserMemory.ReadType.None)
        EE.Firmware = motorVersion

        ' A trailing "|" leaves an empty last element that must be skipped. "12|0|255|" splits
        ' into four elements, so the last index is 2 and three bytes are written. An empty string
        ' gives one empty element, index -1, and no bytes.
        If motorBytesArray(motorBytesArray.Length - 1) = "" Then
            lLastDataByteIndex = CShort(motorBytesArray.Length - 2)
        Else
            lLastDataByteIndex = CShort(motorBytesArray.Length - 1)
        End If

        For iByte = 0 To lLastDataByteIndex
            ' CByte throws for text that is not a number from 0 to 255.
            EE.ByteValueAt(iByte) = CByte(motorBytesArray(iByte))
        Next

        ' UpdateRecordNavigation decides Prev/Next visibility from this index.
        ImportDataTableRowCurrent = RowNumber

        UpdateUI()
    End Sub

    ''' <summary>
    ''' Expects the layout DataLine writes: group in field 2, firmware in field 4, and the
    ''' pipe-separated raw bytes as the last field. Because the bytes use "|", they survive the
    ''' comma split as one field.
    ''' </summary>
    Private Sub InitializeImportDataTable(ByVal FileName As String)
        Dim strLine As String
        ' Four slots, one per table column, reused for every row; Rows.Add copies the values.
        Dim drColumnValues(3) As Object
        Dim csvValues() As String

        ImportDataTable = New DataTable

        ImportDataTable.Columns.Add("RowID", Type.GetType("System.Int64"))
        ImportDataTable.Columns.Add("Motor Firmware", Type.GetType("System.String"))
        ImportDataTable.Columns.Add("Motor Bytes", Type.GetType("System.String"))
        ImportDataTable.Columns.Add("Motor Product Type", GetType(ProductTypes))

        Dim motorInfo As New IO.StreamReader(FileName)
        ' On an empty file both reads return Nothing, the loop adds no rows and ImportData then
        ' fails on Rows(0).
        strLine = motorInfo.ReadLine

        'Get rid of the header line
        strLine = motorInfo.ReadLine

        Do Until strLine Is Nothing
            ' A plain split with no quote handling, so a comma inside a field shifts fields 2 and
            ' 4, but the last field is still the byte string.
            csvValues = strLine.Split(CChar(","))

            ImportDataTableRowCounter += 1
            drColumnValues(0) = ImportDataTableRowCounter
            ' Each row keeps the product type of its own group. DisplayImportData decodes the record
            ' with it.
            drColumnValues(3) = DetermineMPTFromGroup(csvValues(2))
            drColumnValues(1) = csvValues(4)
            drColumnValues(2) = csvValues(csvValues.Length - 1)

            ImportDataTable.Rows.Add(drColumnValues)

            strLine = motorInfo.ReadLine
        Loop

        motorInfo.Close()

        ImportDataTableInitialized = True
    End Sub

    ''' <summary>
    ''' Resetting the init flags makes each grid rebuild on next use. The new empty table makes
    ''' UpdateRecordNavigation hide both buttons: 0 &gt; 0 and 0 &lt; -1 are both False, and the
    ''' text reads "1/0".
    ''' </summary>
    Private Sub ClearImportData()
        Initialized = False
        gLDInitialized = False
        gTotalsInitialized = False
        gAdditionalInitialized = False
        ImportDataTable = New DataTable
        ImportDataTableInitialized = False
        ImportDataTableRowCurrent = 0

        txtRecordNumber.Visible = False

        UpdateRecordNavigation()
    End Sub

    ''' <summary>
    ''' With 3 rows and current index 1, both buttons show and the text is "2/3"; at index 2 Next
    ''' hides and the text is "3/3".
    ''' </summary>
    Private Sub UpdateRecordNavigation()
        btnPrev.Visible = ImportDataTableRowCurrent > 0
        btnNext.Visible = ImportDataTableRowCurrent < (ImportDataTable.Rows.Count - 1)
        txtRecordNumber.Text = CStr(ImportDataTableRowCurrent + 1) & "/" & CStr(ImportDataTable.Rows.Count)
    End Sub

    ''' <summary>
    ''' The file name combines the type with unpadded month-day-year, so exports of the same type on
    ''' the same day target one file.
    ''' </summary>
    Private Sub ExportData(ByVal BatchMode As Boolean)
        Dim dataFolder As String = Path.Combine(Globals.DocumentPath, dataFoldername)
        Dim DirInfo As New IO.DirectoryInfo(dataFolder)

        If Not DirInfo.Exists Then DirInfo.Create()

        Dim FilePath As String = Path.Combine(Globals.DocumentPath, dataFoldername, "ECM BlaKBox Diagnostic Data Type" & m_DiagMemory.BlakBoxType & " " & Now.Month & "-" & Now.Day & "-" & Now.Year & ".csv")
        Dim OverwriteFile As Boolean

        If New FileInfo(FilePath).Exists Then
            If BatchMode Then
                ' In batch mode an existing file is always appended to without asking.
                OverwriteFile = BatchMode
            Else
                Dim dCSV As New dlgCSVExportOptions With {
                                        .StartPosition = FormStartPosition.CenterScreen
                                        }
                ' OverwriteFile is passed as the Append argument, so True appends. Yes therefore
                ' rewrites the file with a fresh header, No appends, and any other result cancels.
                Select Case dCSV.ShowDialog
                    Case DialogResult.Yes
                        OverwriteFile = False
                    Case DialogResult.No
                        OverwriteFile = True
                    Case Else
                        Exit Sub
                End Select
            End If
        Else
            OverwriteFile = False
        End If

        Dim lSuccess As Boolean = ExportData(FilePath, OverwriteFile)

        ' Success is reported only interactively; the overload shows failures in both modes.
        If Not BatchMode Then
            If lSuccess Then MessageBox.Show("Exporting to CSV complete.", "BlaKBox Diagnostic Data - Export to CSV", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' The header is written only when not appending, so a new or rewritten file always starts with
    ''' one. StreamWriter creates the file if it is missing. The function returns False after
    ''' showing the exception message.
    ''' </summary>
    Private Function ExportData(ByVal FileName As String, ByVal Append As Boolean) As Boolean
        Dim Success As Boolean = False
        Dim textData As String
        Dim lString As String

        Cursor.Current = Cursors.WaitCursor

        lString = ""

        If Not Append Then lString = HeaderLine(m_DelimChar) & vbCrLf

        lString = lString & DataLine(m_DelimChar) & vbCrLf

        Try
            Dim oWrite As New StreamWriter(FileName, Append)
            textData = lString
            oWrite.Write(textData)
            oWrite.Close()

            Success = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try

        Cursor.Current = Cursors.Default

        Return Success
    End Function

    ''' <summary>
    ''' Six fixed captions come first, then one caption per visible row of gLD, gTotals and
    ''' gAdditional, taken from column 0 and prefixed with the grid name, then column 1 of every g1
    ''' row. The trailing delimiter leaves a final unnamed column, which DataLine fills with the raw
    ''' bytes.
    ''' </summary>
    Private Function HeaderLine(ByVal Delimiter As Char) As String
        Dim lString As String

        lString = ""

        lString = lString & "Diagnostic Date" & Delimiter
        lString = lString & "Diagnostic Time" & Delimiter
        lString = lString & "Motor Group" & Delimiter
        lString = lString & "Motor Serial Number" & Delimiter
        lString = lString & "Motor Firmware Version" & Delimiter
        lString = lString & "Blak Box Type" & Delimiter

        Dim iRow As Integer
        Dim strText As String
        Dim strTitle As String

        strTitle = "LD-"

        ' Each grid is built on demand so the header has its rows even if the grid was never
        ' shown.
        If Not gLDInitialized Then
            InitializeLDGrid()
        End If

        For iRow = 1 To gLD.Rows.Count - 1
            If gLD.Rows(iRow).Visible Then
                strText = CType(gLD.Item(iRow, 0), String)
                lString = lString & strTitle & strText & Delimiter
            End If
        Next

        strTitle = "Totals-"

        If Not gTotalsInitialized Then
            InitializeTotalsGrid()
        End If

        For iRow = 1 To gTotals.Rows.Count - 1
            If gTotals.Rows(iRow).Visible Then
                strText = CType(gTotals.Item(iRow, 0), String)
                lString = lString & strTitle & strText & Delimiter
            End If
        Next

        strTitle = "Additional-"

        If Not gAdditionalInitialized Then
            InitializeAdditionalGrid()
        End If

        For iRow = 1 To gAdditional.Rows.Count - 1
            If gAdditional.Rows(iRow).Visible Then
                strText = CType(gAdditional.Item(iRow, 0), String)
                lString = lString & strTitle & strText & Delimiter
            End If
        Next

        ' Unlike the other grids, every g1 row is included regardless of visibility, matching
        ' DataLine's loop.
        If Not Initialized Then InitializeGrid()

        For iRow = 1 To g1.Rows.Count - 1
            strText = CType(g1.Item(iRow, 1), String)
            lString = lString & strText & Delimiter
        Next

        Return lString
    End Function

    ''' <summary>
    ''' Produces values in the same order and with the same visibility filters as HeaderLine, so
    ''' each value falls under its caption.
    ''' </summary>
    Private Function DataLine(ByVal Delimiter As Char) As String
        Dim lString As String

        lString = ""

        lString = lString & Today & Delimiter
        lString = lString & TimeOfDay & Delimiter

        ' A group starting with "0" is replaced by one looked up from m_ControlRev and
        ' m_ControlType.
        If EE.Group("").Substring(0, 1) = "0" Then
            lString = lString & EE.LookupGroup("", m_ControlRev, m_ControlType, 1) & Delimiter
        Else
            lString = lString & EE.Group("") & Delimiter
        End If

        lString = lString & EE.SerialNumberAsBase36 & Delimiter
        lString = lString & EE.Firmware & Delimiter
        lString = lString & EE.BlakBoxType & Delimiter

        Dim iRow As Integer
        Dim strText As String

        If Not gLDInitialized Then
            InitializeLDGrid()
        End If

        For iRow = 1 To gLD.Rows.Count - 1
            If gLD.Rows(iRow).Visible Then
                strText = CType(gLD.Item(iRow, 1), String)
                lString = lString & strText & Delimiter
            End If
        Next

        If Not gTotalsInitialized Then
            InitializeTotalsGrid()
        End If

        For iRow = 1 To gTotals.Rows.Count - 1
            If gTotals.Rows(iRow).Visible Then
                strText = CType(gTotals.Item(iRow, 1), String)
                lString = lString & strText & Delimiter
            End If
        Next

        If Not gAdditionalInitialized Then
            InitializeAdditionalGrid()
        End If

        For iRow = 1 To gAdditional.Rows.Count - 1
            If gAdditional.Rows(iRow).Visible Then
                ' The UL Fault row exports the raw EE.ULFault instead of the decoded text shown in
                ' the grid.
                If Not gAdditional.Item(iRow, 0).ToString.Equals("UL Fault(s)", StringComparison.OrdinalIgnoreCase) Then
                    strText = CType(gAdditional.Item(iRow, 1), String)
                Else
                    strText = EE.ULFault
                End If
                lString = lString & strText & Delimiter
            End If
        Next

        If Not Initialized Then InitializeGrid()

        Dim strOffset As String
        Dim strParameter As String
        Dim strSize As String
        Dim _dataRow As DataRow

        For iRow = 1 To g1.Rows.Count - 1
            'Need to pass offset instead of row number
            strOffset = CType(g1.Item(iRow, 0), String)
            ' Column 0 of g1 holds a memory-map offset used as the map row ID. The value is
            ' computed from that row's parameter name and size, not read from the grid.
            _dataRow = EE.EEMap.GetRowForID(strOffset)
            strParameter = CType(_dataRow.Item("Parameter"), String)
            strSize = CType(_dataRow.Item("Parameter_Size"), String)

            strText = CStr(GetValueForParameter(strParameter, strSize))
            lString = lString & strText & Delimiter
        Next

        ' Added with no delimiter after it, so it is the last comma-separated field, which
        ' InitializeImportDataTable reads as the byte string.
        lString = lString & EE.RawBytes()

        Return lString
    End Function

#End Region ' Import / Export
#Region " Charts "

    ''' <summary>
    ''' Refreshes the LDP charts and the ratio-over-time chart, then makes the first chart tab
    ''' visible.
    ''' </summary>
    Private Sub UpdateCharts()
        UpdateChartsLDP()
        UpdateChartRatiosTime()

        TabControlCharts.TabPages(0).Visible = True

    End Sub

    ''' <summary>
    ''' Refreshes each of the six LDP charts in turn.
    ''' </summary>
    Private Sub UpdateChartsLDP()
        UpdateChartLDPMain()
        UpdateChartLDPWatts()
        UpdateChartLDPVolts()
        UpdateChartLDPTemp()
        UpdateChartLDPSpeed()
        UpdateChartLDPTorque()
    End Sub

#End Region ' Charts

End Class
