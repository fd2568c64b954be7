' Builds small DataTables from EE's stored readings and binds them to the chart controls. It also
' computes run-time ratios and drives the connect-then-read cycle for one or more motors. Each
' chart method fills a reused object array, adds it as rows, and passes the table's DefaultView to
' BindSeries. Some methods remove their tab page instead, depending on the product type or
' InternalUser. CheckConnection puts the comm manager through connect, passthrough and test mode
' in that order. RunDiagnostic repeats read, display and optional export while multi-motor mode
' stays checked and no stop has been requested, using blnStopRequested and m_MultiMotorCount as
' the state shared between passes.
Imports ECM_ComPort_IO_Lib

Partial Public Class Ctl_Diagnostic
  Inherits System.Windows.Forms.UserControl

  ''' <summary>
  ''' Read only in the RunDiagnostic loop condition. When it is True, the loop ends after the
  ''' current pass even if multi-motor mode is still checked.
  ''' </summary>
  Private blnStopRequested As Boolean
  ''' <summary>
  ''' Motor number shown in the status label. It is incremented only after a successful read, so a
  ''' failed read leaves the same number for the next pass.
  ''' </summary>
  Private m_MultiMotorCount As Integer
  ''' <summary>
  ''' Raised at the very start of CheckConnection, before any connection attempt is made, so
  ''' handlers run even when the connection later fails.
  ''' </summary>
  Public Event DiagnosticStarted As DiagnosticStartedEventHandler

  ''' <summary>
  ''' Builds one row per parameter, with its last four readings as columns from oldest to newest.
  ''' For example, if EE.LastDataPointSlot is 5, the History columns read slots 2, 3 and 4, and the
  ''' parameterless form fills Last Recorded. All four columns then become four bar series grouped
  ''' by parameter.
  ''' </summary>
  Private Sub UpdateChartLDPMain()
    ' Reused for every row. DataRowCollection.Add copies the array's values into a new row, so
    ' overwriting the array for the next parameter leaves earlier rows unchanged.
    Dim arDataSource(4) As Object
    Dim objDataTable As New DataTable("Last Data Point Data")
    ' Every column is String typed, so the numeric readings are stored as their string forms when
    ' each row is added.
    objDataTable.Columns.Add("Parameter", System.Type.GetType("System.String"))
    objDataTable.Columns.Add("History 3", System.Type.GetType("System.String"))
    objDataTable.Columns.Add("History 2", System.Type.GetType("System.String"))
    objDataTable.Columns.Add("History 1", System.Type.GetType("System.String"))
    objDataTable.Columns.Add("Last Recorded", System.Type.GetType("System.String"))

    ' Each optional row appears only when EE.DisplayInDiagnosticGUI accepts that parameter's ID
    ' for the current InternalUser value. The row count therefore varies from one to five.
    If (EE.DisplayInDiagnosticGUI(EE.GetIDForParameter("eeLast_pout_0"), InternalUser)) Then
      arDataSource(0) = "Shaft Watts"
      arDataSource(1) = EE.ShaftWattsLastDataPoint(CType(EE.LastDataPointSlot - 3, ECM_Objects.SecondaryUserMemory.DataPointSlots))
      arDataSource(2) = EE.ShaftWattsLastDataPoint(CType(EE.LastDataPointSlot - 2, ECM_Objects.SecondaryUserMemory.DataPointSlots))
      arDataSource(3) = EE.ShaftWattsLastDataPoint(CType(EE.LastDataPointSlot - 1, ECM_Objects.SecondaryUserMemory.DataPointSlots))
      arDataSource(4) = EE.ShaftWattsLastDataPoint
      objDataTable.Rows.Add(arDataSource)
    End If

    If (EE.DisplayInDiagnosticGUI(EE.GetIDForParameter("eeLast_busV_0"), InternalUser)) Then
      arDataSource(0) = "Bus Voltage"
      arDataSource(1) = EE.BusVoltageLastDataPoint(CType(EE.LastDataPointSlot - 3, ECM_Objects.SecondaryUserMemory.DataPointSlots))
      arDataSource(2) = EE.BusVoltageLastDataPoint(CType(EE.LastDataPointSlot - 2, ECM_Objects.SecondaryUserMemory.DataPointSlots))
      arDataSource(3) = EE.BusVoltageLastDataPoint(CType(EE.LastDataPointSlot - 1, ECM_Objects.SecondaryUserMemory.DataPointSlots))
      arDataSource(4) = EE.BusVoltageLastDataPoint
      objDataTable.Rows.Add(arDataSource)
    End If

    If (EE.DisplayInDiagnosticGUI(EE.GetIDForParameter("eeLast_temp_0"), InternalUser)) Then
      arDataSource(0) = "Temperature"
      arDataSource(1) = EE.TemperatureLastDataPoint(CType(EE.LastDataPointSlot - 3, ECM_Objects.SecondaryUserMemory.DataPointSlots))
      arDataSource(2) = EE.TemperatureLastDataPoint(CType(EE.LastDataPointSlot - 2, ECM_Objects.SecondaryUserMemory.DataPointSlots))
      arDataSource(3) = EE.TemperatureLastDataPoint(CType(EE.LastDataPointSlot - 1, ECM_Objects.SecondaryUserMemory.DataPointSlots))
      arDataSource(4) = EE.TemperatureLastDataPoint
      objDataTable.Rows.Add(arDataSource)
    End If

    ' Speed has no visibility check, so its row is present for every user and the table is never
    ' empty.
    arDataSource(0) = "Speed"
    arDataSource(1) = EE.SpeedLastDataPoint(CType(EE.LastDataPointSlot - 3, ECM_Objects.SecondaryUserMemory.DataPointSlots))
    arDataSource(2) = EE.SpeedLastDataPoint(CType(EE.LastDataPointSlot - 2, ECM_Objects.SecondaryUserMemory.DataPointSlots))
    arDataSource(3) = EE.SpeedLastDataPoint(CType(EE.LastDataPointSlot - 1, ECM_Objects.SecondaryUserMemory.DataPointSlots))
    arDataSource(4) = EE.SpeedLastDataPoint
    objDataTable.Rows.Add(arDataSource)


    ' The Torque row is filled from the Demand readings, not from a separately named torque value.
    If (EE.DisplayInDiagnosticGUI(EE.GetIDForParameter("eeLast_torque_0"), InternalUser)) Then
      arDataSource(0) = "Torque"
      arDataSource(1) = EE.DemandLastDataPoint(CType(EE.LastDataPointSlot - 3, ECM_Objects.SecondaryUserMemory.DataPointSlots))
      arDataSource(2) = EE.DemandLastDataPoint(CType(EE.LastDataPointSlot - 2, ECM_Objects.SecondaryUserMemory.DataPointSlots))
      arDataSource(3) = EE.DemandLastDataPoint(CType(EE.LastDataPointSlot - 1, ECM_Objects.SecondaryUserMemory.DataPointSlots))
      arDataSource(4) = EE.DemandLastDataPoint
      objDataTable.Rows.Add(arDataSource)
    End If

    Dim objDataView As DataView = objDataTable.DefaultView

    With ChartLDPMain
      .Title = "Last Data Points"
      .TitleVisible = True
      .XAxisTitle = "Parameters"
      .YAxisTitle = "Values"
      ' Only series 0 receives the category column "Parameter" and the trailing argument. The
      ' other three calls use the shorter overload with just a value column and colour.
      .BindSeries(0, objDataView, "History 3", "Parameter", Color.LightBlue, 45)
      .BindSeries(1, objDataView, "History 2", Color.LightGreen)
      .BindSeries(2, objDataView, "History 1", Color.Violet)
      .BindSeries(3, objDataView, "Last Recorded", Color.Khaki)
    End With
  End Sub

  ''' <summary>
  ''' Uses the transposed layout: one row per history slot, labelled History 3 to Last Recorded from
  ''' oldest to newest, and a single value series.
  ''' </summary>
  Private Sub UpdateChartLDPWatts()
    Dim arDataSource(1) As Object
    Dim objDataTable As New DataTable("Last Data Point Data")
    objDataTable.Columns.Add("Last Data Point", System.Type.GetType("System.String"))
    objDataTable.Columns.Add("Shaft Watts", System.Type.GetType("System.String"))
    arDataSource(0) = "History 3"
    arDataSource(1) = EE.ShaftWattsLastDataPoint(CType(EE.LastDataPointSlot - 3, ECM_Objects.SecondaryUserMemory.DataPointSlots))
    objDataTable.Rows.Add(arDataSource)
    arDataSource(0) = "History 2"
    arDataSource(1) = EE.ShaftWattsLastDataPoint(CType(EE.LastDataPointSlot - 2, ECM_Objects.SecondaryUserMemory.DataPointSlots))
    objDataTable.Rows.Add(arDataSource)
    arDataSource(0) = "History 1"
    arDataSource(1) = EE.ShaftWattsLastDataPoint(CType(EE.LastDataPointSlot - 1, ECM_Objects.SecondaryUserMemory.DataPointSlots))
    objDataTable.Rows.Add(arDataSource)
    arDataSource(0) = "Last Recorded"
    arDataSource(1) = EE.ShaftWattsLastDataPoint
    objDataTable.Rows.Add(arDataSource)
    Dim objDataView As DataView = objDataTable.DefaultView

    With ChartLDPWatts
      .Title = "Shaft Watts (% of max rated Shaft Power)"
      .TitleVisible = True
      .XAxisTitle = "Last 4 Data Points"
      .YAxisTitle = "%"
      .BindSeries(0, objDataView, "Shaft Watts", "Last Data Point", Color.LightBlue, 45)
    End With
  End Sub

  ''' <summary>
  ''' Each of the four rows repeats EE.BusVoltageMaxRecorded, so Max Seen plots as a flat reference
  ''' series beside the four bus voltage readings.
  ''' </summary>
  Private Sub UpdateChartLDPVolts()
    Dim arDataSource(2) As Object
    Dim objDataTable As New DataTable("Last Data Point Data")
    objDataTable.Columns.Add("Last Data Point", System.Type.GetType("System.String"))
    objDataTable.Columns.Add("Bus Voltage", System.Type.GetType("System.String"))
    objDataTable.Columns.Add("Max Seen", System.Type.GetType("System.String"))
    arDataSource(0) = "History 3"
    arDataSource(1) = EE.BusVoltageLastDataPoint(CType(EE.LastDataPointSlot - 3, ECM_Objects.SecondaryUserMemory.DataPointSlots))
    arDataSource(2) = EE.BusVoltageMaxRecorded
    objDataTable.Rows.Add(arDataSource)
    arDataSource(0) = "History 2"
    arDataSource(1) = EE.BusVoltageLastDataPoint(CType(EE.LastDataPointSlot - 2, ECM_Objects.SecondaryUserMemory.DataPointSlots))
    arDataSource(2) = EE.BusVoltageMaxRecorded
    objDataTable.Rows.Add(arDataSource)
    arDataSource(0) = "History 1"
    arDataSource(1) = EE.BusVoltageLastDataPoint(CType(EE.LastDataPointSlot - 1, ECM_Objects.SecondaryUserMemory.DataPointSlots))
    arDataSource(2) = EE.BusVoltageMaxRecorded
    objDataTable.Rows.Add(arDataSource)
    arDataSource(0) = "Last Recorded"
    arDataSource(1) = EE.BusVoltageLastDataPoint
    arDataSource(2) = EE.BusVoltageMaxRecorded
    objDataTable.Rows.Add(arDataSource)
    Dim objDataView As DataView = objDataTable.DefaultView

    With ChartLDPVolts
      .Title = "Bus Voltage (V)"
      .TitleVisible = True
      .XAxisTitle = "Last 4 Data Points"
      .YAxisTitle = "Volts"
      ' Max Seen is bound as series 0 and carries the category column, so the reference series is
      ' drawn first.
      .BindSeries(0, objDataView, "Max Seen", "Last Data Point", Color.LightBlue, 45)
      .BindSeries(1, objDataView, "Bus Voltage", Color.LightGreen)
    End With
  End Sub

  ''' <summary>
  ''' Builds the temperature chart only for the six listed product types. For any other type the
  ''' Temperature tab is removed and no table is built.
  ''' </summary>
  Private Sub UpdateChartLDPTemp()
    If ((m_MotorProductType = ECM_Objects.UserMemory.ProductTypes.GS4_DC) OrElse _
        (m_MotorProductType = ECM_Objects.UserMemory.ProductTypes.GS10_AC) OrElse _
        (m_MotorProductType = ECM_Objects.UserMemory.ProductTypes.GS10_DC) OrElse _
        (m_MotorProductType = ECM_Objects.UserMemory.ProductTypes.GS12) OrElse _
        (m_MotorProductType = ECM_Objects.UserMemory.ProductTypes.GS4_AC) OrElse _
        (m_MotorProductType = ECM_Objects.UserMemory.ProductTypes.G_xXi_AC)) Then

      Dim arDataSource(3) As Object
      Dim objDataTable As New DataTable("Last Data Point Data")
      objDataTable.Columns.Add("Last Data Point", System.Type.GetType("System.String"))
      objDataTable.Columns.Add("Temperature", System.Type.GetType("System.String"))
      objDataTable.Columns.Add("Min", System.Type.GetType("System.String"))
      objDataTable.Columns.Add("Max", System.Type.GetType("System.String"))

      arDataSource(0) = "History 3"
      arDataSource(1) = EE.TemperatureLastDataPoint(CType(EE.LastDataPointSlot - 3, ECM_Objects.SecondaryUserMemory.DataPointSlots))
      ' Min and Max are repeated on every row so they plot as constant bands around the four
      ' temperature readings.
      arDataSource(2) = EE.TemperatureMinRecorded
      arDataSource(3) = EE.TemperatureMaxRecorded
      objDataTable.Rows.Add(arDataSource)

      arDataSource(0) = "History 2"
      arDataSource(1) = EE.TemperatureLastDataPoint(CType(EE.LastDataPointSlot - 2, ECM_Objects.SecondaryUserMemory.DataPointSlots))
      arDataSource(2) = EE.TemperatureMinRecorded
      arDataSource(3) = EE.TemperatureMaxRecorded
      objDataTable.Rows.Add(arDataSource)

      arDataSource(0) = "History 1"
      arDataSource(1) = EE.TemperatureLastDataPoint(CType(EE.LastDataPointSlot - 1, ECM_Objects.SecondaryUserMemory.DataPointSlots))
      arDataSource(2) = EE.TemperatureMinRecorded
      arDataSource(3) = EE.TemperatureMaxRecorded
      objDataTable.Rows.Add(arDataSource)

      arDataSource(0) = "Last Recorded"
      arDataSource(1) = EE.TemperatureLastDataPoint
      arDataSource(2) = EE.TemperatureMinRecorded
      arDataSource(3) = EE.TemperatureMaxRecorded
      objDataTable.Rows.Add(arDataSource)
      Dim objDataView As DataView = objDataTable.DefaultView

      With ChartLDPTemp
        .Title = "Module Temperature (ºC)"
        .TitleVisible = True
        .XAxisTitle = "Last 4 Data Points"
        .YAxisTitle = "Values"
        ' Series order is Max, Temperature, Min. Only the first call supplies the category column
        ' and the trailing argument.
        .BindSeries(0, objDataView, "Max", "Last Data Point", Color.Blue, 45)
        .BindSeries(1, objDataView, "Temperature", Color.Green)
        .BindSeries(2, objDataView, "Min", Color.Violet)
      End With
    Else
      ' Removes the tab page from TabControlCharts so that no empty chart is shown for unsupported
      ' product types.
      TabControlCharts.TabPages.Remove(TabTemp)
    End If

  End Sub

  ''' <summary>
  ''' Unlike the torque and temperature charts, this one has no gating and is built for every
  ''' product type and user.
  ''' </summary>
  Private Sub UpdateChartLDPSpeed()
    Dim arDataSource(1) As Object
    Dim objDataTable As New DataTable("Last Data Point Data")
    objDataTable.Columns.Add("Last Data Point", System.Type.GetType("System.String"))
    objDataTable.Columns.Add("Speed", System.Type.GetType("System.String"))

    arDataSource(0) = "History 3"
    arDataSource(1) = EE.SpeedLastDataPoint(CType(EE.LastDataPointSlot - 3, ECM_Objects.SecondaryUserMemory.DataPointSlots))
    objDataTable.Rows.Add(arDataSource)

    arDataSource(0) = "History 2"
    arDataSource(1) = EE.SpeedLastDataPoint(CType(EE.LastDataPointSlot - 2, ECM_Objects.SecondaryUserMemory.DataPointSlots))
    objDataTable.Rows.Add(arDataSource)

    arDataSource(0) = "History 1"
    arDataSource(1) = EE.SpeedLastDataPoint(CType(EE.LastDataPointSlot - 1, ECM_Objects.SecondaryUserMemory.DataPointSlots))
    objDataTable.Rows.Add(arDataSource)

    arDataSource(0) = "Last Recorded"
    arDataSource(1) = EE.SpeedLastDataPoint
    objDataTable.Rows.Add(arDataSource)
    Dim objDataView As DataView = objDataTable.DefaultView

    With ChartLDPSpeed
      .Title = "Speed (RPM)"
      .TitleVisible = True
      .XAxisTitle = "Last 4 Data Points"
      .YAxisTitle = "RPM"
      .BindSeries(0, objDataView, "Speed", "Last Data Point", Color.LightBlue, 45)
    End With
  End Sub

  ''' <summary>
  ''' Gated only by InternalUser, not by DisplayInDiagnosticGUI as the Torque row of the main chart
  ''' is. Non-internal users lose the Torque tab entirely.
  ''' </summary>
  Private Sub UpdateChartLDPTorque()
    If InternalUser Then
      Dim arDataSource(1) As Object
      Dim objDataTable As New DataTable("Last Data Point Data")
      objDataTable.Columns.Add("Last Data Point", System.Type.GetType("System.String"))
      objDataTable.Columns.Add("Torque", System.Type.GetType("System.String"))
      arDataSource(0) = "History 3"
      ' Values come from EE.DemandLastDataPoint, matching the Torque row of the main chart.
      arDataSource(1) = EE.DemandLastDataPoint(CType(EE.LastDataPointSlot - 3, ECM_Objects.SecondaryUserMemory.DataPointSlots))
      objDataTable.Rows.Add(arDataSource)
      arDataSource(0) = "History 2"
      arDataSource(1) = EE.DemandLastDataPoint(CType(EE.LastDataPointSlot - 2, ECM_Objects.SecondaryUserMemory.DataPointSlots))
      objDataTable.Rows.Add(arDataSource)
      arDataSource(0) = "History 1"
      arDataSource(1) = EE.DemandLastDataPoint(CType(EE.LastDataPointSlot - 1, ECM_Objects.SecondaryUserMemory.DataPointSlots))
      objDataTable.Rows.Add(arDataSource)
      arDataSource(0) = "Last Recorded"
      arDataSource(1) = EE.DemandLastDataPoint
      objDataTable.Rows.Add(arDataSource)
      Dim objDataView As DataView = objDataTable.DefaultView

      With ChartLDPTorque
        .Title = "Torque (%)"
        .TitleVisible = True
        .XAxisTitle = "Last 4 Data Points"
        .YAxisTitle = "(%)"
        .BindSeries(0, objDataView, "Torque", "Last Data Point", Color.LightBlue, 45)
      End With
    Else
      TabControlCharts.TabPages.Remove(TabTorque)
    End If
  End Sub

  ''' <summary>
  ''' Produces a single row of fractions between EE's time counters, one series each. For example,
  ''' 3600 s of run time over 7200 s powered gives 0.5. Each division is guarded so that a zero
  ''' denominator yields 0 rather than a division error.
  ''' </summary>
  Private Sub UpdateChartRatiosTime()
    Dim arDataSource(4) As Object
    Dim objDataTable As New DataTable("Time Ratios")
    objDataTable.Columns.Add("Ratio", System.Type.GetType("System.String"))
    objDataTable.Columns.Add("Run Time / Powered Time", System.Type.GetType("System.String"))
    objDataTable.Columns.Add("Time Above 80% Power/ Run Time", System.Type.GetType("System.String"))
    objDataTable.Columns.Add("Time in Speed Cutback/ Run Time", System.Type.GetType("System.String"))
    ' The fifth column is always added. Its header depends on m_MotorProductType, while its value
    ' further down depends on EE.BlakBoxType, so these two selectors decide different things.
    Select Case m_MotorProductType
      Case ECM_Objects.UserMemory.ProductTypes.eBlakBox
        objDataTable.Columns.Add("Time in Input Power Cutback/ Run Time", System.Type.GetType("System.String"))
      Case Else
        objDataTable.Columns.Add("Time in Temperature Cutback/ Run Time", System.Type.GetType("System.String"))
    End Select
    Dim dblRunTimeToPoweredTime As Double
    Dim dblTimePowerAbove80ToRunTime As Double
    Dim dblTimeInCutbackToRunTime As Double
    Dim dblTimeInTempCutbackToRunTime As Double
    ' A zero TotalTimePoweredInSeconds, as on a unit with no recorded power-on time, gives a ratio
    ' of 0.
    If (EE.TotalTimePoweredInSeconds <> 0) Then
      dblRunTimeToPoweredTime = EE.TotalRunTimeInSeconds / EE.TotalTimePoweredInSeconds
    Else
      dblRunTimeToPoweredTime = 0
    End If
    ' The three remaining ratios all divide by run time, so each repeats the same zero check.
    If (EE.TotalRunTimeInSeconds <> 0) Then
      dblTimePowerAbove80ToRunTime = EE.TotalTimeOver80PctPowerInSeconds / EE.TotalRunTimeInSeconds
    Else
      dblTimePowerAbove80ToRunTime = 0
    End If
    If (EE.TotalRunTimeInSeconds <> 0) Then
      dblTimeInCutbackToRunTime = EE.TotalTimeInCutbackRegionInSeconds / EE.TotalRunTimeInSeconds
    Else
      dblTimeInCutbackToRunTime = 0
    End If
    If (EE.TotalRunTimeInSeconds <> 0) Then
      ' Only the Legacy BlakBoxType produces a temperature-cutback ratio. Every other type reports
      ' 0 here.
      Select Case EE.BlakBoxType
        Case ECM_Objects.UserMemory.BlaKBoxTypes.Legacy
          dblTimeInTempCutbackToRunTime = EE.TotalTimeInCutbackTemperatureInSeconds / EE.TotalRunTimeInSeconds
        Case Else
          dblTimeInTempCutbackToRunTime = 0
      End Select
    Else
      dblTimeInTempCutbackToRunTime = 0
    End If

    arDataSource(0) = "Ratios"
    arDataSource(1) = dblRunTimeToPoweredTime
    arDataSource(2) = dblTimePowerAbove80ToRunTime
    arDataSource(3) = dblTimeInCutbackToRunTime
    ' For non-Legacy types the array is shrunk to four elements. Rows.Add then supplies no value
    ' for the fifth column, which is left as DBNull instead of 0.
    Select Case EE.BlakBoxType
      Case ECM_Objects.UserMemory.BlaKBoxTypes.Legacy
        arDataSource(4) = dblTimeInTempCutbackToRunTime
      Case Else
        ReDim Preserve arDataSource(3)
    End Select
    objDataTable.Rows.Add(arDataSource)
    Dim objDataView As DataView = objDataTable.DefaultView

    With ChartRatiosTime
      .Title = "Time Ratio Percentages"
      .TitleVisible = True
      .XAxisTitle = ""
      .YAxisTitle = ""
      ' The chart has only one row, so the X axis labels and tick marks are hidden. Each series is
      ' a single bar.
      .XAxisLabelsStyle = C1.Win.C1Chart.TickLabelsEnum.None
      .XAxisTickMajorStyle = C1.Win.C1Chart.TickMarksEnum.None
      .XAxisTickMinorStyle = C1.Win.C1Chart.TickMarksEnum.None
      .BindSeries(0, objDataView, "Run Time / Powered Time", Color.LightBlue)
      .BindSeries(1, objDataView, "Time Above 80% Power/ Run Time", Color.LightGreen)
      .BindSeries(2, objDataView, "Time in Speed Cutback/ Run Time", Color.Violet)
      ' Picks the series 3 column whose header matches the one chosen when the table's columns
      ' were created. A mismatch would bind a column name that does not exist.
      Select Case m_MotorProductType
        Case ECM_Objects.UserMemory.ProductTypes.eBlakBox
          .BindSeries(3, objDataView, "Time in Input Power Cutback/ Run Time", Color.Khaki)
        Case Else
          .BindSeries(3, objDataView, "Time in Temperature Cutback/ Run Time", Color.Khaki)
      End Select
    End With
  End Sub

  ''' <summary>
  ''' Returns True only if the manager was already connected, or if ConnectToPI,
  ''' EnterPIPassthroughMode and EnterX13TestMode all succeed in sequence. An already-connected
  ''' manager returns True without re-entering passthrough or test mode.
  ''' </summary>
  Public Function CheckConnection() As Boolean
    RaiseEvent DiagnosticStarted(Me, New EventArgs)

    ' The comm manager is created lazily on the first call and then kept for later calls.
    If (m_commManager Is Nothing) Then
      m_commManager = New ECM_ComPort_IO_Lib.CommManager
    End If
    Try
      With m_commManager
        If (Not .Connected) Then
          .ConnectToPI(True, False)

          If (.Connected) Then
            If (.EnterPIPassthroughMode(False, True)) Then
              ' Each step runs only if the previous one succeeded. Any failure falls through to
              ' the final Return False.
              If (.EnterX13TestMode(False)) Then Return True
            End If
          End If
        Else
          Return True
        End If
      End With
    Catch ex As Exception

    End Try
    ' Reached on any failed step or on any exception. Exceptions are caught and discarded, so
    ' callers see only False.
    Return False
  End Function

  ''' <summary>
  ''' Performs at least one read pass, since the body runs before the condition is tested. Passes
  ''' continue while ckbMultiMotor is checked and blnStopRequested is False. A failed read shows a
  ''' message but does not end the loop.
  ''' </summary>
  Public Sub RunDiagnostic(ByVal BatchMode As Boolean)
    Dim strMsg As String = Nothing

    Try
      Do
        Me.Cursor = Cursors.WaitCursor
        lblMultiMotorStatus.Text = "Reading motor # " & m_MultiMotorCount
        ' Lets the status label repaint and queued UI events run, including any change to the
        ' multi-motor checkbox, before the blocking read starts.
        Application.DoEvents()

        ' Cleared each pass so the failure message shows only text set by this pass's ReadData.
        strMsg = ""

        If (ReadData(strMsg)) Then
          ' The UI is refreshed before any export, and btnReset visibility is set from
          ' EE.AllowReset for the current user.
          UpdateUI()
          ' Export happens only in batch mode, once per successfully read motor.
          If BatchMode Then ExportData(BatchMode)
          btnReset.Visible = EE.AllowReset(InternalUser)
          lblMultiMotorStatus.Text = "Done reading motor # " & m_MultiMotorCount
          ' Advanced only on success, so the next status label names the following motor.
          m_MultiMotorCount = m_MultiMotorCount + 1
          Application.DoEvents()
        Else
          Cursor = Cursors.Default
          MessageBox.Show("Unable to read Diagnostic data." & vbCrLf & strMsg, _
                    "BlaKBox Diagnostic Data - Read Failure", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
        End If

        Me.Cursor = Cursors.Default

        ' Before the next motor the pass waits through Delay(10000). The loop condition is tested
        ' only after this wait, so a stop request takes effect once the delay ends.
        If ckbMultiMotor.Checked Then
          lblMultiMotorStatus.Text = "Preparing to read motor # " & m_MultiMotorCount
          Me.Cursor = Cursors.Default
          Delay(10000)
        End If
      Loop While Not blnStopRequested And ckbMultiMotor.Checked
    Catch ex As Exception
      ' An exception in any pass ends the whole loop. The message includes whatever strMsg held at
      ' that point together with the exception text.
      MessageBox.Show("Unable to read Diagnostic data." & vbCrLf & strMsg & vbCrLf & vbCrLf & ex.ToString, _
                "BlaKBox Diagnostic Data - Read Failure", _
                MessageBoxButtons.OK, _
                MessageBoxIcon.Error)
    End Try

  End Sub

End Class
