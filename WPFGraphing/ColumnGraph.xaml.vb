' A WPF user control that shows one data series as either a column or an area chart, with switches
' for its title, control panel and axis titles. BindSeries reads a numeric field, and optionally a
' label field, from a source that is both IList and ITypedList through property descriptors. It
' appends key/value pairs to any pairs already in DataContext and stores the result back into
' DataContext. The DataContextChanged handler then passes that array on to analysisGraph. The
' constructor fills cboChartType with the names of the C1 chart types.
Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows
Imports C1.WPF.C1Chart
Imports System.Windows.Controls.DataVisualization
Imports System.Windows.Controls.DataVisualization.Charting

Public Class ColumnGraph

#Region " Variables "
    ' The charting properties that can be set by the user.

#Region " Properties "
    Public Enum ChartTypes
        Column
        Area
    End Enum

    ''' <summary>
    ''' Backs ChartType. It starts as Column, so Series returns the column series until ChartType is
    ''' assigned.
    ''' </summary>
    Private _chartType As ChartTypes = ChartTypes.Column
#End Region

#End Region


#Region " Public Functions & Subs "

#Region " New"
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Each underlying value of the C1 ChartType enum is turned back into its name, so the
        ' combo box holds names, not numbers.
        For Each chartTypeValue As Integer In [Enum].GetValues(GetType(C1.WPF.C1Chart.ChartType))
            cboChartType.Items.Add([Enum].[GetName](GetType(C1.WPF.C1Chart.ChartType), chartTypeValue))
        Next
    End Sub
#End Region ' New

#Region "Properties"
    Public Property LegendVisible() As Boolean
        Set(ByVal value As Boolean)
        End Set
        Get
            Return False
        End Get
    End Property

    Public Property ControlPanelVisible() As Boolean
        Set(ByVal value As Boolean)
            pnlControls.Visibility = If(value, Visibility.Visible, Visibility.Collapsed)
        End Set
        Get
            ' IsVisible reports whether the panel is actually rendered, so this can read False
            ' right after setting True if the control is not yet shown or an ancestor is hidden.
            Return pnlControls.IsVisible
        End Get
    End Property

    Public Property TitleVisible() As Boolean
        Set(ByVal value As Boolean)
            lblTitle.Visibility = If(value, Visibility.Visible, Visibility.Collapsed)
        End Set
        Get
            Return lblTitle.IsVisible
        End Get
    End Property

    Public Property XAxisTitle() As String
        Get
            Return xAxis.Title
        End Get
        Set(ByVal value As String)
            xAxis.Title = value
        End Set
    End Property

    Public Property YAxisTitle() As String
        Get
            Return yAxis.Title
        End Get
        Set(ByVal value As String)
            yAxis.Title = value
        End Set
    End Property

    Public Property SeriesTitle() As String
        Get
            Return chartColumnSeries.Title
        End Get
        Set(ByVal value As String)
            chartColumnSeries.Title = value
            chartAreaSeries.Title = value
        End Set
    End Property

    Public ReadOnly Property AxisX() As CategoryAxis
        Get
            Return xAxis
        End Get
    End Property

    Public ReadOnly Property AxisY() As LinearAxis
        Get
            Return yAxis
        End Get
    End Property

    Public ReadOnly Property Series() As Series
        Get
            ' Picks whichever series ChartType currently shows, so callers styling Series affect
            ' the visible one.
            If ChartType = ChartTypes.Column Then
                Return chartColumnSeries
            Else
                Return chartAreaSeries
            End If
        End Get
    End Property

    Public Property ChartType() As ChartTypes
        Set(ByVal value As ChartTypes)
            _chartType = value
            ' Only the two defined values change visibility; any other value cast to ChartTypes is
            ' stored but leaves both series as they were.
            Select Case value
                Case ChartTypes.Column
                    chartColumnSeries.Visibility = Visibility.Visible
                    chartAreaSeries.Visibility = Visibility.Collapsed
                Case ChartTypes.Area
                    chartColumnSeries.Visibility = Visibility.Collapsed
                    chartAreaSeries.Visibility = Visibility.Visible
            End Select
        End Set
        Get
            Return _chartType
        End Get
    End Property
#End Region

#Region "BindSeries"
    ''' <summary>
    ''' Appends one pair per readable item, keyed by the item's label (or its position when no
    ''' labels field is given), to the pairs already held in DataContext.
    ''' </summary>
    Public Sub BindSeries(ByVal series As Integer, ByVal dataSource As Object, ByVal field As String, ByVal labels As String, ByVal seriesColor As Color, Optional ByVal labelsRotation As Integer = 0)
        Dim list As ITypedList = CType(dataSource, ITypedList)
        Dim collection As IList = CType(dataSource, IList)
        ' CType passes Nothing through, so this check catches a null dataSource; a non-null object
        ' lacking either interface fails in CType instead.
        If CObj(collection) Is Nothing OrElse CObj(list) Is Nothing Then
            Throw New ApplicationException("Invalid DataSource object.")
        End If

        ' An empty source returns before DataContext is touched, so earlier pairs stay bound.
        If collection.Count = 0 Then
            Return
        End If

        'Extract values from the data source object
        Dim values As Single() = CType(Array.CreateInstance(GetType(Single), collection.Count), Single())

        Dim pdcoll As PropertyDescriptorCollection = list.GetItemProperties(Nothing)
        ' The indexer returns Nothing when no property has this name, which the next check turns
        ' into an exception.
        Dim pd As PropertyDescriptor = pdcoll(field)
        If CObj(pd) Is Nothing Then
            Throw New ApplicationException(String.Format("Invalid field name used for Y values ({0}).", field))
        End If

        Dim i As Integer

        ' The labels field, when given, supplies each item's category key.
        Dim labelPd As PropertyDescriptor = Nothing
        If labels IsNot Nothing AndAlso labels.Length > 0 Then
            labelPd = pdcoll(labels)
        End If

        Dim rValues As New List(Of KeyValuePair(Of String, Integer))
        ' DataContext may hold a List or the array written at the end of an earlier call, so
        ' repeated calls accumulate pairs; any other type makes the fallback cast throw.
        If DataContext IsNot Nothing Then
            Try
                rValues = CType(DataContext, List(Of KeyValuePair(Of String, Integer)))
            Catch ex As Exception
                rValues = CType(DataContext, KeyValuePair(Of String, Integer)()).ToList
            End Try
        End If
        For i = 0 To collection.Count - 1
            ' Read the item's property value, and convert it to a float value
            Try
                ' A value that is null or doesn't parse is caught below and its pair is skipped,
                ' so rValues can hold fewer pairs than the source has items.
                values(i) = Single.Parse(pd.GetValue(collection(i)).ToString())
                ' Without a label property the key is the 1-based position: the third item gets
                ' "3". CInt rounds to even, so 3.7 becomes 4 and 2.5 becomes 2.
                Dim key As String = If(labelPd IsNot Nothing, labelPd.GetValue(collection(i)).ToString(), (i + 1).ToString())
                rValues.Add(New KeyValuePair(Of String, Integer)(key, CInt(values(i))))
            Catch
                values(i) = 0  ' A missing value
            End Try

        Next i

        ' Set series X labels (if exist)
        If labels IsNot Nothing AndAlso labels.Length > 0 Then
            pd = pdcoll(labels)

            ' A bad label field name is only rejected here, after the loop built keys from
            ' positions, and throwing now means DataContext is never updated.
            If CObj(pd) Is Nothing Then
                Throw New ApplicationException(String.Format("Invalid field name used for X values ({0}).", labels))
            End If
            Dim axis As CategoryAxis = CType(AxisX, CategoryAxis)

            Dim values2 As String() = CType(Array.CreateInstance(GetType(String), collection.Count), String())

            For j As Integer = 0 To collection.Count - 1

                Dim value As String = pd.GetValue(collection(j)).ToString()
                values2(j) = value
            Next j
        End If
        ' A new array is assigned on every call, which raises DataContextChanged and pushes the
        ' pairs to analysisGraph.
        DataContext = rValues.ToArray
    End Sub

    Public Sub BindSeries(ByVal series As Integer, ByVal dataSource As Object, ByVal field As String, ByVal seriesColor As Color)
        ' Passes no labels field, so every key is the item's 1-based position.
        BindSeries(series, dataSource, field, Nothing, seriesColor)
    End Sub

    Private Sub DataContext_Changed(ByVal sender As Object, ByVal e As System.Windows.DependencyPropertyChangedEventArgs) Handles Me.DataContextChanged
        analysisGraph.DataContext = Me.DataContext
    End Sub
#End Region

#End Region


End Class
