' Builds a motor performance monitor as a WinForms user control: at load it creates a
' PerformanceGraph, adds seven fixed lines in LineIndex order, and mirrors each line as a
' checkable row in listLines. Each data sample from the graph is marshalled through Invoke into
' UpdateSampleData, which moves the scroll bar while the view follows live data, refreshes each
' row's statistics, and appends one CSV row when logging is on. The toolbar and menus drive the
' graph's run state, sample rate, markers, printing and export, and LineData builds the exported
' text. Line events and the list's ItemCheck keep row check marks and line visibility matched,
' with m_AllowListItemLineUpdate stopping the two from feeding back into each other.
Option Strict On

Imports ZALVOLOR
''' <summary>
''' This hosts a PerformanceGraph. Each row of listLines holds its Graph.Lines item in its Tag, so
''' a row still finds its own line after RemoveLine has taken out a row before it.
''' </summary>
Public Class MotorPerformanceGraph
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' These values are indexes into Graph.Lines, which keeps every line. They must follow the
    ''' order of the AddLine calls in PopulateLines, and LineData needs the line count to equal the
    ''' number of distinct values.
    ''' </summary>
    Public Enum LineIndex As Integer
        Speed = 0
        Torque = 1
        CFM = 2
        Watts = 3
        Temperature = 4
        Voltage = 5
        Efficiency = 6
        ' Other names of the lines above: the freeze-mode plot's measured and target lines (the
        ' first two) and the PWM controller's demand.
        iMeasuredRPM = 0
        ''' <summary>
        ''' These aliases share values with Speed and Torque, so Enum.GetValues returns thirteen
        ''' entries here but only seven distinct values; LineData counts distinct values for that
        ''' reason.
        ''' </summary>
        ActualTorque = 0
        V0 = 0
        iSetRPM = 1
        V1 = 1
        Demand = 1
    End Enum

#Region " User Control Events and Declarations "

    ''' <summary>
    ''' Raised at the end of Load, once the graph, its lines and the list rows all exist.
    ''' </summary>
    Public Event OnGraphLoaded(ByVal sender As MotorPerformanceGraph)
    Public Event OnBeforeDataSample(ByVal sender As MotorPerformanceGraph)
    Public Event OnAfterDataSample(ByVal sender As MotorPerformanceGraph)
    Public Event OnSetLineVisible(ByVal sender As MotorPerformanceGraph, ByVal line As PerformanceGraphLine, ByVal visible As Boolean)
    ''' <summary>
    ''' Relayed from the graph after the speed menu check marks have been updated.
    ''' </summary>
    Public Event OnSampleRateChanged(ByVal sender As MotorPerformanceGraph, ByVal rate As PerformanceGraph.SampleRateOptions)
    Public Event OnRunStateChanged(ByVal sender As MotorPerformanceGraph, ByVal running As Boolean)

#End Region

#Region " Public Properties and Readonly Properties"

    ''' <summary>
    ''' Stays Nothing until InitGraph runs during Load. Assigning this WithEvents field is what
    ''' attaches the Handles handlers for OnDataSample, OnSampleRateChanged and OnRunStateChanged.
    ''' The GraphLine properties read Graph.Lines without testing Graph itself, so they need Load to
    ''' have run.
    ''' </summary>
    Public WithEvents Graph As PerformanceGraph

    ''' <summary>
    ''' Each GraphLine property returns the line at its LineIndex position. It returns Nothing only
    ''' when Lines is Nothing, and it is correct only while PopulateLines keeps adding lines in enum
    ''' order.
    ''' </summary>
    Public ReadOnly Property GraphLineEfficiency() As PerformanceGraphLine
        Get
            If Not Graph.Lines Is Nothing Then
                Return Me.Graph.Lines.Item(LineIndex.Efficiency)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property GraphLineSpeed() As PerformanceGraphLine
        Get
            If Not Graph.Lines Is Nothing Then
                Return Me.Graph.Lines.Item(LineIndex.Speed)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property GraphLineTemperature() As PerformanceGraphLine
        Get
            If Not Graph.Lines Is Nothing Then
                Return Me.Graph.Lines.Item(LineIndex.Temperature)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' UpdateSampleData uses this line's sample count to decide whether the newest marker sits on
    ''' the sample just taken.
    ''' </summary>
    Public ReadOnly Property GraphLineTorque() As PerformanceGraphLine
        Get
            If Not Graph.Lines Is Nothing Then
                Return Me.Graph.Lines.Item(LineIndex.Torque)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property GraphLineVoltage() As PerformanceGraphLine
        Get
            If Not Graph.Lines Is Nothing Then
                Return Me.Graph.Lines.Item(LineIndex.Voltage)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property GraphLineWatts() As PerformanceGraphLine
        Get
            If Not Graph.Lines Is Nothing Then
                Return Me.Graph.Lines.Item(LineIndex.Watts)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property GraphLineCFM() As PerformanceGraphLine
        Get
            If Not Graph.Lines Is Nothing Then
                Return Me.Graph.Lines.Item(LineIndex.CFM)
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

#Region " User Control Methods "

    ''' <summary>
    ''' The order matters: PopulateLines needs the Graph that InitGraph creates, and
    ''' PopulateLineList reads the lines PopulateLines adds.
    ''' </summary>
    Private Sub MotorPerformanceGraph_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitGraph()
        PopulateLines()
        PopulateLineList()
        RaiseEvent OnGraphLoaded(Me)
    End Sub

    Private Sub InitGraph()
        Graph = New PerformanceGraph

        'add the performance graph to the container.
        With Graph
            .Title = "ECM Performance Monitor"

            'set grid settings.
            .GridColor = Color.LightSteelBlue
            .GridStyle = Grid.StyleOptions.SolidLines

            .GlobalMargins = 10

            .TimeGridWidth = 20 'the default initial width (time)
            .TimeGridStep = 5

            'set the default sample rate.
            .SampleRate = PerformanceGraph.SampleRateOptions.Medium
        End With

        ' The graph is added to the panel and then docked, so it fills the panel and resizes with
        ' it.
        panelGraphContainer.Controls.Add(Graph)
        Graph.Dock = DockStyle.Fill

        'init the graph scroll bar.
        With graphHScroll
            ' The bar starts with a one-position range of 1 to 1. UpdateSampleData widens it once
            ' samples reach the graph.
            .Visible = True
            .Minimum = 1
            .Maximum = 1
            .Value = 1
            .LargeChange = 1
            .SmallChange = 1
        End With

        ' The button is read back from the graph's current state, so it shows the real indicator
        ' setting from the start.
        tbtnToggleBufferMeter.Pushed = Graph.BufferIndicatorEnabled
    End Sub

    Private Sub PopulateLines()
        Dim lineCount As Integer = [Enum].GetValues(GetType(LineIndex)).Length
        Dim line As PerformanceGraphLine

        ' Clearing first makes the seven lines added below sit at positions 0 to 6, which the
        ' LineIndex values and the GraphLine properties depend on.
        Graph.Lines.Clear()

        'define the rpm line.
        line = New PerformanceGraphLine
        line.Label = "Speed (RPM)"
        line.Minimum = 0
        line.Maximum = 1000
        line.ScaleTickFreq = 10
        ' Speed, CFM, Watts, Voltage, Efficiency and Temperature set AutoAdjustMaximum. Torque
        ' does not.
        line.AutoAdjustMaximum = True
        line.Color = Color.ForestGreen
        Graph.AddLine(line)

        'attach to line events.
        AddHandler line.OnEnabledChanged, AddressOf Line_OnEnabledChanged
        ' The same three handlers serve every line. They find the line's row by comparing the
        ' sender with each row's Tag.
        AddHandler line.OnVisibleChanged, AddressOf Line_OnVisibleChanged
        AddHandler line.OnLabelChanged, AddressOf Line_OnLabelChanged

        'define the torque line.
        line = New PerformanceGraphLine
        line.Label = "Torque (%)"
        line.Minimum = 0
        line.Maximum = 100
        line.ScaleTickFreq = 10
        line.Color = Color.MediumBlue
        Graph.AddLine(line)

        'attach to line events.
        AddHandler line.OnEnabledChanged, AddressOf Line_OnEnabledChanged
        AddHandler line.OnVisibleChanged, AddressOf Line_OnVisibleChanged
        AddHandler line.OnLabelChanged, AddressOf Line_OnLabelChanged

        'define the CFM line.
        line = New PerformanceGraphLine
        line.Label = "CFM"
        line.Minimum = 0
        line.Maximum = 100
        line.ScaleTickFreq = 10
        line.AutoAdjustMaximum = True
        line.Color = Color.OrangeRed
        Graph.AddLine(line)

        'attach to line events.
        AddHandler line.OnEnabledChanged, AddressOf Line_OnEnabledChanged
        AddHandler line.OnVisibleChanged, AddressOf Line_OnVisibleChanged
        AddHandler line.OnLabelChanged, AddressOf Line_OnLabelChanged

        'define the Watts line.
        line = New PerformanceGraphLine
        line.Label = "Power (watts)"
        line.Minimum = 0 'watts
        line.Maximum = 1200
        line.ScaleTickFreq = 10
        line.AutoAdjustMaximum = True
        line.Color = Color.SaddleBrown
        Graph.AddLine(line)

        'attach to line events.
        AddHandler line.OnEnabledChanged, AddressOf Line_OnEnabledChanged
        AddHandler line.OnVisibleChanged, AddressOf Line_OnVisibleChanged
        AddHandler line.OnLabelChanged, AddressOf Line_OnLabelChanged

        'define the Temperature line.
        line = New PerformanceGraphLine
        line.Label = "Temperature (C)"
        line.Minimum = 10 'C
        line.Maximum = 40
        line.ScaleTickFreq = 10
        ' Temperature is the only line that also auto-adjusts its minimum, starting from the 10 to
        ' 40 range set above.
        line.AutoAdjustMinimum = True
        line.AutoAdjustMaximum = True
        line.Color = Color.Firebrick

        'Temperature measured in deg Celcius.
        'Convert formula from Fahrenheit to Celcius: (°F - 32) * 5/9 = °C
        'Convert formula from Celcius to Fahrenheit: (°C * 9/5) + 32 = °F

        Graph.AddLine(line)

        'attach to line events.
        AddHandler line.OnEnabledChanged, AddressOf Line_OnEnabledChanged
        AddHandler line.OnVisibleChanged, AddressOf Line_OnVisibleChanged
        AddHandler line.OnLabelChanged, AddressOf Line_OnLabelChanged

        'define the Voltage line.
        line = New PerformanceGraphLine
        line.Label = "Voltage (V)"
        line.Minimum = 0
        line.Maximum = 450
        line.ScaleTickFreq = 10
        line.AutoAdjustMaximum = True
        line.Color = Color.Teal
        Graph.AddLine(line)

        'attach to line events.
        AddHandler line.OnEnabledChanged, AddressOf Line_OnEnabledChanged
        AddHandler line.OnVisibleChanged, AddressOf Line_OnVisibleChanged
        AddHandler line.OnLabelChanged, AddressOf Line_OnLabelChanged

        'define the efficiency line.
        line = New PerformanceGraphLine
        line.Label = "Efficiency (%)"
        line.Minimum = 0
        line.Maximum = 100
        line.ScaleTickFreq = 10
        line.AutoAdjustMaximum = True
        line.Color = Color.DarkViolet
        Graph.AddLine(line)

        'attach to line events.
        AddHandler line.OnEnabledChanged, AddressOf Line_OnEnabledChanged
        AddHandler line.OnVisibleChanged, AddressOf Line_OnVisibleChanged
        AddHandler line.OnLabelChanged, AddressOf Line_OnLabelChanged
    End Sub

    ''' <summary>
    ''' Each row gets five subitems for Last, Min, Max, Avg and Samples, in the column order of
    ''' listLines, and its line in Tag. Every row starts checked.
    ''' </summary>
    Private Sub PopulateLineList()
        Dim item As ListViewItem
        Dim Index As Integer = 0

        'remove all items deleted.
        listLines.Items.Clear()

        ' Rows are created in Graph.Lines order, so row i holds Graph.Lines(i) until RemoveLine
        ' removes a row.
        For Each Line As PerformanceGraphLine In Graph.Lines
            item = New ListViewItem(Line.Label)
            item.Tag = Line

            ' A disabled line's row is greyed, as Line_OnEnabledChanged also does later.
            If Line.Enabled Then
                item.ForeColor = Line.Color
            Else
                item.ForeColor = Color.LightGray
            End If

            item.Checked = True

            ' These placeholders make SubItems(1) to SubItems(5) exist for UpdateSampleData to
            ' overwrite. SubItems(0) is the label.
            item.SubItems.Add("-")
            item.SubItems.Add("-")
            item.SubItems.Add("-")
            item.SubItems.Add("-")
            item.SubItems.Add("-")

            Me.listLines.Items.Add(item)

            Index += 1
        Next
    End Sub

    ''' <summary>
    ''' Only the line's list row is removed. Graph.Lines is not changed.
    ''' </summary>
    Public Sub RemoveLine(ByVal Line As PerformanceGraphLine)
        ' Lines are matched by reference against each row's Tag. Only the first match is removed,
        ' and a line with no row is ignored. Afterward the log header and log rows leave out that
        ' line's column, but LineData still exports all seven, because it reads Graph.Lines.
        For Index As Integer = 0 To listLines.Items.Count - 1
            If Line Is listLines.Items.Item(Index).Tag Then
                listLines.Items.RemoveAt(Index)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' The graph is set first and then the value is pushed into tbYAxis. That write can raise
    ''' tbYAxis_ValueChanged, which calls back here with the same number. The second pass writes an
    ''' equal value, which ends the cycle.
    ''' </summary>
    Public Sub YAxisMaximum(ByVal max As Single)
        If Not Graph Is Nothing Then
            Graph.YAxisMaximum = max
            Me.tbYAxis.Value = Convert.ToDecimal(max)
        End If
    End Sub

    ''' <summary>
    ''' The two counts are boxed into an Object array that matches the two Object parameters of
    ''' UpdateSampleDataDelegateType.
    ''' </summary>
    Private Sub graph_OnDataSample(ByVal sender As PerformanceGraph, ByVal totalSamples As Integer, ByVal samplesOnGraph As Integer) Handles Graph.OnDataSample
        Try
            ' SyncLock serialises overlapping sample callbacks. The disposed check avoids invoking
            ' onto a control that is being torn down.
            SyncLock Me
                If Me.IsDisposed = False And Me.Disposing = False Then
                    Dim args(1) As Object
                    args(0) = totalSamples
                    args(1) = samplesOnGraph
                    ' Control.Invoke runs UpdateSampleData on the control's thread and blocks this
                    ' callback until it returns.
                    Me.Invoke(UpdateSampleDataDelegate, args)
                End If
            End SyncLock
        Catch ex As Exception
            'Not sure if there will ever be an exception because of the invoke.
            'However, due to the really short sample rate of the graph and the
            'short possibility the Me.Disposed contition is missed, adding error hadling.
        End Try
    End Sub

    Private Sub Graph_OnSampleRateChanged(ByVal sender As PerformanceGraph, ByVal rate As PerformanceGraph.SampleRateOptions) Handles Graph.OnSampleRateChanged
        ' Each item is checked only when the rate equals its own option, so at most one speed item
        ' is checked.
        mnuSpeedFast.Checked = rate = PerformanceGraph.SampleRateOptions.Fast
        mnuSpeedMedium.Checked = rate = PerformanceGraph.SampleRateOptions.Medium
        mnuSpeedRunning.Checked = rate = PerformanceGraph.SampleRateOptions.Running
        mnuSpeedSlow.Checked = rate = PerformanceGraph.SampleRateOptions.Slow
        mnuSpeedLong.Checked = rate = PerformanceGraph.SampleRateOptions.VerySlow
        RaiseEvent OnSampleRateChanged(Me, rate)
    End Sub

    ''' <summary>
    ''' Turned on and off by SetFileLogging. UpdateSampleData also clears it if the log file no
    ''' longer exists.
    ''' </summary>
    Dim m_EnableFileLogging As Boolean = False
    Dim m_LogFileName As String
    ''' <summary>
    ''' The same delimiter is used for the header in SetFileLogging and for each logged row, so the
    ''' columns line up.
    ''' </summary>
    Const m_LogFileDelim As String = ","

    ''' <summary>
    ''' While m_HScrollPageOffset is 0, the scroll bar follows the newest data. For example, 200
    ''' total samples with 50 on the graph give Maximum 200, Value 151 and LargeChange 50, so the
    ''' thumb covers samples 151 to 200. When the user has scrolled back, the bar is left alone so
    ''' the view does not jump.
    ''' </summary>
    Private Sub UpdateSampleData(ByVal totalSamples As Object, ByVal samplesOnGraph As Object)
        Try
            Dim samplesOnGraphPerPage As Integer
            Dim maxSamples As Integer

            If m_HScrollPageOffset = 0 Then
                samplesOnGraphPerPage = CInt(samplesOnGraph)
                maxSamples = CInt(totalSamples)

                If samplesOnGraphPerPage > 0 Then
                    'turn on scrollbar.
                    graphHScroll.Maximum = maxSamples
                    graphHScroll.Value = maxSamples - samplesOnGraphPerPage + 1
                    graphHScroll.LargeChange = samplesOnGraphPerPage
                    graphHScroll.SmallChange = samplesOnGraphPerPage
                Else
                    ' With no samples on the graph, the bar collapses back to a single position.
                    graphHScroll.Maximum = 1
                    graphHScroll.Value = 1
                End If
            End If

            'process the line data.
            With listLines.Items
                ' The statistics follow the row order, and each row reaches its line through Tag,
                ' so rows removed by RemoveLine are simply skipped.
                For i As Integer = 0 To .Count - 1
                    Dim line As PerformanceGraphLine

                    line = CType(.Item(i).Tag, PerformanceGraphLine)

                    ' Values is Nothing before a line has any samples, so its row shows dashes and
                    ' a sample count of 0.
                    If Not line.Values Is Nothing Then
                        ' Last and Avg use two decimals, while Min and Max use four.
                        ' LineSampleText turns a NaN into a dash.
                        .Item(i).SubItems(1).Text = LineSampleText(line.Value, "N2")
                        .Item(i).SubItems(2).Text = LineSampleText(line.MinValue, "N4")
                        .Item(i).SubItems(3).Text = LineSampleText(line.MaxValue, "N4")
                        .Item(i).SubItems(4).Text = LineSampleText(line.AvgValue, "N2")
                        .Item(i).SubItems(5).Text = line.ValidSamples.ToString
                    Else
                        .Item(i).SubItems(1).Text = "-"
                        .Item(i).SubItems(2).Text = "-"
                        .Item(i).SubItems(3).Text = "-"
                        .Item(i).SubItems(4).Text = "-"
                        .Item(i).SubItems(5).Text = "0"
                    End If
                Next
            End With

            'if there is file logging then log the last data.
            If m_EnableFileLogging Then
                ' If the log file has been moved or deleted, logging switches off here and only
                ' the logging part of this call is skipped. The row statistics above have already
                ' been updated.
                If System.IO.File.Exists(m_LogFileName) = False Then
                    m_EnableFileLogging = False
                    Exit Sub
                End If

                Dim strLog As String = ""
                Dim time As Double = 0

                If Not Graph.TimeGridTimeOffset Is Nothing Then
                    ' The timestamp is the newest entry of TimeGridTimeOffset minus
                    ' TimeGridTimeStart. For example, a last offset of 12.5 with a start of 2.0 is
                    ' logged as 10.5000.
                    time = Graph.TimeGridTimeOffset(Graph.TimeGridTimeOffset.Length - 1) - Graph.TimeGridTimeStart
                End If

                'log the timestamp.
                strLog = time.ToString("F4")

                'log the line data.
                For i As Integer = 0 To listLines.Items.Count - 1
                    Dim line As PerformanceGraphLine = CType(listLines.Items.Item(i).Tag, PerformanceGraphLine)

                    ' A NaN value still writes a delimiter with an empty field, so every row keeps
                    ' one field per listed line.
                    If line.Value.Equals(Single.NaN) Then
                        strLog &= m_LogFileDelim
                    Else
                        strLog &= m_LogFileDelim & line.Value.ToString("F4")
                    End If
                Next

                'log the mark.
                strLog &= m_LogFileDelim
                If Not Graph.TimeMarkerPosition Is Nothing Then
                    If Not GraphLineTorque.Values Is Nothing Then
                        ' The mark field gets the time only when the last entry in
                        ' TimeMarkerPosition equals the torque line's last sample index. For
                        ' example, 120 torque values and a last marker at 119 mark this row.
                        ' Earlier markers are not checked.
                        If Graph.TimeMarkerPosition(Graph.TimeMarkerPosition.Length - 1) = GraphLineTorque.Values.Length - 1 Then
                            strLog &= time.ToString("F4")
                        End If
                    End If
                End If

                'Add it to the log file.
                Dim log As New System.IO.StreamWriter(m_LogFileName, True)
                ' The file is opened in append mode and closed again for each sample, so each row
                ' reaches the disk before the next sample arrives.
                log.WriteLine(strLog)
                log.Close()
            End If
        Catch ex As Exception
            ' Because Invoke is synchronous, the sampling callback waits until this message box is
            ' dismissed.
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Function LineSampleText(ByVal sample As Single, ByVal format As String) As String
        ' Equals is used because NaN = NaN is False in .NET, while NaN.Equals(NaN) is True.
        If sample.Equals(Single.NaN) Then
            Return "-"
        Else
            Return sample.ToString(format)
        End If
    End Function

    ''' <summary>
    ''' This counts the samples between the right edge of the view and the newest sample, so 0 means
    ''' the view follows live data. It is reset by Clear and by scrolling near the end.
    ''' </summary>
    Dim m_HScrollPageOffset As Integer = 0

    ''' <summary>
    ''' The delegate is created once and reused by every Invoke. Its Object parameters are unboxed
    ''' in UpdateSampleData with CInt.
    ''' </summary>
    Private UpdateSampleDataDelegate As UpdateSampleDataDelegateType = AddressOf UpdateSampleData
    Private Delegate Sub UpdateSampleDataDelegateType(ByVal totalSamples As Object, ByVal samplesOnGraph As Object)

    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        If e.Button Is tbtnPrintSetup Then
            'display print setup.
            Graph.PrintSetup()

        ElseIf e.Button Is tbtnPrintPreview Then
            'display print preview.
            Graph.PrintPreview()

        ElseIf e.Button Is tbtnPrint Then
            'display print dialog.
            Graph.PrintDocument(True)

        ElseIf e.Button Is tbtnStart Then
            'process start.
            Graph.Running = True

        ElseIf e.Button Is tbtnStop Then
            'process pause.
            Graph.Running = False

        ElseIf e.Button Is tbtnClear Then
            'process clear.
            Graph.ResetGraph()
            ' After a reset, the view follows live data again, so UpdateSampleData resumes moving
            ' the scroll bar.
            m_HScrollPageOffset = 0

        ElseIf e.Button Is tbtnCopy Then
            'process copy.
            Cursor.Current = Cursors.WaitCursor
            ExportToClipboard()
            Cursor.Current = Cursors.Default

        ElseIf e.Button Is tbtnSave Then
            'process save.
            Cursor.Current = Cursors.WaitCursor
            ExportToDisk()
            Cursor.Current = Cursors.Default

        ElseIf e.Button Is tbtnLogToFile Then
            'process file logging.
            tbtnLogToFile.Pushed = Not tbtnLogToFile.Pushed
            ' The button is toggled first. SetFileLogging pushes it back up if the file dialog is
            ' cancelled.
            SetFileLogging(tbtnLogToFile.Pushed)

        ElseIf e.Button Is tbtnToggleBufferMeter Then
            'process buffer indicator.
            Graph.BufferIndicatorEnabled = Not Graph.BufferIndicatorEnabled
            ' The button is read back from the graph rather than simply flipped, so the two cannot
            ' drift apart.
            tbtnToggleBufferMeter.Pushed = Graph.BufferIndicatorEnabled

        ElseIf e.Button Is tbtnMarker Then
            'process marker
            Graph.SetTimeMarker(1)

        End If
    End Sub

    Private Sub tbYAxis_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbYAxis.ValueChanged
        Try
            YAxisMaximum(Convert.ToSingle(Me.tbYAxis.Value))
        Catch ex As Exception
            'ignore exceptions.
        End Try
    End Sub

    Private Sub mnuSpeedLong_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSpeedLong.Click
        ' The menu check marks are not set here. They are updated by Graph_OnSampleRateChanged.
        Graph.SampleRate = PerformanceGraph.SampleRateOptions.VerySlow
    End Sub

    Private Sub mnuSpeedSlow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSpeedSlow.Click
        Graph.SampleRate = PerformanceGraph.SampleRateOptions.Slow
    End Sub

    Private Sub mnuSpeedMedium_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSpeedMedium.Click
        Graph.SampleRate = PerformanceGraph.SampleRateOptions.Medium
    End Sub

    Private Sub mnuSpeedFast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSpeedFast.Click
        Graph.SampleRate = PerformanceGraph.SampleRateOptions.Fast
    End Sub

    Private Sub mnuSpeedRunning_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSpeedRunning.Click
        Graph.SampleRate = PerformanceGraph.SampleRateOptions.Running
    End Sub

    Private Sub mnuMarkerSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMarkerSet.Click
        Me.Graph.SetTimeMarker(-1)
    End Sub

    Private Sub mnuMarkerClearAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMarkerClearAll.Click
        Me.Graph.ClearTimeMarkers()
    End Sub

    Private Sub mnuMarkerClearVisible_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMarkerClearVisible.Click
        Me.Graph.ClearTimeMarkerVisible()
    End Sub

    ''' <summary>
    ''' If the dialog is cancelled, the method returns before the three-argument overload runs, so
    ''' m_EnableFileLogging keeps its old value.
    ''' </summary>
    Public Sub SetFileLogging(ByVal enabled As Boolean)
        Dim filename As String = Nothing
        Dim append As Boolean = False

        If enabled Then
            'select the filename.
            Dim file As New SaveFileDialog
            file.FileName = "ECM Performance Log.csv"
            file.DefaultExt = ".csv"
            file.Filter = "CSV files (*.csv)|*.csv|Text files (*.txt)|*.txt|All files (*.*)|*.*"

            If file.ShowDialog() = DialogResult.OK Then
                filename = file.FileName
            Else
                enabled = False
                tbtnLogToFile.Pushed = False
                Exit Sub
            End If

            tbtnLogToFile.ToolTipText = "Click to stop - Actively Logging to " & filename
        Else
            tbtnLogToFile.ToolTipText = "Turn on Active File Logging"
        End If

        ' Append is always False from here, so enabling logging from the toolbar overwrites the
        ' chosen file and writes a new header.
        SetFileLogging(enabled, filename, append)
    End Sub

    ''' <summary>
    ''' Without append, an existing file is overwritten and the header is written: Time, one column
    ''' per listed line's label, then Mark. This matches the row layout in UpdateSampleData. With
    ''' append, the file is only created if missing and no header is written.
    ''' </summary>
    Public Sub SetFileLogging(ByVal enabled As Boolean, ByVal filename As String, ByVal append As Boolean)
        ' The flag is set first, so disabling only clears it and leaves the file as it is.
        m_EnableFileLogging = enabled

        If enabled Then
            m_LogFileName = filename

            'create the log to file that it new.
            Dim file As New System.IO.StreamWriter(filename, append)

            ' A new log gets a title line with the current date and time, a blank line, and then
            ' the column header.
            If append = False Then
                'add header to file.
                file.WriteLine("ECM Performance Monitor Log.  Started " & Now.ToLongDateString & " at " & Now.ToLongTimeString)
                file.WriteLine()

                Dim header As String

                header = "Time"

                ' The header columns come from the list rows, in the same order UpdateSampleData
                ' walks them, so each row's values fall under the right label.
                For i As Integer = 0 To listLines.Items.Count - 1
                    header &= m_LogFileDelim & CType(listLines.Items.Item(i).Tag, PerformanceGraphLine).Label
                Next

                header &= m_LogFileDelim & "Mark"

                file.WriteLine(header)
            End If

            ' The file is closed at once. Creating it here also lets the File.Exists check in
            ' UpdateSampleData pass, and each sample reopens the file to append.
            file.Close()
        End If
    End Sub

    Private Sub ExportToClipboard()
        Dim gx As New frmGraphPrintingOptions

        ' The options dialog chooses between line data as tab-separated text and a bitmap of the
        ' graph at its current on-screen size.
        If gx.ShowDialog() = DialogResult.OK Then
            If gx.GraphMode = frmGraphPrintingOptions.GraphModeOptions.LineData Then
                'output to clipboard in tabbed delim format.
                Clipboard.SetDataObject(LineData(Microsoft.VisualBasic.ControlChars.Tab))
                MessageBox.Show("Line Data copied to the clipboard using TAB delimiters.", "Data Copied", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                'output to clipboard in bitmap format.
                Dim bitmap As Bitmap = Graph.GetGraphAsBitmap(New Rectangle(0, 0, Graph.Width, Graph.Height), gx.ShowLegend, gx.ShowDateTime, gx.PrintingNotes)

                If Not bitmap Is Nothing Then
                    Clipboard.SetDataObject(bitmap)
                End If

                MessageBox.Show("Graph copied to the clipboard in image format.", "Graph Copied", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub

    Private Sub ExportToDisk()
        Dim gx As New frmGraphPrintingOptions

        If gx.ShowDialog() = DialogResult.OK Then
            If gx.GraphMode = frmGraphPrintingOptions.GraphModeOptions.LineData Then
                'save to file in CSV format.
                Dim file As New SaveFileDialog
                file.DefaultExt = ".csv"
                file.Filter = "CSV files (*.csv)|*.csv|Text files (*.txt)|*.txt|All files (*.*)|*.*"
                file.FileName = "ECM Performance Data.csv"

                If file.ShowDialog() = DialogResult.OK Then
                    ' The same text as the clipboard export, but comma-separated, and written over
                    ' any existing file.
                    Dim output As String = LineData(",")

                    Dim log As New System.IO.StreamWriter(file.FileName, False)
                    log.Write(output)
                    log.Close()
                End If

                ' The save dialog is disposed whether or not the user confirmed it.
                file.Dispose()
            Else
                'save to file in bitmap format.
                Dim file As New SaveFileDialog
                file.DefaultExt = ".jpg"
                file.Filter = "JPG files (*.jpg)|*.jpg|All files (*.*)|*.*"
                file.FileName = "ECM Performance Graph.jpg"

                If file.ShowDialog() = DialogResult.OK Then
                    Dim bitmap As Bitmap = Graph.GetGraphAsBitmap(New Rectangle(0, 0, Graph.Width, Graph.Height), gx.ShowLegend, gx.ShowDateTime, gx.PrintingNotes)

                    If Not bitmap Is Nothing Then
                        bitmap.Save(file.FileName)
                        ' The bitmap is disposed after saving. The clipboard path keeps its bitmap
                        ' because it is handed to the clipboard.
                        bitmap.Dispose()
                    End If
                End If

                file.Dispose()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns an empty string unless Graph.Lines holds exactly the seven distinct LineIndex
    ''' values. Columns come from Graph.Lines rather than the list rows, so RemoveLine does not
    ''' affect this export.
    ''' </summary>
    Private Function LineData(ByVal delim As String) As String
        'this routine will create a line data string with delim as the delimeter between values.

        Dim output As String = ""
        'check only allow when line count has been initalized.
        Dim maxLineCount As Integer = [Enum].GetValues(GetType(LineIndex)).Cast(Of LineIndex)().Distinct().Count()

        If Graph.Lines.Count = maxLineCount And Graph.Lines.Count > 0 Then
            Dim builder As New System.Text.StringBuilder
            Dim SampleCount As Integer = 0
            ' The row count is taken from the first line (Speed). Any line with fewer values gets
            ' empty fields in the later rows.
            If Not Graph.Lines.Item(0).Values Is Nothing Then SampleCount = Graph.Lines.Item(0).Values.Length
            Dim value As String = ""
            Dim BeforeMarker As Boolean

            Dim LineCount As Integer = maxLineCount

            Dim SampleTime As Double
            Dim valueFound As Boolean

            builder.Append("Time")

            'output the header.
            For LineIndex As Integer = 0 To LineCount - 1
                ' The loop variable shadows the LineIndex enum inside this function, so these are
                ' plain positions 0 to 6.
                builder.Append(delim & Graph.Lines.Item(LineIndex).Label)
            Next

            'now add in a marker column.
            builder.Append(delim & "Mark")
            builder.Append(ControlChars.CrLf)

            'add all the values...
            For SampleIndex As Integer = 0 To SampleCount - 1
                'add the timestamp.
                SampleTime = Graph.TimeGridTimeOffset(SampleIndex) - Graph.TimeGridTimeStart
                ' TimeGridTimeOffset is indexed by sample, so it must hold at least as many
                ' entries as the Speed line has values.
                builder.Append(SampleTime.ToString("F4"))

                For LineIndex As Integer = 0 To LineCount - 1
                    value = ""

                    If Not Graph.Lines.Item(LineIndex).Values Is Nothing Then
                        If Graph.Lines.Item(LineIndex).Values.Length > SampleIndex Then
                            If Graph.Lines.Item(LineIndex).Values(SampleIndex).Equals(Single.NaN) = False Then
                                ' Values use the default ToString here, unlike the fixed four
                                ' decimals in the live log.
                                value = Graph.Lines.Item(LineIndex).Values(SampleIndex).ToString
                            End If
                        End If
                    End If

                    builder.Append(delim & value)
                Next

                'check for marker.
                BeforeMarker = False

                If Not Graph.TimeMarkerPosition Is Nothing Then
                    For MarkerIndex As Integer = 0 To Graph.TimeMarkerPosition.Length - 1
                        ' Every marker is checked, so a row is marked when any marker sits on its
                        ' sample index. For example, markers at 5 and 40 mark rows 5 and 40.
                        If Graph.TimeMarkerPosition(MarkerIndex) = SampleIndex Then
                            BeforeMarker = True
                        End If
                    Next
                End If

                ' Unmarked rows get no Mark field at all, so they have one field fewer than marked
                ' rows.
                If BeforeMarker Then
                    builder.Append(delim & SampleTime.ToString("F4"))
                End If

                'terminate the row.
                builder.Append(ControlChars.CrLf)
            Next

            ' The result ends with CrLf after the last row.
            output = builder.ToString
        End If

        'return results.
        Return output
    End Function

    Private Sub listLines_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles listLines.ItemCheck
        Dim line As PerformanceGraphLine

        line = CType(listLines.Items.Item(e.Index).Tag, PerformanceGraphLine)

        ' A disabled line cannot be checked. The new state is forced back to Unchecked, and the
        ' method returns before the visibility change and the refresh.
        If line.Enabled = False And e.NewValue = CheckState.Checked Then
            'data could not be logged on this line so
            'disallow changes.
            e.NewValue = CheckState.Unchecked
            Exit Sub
        End If

        ' The flag is False while Line_OnVisibleChanged sets Checked from the line. This stops the
        ' change from being written back to line.Visible.
        If m_AllowListItemLineUpdate Then
            If e.NewValue = CheckState.Checked Then
                line.Visible = True
            Else
                line.Visible = False
            End If
        End If

        ' The graph is redrawn after every accepted check change, even when the flag skips the
        ' visibility update.
        Graph.RefreshGraph()
    End Sub

    ''' <summary>
    ''' The first selected row selects its line.
    ''' </summary>
    Private Sub listLines_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles listLines.SelectedIndexChanged
        ' If nothing is selected, Graph.SelectedLine keeps its previous value.
        If Me.listLines.SelectedIndices Is Nothing = False Then
            If Me.listLines.SelectedIndices.Count > 0 Then
                Dim index As Integer = Me.listLines.SelectedIndices(0)

                If index >= 0 Then
                    Graph.SelectedLine = CType(listLines.Items.Item(index).Tag, PerformanceGraphLine)
                End If
            End If
        End If
    End Sub

    Private Sub graphHScroll_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles graphHScroll.Scroll
        Dim newOffset As Integer

        ' This gives the samples between the last visible position and Maximum. For example,
        ' Maximum 200, LargeChange 50 and Value 101 put the last visible sample at 150, so the
        ' offset is 50.
        newOffset = graphHScroll.Maximum - (graphHScroll.Value + graphHScroll.LargeChange - 1)

        If m_HScrollPageOffset <> newOffset Then
            Dim pageOffset As Integer = 0
            Dim pageScrollLimit As Integer = 10

            m_HScrollPageOffset = newOffset

            'A problem exists in displaying the last samples on the
            'screen properly and the first samples on the screen properly
            'for the horizontal scroll bar.  This is overcome by limiting
            'the scrolling when the code gets to within 10 samples, i.e.
            'if the end of the graph is within 10 samples, then lock
            'the graph with no scroll.

            If graphHScroll.Maximum > (graphHScroll.Value + graphHScroll.LargeChange - 1) + pageScrollLimit Then
                ' Continuing the example, 200 > 150 + 10, so SetScroll receives 150. With Value
                ' 145, the last visible sample is 194 and 200 is not above 204, so the offset
                ' resets and SetScroll receives 0.
                pageOffset = graphHScroll.Value + graphHScroll.LargeChange - 1
            Else
                'reset page offset.
                m_HScrollPageOffset = 0
            End If

            Graph.SetScroll(pageOffset)
        End If
    End Sub

    ''' <summary>
    ''' Enabling a line restores its colour but leaves the row unchecked. Disabling it unchecks the
    ''' row, which goes through listLines_ItemCheck and hides the line. Every row is scanned, with
    ''' no early exit.
    ''' </summary>
    Private Sub Line_OnEnabledChanged(ByVal sender As PerformanceGraphLine, ByVal enabled As Boolean)
        If Graph.Lines Is Nothing = False Then
            For Index As Integer = 0 To listLines.Items.Count - 1
                If sender Is listLines.Items.Item(Index).Tag Then
                    If enabled Then
                        listLines.Items.Item(Index).ForeColor = sender.Color
                    Else
                        listLines.Items.Item(Index).Checked = False
                        listLines.Items.Item(Index).ForeColor = Color.LightGray
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Only the row text follows the new label. A log header that has already been written keeps
    ''' the old name.
    ''' </summary>
    Private Sub Line_OnLabelChanged(ByVal sender As PerformanceGraphLine, ByVal NewValue As String)
        If Graph.Lines Is Nothing = False Then
            For Index As Integer = 0 To listLines.Items.Count - 1
                If sender Is listLines.Items.Item(Index).Tag Then
                    listLines.Items.Item(Index).Text = NewValue
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Cleared only while Line_OnVisibleChanged updates a row. listLines_ItemCheck reads it to
    ''' break the loop between check marks and visibility.
    ''' </summary>
    Dim m_AllowListItemLineUpdate As Boolean = True

    Private Sub Line_OnVisibleChanged(ByVal sender As PerformanceGraphLine, ByVal visible As Boolean)
        'associate the list item with the corresponding line on the graph.
        m_AllowListItemLineUpdate = False

        If Graph.Lines Is Nothing = False Then
            For Index As Integer = 0 To listLines.Items.Count - 1
                If sender Is listLines.Items.Item(Index).Tag Then
                    ' The row is set from sender.Visible, the line's current state, rather than
                    ' from the visible argument.
                    listLines.Items.Item(Index).Checked = sender.Visible
                    Exit For
                End If
            Next
        End If

        m_AllowListItemLineUpdate = True
    End Sub

    ''' <summary>
    ''' Keeps the thumb at the same distance from the newest sample. For example, Maximum 200,
    ''' offset 0 and LargeChange 50 give 151, which is then clamped between Minimum and Maximum.
    ''' </summary>
    Private Sub graphHScroll_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles graphHScroll.Resize
        'need set the new value to the right most position always.
        Dim value As Integer

        value = graphHScroll.Maximum - m_HScrollPageOffset - graphHScroll.LargeChange + 1
        value = Math.Min(Math.Max(value, graphHScroll.Minimum), graphHScroll.Maximum)
        graphHScroll.Value = value
    End Sub

    Private Sub Graph_OnRunStateChanged(ByVal sender As PerformanceGraph, ByVal running As Boolean) Handles Graph.OnRunStateChanged
        ' Relays the graph's run state so hosts of this control can react without reaching into
        ' Graph.
        RaiseEvent OnRunStateChanged(Me, running)
    End Sub

#End Region


End Class
