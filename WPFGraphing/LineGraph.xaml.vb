' Plots up to seven live measurements on a scrolling chart and exports them as images, printouts,
' CSV text or clipboard data. Callers push values with UpdateLine into per-type lists. Each
' DispatcherTimer tick shifts the 100-unit X window by one, appends the newest value of each list
' to the bound point collections and passes it to the legend. The legend's events decide which
' series sit on the chart, and which line sets the Y axis title and range. Markers are extra
' two-point series kept in markers; their X is matched against sample times when data is exported
' or logged. While file logging is on, SetFileLogging writes the header once and UpdateLog appends
' a row on each tick.
Imports System
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Documents
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports System.Windows.Threading
Imports System.Windows.Xps
Imports System.Windows.Xps.Packaging
Imports C1.WPF.C1Chart

Partial Public Class LineGraph
    Inherits System.Windows.Controls.UserControl

#Region " Class Level Members (Data and Variables) "

#Region " Timer Variables "
    ''' <summary>
    ''' When True, each timer tick appends a row to logFileName through UpdateLog. It is set through
    ''' EnableFileLogging and cleared by UpdateLog or SetFileLogging.
    ''' </summary>
    Private _enableFileLogging As Boolean = False
    ''' <summary>
    ''' Path chosen in SetFileLogging's save dialog. It is empty until a file is picked and is kept
    ''' after logging is turned off.
    ''' </summary>
    Private logFileName As String = String.Empty
    Private dt As DispatcherTimer
    ''' <summary>
    ''' Tick period read when the constructor creates the timer and rewritten by the sample-rate
    ''' menu handlers. A menu item checked while the XAML loads sets it before the timer exists.
    ''' </summary>
    Private interval As Double = 1000 'milliseconds.  Set at 1000 to ensure monitor works even if user doesn't set it.
#End Region

#Region " Performance Monitor Markers "
    ''' <summary>
    ''' Vertical marker series added by mnuSetMarker_Click. Each holds two points sharing one X, and
    ''' that X is what LineData and UpdateLog compare against sample times.
    ''' </summary>
    Private markers As New ObservableCollection(Of XYDataSeries)
#End Region

#Region " Performance Monitor Lines "
    ''' <summary>
    ''' Plotted points, bound as ItemsSource of the matching ds series. dt_Tick keeps each at 100
    ''' points, one per X unit of the visible window.
    ''' </summary>
    Private ptsSpeed As New ObservableCollection(Of Point)
    Private ptsTorque As New ObservableCollection(Of Point)
    Private ptsCFM As New ObservableCollection(Of Point)
    Private ptsPower As New ObservableCollection(Of Point)
    Private ptsTemperature As New ObservableCollection(Of Point)
    Private ptsVoltage As New ObservableCollection(Of Point)
    Private ptsEfficiency As New ObservableCollection(Of Point)
#End Region

#Region " Live Data Points "
    ''' <summary>
    ''' Values pushed by UpdateLine. X is always 0 and only the newest entry's Y is read on each
    ''' tick, so a value keeps being plotted until a newer one arrives.
    ''' </summary>
    Private speed As New List(Of Point)
    Private torque As New List(Of Point)
    Private cfm As New List(Of Point)
    Private power As New List(Of Point)
    Private temp As New List(Of Point)
    Private volt As New List(Of Point)
    Private eff As New List(Of Point)
#End Region

#Region " Data Series "
    ''' <summary>
    ''' One chart series per measurement type. Each is on the chart only after legend_LineAdded has
    ''' added it and until legend_LineRemoved takes it out.
    ''' </summary>
    Private dsSpeed As New C1.WPF.C1Chart.XYDataSeries
    Private dsTorque As New C1.WPF.C1Chart.XYDataSeries
    Private dsCFM As New C1.WPF.C1Chart.XYDataSeries
    Private dsPower As New C1.WPF.C1Chart.XYDataSeries
    Private dsTemperature As New C1.WPF.C1Chart.XYDataSeries
    Private dsVoltage As New C1.WPF.C1Chart.XYDataSeries
    Private dsEfficiency As New C1.WPF.C1Chart.XYDataSeries
#End Region

    ''' <summary>
    ''' Printer and page choices kept between runs of btnPrintSetup_Click; PageSettings starts as
    ''' Nothing.
    ''' </summary>
    Private PrinterSettings As New System.Drawing.Printing.PrinterSettings
    Private PageSettings As System.Drawing.Printing.PageSettings
    ''' <summary>
    ''' Default Y range, pushed to the slider at the end of the constructor.
    ''' </summary>
    Private _yAxisMaximum As Integer = 3000

#End Region

#Region " Constructor "
    ''' <summary>
    ''' Sets the axes, styles and binds the seven series, and seeds them with zero points. It then
    ''' creates the timer without starting it and hooks the legend events. The series reach the
    ''' chart only through legend_LineAdded.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

#Region " Set Default Properties "
        ' initialize Chart properties
        performanceGraph.View.AxisX.Min = -100
        ' X spans 100 units ending at 0. Each tick moves both ends by 1, so X counts ticks and the
        ' window shows the last 100 of them.
        performanceGraph.View.AxisX.Max = 0
        performanceGraph.View.AxisY.Min = 0
        ' Takes the slider's value as set in XAML; YAxisMaximum at the end of the constructor then
        ' pushes 3000 to the slider.
        performanceGraph.View.AxisY.Max = yAxisSlider.Value

        ' Set the chart's X and Y value bindings
        dsSpeed.XValueBinding = New Binding("X")
        ' Points are plotted from their X and Y properties, and every series and marker here uses
        ' the same two bindings.
        dsSpeed.ValueBinding = New Binding("Y")
        dsSpeed.ConnectionStrokeThickness = 1
        dsSpeed.ConnectionStroke = New Media.SolidColorBrush(Media.Colors.ForestGreen)

        dsTorque.XValueBinding = New Binding("X")
        dsTorque.ValueBinding = New Binding("Y")
        dsTorque.ConnectionStrokeThickness = 1
        dsTorque.ConnectionStroke = New Media.SolidColorBrush(Media.Colors.MediumBlue)

        dsCFM.XValueBinding = New Binding("X")
        dsCFM.ValueBinding = New Binding("Y")
        dsCFM.ConnectionStrokeThickness = 1
        dsCFM.ConnectionStroke = New Media.SolidColorBrush(Media.Colors.OrangeRed)

        dsPower.XValueBinding = New Binding("X")
        dsPower.ValueBinding = New Binding("Y")
        dsPower.ConnectionStrokeThickness = 1
        dsPower.ConnectionStroke = New Media.SolidColorBrush(Media.Colors.SaddleBrown)

        dsTemperature.XValueBinding = New Binding("X")
        dsTemperature.ValueBinding = New Binding("Y")
        dsTemperature.ConnectionStrokeThickness = 1
        dsTemperature.ConnectionStroke = New Media.SolidColorBrush(Media.Colors.Firebrick)

        dsVoltage.XValueBinding = New Binding("X")
        dsVoltage.ValueBinding = New Binding("Y")
        dsVoltage.ConnectionStrokeThickness = 1
        dsVoltage.ConnectionStroke = New Media.SolidColorBrush(Media.Colors.Teal)

        dsEfficiency.XValueBinding = New Binding("X")
        dsEfficiency.ValueBinding = New Binding("Y")
        dsEfficiency.ConnectionStrokeThickness = 1
        dsEfficiency.ConnectionStroke = New Media.SolidColorBrush(Media.Colors.DarkViolet)

#End Region

#Region " Initialize data "

        ' provide the points for charting
        For i As Integer = -100 To -1
            ' Seeds 100 zero points at X = -100 through -1, so each line starts as a flat baseline
            ' filling the window. The first tick trims X = -100 and adds X = 1.
            If i <> 0 Then ptsSpeed.Add(New Point(i, 0))
            If i <> 0 Then ptsTorque.Add(New Point(i, 0))
            If i <> 0 Then ptsCFM.Add(New Point(i, 0))
            If i <> 0 Then ptsPower.Add(New Point(i, 0))
            If i <> 0 Then ptsTemperature.Add(New Point(i, 0))
            If i <> 0 Then ptsVoltage.Add(New Point(i, 0))
            If i <> 0 Then ptsEfficiency.Add(New Point(i, 0))
        Next

        ' Binding the observable collections lets the chart redraw as dt_Tick adds and removes
        ' points.
        dsSpeed.ItemsSource = ptsSpeed
        dsTorque.ItemsSource = ptsTorque
        dsCFM.ItemsSource = ptsCFM
        dsPower.ItemsSource = ptsPower
        dsTemperature.ItemsSource = ptsTemperature
        dsVoltage.ItemsSource = ptsVoltage
        dsEfficiency.ItemsSource = ptsEfficiency

#End Region

#Region " Setup Dispatch Timer "
        dt = New DispatcherTimer()
        ' Uses interval as it stands after InitializeComponent, so a sample-rate item checked in
        ' XAML has already set it.
        dt.Interval = TimeSpan.FromMilliseconds(interval)
        ' A DispatcherTimer ticks on the UI thread, so dt_Tick can touch the chart and legend
        ' directly.
        AddHandler dt.Tick, New EventHandler(AddressOf dt_Tick)
#End Region

#Region " Add Event Handlers "
        ' The legend decides which series are shown; these three handlers map its DataLine events
        ' onto the chart.
        AddHandler legend.LineAdded, AddressOf legend_LineAdded
        AddHandler legend.LineRemoved, AddressOf legend_LineRemoved
        AddHandler legend.SelectionChanged, AddressOf legend_SelectionChanged
#End Region

        ' Goes through the property so the stored maximum and the slider both start at 3000.
        YAxisMaximum = _yAxisMaximum

    End Sub

    ''' <summary>
    ''' sender is taken as the selected DataLine, not the legend. Picking a line titles the Y axis
    ''' with its label and moves the slider to the line's Maximum, which Slider_ValueChanged copies
    ''' to the Y axis.
    ''' </summary>
    Public Sub legend_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs)
        If sender IsNot Nothing Then
            Dim selectedLine As DataLine = CType(sender, DataLine)
            Dim lbl As New Label
            lbl.Content = selectedLine.Label
            lbl.HorizontalAlignment = Windows.HorizontalAlignment.Center
            lbl.Foreground = New Media.SolidColorBrush(Colors.Black)
            lbl.FontWeight = FontWeights.Bold
            performanceGraph.View.AxisY.Title = lbl
            yAxisSlider.Value = selectedLine.Maximum
        End If
    End Sub

    Public Sub legend_LineRemoved(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The sender's Type picks which series leaves the chart. Its points stay in the pts
        ' collection and keep receiving ticks, so adding it again shows current data.
        Dim lineType As LineTypes = CType(sender, DataLine).Type
        Select Case lineType
            Case LineTypes.Speed : performanceGraph.Data.Children.Remove(dsSpeed)
            Case LineTypes.Torque : performanceGraph.Data.Children.Remove(dsTorque)
            Case LineTypes.CFM : performanceGraph.Data.Children.Remove(dsCFM)
            Case LineTypes.Power : performanceGraph.Data.Children.Remove(dsPower)
            Case LineTypes.Temperature : performanceGraph.Data.Children.Remove(dsTemperature)
            Case LineTypes.Voltage : performanceGraph.Data.Children.Remove(dsVoltage)
            Case LineTypes.Efficiency : performanceGraph.Data.Children.Remove(dsEfficiency)
        End Select

    End Sub

    Public Sub legend_LineAdded(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim lineType As LineTypes = CType(sender, DataLine).Type
        Select Case lineType
            ' Contains guards against adding the same series twice when the legend reports a line
            ' that is already shown.
            Case LineTypes.Speed : If Not performanceGraph.Data.Children.Contains(dsSpeed) Then performanceGraph.Data.Children.Add(dsSpeed)
            Case LineTypes.Torque : If Not performanceGraph.Data.Children.Contains(dsTorque) Then performanceGraph.Data.Children.Add(dsTorque)
            Case LineTypes.CFM : If Not performanceGraph.Data.Children.Contains(dsCFM) Then performanceGraph.Data.Children.Add(dsCFM)
            Case LineTypes.Power : If Not performanceGraph.Data.Children.Contains(dsPower) Then performanceGraph.Data.Children.Add(dsPower)
            Case LineTypes.Temperature : If Not performanceGraph.Data.Children.Contains(dsTemperature) Then performanceGraph.Data.Children.Add(dsTemperature)
            Case LineTypes.Voltage : If Not performanceGraph.Data.Children.Contains(dsVoltage) Then performanceGraph.Data.Children.Add(dsVoltage)
            Case LineTypes.Efficiency : If Not performanceGraph.Data.Children.Contains(dsEfficiency) Then performanceGraph.Data.Children.Add(dsEfficiency)
        End Select
    End Sub

    ''' <summary>
    ''' Each tick advances the X window by one and appends, for every measurement, the newest pushed
    ''' value at the new AxisX.Max, or 0 when none has arrived yet. All seven lines therefore share
    ''' one X per tick.
    ''' </summary>
    Public Sub dt_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' data values
        Dim val As Double = 0

        ' adjust the chart axes and marker lines
        performanceGraph.View.AxisX.Min += 1
        ' Example: the window -100..0 becomes -99..1, and this tick's points land at X = 1.
        performanceGraph.View.AxisX.Max += 1

        ' BeginUpdate and EndUpdate wrap the fourteen collection changes so the chart redraws once
        ' per tick.
        performanceGraph.BeginUpdate()

        ' adjust the series
        If ptsSpeed.Count > 99 Then ptsSpeed.RemoveAt(0)
        ' Only the newest pushed value counts; any values pushed before it since the last tick are
        ' never plotted.
        If speed.Count > 0 Then
            val = speed(speed.Count - 1).Y
        Else
            val = 0
        End If
        ' Trimming the oldest point once the count passes 99 keeps 100 points, matching the
        ' 100-unit window. After a clear, the count grows back to 100 before trimming starts
        ' again.
        ptsSpeed.Add(New Point(performanceGraph.View.AxisX.Max, val))
        ' The legend gets the same X and value as the chart point, so its record of the line
        ' matches what is drawn.
        legend.UpdateLine(LineTypes.Speed, performanceGraph.View.AxisX.Max, val)

        ' The same steps repeat for each measurement. val is reset per series, so an empty list
        ' never inherits the previous series' value.
        If ptsTorque.Count > 99 Then ptsTorque.RemoveAt(0)
        If torque.Count > 0 Then
            val = torque(torque.Count - 1).Y
        Else
            val = 0
        End If
        ptsTorque.Add(New Point(performanceGraph.View.AxisX.Max, val))
        legend.UpdateLine(LineTypes.Torque, performanceGraph.View.AxisX.Max, val)

        If ptsCFM.Count > 99 Then ptsCFM.RemoveAt(0)
        If cfm.Count > 0 Then
            val = cfm(cfm.Count - 1).Y
        Else
            val = 0
        End If
        ptsCFM.Add(New Point(performanceGraph.View.AxisX.Max, val))
        legend.UpdateLine(LineTypes.CFM, performanceGraph.View.AxisX.Max, val)

        If ptsPower.Count > 99 Then ptsPower.RemoveAt(0)
        If power.Count > 0 Then
            val = power(power.Count - 1).Y
        Else
            val = 0
        End If
        ptsPower.Add(New Point(performanceGraph.View.AxisX.Max, val))
        legend.UpdateLine(LineTypes.Power, performanceGraph.View.AxisX.Max, val)

        If ptsTemperature.Count > 99 Then ptsTemperature.RemoveAt(0)
        If temp.Count > 0 Then
            val = temp(temp.Count - 1).Y
        Else
            val = 0
        End If
        ptsTemperature.Add(New Point(performanceGraph.View.AxisX.Max, val))
        legend.UpdateLine(LineTypes.Temperature, performanceGraph.View.AxisX.Max, val)

        If ptsVoltage.Count > 99 Then ptsVoltage.RemoveAt(0)
        If volt.Count > 0 Then
            val = volt(volt.Count - 1).Y
        Else
            val = 0
        End If
        ptsVoltage.Add(New Point(performanceGraph.View.AxisX.Max, val))
        legend.UpdateLine(LineTypes.Voltage, performanceGraph.View.AxisX.Max, val)

        If ptsEfficiency.Count > 99 Then ptsEfficiency.RemoveAt(0)
        If eff.Count > 0 Then
            val = eff(eff.Count - 1).Y
        Else
            val = 0
        End If
        ptsEfficiency.Add(New Point(performanceGraph.View.AxisX.Max, val))
        legend.UpdateLine(LineTypes.Efficiency, performanceGraph.View.AxisX.Max, val)

        ' Logging follows the redraw, so each log row reads the legend values just updated above.
        performanceGraph.EndUpdate()

        ' perform file logging
        If Me._enableFileLogging Then UpdateLog()
    End Sub

    ''' <summary>
    ''' The null check covers ValueChanged raised while InitializeComponent is still setting the
    ''' slider, before performanceGraph is assigned.
    ''' </summary>
    Private Sub Slider_ValueChanged(ByVal sender As Object, ByVal e As System.Windows.RoutedPropertyChangedEventArgs(Of Double))
        If performanceGraph IsNot Nothing Then
            performanceGraph.View.AxisY.Max = yAxisSlider.Value
        End If
    End Sub

    ''' <summary>
    ''' Starts or resumes ticking. Stopping leaves the axes and points untouched, so the X window
    ''' continues from where it stopped.
    ''' </summary>
    Private Sub StartGraph_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        dt.Start()
    End Sub

    Private Sub StopGraph_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        StopGraph()
    End Sub

    ''' <summary>
    ''' Each sample-rate handler sets interval, unchecks the other four items so only one stays
    ''' checked, retimes the timer and retitles the X axis. The grid width in each title is four
    ''' times its sample rate, e.g. 30000 ms × 4 = 120000 ms, while one X unit is always one tick.
    ''' </summary>
    Private Sub Long_Checked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        interval = 30000
        mnuSlow.IsChecked = False
        mnuMedium.IsChecked = False
        mnuFast.IsChecked = False
        mnuRunning.IsChecked = False
        ' dt is Nothing while the XAML loads, so at that point only interval is kept and the
        ' constructor applies it.
        If dt IsNot Nothing Then dt.Interval = TimeSpan.FromMilliseconds(interval)
        ' When the chart does not exist yet, performanceGraph_Loaded sets this title instead.
        If performanceGraph IsNot Nothing Then
            Dim lbl As New Label
            lbl.Content = "Long - Sample rate: 30000 ms; Grid width: 120000 ms"
            lbl.HorizontalAlignment = Windows.HorizontalAlignment.Center
            lbl.Foreground = New Media.SolidColorBrush(Colors.SteelBlue)
            lbl.FontWeight = FontWeights.Bold
            performanceGraph.View.AxisX.Title = lbl
        End If
    End Sub

    Private Sub Slow_Checked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        interval = 2000
        mnuLong.IsChecked = False
        mnuMedium.IsChecked = False
        mnuFast.IsChecked = False
        mnuRunning.IsChecked = False
        If dt IsNot Nothing Then dt.Interval = TimeSpan.FromMilliseconds(interval)
        If performanceGraph IsNot Nothing Then
            Dim lbl As New Label
            lbl.Content = "Slow - Sample rate: 2000 ms; Grid width: 8000 ms"
            lbl.HorizontalAlignment = Windows.HorizontalAlignment.Center
            lbl.Foreground = New Media.SolidColorBrush(Colors.SteelBlue)
            lbl.FontWeight = FontWeights.Bold
            performanceGraph.View.AxisX.Title = lbl
        End If
    End Sub

    Private Sub Medium_Checked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        interval = 1000
        mnuLong.IsChecked = False
        mnuSlow.IsChecked = False
        ' Only this handler guards mnuFast and mnuRunning, so it tolerates running before those
        ' items exist.
        If mnuFast IsNot Nothing Then mnuFast.IsChecked = False
        If mnuRunning IsNot Nothing Then mnuRunning.IsChecked = False
        If dt IsNot Nothing Then dt.Interval = TimeSpan.FromMilliseconds(interval)
        If performanceGraph IsNot Nothing Then
            Dim lbl As New Label
            lbl.Content = "Medium - Sample rate: 1000 ms; Grid width: 4000 ms"
            lbl.HorizontalAlignment = Windows.HorizontalAlignment.Center
            lbl.Foreground = New Media.SolidColorBrush(Colors.SteelBlue)
            lbl.FontWeight = FontWeights.Bold
            performanceGraph.View.AxisX.Title = lbl
        End If
    End Sub

    Private Sub Fast_Checked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        interval = 500
        mnuLong.IsChecked = False
        mnuMedium.IsChecked = False
        mnuSlow.IsChecked = False
        mnuRunning.IsChecked = False
        If dt IsNot Nothing Then dt.Interval = TimeSpan.FromMilliseconds(interval)
        If performanceGraph IsNot Nothing Then
            Dim lbl As New Label
            lbl.Content = "Fast - Sample rate: 500 ms; Grid width: 2000 ms"
            lbl.HorizontalAlignment = Windows.HorizontalAlignment.Center
            lbl.Foreground = New Media.SolidColorBrush(Colors.SteelBlue)
            lbl.FontWeight = FontWeights.Bold
            performanceGraph.View.AxisX.Title = lbl
        End If
    End Sub

    Private Sub Running_Checked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        interval = 200
        mnuLong.IsChecked = False
        mnuMedium.IsChecked = False
        mnuSlow.IsChecked = False
        mnuFast.IsChecked = False
        If dt IsNot Nothing Then dt.Interval = TimeSpan.FromMilliseconds(interval)
        If performanceGraph IsNot Nothing Then
            Dim lbl As New Label
            lbl.Content = "Running - Sample rate: 200 ms; Grid width: 800 ms"
            lbl.HorizontalAlignment = Windows.HorizontalAlignment.Center
            lbl.Foreground = New Media.SolidColorBrush(Colors.SteelBlue)
            lbl.FontWeight = FontWeights.Bold
            performanceGraph.View.AxisX.Title = lbl
        End If
    End Sub

    ''' <summary>
    ''' For image output, the date, legend labels and notes are added to spGraph for the capture.
    ''' The panel is rendered without its LayoutTransform and saved, then restored. Data output goes
    ''' to CreateCSVFile.
    ''' </summary>
    Private Sub btnSaveToFile_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        Dim go As New GraphOutputOptions()
        If go.ShowDialog = True Then
            Select Case go.OutputType
                Case OutputType.Image
                    Dim dlg As New Microsoft.Win32.SaveFileDialog
                    dlg.DefaultExt = ".jpg"
                    dlg.Filter = "Image Files (.jpg)|*.jpg"
                    If dlg.ShowDialog() = True Then
                        Dim filename As String = dlg.FileName

                        ' determine the real width and height of graph area
                        If go.PrintDateTime Then lblDate.Content = Date.Now.ToLongDateString & " " & Date.Now.ToLongTimeString
                        If go.PrintLegend Then
                            spLegend.Visibility = Windows.Visibility.Visible
                            For Each item As DataLine In legend.Lines
                                Dim lbl As New System.Windows.Controls.Label
                                lbl.Content = item.Label
                                lbl.Foreground = item.Color
                                spLegend.Children.Add(lbl)
                            Next
                        End If
                        lblNotes.Content = go.Notes
                        ' UpdateLayout measures the panel with the added labels, so ActualWidth
                        ' and ActualHeight below include them.
                        spGraph.UpdateLayout()

                        Dim t As Transform = spGraph.LayoutTransform
                        ' Dropping the transform for the capture gives the untransformed panel; t
                        ' is put back after saving.
                        spGraph.LayoutTransform = Nothing
                        Dim graphWidth As Integer = CInt(spGraph.ActualWidth)
                        Dim graphHeight As Integer = CInt(spGraph.ActualHeight)

                        ' At 96 DPI one pixel equals one device-independent unit, so an 800 × 600
                        ' panel gives an 800 × 600 pixel bitmap.
                        Dim rtb As New RenderTargetBitmap(graphWidth, graphHeight, 96, 96, PixelFormats.Pbgra32)
                        rtb.Render(spGraph)

                        Dim png As New System.Windows.Media.Imaging.PngBitmapEncoder()
                        png.Frames.Add(System.Windows.Media.Imaging.BitmapFrame.Create(rtb))
                        ' FileMode.Create replaces an existing file of the same name.
                        Using stm As New FileStream(filename, FileMode.Create)
                            png.Save(stm)
                        End Using

                        spGraph.LayoutTransform = t
                        lblNotes.Content = Nothing
                        lblDate.Content = Nothing
                        Dim children As New List(Of UIElement)
                        ' Starts at index 1, so the panel's first child, which was there before
                        ' the labels were added, stays. Children are copied to a list first
                        ' because removing while indexing would shift the remaining ones.
                        For i As Integer = 1 To spLegend.Children.Count - 1
                            children.Add(spLegend.Children(i))
                        Next
                        For Each item As UIElement In children
                            spLegend.Children.Remove(item)
                        Next
                        children.Clear()
                        ' Hidden rather than Collapsed keeps the panel's space in the layout.
                        spLegend.Visibility = Windows.Visibility.Hidden
                    End If
                Case OutputType.Data
                    CreateCSVFile(legend.Lines)
            End Select
        End If

    End Sub

    Private Sub btnPrintSetup_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        Dim dlg As New PageSetupDialog()
        dlg.PrinterSettings = Me.PrinterSettings
        ' OK writes into the dialog's PageSettings, which starts as the printer's default when none is
        ' kept yet, and Cancel leaves it untouched; ShowDialog never returns True.
        dlg.PageSettings = Me.PageSettings
        If dlg.ShowDialog() = True Then
            Me.PrinterSettings = dlg.PrinterSettings
        End If
        ' PageSettings is taken back on either result, so the next setup dialog opens with the
        ' last kept settings.
        Me.PageSettings = dlg.PageSettings
    End Sub

    ''' <summary>
    ''' Both branches write a visual into a temporary XPS file, show it in PrintPreview, then close
    ''' and delete the file.
    ''' </summary>
    Private Sub btnPrintPreview_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        Dim pv As New PrintPreview
        Dim fname As String = String.Empty 'the filename
        Dim fdoc As FixedDocumentSequence 'the fixed document
        Dim go As New GraphOutputOptions()
        'process the graph output options
        If go.ShowDialog = True Then
            Select Case go.OutputType
                Case OutputType.Image
                    If go.PrintDateTime Then lblDate.Content = Date.Now.ToLongDateString & " " & Date.Now.ToLongTimeString
                    If go.PrintLegend Then
                        spLegend.Visibility = Windows.Visibility.Visible
                        For Each item As DataLine In legend.Lines
                            Dim lbl As New System.Windows.Controls.Label
                            lbl.Content = item.Label
                            lbl.Foreground = item.Color
                            spLegend.Children.Add(lbl)
                        Next
                    End If
                    lblNotes.Content = go.Notes
                    spGraph.UpdateLayout()
                    Dim t As Transform = spGraph.LayoutTransform
                    spGraph.LayoutTransform = Nothing

                    'construct the pages
                    fname = System.IO.Path.GetTempPath 'get the windows temp folder
                    ' A new Guid on each call gives a fresh temp name, so an earlier preview's
                    ' file is never reused.
                    fname = System.IO.Path.Combine(fname, Guid.NewGuid.ToString & ".xps")
                    Dim xpsdoc As New XpsDocument(fname, System.IO.FileAccess.ReadWrite)
                    Dim xw As XpsDocumentWriter = XpsDocument.CreateXpsDocumentWriter(xpsdoc)
                    ' The panel is captured here, which is why its temporary labels can be removed
                    ' before the preview opens.
                    xw.Write(spGraph) 'writes contents of the graph panel out
                    'get the fixed document and set it to
                    fdoc = xpsdoc.GetFixedDocumentSequence 'prepares the pages for printing
                    pv.Document = fdoc
                    spGraph.LayoutTransform = t
                    lblNotes.Content = Nothing
                    lblDate.Content = Nothing
                    Dim children As New List(Of UIElement)
                    For i As Integer = 1 To spLegend.Children.Count - 1
                        children.Add(spLegend.Children(i))
                    Next
                    For Each item As UIElement In children
                        spLegend.Children.Remove(item)
                    Next
                    children.Clear()
                    spLegend.Visibility = Windows.Visibility.Hidden
                    ' ShowDialog blocks until the preview closes. The XpsDocument stays open until
                    ' then because the shown pages come from it, and it is closed before
                    ' File.Delete so the package releases the file.
                    pv.ShowDialog()
                    xpsdoc.Close()
                    System.IO.File.Delete(fname)
                Case OutputType.Data
                    ' The data table goes onto the page as the text of a single Label.
                    Dim str As String = LineData(",", legend.Lines)
                    fname = System.IO.Path.GetTempPath 'get the windows temp folder
                    fname = System.IO.Path.Combine(fname, Guid.NewGuid.ToString & ".xps")
                    Dim xpsdoc As New XpsDocument(fname, System.IO.FileAccess.ReadWrite)
                    Dim xw As XpsDocumentWriter = XpsDocument.CreateXpsDocumentWriter(xpsdoc)
                    Dim tb As New Label
                    tb.Content = str
                    xw.Write(tb)
                    'get the fixed document and set it to
                    fdoc = xpsdoc.GetFixedDocumentSequence 'prepares the pages for printing
                    pv.Document = fdoc
                    pv.ShowDialog()
                    xpsdoc.Close()
                    System.IO.File.Delete(fname)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' The print dialog appears only after the options dialog. Cancelling either one leaves the
    ''' graph untouched, since the temporary content is added only after both are confirmed.
    ''' </summary>
    Private Sub btnPrintGraph_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        Dim dlg As New System.Windows.Controls.PrintDialog()
        Dim go As New GraphOutputOptions()
        If go.ShowDialog = True Then

            Select Case go.OutputType
                Case OutputType.Image
                    If dlg.ShowDialog = True Then
                        If go.PrintDateTime Then lblDate.Content = Date.Now.ToLongDateString & " " & Date.Now.ToLongTimeString
                        If go.PrintLegend Then
                            spLegend.Visibility = Windows.Visibility.Visible
                            For Each item As DataLine In legend.Lines
                                Dim lbl As New System.Windows.Controls.Label
                                lbl.Content = item.Label
                                lbl.Foreground = item.Color
                                spLegend.Children.Add(lbl)
                            Next
                        End If
                        lblNotes.Content = go.Notes
                        spGraph.UpdateLayout()
                        Dim t As Transform = spGraph.LayoutTransform
                        spGraph.LayoutTransform = Nothing
                        ' PrintVisual prints the panel as it is laid out at this moment; the empty
                        ' string is the job description.
                        dlg.PrintVisual(spGraph, "")
                        spGraph.LayoutTransform = t
                        lblNotes.Content = Nothing
                        lblDate.Content = Nothing
                        Dim children As New List(Of UIElement)
                        For i As Integer = 1 To spLegend.Children.Count - 1
                            children.Add(spLegend.Children(i))
                        Next
                        For Each item As UIElement In children
                            spLegend.Children.Remove(item)
                        Next
                        children.Clear()
                        spLegend.Visibility = Windows.Visibility.Hidden
                    End If
                Case OutputType.Data
                    If dlg.ShowDialog = True Then
                        Dim str As String = LineData(",", legend.Lines)
                        Dim tb As New Label
                        tb.Content = str
                        dlg.PrintVisual(tb, "")
                    End If
            End Select

        End If
    End Sub

    ''' <summary>
    ''' Clears only the plotted points and the markers. Pushed values, the axis window and legend
    ''' data stay, so the next tick resumes at the current AxisX.Max and the lines regrow from the
    ''' right edge.
    ''' </summary>
    Private Sub btnClearGraph_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        ptsSpeed.Clear()
        ptsTorque.Clear()
        ptsCFM.Clear()
        ptsPower.Clear()
        ptsTemperature.Clear()
        ptsVoltage.Clear()
        ptsEfficiency.Clear()
        For Each item As XYDataSeries In markers
            performanceGraph.Data.Children.Remove(item)
        Next
        markers.Clear()
    End Sub

    Private Sub btnTurnOnActiveFileLogging_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        ' The toggle's new state goes through EnableFileLogging, which asks for a file when
        ' logging is turned on.
        Me.EnableFileLogging = btnTurnOnActiveFileLogging.IsChecked.Value
    End Sub

    ''' <summary>
    ''' Same capture steps as btnSaveToFile_Click, but the bitmap goes to the clipboard. Data output
    ''' is tab-separated text via CopyLineData.
    ''' </summary>
    Private Sub btnCopyToClipboard_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        Dim go As New GraphOutputOptions()
        If go.ShowDialog = True Then

            Select Case go.OutputType
                Case OutputType.Image

                    If go.PrintDateTime Then lblDate.Content = Date.Now.ToLongDateString & " " & Date.Now.ToLongTimeString

                    If go.PrintLegend Then
                        spLegend.Visibility = Windows.Visibility.Visible
                        For Each item As DataLine In legend.Lines
                            Dim lbl As New System.Windows.Controls.Label
                            lbl.Content = item.Label
                            lbl.Foreground = item.Color
                            spLegend.Children.Add(lbl)
                        Next
                    End If


                    lblNotes.Content = go.Notes
                    spGraph.UpdateLayout()
                    Dim t As Transform = spGraph.LayoutTransform
                    spGraph.LayoutTransform = Nothing

                    Dim graphWidth As Integer = CInt(spGraph.ActualWidth)
                    Dim graphHeight As Integer = CInt(spGraph.ActualHeight)

                    Dim rtb As New RenderTargetBitmap(graphWidth, graphHeight, 96, 96, PixelFormats.Pbgra32)
                    rtb.Render(spGraph)

                    Clipboard.SetImage(System.Windows.Media.Imaging.BitmapFrame.Create(rtb))

                    spGraph.LayoutTransform = t
                    lblNotes.Content = Nothing
                    lblDate.Content = Nothing
                    Dim children As New List(Of UIElement)
                    For i As Integer = 1 To spLegend.Children.Count - 1
                        children.Add(spLegend.Children(i))
                    Next
                    For Each item As UIElement In children
                        spLegend.Children.Remove(item)
                    Next
                    children.Clear()
                    spLegend.Visibility = Windows.Visibility.Hidden
                Case OutputType.Data
                    CopyLineData(legend.Lines)
            End Select

        End If

    End Sub

    ''' <summary>
    ''' Adds a red vertical line at the current AxisX.Max, which is the X of the newest tick's
    ''' points, so the marker scrolls left with that sample.
    ''' </summary>
    Private Sub mnuSetMarker_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        Dim ds As New C1.WPF.C1Chart.XYDataSeries
        ds.XValueBinding = New Binding("X")
        ds.ValueBinding = New Binding("Y")
        ds.ConnectionStrokeThickness = 2
        ds.ConnectionStroke = New Media.SolidColorBrush(Media.Colors.Red)
        Dim pt1 As New Point(performanceGraph.View.AxisX.Max, performanceGraph.View.AxisY.Min)
        ' The top point uses the slider's Maximum rather than its Value, so the line spans the
        ' full Y range whichever maximum is chosen later.
        Dim pt2 As New Point(performanceGraph.View.AxisX.Max, yAxisSlider.Maximum)
        Dim pts As New ObservableCollection(Of Point)
        pts.Add(pt1)
        pts.Add(pt2)
        ds.ItemsSource = pts
        ' Kept in markers as well, so the clear handlers, LineData and UpdateLog can tell markers
        ' from data series.
        markers.Add(ds)
        performanceGraph.Data.Children.Add(ds)
    End Sub

    Private Sub mnuClearVisibleMarkers_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        Dim list As New List(Of XYDataSeries)
        For Each item As XYDataSeries In performanceGraph.Data.Children
            ' AndAlso reads the first point of markers only; a data line, empty after the graph is
            ' cleared, is skipped. A marker still on screen or at the right edge has X >= AxisX.Min;
            ' markers scrolled off the left are kept.
            If markers.Contains(item) AndAlso CType(item.ItemsSource, ObservableCollection(Of Point))(0).X >= performanceGraph.View.AxisX.Min Then
                list.Add(item)
            End If
        Next
        ' Removal waits until after the loop because Children cannot change while it is being
        ' enumerated.
        For Each item As XYDataSeries In list
            performanceGraph.Data.Children.Remove(item)
            markers.Remove(item)
        Next
    End Sub

    ''' <summary>
    ''' Removes every marker still on the chart, then empties markers.
    ''' </summary>
    Private Sub mnuClearAllMarkers_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        Dim list As New List(Of XYDataSeries)
        For Each item As XYDataSeries In performanceGraph.Data.Children
            If markers.Contains(item) Then
                list.Add(item)
            End If
        Next
        For Each item As XYDataSeries In list
            performanceGraph.Data.Children.Remove(item)
        Next
        markers.Clear()
    End Sub

    ''' <summary>
    ''' The sample-rate handlers skip the axis title while performanceGraph is Nothing, so the title
    ''' is set here from whichever item is checked. The first match in this order wins.
    ''' </summary>
    Private Sub performanceGraph_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        Dim lbl As New Label
        lbl.HorizontalAlignment = Windows.HorizontalAlignment.Center
        lbl.Foreground = New Media.SolidColorBrush(Colors.SteelBlue)
        lbl.FontWeight = FontWeights.Bold
        If mnuSlow.IsChecked Then
            lbl.Content = "Slow - Sample rate: 2000 ms; Grid width: 8000 ms"
            performanceGraph.View.AxisX.Title = lbl
        ElseIf mnuMedium.IsChecked Then
            lbl.Content = "Medium - Sample rate: 1000 ms; Grid width: 4000 ms"
            performanceGraph.View.AxisX.Title = lbl
        ElseIf mnuFast.IsChecked Then
            lbl.Content = "Fast - Sample rate: 500 ms; Grid width: 2000 ms"
            performanceGraph.View.AxisX.Title = lbl
        ElseIf mnuRunning.IsChecked Then
            lbl.Content = "Running - Sample rate: 200 ms; Grid width: 800 ms"
            performanceGraph.View.AxisX.Title = lbl
        ElseIf mnuLong.IsChecked Then
            lbl.Content = "Long - Sample rate: 30000 ms; Grid width: 120000 ms"
            performanceGraph.View.AxisX.Title = lbl
        End If
    End Sub

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Appends one row per tick in the column order of the header from SetFileLogging: time, each
    ''' line's newest value, then Mark.
    ''' </summary>
    Private Sub UpdateLog()
        ' A missing log file, such as one deleted while logging, turns logging off and releases the
        ' toggle on the next tick.
        If Not File.Exists(logFileName) Then
            ' Reset file logging indicator.
            Me._enableFileLogging = False
            Me.btnTurnOnActiveFileLogging.IsChecked = False
            Return
        Else
            ' Log file exists.
            ' Create the line of data to write to the log file
            Dim logData As String = String.Empty
            Dim val As Double = 0 'temp holder for line values
            For Each line As DataLine In legend.Lines
                If legend.Lines.IndexOf(line) = 0 Then
                    ' Line is the first one in the collection, so add in the time stamp.
                    ' Time is just the count of samples in the data series.
                    val = line.Points.Item(line.Points.Count - 1)(0)
                    ' val is the X of the first line's newest point; later lines add no time of
                    ' their own.
                    logData &= val.ToString & ","
                End If
                ' Each line's newest value follows, in the header's column order.
                logData &= line.Last.ToString & ","
            Next
            ' Each value ends with a comma. A row like 42,v1,v2, therefore lines up with
            ' Time,A,B,Mark and leaves Mark empty unless it is filled below. With no legend lines,
            ' val stays 0 and the row is empty.
            If markers.Count > 0 Then
                ' Mark is filled when the newest marker's first X equals val - 1. For example,
                ' with val 42, a marker at X 41 writes 42. Only the newest marker is checked.
                If CType(markers.Item(markers.Count - 1).ItemsSource, ObservableCollection(Of Point)).Item(0).X = val - 1 Then
                    logData &= val.ToString
                End If
            End If
            ' Open the stream.
            Try
                Dim objWriter As StreamWriter
                ' The file is opened in append mode and closed on every tick, so the log on disk
                ' is complete after each row. A failed write drops that row and the next tick
                ' tries again.
                objWriter = New StreamWriter(logFileName, True)
                objWriter.WriteLine(logData)
                objWriter.Close()
            Catch ex As System.Exception
            End Try
        End If
    End Sub

    Private Sub CopyLineData(ByVal lines As ObservableCollection(Of DataLine))
        ' Tabs are used here instead of the commas used for files and printing.
        Clipboard.SetText(LineData(ControlChars.Tab, lines))
        MessageBox.Show("Line Data copied to the clipboard using TAB delimiters.", "Data Copied", MessageBoxButton.OK, MessageBoxImage.Information)
    End Sub

    ''' <summary>
    ''' Overwrites the chosen file with the comma-separated table; cancelling the dialog writes
    ''' nothing.
    ''' </summary>
    Private Sub CreateCSVFile(ByVal lines As ObservableCollection(Of DataLine))
        Dim go As New Microsoft.Win32.SaveFileDialog
        go.DefaultExt = ".csv"
        go.Filter = "CSV Files (.csv)|*.csv"
        If go.ShowDialog() = True Then
            Dim filename As String = go.FileName
            Dim output As String = LineData(",", lines)
            Dim objWriter As StreamWriter
            objWriter = New StreamWriter(filename, False)
            objWriter.Write(output)
            objWriter.Close()
        End If
    End Sub

    ''' <summary>
    ''' Builds a header row, then one row per sample of the first line; with no lines it returns an
    ''' empty string. Each line must have at least as many points as the first line's Samples, since
    ''' row i reads Points(i) from every line.
    ''' </summary>
    Private Function LineData(ByVal delim As String, ByVal lines As ObservableCollection(Of DataLine)) As String
        Dim data As String = String.Empty

        If lines.Count > 0 Then

            ' Go through the lines, creating line string
            Dim sb As New Text.StringBuilder
            sb.Append("Time")
            For Each line As DataLine In lines
                sb.Append(delim & line.Label)
            Next
            sb.Append(delim & "Mark")
            sb.Append(ControlChars.NewLine)
            ' Example with Samples = 2, lines A and B and delim ",": "Time,A,B,Mark", then
            ' "1.0000,a0,b0," and "2.0000,a1,b1,", with a mark value appended where a marker
            ' matches.
            Dim val As Integer = lines.Item(0).Samples 'get the value of the first line samples
            Dim value As String = String.Empty
            For i As Integer = 0 To val - 1
                'get the index xpos first
                sb.Append((i + 1).ToString("F4"))
                For l As Integer = 0 To lines.Count - 1
                    ' (1) reads the point's Y; the X stored with it is not used.
                    value = lines.Item(l).Points.Item(i)(1).ToString
                    sb.Append(delim & value)
                Next
                ' The trailing delimiter leaves the Mark column empty unless a marker matches.
                sb.Append(delim)

                For Each mark As XYDataSeries In markers
                    'Check for markings
                    If CType(mark.ItemsSource, ObservableCollection(Of Point)).Item(0).X = Convert.ToDouble(i + 1) Then
                        sb.Append((i + 1).ToString("F4"))
                        Exit For
                    End If
                Next

                sb.Append(ControlChars.NewLine)
            Next

            data = sb.ToString

        End If
        Return data
    End Function

    ''' <summary>
    ''' Turning logging on asks for a log path and starts a new file with headers. Turning it off
    ''' only resets the tooltip; UpdateLog stops because the property setter has already cleared the
    ''' flag.
    ''' </summary>
    Private Sub SetFileLogging(ByVal enabled As Boolean)
        ' append stays False, so each time logging is turned on the chosen file is truncated and
        ' the header is rewritten.
        Dim append As Boolean = False
        If enabled Then
            ' Create a new file pathname for the log file
            Dim filePathInfo As New Microsoft.Win32.SaveFileDialog()
            filePathInfo.DefaultExt = ".csv"
            filePathInfo.Filter = "CSV Files (.csv)|*.csv"
            filePathInfo.FileName = "ECM Performance Log.csv"
            If filePathInfo.ShowDialog() = True Then
                logFileName = filePathInfo.FileName
                Me.btnTurnOnActiveFileLogging.ToolTip = "Click to stop - Actively Logging to" & ControlChars.CrLf & logFileName
            Else
                ' Cancelling the dialog leaves logFileName unchanged, turns logging off and unchecks
                ' the toggle; no file is opened.
                enabled = False
                Me._enableFileLogging = False
                Me.btnTurnOnActiveFileLogging.IsChecked = False
            End If
        Else
            Me.btnTurnOnActiveFileLogging.ToolTip = "Turn on Active File Logging"
        End If
        SetFileLogging(enabled, logFileName, append)
    End Sub

    ''' <summary>
    ''' Writes the header and closes the file at once. UpdateLog reopens it for each row and stops
    ''' logging if it is missing.
    ''' </summary>
    Private Sub SetFileLogging(ByVal enabled As Boolean, ByVal filename As String, ByVal append As Boolean)
        If enabled Then
            ' Construct a new file stream here.
            Dim objWriter As New StreamWriter(filename, append)
            ' The header is a title line with the start date and time, a blank line, then Time,
            ' each legend label and Mark, comma-separated. With append True the file is only
            ' opened and closed, which creates it if absent.
            If Not append Then
                objWriter.WriteLine("ECM Performance Monitor Log.  Started " & Date.Now.ToLongDateString & " at " & Date.Now.ToLongTimeString)
                objWriter.WriteLine()
                Dim data As String = "Time,"
                For Each line As DataLine In legend.Lines
                    data &= line.Label & ","
                Next
                data &= "Mark"
                objWriter.WriteLine(data)
            End If
            objWriter.Close()
        End If
    End Sub

#End Region

#Region " Public Methods "
    Public Sub AddLine(ByVal Type As LineTypes, ByVal Label As String, ByVal Maximum As Integer)
        ' The chart series for Type appears only through legend_LineAdded, once the legend reports
        ' the line.
        legend.AddLine(Type, Label, Maximum)
    End Sub

    ''' <summary>
    ''' Only the Y is kept; the plotted point's X comes from the tick. Several calls between ticks
    ''' leave only the last one visible, and a Type not listed is ignored.
    ''' </summary>
    Public Sub UpdateLine(ByVal Type As LineTypes, ByVal yValue As Double)
        Select Case Type
            Case LineTypes.Speed : speed.Add(New Point(0, yValue))
            Case LineTypes.Torque : torque.Add(New Point(0, yValue))
            Case LineTypes.CFM : cfm.Add(New Point(0, yValue))
            Case LineTypes.Power : power.Add(New Point(0, yValue))
            Case LineTypes.Temperature : temp.Add(New Point(0, yValue))
            Case LineTypes.Voltage : volt.Add(New Point(0, yValue))
            Case LineTypes.Efficiency : eff.Add(New Point(0, yValue))
        End Select
    End Sub

    Public Sub StopGraph()
        ' Stops ticking without clearing anything; StartGraph_Click resumes from the same window.
        dt.Stop()
    End Sub


#End Region

#Region " Public Properties "
    Private Property EnableFileLogging() As Boolean
        Get
            Return Me._enableFileLogging
        End Get
        Set(ByVal value As Boolean)
            ' The field is set before SetFileLogging runs. If the dialog is then cancelled,
            ' SetFileLogging clears it again.
            Me._enableFileLogging = value
            SetFileLogging(value)
        End Set
    End Property

    ''' <summary>
    ''' The getter returns the stored value even if the slider coerced the value it received into
    ''' its own Minimum–Maximum range.
    ''' </summary>
    Public Property YAxisMaximum() As Integer
        Get
            Return Me._yAxisMaximum
        End Get
        Set(ByVal value As Integer)
            Me._yAxisMaximum = value
            yAxisSlider.Value = value
        End Set
    End Property

#End Region

End Class
