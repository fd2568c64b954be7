' Builds and previews a printable diagnostic report from this control's grids and charts, and
' handles the control's button, grid and tab events. PrintDiagnostic copies the visible rows of
' three grids into DataTables, one per subreport. It saves seven charts to JPEG files in the
' startup folder and reads them back as pictures. It then attaches every subreport to a master
' report and shows it in a print preview. The grid click handlers look up help text in EE.EEMap
' for the selected parameter. btnRefresh_Click uses m_Status and blnStopRequested to start or stop
' a diagnostic run. DetermineMPTFromGroup maps a group prefix to a product type through an XML
' file.
Option Explicit On
Option Infer Off
Option Compare Binary
Imports System.Xml
Imports ECM_Exception_Lib
Imports System.IO
Imports ECM_ComPort_IO_Lib
Imports MacroObjects
Imports Motors.LicenseManager
Imports EcmMath.EcmFunctions
Imports C1.C1Report
Imports ECM_Objects

Partial Public Class Ctl_Diagnostic
    Inherits System.Windows.Forms.UserControl

#Region "Declarations"
    ''' <summary>
    ''' Run state kept in m_Status, which lets btnRefresh_Click decide whether a click starts a run
    ''' or asks the current one to stop.
    ''' </summary>
    Private Enum Status
        RunningOn
        RunningOff
    End Enum

    ''' <summary>
    ''' Joined with Application.StartupPath, this gives the report definition file that every
    ''' section in PrintDiagnostic loads by report name.
    ''' </summary>
    Private Const diagnosticFilename As String = "rptDiagnostic.xml"

    Friend WithEvents txtHelp As System.Windows.Forms.TextBox
#End Region

#Region "Events"
    ''' <summary>
    ''' Signature of DiagnosticStarted, which btnRefresh_Click raises on every click, both when
    ''' starting and when stopping a run.
    ''' </summary>
    Public Delegate Sub DiagnosticStartedEventHandler(ByVal sender As Ctl_Diagnostic, ByVal e As System.EventArgs)
#End Region

#Region "Functions and Subs"

    ''' <summary>
    ''' Each subreport is loaded, filled and rendered on its own before the master report refers to
    ''' it. Any exception at any step is caught and shown as a message box, and the wait cursor is
    ''' restored on both the success and failure paths.
    ''' </summary>
    Public Sub PrintDiagnostic()
        Cursor.Current = Cursors.WaitCursor
        Try
            Dim FullOutputPath As String = Path.Combine(Application.StartupPath, diagnosticFilename)

            'Last Data Point

            Dim ds As DataTable = New DataTable
            Dim col As DataColumn
            Dim x As Integer
            Dim row As DataRow
            Dim rptLDP As C1Report = New C1Report()
            rptLDP.Load(FullOutputPath, "Last Data Point")
            ds = New DataTable("tblLD")
            col = New DataColumn("txtParameter", GetType(String))
            ds.Columns.Add(col)
            col = New DataColumn("txtValue", GetType(String))
            ds.Columns.Add(col)
            ' The grid is initialized first if needed, so the loop below reads populated rows
            ' rather than an empty grid.
            If Not gLDInitialized Then Call InitializeLDGrid()
            ' Row 0 is skipped, column 0 supplies the parameter and column 1 the value, and hidden
            ' rows are left out. For example, a grid of 5 rows with row 3 hidden yields table rows
            ' from grid rows 1, 2 and 4.
            For x = 1 To gLD.Rows.Count - 1
                If gLD.Rows(x).Visible Then
                    row = ds.NewRow()
                    row("txtParameter") = CStr(gLD.Item(x, 0))
                    row("txtValue") = CStr(gLD.Item(x, 1))
                    ds.Rows.Add(row)
                End If
            Next
            ' The table becomes the report's recordset and is rendered now, before it is attached
            ' as a subreport to the master below.
            rptLDP.DataSource.Recordset = ds
            rptLDP.Render()

            'Totals
            Dim rptTotals As C1Report = New C1Report()
            rptTotals.Load(FullOutputPath, "Totals")
            ds = New DataTable("tblTotals")
            col = New DataColumn("txtParameter", GetType(String))
            ds.Columns.Add(col)
            col = New DataColumn("txtValue", GetType(String))
            ds.Columns.Add(col)
            If Not gTotalsInitialized Then Call InitializeTotalsGrid()
            For x = 1 To gTotals.Rows.Count - 1
                If gTotals.Rows(x).Visible Then
                    row = ds.NewRow()
                    row("txtParameter") = CStr(gTotals.Item(x, 0))
                    row("txtValue") = CStr(gTotals.Item(x, 1))
                    ds.Rows.Add(row)
                End If
            Next
            rptTotals.DataSource.Recordset = ds
            rptTotals.Render()

            'Additional
            Dim rptAdditional As C1Report = New C1Report()
            rptAdditional.Load(FullOutputPath, "Additional Info")
            ds = New DataTable("tblAdditionalInfo")
            col = New DataColumn("txtParameter", GetType(String))
            ds.Columns.Add(col)
            col = New DataColumn("txtValue", GetType(String))
            ds.Columns.Add(col)
            If Not gAdditionalInitialized Then Call InitializeAdditionalGrid()
            For x = 1 To gAdditional.Rows.Count - 1
                If gAdditional.Rows(x).Visible Then
                    row = ds.NewRow()
                    row("txtParameter") = CStr(gAdditional.Item(x, 0))
                    row("txtValue") = CStr(gAdditional.Item(x, 1))
                    ds.Rows.Add(row)
                End If
            Next
            rptAdditional.DataSource.Recordset = ds
            rptAdditional.Render()

            'LDP vs Time Chart
            Dim rptLDPChart As C1Report = New C1Report()
            ' The same "Chart" definition is loaded as a fresh instance for each of the seven
            ' charts, so each instance carries its own imgChart picture.
            rptLDPChart.Load(FullOutputPath, "Chart")
            ' Each chart goes to a fixed file name in the startup folder, which is overwritten on
            ' every print. Reading the bytes into a MemoryStream, instead of loading the image
            ' from the file, keeps the file from staying open, so the next print can overwrite it.
            Dim chartLocation As String = Path.Combine(Application.StartupPath, "LDP.jpeg")
            Me.ChartLDPMain.Chart.SaveImage(chartLocation, System.Drawing.Imaging.ImageFormat.Jpeg)
            rptLDPChart.Sections.Detail.Fields("imgChart").Picture = System.Drawing.Image.FromStream(New MemoryStream(File.ReadAllBytes(chartLocation)))
            rptLDPChart.Render()

            'Watts vs Time Chart
            Dim rptWattsChart As C1Report = New C1Report()
            rptWattsChart.Load(FullOutputPath, "Chart")
            chartLocation = Path.Combine(Application.StartupPath, "Watts.jpeg")
            Me.ChartLDPWatts.Chart.SaveImage(chartLocation, System.Drawing.Imaging.ImageFormat.Jpeg)
            rptWattsChart.Sections.Detail.Fields("imgChart").Picture = System.Drawing.Image.FromStream(New MemoryStream(File.ReadAllBytes(chartLocation)))
            rptWattsChart.Render()

            'Speed vs Time Chart
            Dim rptSpeedChart As C1Report = New C1Report()
            rptSpeedChart.Load(FullOutputPath, "Chart")
            chartLocation = Path.Combine(Application.StartupPath, "Speed.jpeg")
            Me.ChartLDPSpeed.Chart.SaveImage(chartLocation, System.Drawing.Imaging.ImageFormat.Jpeg)
            rptSpeedChart.Sections.Detail.Fields("imgChart").Picture = System.Drawing.Image.FromStream(New MemoryStream(File.ReadAllBytes(chartLocation)))
            rptSpeedChart.Render()

            'Volts vs Time Chart
            Dim rptVoltsChart As C1Report = New C1Report()
            rptVoltsChart.Load(FullOutputPath, "Chart")
            chartLocation = Path.Combine(Application.StartupPath, "Volts.jpeg")
            Me.ChartLDPVolts.Chart.SaveImage(chartLocation, System.Drawing.Imaging.ImageFormat.Jpeg)
            rptVoltsChart.Sections.Detail.Fields("imgChart").Picture = System.Drawing.Image.FromStream(New MemoryStream(File.ReadAllBytes(chartLocation)))
            rptVoltsChart.Render()

            'Temp vs Time Chart
            Dim rptTempChart As C1Report = New C1Report()
            rptTempChart.Load(FullOutputPath, "Chart")
            chartLocation = Path.Combine(Application.StartupPath, "Temp.jpeg")
            Me.ChartLDPTemp.Chart.SaveImage(chartLocation, System.Drawing.Imaging.ImageFormat.Jpeg)
            rptTempChart.Sections.Detail.Fields("imgChart").Picture = System.Drawing.Image.FromStream(New MemoryStream(File.ReadAllBytes(chartLocation)))
            rptTempChart.Render()

            'Torque vs Time Chart
            Dim rptTorqueChart As C1Report = New C1Report()
            rptTorqueChart.Load(FullOutputPath, "Chart")
            chartLocation = Path.Combine(Application.StartupPath, "Torque.jpeg")
            Me.ChartLDPTorque.Chart.SaveImage(chartLocation, System.Drawing.Imaging.ImageFormat.Jpeg)
            rptTorqueChart.Sections.Detail.Fields("imgChart").Picture = System.Drawing.Image.FromStream(New MemoryStream(File.ReadAllBytes(chartLocation)))
            rptTorqueChart.Render()

            'Ratios vs Time Chart
            Dim rptRatiosChart As C1Report = New C1Report()
            rptRatiosChart.Load(FullOutputPath, "Chart")
            chartLocation = Path.Combine(Application.StartupPath, "TRP.jpeg")
            Me.ChartRatiosTime.Chart.SaveImage(chartLocation, System.Drawing.Imaging.ImageFormat.Jpeg)
            rptRatiosChart.Sections.Detail.Fields("imgChart").Picture = System.Drawing.Image.FromStream(New MemoryStream(File.ReadAllBytes(chartLocation)))
            rptRatiosChart.Render()

            'Diagnostic Report
            Dim rptDiagnostic As C1Report = New C1Report()
            ' Master report. Its header takes the serial and group text boxes, and its detail
            ' fields take the subreports rendered above.
            rptDiagnostic.Load(FullOutputPath, "BlaKBox Diagnostic")
            With rptDiagnostic
                .Sections.Header.Fields("txtSerialNumber").Text = Me.txtSerialNumber.Text
                .Sections.Header.Fields("txtGroup").Text = Me.txtGroupNumber.Text
                .Sections.Detail.Fields("sbrptLastDataPoint").Subreport = rptLDP
                .Sections.Detail.Fields("sbrptTotals").Subreport = rptTotals
                .Sections.Detail.Fields("sbrptAdditionalInfo").Subreport = rptAdditional
                .Sections.Detail.Fields("sbrptLDPChart").Subreport = rptLDPChart
                .Sections.Detail.Fields("sbrptWattsChart").Subreport = rptWattsChart
                .Sections.Detail.Fields("sbrptSpeedChart").Subreport = rptSpeedChart
                .Sections.Detail.Fields("sbrptVoltsChart").Subreport = rptVoltsChart
                .Sections.Detail.Fields("sbrptTempChart").Subreport = rptTempChart
                .Sections.Detail.Fields("sbrptTorqueChart").Subreport = rptTorqueChart
                .Sections.Detail.Fields("sbrptTRPChart").Subreport = rptRatiosChart
                ' The torque chart, its divider and its label appear in the printout only when
                ' InternalUser is true. The other charts are always included.
                .Sections.Detail.Fields("divTorqueChart").Visible = Me.InternalUser
                .Sections.Detail.Fields("lblTorqueChart").Visible = Me.InternalUser
                .Sections.Detail.Fields("sbrptTorqueChart").Visible = Me.InternalUser
            End With
            rptDiagnostic.Render()

            'Print preview dialog box
            Dim pd As PrintPreviewDialog = New PrintPreviewDialog
            ' The cursor is reset before ShowDialog because the preview is modal and the call does
            ' not return until the dialog is closed.
            pd.ClientSize = New Size(800, 600)
            pd.Document = rptDiagnostic.Document
            Cursor.Current = Cursors.Default
            pd.ShowDialog()

        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MessageBox.Show(ex.Message, "BlaKBox Diagnostic Data - Printing Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

#End Region

#Region "Control Events"

    ''' <summary>
    ''' Shows help for the clicked Last Data Point row, taking the parameter key from column 2.
    ''' Nothing happens until the grid is initialized and EE is set.
    ''' </summary>
    Private Sub gLD_Click(sender As Object, e As EventArgs)
        If gLDInitialized Then
            If EE Is Nothing Then Exit Sub
            Dim row As Integer = gLD.Row
            If row >= 0 Then
                Dim parameter As String = CStr(gLD.Item(row, 2))
                ' Keys that begin with "speed_" blank the help box instead of being looked up.
                If Not parameter.StartsWith("speed_") Then 'applies to speed table parameters
                    Me.txtHelp.Text = EE.EEMap.ParameterHelpText(parameter)
                Else
                    Me.txtHelp.Text = ""
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same lookup as gLD_Click, through column 2, but with no key exclusions.
    ''' </summary>
    Private Sub gTotals_Click(sender As Object, e As EventArgs)
        If gTotalsInitialized Then
            If EE Is Nothing Then Exit Sub
            Dim row As Integer = gTotals.Row
            If row >= 0 Then
                Dim parameter As String = CStr(gTotals.Item(row, 2))
                Me.txtHelp.Text = EE.EEMap.ParameterHelpText(parameter)
            End If
        End If
    End Sub

    Private Sub gAdditional_Click(sender As Object, e As EventArgs)
        If gAdditionalInitialized Then
            If EE Is Nothing Then Exit Sub
            Dim row As Integer = gAdditional.Row
            If row >= 0 Then
                Dim parameter As String = CStr(gAdditional.Item(row, 2))
                ' The motor and control test counts share one help entry, so both keys are mapped
                ' to eeTestCount before the lookup.
                If parameter = "eeTestCountMotor" Or parameter = "eeTestCountControl" Then parameter = "eeTestCount"
                Me.txtHelp.Text = EE.EEMap.ParameterHelpText(parameter)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike the click handlers, this reads the key from column 1. It looks up help only when
    ''' column 0 of the row holds a value, so empty rows leave the current help text unchanged.
    ''' </summary>
    Private Sub g1_EnterCell(sender As Object, e As EventArgs)
        If Initialized Then
            If EE Is Nothing Then Exit Sub
            Dim row As Integer = g1.Row
            If row >= 0 Then
                If Not IsNothing(g1.Item(row, 0)) Then
                    Dim parameter As String = CStr(g1.Item(row, 1))
                    Me.txtHelp.Text = EE.EEMap.ParameterHelpText(parameter)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Acts as a start/stop toggle. While running, a click only sets the stop flag and status and
    ''' then returns. Otherwise it clears imported data, resets m_MultiMotorCount to 1 and runs the
    ''' diagnostic. The status is set to running and shown before RunDiagnostic, and set back to off
    ''' after it returns.
    ''' </summary>
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        RaiseEvent DiagnosticStarted(Me, New System.EventArgs())
        If m_Status = Status.RunningOn Then
            blnStopRequested = True
            m_Status = Status.RunningOff
            UpdateStatus()
            Exit Sub
        End If
        blnStopRequested = False
        m_Status = Status.RunningOn
        ClearImportData()
        UpdateStatus()
        m_MultiMotorCount = 1
        RunDiagnostic(Me.ckbMultiMotor.Checked)
        m_Status = Status.RunningOff
        UpdateStatus()
    End Sub

    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        ExportData(False)
    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ImportData()
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        PrintDiagnostic()
    End Sub

    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
        Dim msgOutput As DialogResult
        ' Button2 (No) is the default, so pressing Enter at this prompt does not reset anything.
        msgOutput = MessageBox.Show("You are about to restore all the diagnostic data in this motor to factory defaults." & vbNewLine & "This process cannot be reversed." & vbNewLine & vbNewLine & "Are you sure you want to proceed?", "BlaKBox Diagnostic Data - Factory Reset", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
        If msgOutput = MsgBoxResult.Yes Then
            Dim resetOk As Boolean = ResetDiagnostic()
            ' The UI is refreshed only after a successful reset. On failure, only the error
            ' message is shown.
            If resetOk = True Then
                MessageBox.Show("Diagnostic data successfully reset.", "BlaKBox Diagnostic Data - Factory Reset - Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
                UpdateUI()
            Else
                MessageBox.Show("Unable to reset Diagnostic data.", "BlaKBox Diagnostic Data - Factory Reset - Failure", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
    End Sub

    Private Sub btnPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The index passed on is the current import row minus one, with no range check here. From
        ' row 0 it passes -1.
        DisplayImportData(ImportDataTableRowCurrent - 1)
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The index passed on is the current import row plus one, with no range check here.
        DisplayImportData(ImportDataTableRowCurrent + 1)
    End Sub

    Private Sub TabControl1_Click(sender As Object, e As EventArgs)
        ' Any tab other than the charts tab clears the help box. The charts tab replaces it with
        ' mouse and key instructions for handling the charts.
        If TabControl1.SelectedTab IsNot tabCharts Then
            txtHelp.Text = ""
            Exit Sub
        End If
        txtHelp.Text = "Chart Help" &
            vbCrLf &
            "Rotate: Hold left Mouse button and drag chart" &
            vbCrLf &
            "Scale: Hold Control key AND left Mouse button and drag chart" &
            vbCrLf &
            "Translate: Hold Shift key AND left Mouse button and drag chart" &
            vbCrLf &
            "Zoom: Hold Alt key AND left Mouse button and drag chart"
    End Sub

    Private Sub ckbMultiMotor_CheckedChanged(sender As Object, e As EventArgs)
        ' The status label follows the checkbox, and its text is cleared on every toggle.
        Me.lblMultiMotorStatus.Visible = Me.ckbMultiMotor.Checked
        Me.lblMultiMotorStatus.Text = ""
    End Sub

#End Region

#Region "Private Helper Methods"
    ''' <summary>
    ''' Reads MotorTypeList.xml on every call and finds the first row whose GROUP_PREFIX equals the
    ''' first two characters of group. It returns that row's MOTOR_PRODUCT_TYPE parsed as the enum,
    ''' or -1 cast to the enum when no row matches or any exception occurs. A group shorter than two
    ''' characters makes Substring throw, which also gives -1. When a row matches but parsing fails,
    ''' MPT keeps its default value of 0.
    ''' </summary>
    Private Function DetermineMPTFromGroup(group As String) As UserMemory.ProductTypes
        Dim ds As New DataSet
        'just use the pathname to the file for storage if desired
        Dim motortype_file As String
        Dim MPT As UserMemory.ProductTypes
        Try
            motortype_file = Path.Combine(Application.StartupPath, "MotorTypeList.xml")
            Using xtr As XmlTextReader = New XmlTextReader(motortype_file)
                ' With no resolver set, external resources referenced by the file, such as DTDs,
                ' are not fetched while reading.
                xtr.XmlResolver = Nothing
                ds.ReadXml(xtr)
            End Using
            Dim dv As New DataView
            dv.Table = ds.Tables(0)
            ' Single quotes are doubled so the prefix stays a valid RowFilter string literal. For
            ' example, group "AB123" produces the filter GROUP_PREFIX = 'AB'.
            dv.RowFilter = "GROUP_PREFIX = '" & group.Substring(0, 2).Replace("'", "''") & "'"
            If dv.Count > 0 Then
                Dim enumString As String = CStr(dv.Item(0).Item("MOTOR_PRODUCT_TYPE"))
                Dim parsedType As UserMemory.ProductTypes
                ' The enum type is inferred from parsedType, and the match against member names is
                ' case-sensitive.
                Dim success As Boolean = System.Enum.TryParse(enumString, parsedType)
                If success Then
                    MPT = parsedType
                End If
            Else
                ' -1 is the no-match result returned to callers, the same value the Catch block
                ' gives.
                MPT = CType(-1, UserMemory.ProductTypes)
            End If
            dv = Nothing
            ds.Dispose()
        Catch ex As Exception
            MPT = CType(-1, UserMemory.ProductTypes)
        End Try
        Return MPT
    End Function

#End Region

End Class
