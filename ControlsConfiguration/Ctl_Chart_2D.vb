' Wraps a C1Chart named Chart in a user control with a side panel (a chart-type combo box and 3D,
' invert and legend check boxes) that mirrors chart settings. Nearly every public property reads
' or writes the chart directly, so the chart holds the state and this class adds only a fixed help
' text. BindSeries loads rows from a data source into a numbered series of the first chart group,
' can replace the X axis labels with row values, and then calls InitializeControls so the panel
' matches the chart. The panel's change handlers write back through the same properties, so
' settings flow both ways between panel and chart.
Imports C1

Public Class Ctl_Chart_2D

    ''' <summary>
    ''' Fixed user text returned by the read-only Help property; nothing in this class changes it
    ''' after construction.
    ''' </summary>
    Private m_Help As String = "Rotate: Hold left Mouse button and drag chart." & vbCrLf & _
    "Scale: Hold Control key AND left Mouse button and drag chart." & vbCrLf & _
    "Translate: Hold Shift key AND left Mouse button and drag chart." & vbCrLf & _
    "Zoom: Hold Alt key AND left Mouse button and drag chart"

    ''' <summary>
    ''' InitializeComponent must run first because InitializeControls reads from Chart and writes to
    ''' the panel controls that it creates.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        InitializeControls()
    End Sub


    ''' <summary>
    ''' Passes straight through to the chart header, so the value lives only in the chart.
    ''' </summary>
    Public Property Title() As String
        Get
            Return Chart.Header.Text
        End Get
        Set(ByVal Value As String)
            Chart.Header.Text = Value
        End Set
    End Property


    Public Property TitleVisible() As Boolean
        Get
            Return Chart.Header.Visible
        End Get
        Set(ByVal Value As Boolean)
            Chart.Header.Visible = Value
        End Set
    End Property


    ''' <summary>
    ''' Affects only Group0, the first chart group, which is also where BindSeries and SeriesCount
    ''' work.
    ''' </summary>
    Public Property Use3D() As Boolean
        Get
            Return Chart.ChartGroups.Group0.Use3D
        End Get
        Set(ByVal Value As Boolean)
            Chart.ChartGroups.Group0.Use3D = Value
        End Set
    End Property


    Public Property Inverted() As Boolean
        Get
            Return Chart.ChartArea.Inverted
        End Get
        Set(ByVal Value As Boolean)
            Chart.ChartArea.Inverted = Value
        End Set
    End Property


    Public Property ChartType() As C1.Win.C1Chart.Chart2DTypeEnum
        Get
            Return Chart.ChartGroups.Group0.ChartType
        End Get
        Set(ByVal Value As C1.Win.C1Chart.Chart2DTypeEnum)
            Chart.ChartGroups.Group0.ChartType = Value
            cboChartType.SelectedItem = [Enum].GetName(GetType(C1.Win.C1Chart.Chart2DTypeEnum), ChartType)
        End Set
    End Property


    Public Property XAxisLabelRotation() As Integer
        Get
            Return Chart.ChartArea.AxisX.AnnotationRotation
        End Get
        Set(ByVal Value As Integer)
            ' Out-of-range angles are reset to 0, not clamped: 360 and -90 both become 0, while
            ' 270 is kept.
            If (Value < 0) Or (Value > 359) Then Value = 0
            Chart.ChartArea.AxisX.AnnotationRotation = Value
        End Set
    End Property


    Public Property XAxisLabelsStyle() As C1.Win.C1Chart.TickLabelsEnum
        Get
            Return Chart.ChartArea.AxisX.TickLabels
        End Get
        Set(ByVal Value As C1.Win.C1Chart.TickLabelsEnum)
            Chart.ChartArea.AxisX.TickLabels = Value
        End Set
    End Property


    Public Property XAxisTickMajorStyle() As C1.Win.C1Chart.TickMarksEnum
        Get
            Return Chart.ChartArea.AxisX.TickMajor
        End Get
        Set(ByVal Value As C1.Win.C1Chart.TickMarksEnum)
            Chart.ChartArea.AxisX.TickMajor = Value
        End Set
    End Property


    Public Property XAxisTickMinorStyle() As C1.Win.C1Chart.TickMarksEnum
        Get
            Return Chart.ChartArea.AxisX.TickMinor
        End Get
        Set(ByVal Value As C1.Win.C1Chart.TickMarksEnum)
            Chart.ChartArea.AxisX.TickMinor = Value
        End Set
    End Property


    Public Property XAxisTitle() As String
        Get
            Return Chart.ChartArea.AxisX.Text
        End Get
        Set(ByVal Value As String)
            Chart.ChartArea.AxisX.Text = Value
        End Set
    End Property


    Public Property YAxisLabelRotation() As Integer
        Get
            Return Chart.ChartArea.AxisY.AnnotationRotation
        End Get
        Set(ByVal Value As Integer)
            ' Same rule as the X axis: any angle outside 0 to 359 becomes 0.
            If (Value < 0) Or (Value > 359) Then Value = 0
            Chart.ChartArea.AxisY.AnnotationRotation = Value
        End Set
    End Property


    Public Property YAxisLabelsStyle() As C1.Win.C1Chart.TickLabelsEnum
        Get
            Return Chart.ChartArea.AxisY.TickLabels
        End Get
        Set(ByVal Value As C1.Win.C1Chart.TickLabelsEnum)
            Chart.ChartArea.AxisY.TickLabels = Value
        End Set
    End Property


    Public Property YAxisTickMajorStyle() As C1.Win.C1Chart.TickMarksEnum
        Get
            Return Chart.ChartArea.AxisY.TickMajor
        End Get
        Set(ByVal Value As C1.Win.C1Chart.TickMarksEnum)
            Chart.ChartArea.AxisY.TickMajor = Value
        End Set
    End Property


    Public Property YAxisTickMinorStyle() As C1.Win.C1Chart.TickMarksEnum
        Get
            Return Chart.ChartArea.AxisY.TickMinor
        End Get
        Set(ByVal Value As C1.Win.C1Chart.TickMarksEnum)
            Chart.ChartArea.AxisY.TickMinor = Value
        End Set
    End Property


    Public Property YAxisTitle() As String
        Get
            Return Chart.ChartArea.AxisY.Text
        End Get
        Set(ByVal Value As String)
            Chart.ChartArea.AxisY.Text = Value
        End Set
    End Property


    Public Property LegendVisible() As Boolean
        Get
            Return Chart.Legend.Visible
        End Get
        Set(ByVal Value As Boolean)
            Chart.Legend.Visible = Value
        End Set
    End Property


    Public ReadOnly Property Help() As String
        Get
            Return m_Help
        End Get
    End Property


    ''' <summary>
    ''' Returns the live chart area, so callers can change settings that the panel check boxes will
    ''' not show until InitializeControls runs again.
    ''' </summary>
    Public ReadOnly Property ChartArea() As C1.Win.C1Chart.Area
        Get
            Return Chart.ChartArea
        End Get
    End Property


    Public ReadOnly Property ChartGroups() As C1.Win.C1Chart.ChartGroups
        Get
            Return Chart.ChartGroups
        End Get
    End Property


    Public Property ControlPanelVisible() As Boolean
        Get
            Return pnlControls.Visible
        End Get
        Set(ByVal Value As Boolean)
            pnlControls.Visible = Value
        End Set
    End Property


    ''' <summary>
    ''' Counts the series in the first chart group; the private setter has an empty body, so
    ''' assignments to it are discarded.
    ''' </summary>
    Public Property SeriesCount() As Short
        Get
            Return CShort(Chart.ChartGroups.Group0.ChartData.SeriesList.Count)
        End Get
        Private Set(ByVal Value As Short)
        End Set
    End Property


    Public ReadOnly Property ToolTip() As C1.Win.C1Chart.ChartToolTip
        Get
            Return Me.Chart.ToolTip
        End Get
    End Property


    ''' <summary>
    ''' Takes a zero-based index into the first group's series list; the X axis value labels and the
    ''' panel are left as they are.
    ''' </summary>
    Public Sub RemoveSeries(ByVal series As Integer)
        ' Remove the specified series from the chart
        Chart.ChartGroups.Group0.ChartData.SeriesList.RemoveAt(series)
    End Sub


    ''' <summary>
    ''' The series must already exist; unlike BindSeries, this method does not add missing series.
    ''' </summary>
    Public Sub SetSeriesColor(ByVal series As Integer, ByVal color As System.Drawing.Color)
        Chart.ChartGroups.Group0.ChartData.SeriesList(series).FillStyle.Color1 = color
    End Sub


    ''' <summary>
    ''' The data source must implement both IList, for the rows, and ITypedList, for the property
    ''' descriptors used to read fields by name. Each row becomes one point, with X as the row index
    ''' and Y as the parsed field value. If the list is empty, the series is still created and
    ''' coloured but gets no points, the axis labels stay unchanged and the panel is not re-synced.
    ''' </summary>
    Public Sub BindSeries(ByVal series As Integer, ByVal dataSource As Object, ByVal [field] As String, ByVal labels As String, ByVal seriesColor As System.Drawing.Color, Optional ByVal labelsRotation As Integer = 0)
        'Reassign DataSource to a reference to the list of values
        Dim dataSourceList As IList = TryCast(dataSource, IList)
        Dim dataSourceTypeList As ComponentModel.ITypedList = TryCast(dataSource, ComponentModel.ITypedList)

        'Test for valid DataSource
        If CType(dataSourceList, Object) Is Nothing OrElse CType(dataSourceTypeList, Object) Is Nothing Then
            'DataSource is not a IList or ITypedList, throw and exception
            Throw New ApplicationException("Invalid DataSource object.")
        End If

        'Get the series list
        Dim seriesList As C1.Win.C1Chart.ChartDataSeriesCollection = Chart.ChartGroups(0).ChartData.SeriesList

        'Ensure that the series exists in the series list
        While series >= seriesList.Count
            ' Adds series until the index exists: asking for series 3 when one series exists adds
            ' series 1, 2 and 3.
            seriesList.AddNewSeries()
        End While

        'Set the series color
        seriesList(series).FillStyle.Color1 = seriesColor

        'Load the series data
        If (dataSourceList.Count <> 0) Then
            'Create the point array
            Dim arrPoints(dataSourceList.Count - 1) As PointF

            'Get the property used to display the series data
            Dim pdcProperties As ComponentModel.PropertyDescriptorCollection = dataSourceTypeList.GetItemProperties(Nothing)
            ' Looks up the field by name among the item properties; an unknown name gives Nothing
            ' and triggers the exception below.
            Dim pdYValues As ComponentModel.PropertyDescriptor = pdcProperties([field])
            Dim sngValue As Single
            Dim intIndex As Integer

            'Ensure that the values property is valid
            If pdYValues Is Nothing Then
                'The values property is not valid, throw an exception
                Throw New ApplicationException(String.Format("Invalid field name used for Y values ({0}).", [field]))
            End If

            'Parse the data for the list
            For intIndex = 0 To dataSourceList.Count - 1
                'Create a point for the value
                arrPoints(intIndex).X = intIndex
                ' Each value goes through ToString and Single.TryParse with the current culture;
                ' text that does not parse, such as the empty string from DBNull, becomes NaN.
                If Single.TryParse(pdYValues.GetValue(dataSourceList(intIndex)).ToString(), sngValue) Then
                    arrPoints(intIndex).Y = sngValue
                Else
                    arrPoints(intIndex).Y = Single.NaN
                End If
                ' This copy runs on every row, so the series holds the full point set only after
                ' the last pass; earlier copies still have zero points for rows not yet read.
                seriesList(series).PointData.CopyDataIn(arrPoints)
                ' The series label becomes the field name and is set again on every row.
                seriesList(series).Label = [field]
            Next

            'Set the X axis labels (if needed)
            If (labels IsNot Nothing) AndAlso (labels.Length > 0) Then
                'Get the label values
                pdYValues = pdcProperties(labels)

                'Ensure that the label values property is valid
                If pdYValues Is Nothing Then
                    'The label values property is not valid, throw an exception
                    Throw New ApplicationException(String.Format("Invalid field name used for X values ({0}).", labels))
                End If

                'Get a reference to the axis
                Dim axis As C1.Win.C1Chart.Axis = Me.Chart.ChartArea.AxisX

                'Clear any previous label values
                axis.ValueLabels.Clear()

                'Set the new label values
                For intIndex = 0 To dataSourceList.Count - 1
                    ' Labels come from the label field's ToString, one per row.
                    Dim strLabel As String = pdYValues.GetValue(dataSourceList(intIndex)).ToString()

                    ' Each label is keyed by its row index, so it sits at the same X as that row's
                    ' point, e.g. row 2's label is shown at X = 2.
                    axis.ValueLabels.Add(intIndex, strLabel)
                Next

                ' Makes the axis show these strings instead of numeric annotations; labelsRotation
                ' is applied as given, without the 0 to 359 check done by XAxisLabelRotation.
                axis.AnnoMethod = C1.Win.C1Chart.AnnotationMethodEnum.ValueLabels
                axis.AnnotationRotation = labelsRotation
            End If

            ' Re-initialize the controls
            InitializeControls()
        End If
    End Sub


    ''' <summary>
    ''' Binds values only: no X axis labels and no label rotation.
    ''' </summary>
    Public Sub BindSeries(ByVal series As Integer, ByVal dataSource As Object, ByVal [field] As String, ByVal seriesColor As System.Drawing.Color)
        BindSeries(series, dataSource, [field], Nothing, seriesColor, 0)
    End Sub


    ''' <summary>
    ''' Copies the chart's current settings into the panel. Setting these controls can raise their
    ''' change handlers, which write the same values back to the chart, so the chart's settings do
    ''' not change here.
    ''' </summary>
    Private Sub InitializeControls()
        ' Initialize chart type controls
        cboChartType.SelectedItem = [Enum].GetName(GetType(C1.Win.C1Chart.Chart2DTypeEnum), ChartType)

        ' Initialize 3D control
        chk3D.Checked = Use3D

        ' Initialize invert control
        chkInvert.Checked = Inverted

        ' Initialize legend control
        chkLegend.Checked = LegendVisible
    End Sub

    ''' <summary>
    ''' Only these four names are mapped; any other selected text leaves the chart type unchanged.
    ''' </summary>
    Private Sub cboChartType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboChartType.SelectedIndexChanged
        ' Set the chart type
        Select Case cboChartType.SelectedItem.ToString()
            Case "Area"
                ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Area
            Case "Bar"
                ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Bar
            Case "Pie"
                ChartType = C1.Win.C1Chart.Chart2DTypeEnum.Pie
            Case "XYPlot"
                ChartType = C1.Win.C1Chart.Chart2DTypeEnum.XYPlot
        End Select
    End Sub

    ''' <summary>
    ''' Goes through Use3D, so only the first chart group is affected.
    ''' </summary>
    Private Sub chk3D_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk3D.CheckedChanged
        ' Set the 3D option
        Use3D = chk3D.Checked
    End Sub

    ''' <summary>
    ''' Writes through the Inverted property to the chart area.
    ''' </summary>
    Private Sub chkInvert_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkInvert.CheckedChanged
        ' Set the Invert option
        Inverted = chkInvert.Checked
    End Sub

    ''' <summary>
    ''' Writes through the LegendVisible property to the chart's legend.
    ''' </summary>
    Private Sub chkLegend_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLegend.CheckedChanged
        ' Set the Legend Visible option
        LegendVisible = chkLegend.Checked
    End Sub

End Class
