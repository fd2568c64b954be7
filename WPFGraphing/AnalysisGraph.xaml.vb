' Wraps a chart, a legend, a title and a chart-type picker in one WPF control and exposes their
' settings as plain properties. Callers fill the chart through BindSeries, which reads one named
' field from each row of a list data source that also describes its own properties. The field's
' values become the Y values of the chosen series. An optional second field supplies category
' labels shared by every series. Setting ChartType keeps the picker's selected name in step with
' the chart, because both are keyed by the enum member's name.
Imports System.ComponentModel
Imports C1.WPF
Imports System.Windows.Controls
Imports C1.WPF.C1Chart
Imports System.Windows

Public Class AnalysisGraph

    Public Sub New()

        InitializeComponent()

        ' populate chart type selector
        Dim c As Integer
        ' Each enum value is turned back into its member name, so the picker holds names rather
        ' than numbers, matching what the ChartType setter selects.
        For Each c In [Enum].GetValues(GetType(ChartType))
            cboChartType.Items.Add([Enum].GetName(GetType(ChartType), c))
        Next

    End Sub

    Public Property LegendVisible() As Boolean
        Get
            ' The legend's own Visibility is compared, so this returns True once set visible even
            ' if a parent is hidden.
            Return Me.c1Legend.Visibility = System.Windows.Visibility.Visible
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                Me.c1Legend.Visibility = System.Windows.Visibility.Visible
            Else
                Me.c1Legend.Visibility = System.Windows.Visibility.Collapsed
            End If
        End Set
    End Property

    Public Property ChartType() As ChartType
        Get
            Return analysisGraph.ChartType
        End Get
        Set(ByVal value As ChartType)
            analysisGraph.ChartType = value
            ' The picker items are enum names, so the name is selected here to keep the picker in
            ' sync with the chart.
            cboChartType.SelectedItem = [Enum].GetName(GetType(ChartType), value)
        End Set
    End Property

    Public ReadOnly Property ChartView() As ChartView
        Get
            Return Me.analysisGraph.View
        End Get
    End Property

    Public ReadOnly Property ChartData() As ChartData
        Get
            Return Me.analysisGraph.Data
        End Get
    End Property

    Public Property ControlPanelVisible() As Boolean
        Get
            ' IsVisible also depends on the control's parents, so this can read False right after
            ' setting True if the control is not yet shown.
            Return pnlControls.IsVisible
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                pnlControls.Visibility = System.Windows.Visibility.Visible
            Else
                pnlControls.Visibility = System.Windows.Visibility.Collapsed
            End If
        End Set
    End Property

    Public Property TitleVisible() As Boolean
        Get
            Return lblTitle.IsVisible
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                lblTitle.Visibility = System.Windows.Visibility.Visible
            Else
                lblTitle.Visibility = System.Windows.Visibility.Collapsed
            End If
        End Set
    End Property

    Public Property XAxisTitle() As String
        Get
            Return analysisGraph.View.AxisX.Title
        End Get
        Set(ByVal value As String)
            analysisGraph.View.AxisX.Title = value
        End Set
    End Property

    Public Property YAxisTitle() As String
        Get
            Return analysisGraph.View.AxisY.Title
        End Get
        Set(ByVal value As String)
            analysisGraph.View.AxisY.Title = value
        End Set
    End Property

    Public Overloads Sub BindSeries(ByVal series As Integer, ByVal dataSource As Object, ByVal field As String, ByVal labels As String, ByVal seriesColor As System.Drawing.Color, Optional ByVal labelsRotation As Integer = 0)
        ' The source must be both a typed list, for property descriptors, and an IList, for row
        ' access; a Nothing source fails the check below.
        Dim tl As ITypedList = CType(dataSource, ITypedList)
        Dim list As IList = CType(dataSource, IList)
        If (list Is Nothing) OrElse (tl Is Nothing) Then
            Throw New ApplicationException("Invalid DataSource object.")
        End If

        Dim c1s As New DataSeries
        ' Converts the System.Drawing color to a WPF brush channel by channel, keeping alpha, e.g.
        ' (128,255,0,0) stays half-transparent red.
        c1s.SymbolFill = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromArgb(seriesColor.A, seriesColor.R, seriesColor.G, seriesColor.B))


        ' create the series
        Do While series >= ChartData.Children.Count
            ' Pads the series collection with empty series until the requested index exists, e.g.
            ' series 2 on an empty chart adds three.
            ChartData.Children.Add(New DataSeries)
        Loop
        ChartData.Children(series).SymbolFill = c1s.SymbolFill

        ' short arrays
        Dim count As Integer = list.Count
        If count = 0 Then
            ' With no rows, the colour has already been applied but the series' existing values
            ' and the item names are left unchanged.
            Exit Sub
        End If
        Dim values As Single() = Array.CreateInstance(GetType(Single), count)
        ' Fields are looked up by name among the list's item properties, so field and labels must
        ' match those property names exactly.
        Dim pdc As PropertyDescriptorCollection = tl.GetItemProperties(Nothing)

        ' get Y data
        Dim pdY As PropertyDescriptor = pdc(field)
        If pdY Is Nothing Then
            Throw New ApplicationException(String.Format("Invalid field name used for Y values ({0}).", field))
        End If
        Dim i As Integer
        For i = 0 To count - 1
            Try
                ' Values go through their text form, so any type whose text parses as Single
                ' works; a Nothing value or unparsable text becomes 0.
                values(i) = Single.Parse(pdY.GetValue(list(i)).ToString)
            Catch
                values(i) = 0
            End Try
            ChartData.Children(series).ValuesSource = CType(CObj(values), IEnumerable)
            ChartData.Children(series).Label = field

        Next

        ' Labels are optional; when given, they set ItemNames on the chart data as a whole, so the
        ' last call with labels decides the X categories for every series.
        If (labels IsNot Nothing) AndAlso (labels.Length > 0) Then

            ' get X data
            pdY = pdc(labels)
            If pdY Is Nothing Then
                Throw New ApplicationException(String.Format("Invalid field name used for X values ({0}).", labels))
            End If
            Dim ax As Axis = ChartView.AxisX
            Dim vals As String() = Array.CreateInstance(GetType(String), count)
            For i = 0 To count - 1
                ' Each label is the field value's text, taken row by row in the same order as the
                ' Y values.
                Dim value As String = pdY.GetValue(list(i)).ToString()

                vals(i) = value
            Next
            ChartData.ItemNames = CType(CObj(vals), IEnumerable)


        End If
    End Sub

    Public Overloads Sub BindSeries(ByVal series As Integer, ByVal dataSource As Object, ByVal field As String, ByVal seriesColor As System.Drawing.Color)
        ' Passes no labels field, so only the Y values are bound and the item names are left
        ' unchanged.
        BindSeries(series, dataSource, field, Nothing, seriesColor)
    End Sub


End Class
