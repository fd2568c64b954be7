' Stand-in for ComponentOne C1Chart (C1.Win.C1Chart.C1Chart): keeps the groups, series, axes, titles
' and alarm zones it is given and draws them with ZedGraph; SaveImage writes the same drawing to a file.

Imports System.Drawing.Imaging
Imports ZedGraph

Public Class C1Chart
    Inherits Control
    Implements System.ComponentModel.ISupportInitialize

    Private _propBag As String = ""
    Private ReadOnly _timer As New Timer With {.Interval = 500}

    Public ReadOnly Property Header As New Title
    Public ReadOnly Property Legend As New Legend
    ''' <summary>
    ''' Interaction and ToolTip are only held, and nothing here reads their Enabled flag, so unlike
    ''' C1Chart the drawn chart never zooms or scrolls with the mouse and never shows point
    ''' tooltips.
    ''' </summary>
    Public ReadOnly Property Interaction As New Interaction
    Public ReadOnly Property ToolTip As New ChartToolTip
    Public ReadOnly Property ChartArea As New Area
    Public ReadOnly Property ChartGroups As New ChartGroups

    Public Sub New()
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
        ' the object model raises no change events: a shown chart redraws itself now and then
        AddHandler _timer.Tick, Sub() If Visible Then Invalidate()
        _timer.Start()
    End Sub

    ' The designer's saved layout: header, legend, axes and the sample series it holds.
    Public Property PropBag As String
        Get
            Return _propBag
        End Get
        Set(ByVal value As String)
            _propBag = value
            ' Only the header, the legend's visibility, the South, West and East axes and the
            ' series of the first two ChartGroup elements are read. The rest of the saved layout
            ' stays in _propBag unused, while C1Chart restores its whole layout from this XML.
            Dim doc As XElement = XElement.Parse(value)
            Dim h As XElement = doc.Element("Header")
            If h IsNot Nothing Then
                Header.Text = CStr(h.Element("Text"))
                Header.Visible = CStr(h.Attribute("Visible")) <> "False"
            End If
            Dim l As XElement = doc.Element("Legend")
            If l IsNot Nothing Then Legend.Visible = CStr(l.Attribute("Visible")) <> "False"
            For Each a As XElement In doc.Descendants("Axis")
                Dim axis As Axis = Nothing
                Select Case CStr(a.Attribute("Compass"))
                    Case "South" : axis = ChartArea.AxisX
                    Case "West" : axis = ChartArea.AxisY
                    Case "East" : axis = ChartArea.AxisY2
                End Select
                If axis Is Nothing Then Continue For
                axis.Text = If(CStr(a.Element("Text")), "")
                axis.Min = Val(CStr(a.Attribute("Min")))
                axis.Max = Val(CStr(a.Attribute("Max")))
                axis.UnitMajor = Val(CStr(a.Attribute("UnitMajor")))
                axis.UnitMinor = Val(CStr(a.Attribute("UnitMinor")))
                axis.AutoMin = CStr(a.Attribute("AutoMin")) <> "False"
                axis.AutoMax = CStr(a.Attribute("AutoMax")) <> "False"
                axis.AutoMajor = CStr(a.Attribute("AutoMajor")) <> "False"
                axis.AutoMinor = CStr(a.Attribute("AutoMinor")) <> "False"
                If a.Attribute("TickMinor") IsNot Nothing Then axis.TickMinor = CType([Enum].Parse(GetType(TickMarksEnum), CStr(a.Attribute("TickMinor"))), TickMarksEnum)
            Next
            Dim g As Integer = 0
            For Each grp As XElement In doc.Descendants("ChartGroup")
                Dim list As ChartDataSeriesCollection = ChartGroups(g).ChartData.SeriesList
                list.Clear()
                For Each ser As XElement In grp.Descendants("DataSeriesSerializer")
                    Dim s As ChartDataSeries = list.AddNewSeries()
                    s.Label = If(CStr(ser.Element("SeriesLabel")), s.Label)
                    Dim xs() As String = If(CStr(ser.Element("X")), "").Split(";"c)
                    Dim ys() As String = If(CStr(ser.Element("Y")), "").Split(";"c)
                    For i As Integer = 0 To Math.Min(xs.Length, ys.Length) - 1
                        If xs(i) <> "" Then s.PointData.Add(New PointF(CSng(Val(xs(i))), CSng(Val(ys(i)))))
                    Next
                    Dim ls As XElement = ser.Element("LineStyle")
                    If ls IsNot Nothing AndAlso ls.Attribute("Color") IsNot Nothing Then s.LineStyle.Color = Color.FromName(CStr(ls.Attribute("Color")))
                    Dim ss As XElement = ser.Element("SymbolStyle")
                    If ss IsNot Nothing AndAlso ss.Attribute("Color") IsNot Nothing Then s.SymbolStyle.Color = Color.FromName(CStr(ss.Attribute("Color")))
                Next
                g += 1
                If g > 1 Then Exit For
            Next
        End Set
    End Property

    Public Function GetImage() As Image
        Dim bmp As New Bitmap(Math.Max(Width, 1), Math.Max(Height, 1))
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            BuildPane(New RectangleF(0, 0, bmp.Width, bmp.Height), g).Draw(g)
        End Using
        Return bmp
    End Function

    Public Sub SaveImage(ByVal fileName As String, ByVal format As ImageFormat)
        SaveImage(fileName, format, If(Width > 0 AndAlso Height > 0, Size, New Size(640, 480)))
    End Sub

    Public Sub SaveImage(ByVal fileName As String, ByVal format As ImageFormat, ByVal imageSize As Size)
        Using bmp As New Bitmap(imageSize.Width, imageSize.Height)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                BuildPane(New RectangleF(0, 0, imageSize.Width, imageSize.Height), g).Draw(g)
            End Using
            bmp.Save(fileName, format)
        End Using
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        e.Graphics.Clear(BackColor)
        If Width > 10 AndAlso Height > 10 Then BuildPane(ClientRectangle, e.Graphics).Draw(e.Graphics)
    End Sub

    ''' <summary>
    ''' BeginInit and EndInit do nothing here, so each designer setting takes effect at once;
    ''' C1Chart uses the pair to batch the designer's settings before it lays out and draws.
    ''' </summary>
    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then _timer.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    ' ---- drawing ----

    Private Function BuildPane(ByVal rect As RectangleF, ByVal g As Graphics) As GraphPane
        Dim pane As New GraphPane(rect, Header.Text, ChartArea.AxisX.Text, ChartArea.AxisY.Text)
        pane.Title.IsVisible = Header.Visible AndAlso Header.Text <> ""
        pane.Legend.IsVisible = Legend.Visible
        pane.Legend.Position = LegendPos.Bottom
        ApplyAxis(pane.XAxis, ChartArea.AxisX)
        ApplyAxis(pane.YAxis, ChartArea.AxisY)
        ApplyAxis(pane.Y2Axis, ChartArea.AxisY2)
        pane.BarSettings.Type = If(ChartGroups.Group0.Stacked, BarType.Stack, BarType.Cluster)
        pane.BarSettings.Base = If(ChartArea.Inverted, BarBase.Y, BarBase.X)
        pane.BarSettings.MinClusterGap = Math.Max(0, 100 - ChartGroups.Group0.Bar.ClusterWidth) / 50.0F
        For g2 As Integer = 0 To 1
            Dim grp As ChartGroup = ChartGroups(g2)
            Dim list As ChartDataSeriesCollection = grp.ChartData.SeriesList
            For i As Integer = 0 To list.Count - 1
                Dim s As ChartDataSeries = list(i)
                ' Hide and Exclude both drop the series here, before the axes are scaled. In
                ' C1Chart a hidden series still counts toward the automatic axis ranges and only
                ' an excluded one does not.
                If s.Display <> SeriesDisplayEnum.Show Then Continue For
                AddCurve(pane, grp, s, g2 = 1)
            Next
        Next
        For Each z As AlarmZone In ChartArea.PlotArea.AlarmZones
            If Not z.Visible Then Continue For
            Dim box As New BoxObj(z.NearExtent, z.UpperExtent, z.FarExtent - z.NearExtent, z.UpperExtent - z.LowerExtent, Color.Empty, z.BackColor)
            box.Location.CoordinateFrame = CoordType.AxisXYScale
            box.ZOrder = ZOrder.E_BehindCurves
            box.IsClippedToChartRect = True
            pane.GraphObjList.Add(box)
        Next
        pane.AxisChange(g)
        Return pane
    End Function

    Private Shared Sub ApplyAxis(ByVal za As ZedGraph.Axis, ByVal a As Axis)
        za.IsVisible = a.Visible
        za.Title.Text = a.Text
        If Not a.AutoMin Then za.Scale.Min = a.Min
        If Not a.AutoMax Then za.Scale.Max = a.Max
        If Not a.AutoMajor AndAlso a.UnitMajor > 0 Then za.Scale.MajorStep = a.UnitMajor
        If Not a.AutoMinor AndAlso a.UnitMinor > 0 Then za.Scale.MinorStep = a.UnitMinor
        If a.AnnotationRotation <> 0 Then za.Scale.FontSpec.Angle = a.AnnotationRotation
        za.Scale.IsVisible = a.TickLabels <> TickLabelsEnum.None
        za.MajorTic.IsOutside = a.TickMajor = TickMarksEnum.Outside OrElse a.TickMajor = TickMarksEnum.Cross
        za.MajorTic.IsInside = a.TickMajor = TickMarksEnum.Inside OrElse a.TickMajor = TickMarksEnum.Cross
        za.MajorTic.IsOpposite = False
        za.MinorTic.IsOutside = a.TickMinor = TickMarksEnum.Outside OrElse a.TickMinor = TickMarksEnum.Cross
        za.MinorTic.IsInside = a.TickMinor = TickMarksEnum.Inside OrElse a.TickMinor = TickMarksEnum.Cross
        za.MinorTic.IsOpposite = False
        If a.AnnoMethod = AnnotationMethodEnum.ValueLabels AndAlso a.ValueLabels.Count > 0 Then
            Dim labels As SortedDictionary(Of Double, String) = a.ValueLabels.Labels
            za.Scale.MajorStep = 1
            za.Scale.MinorStep = 1
            AddHandler za.ScaleFormatEvent, Function(p As GraphPane, ax As ZedGraph.Axis, v As Double, i As Integer) If(labels.ContainsKey(v), labels(v), "")
        End If
    End Sub

    Private Shared Sub AddCurve(ByVal pane As GraphPane, ByVal grp As ChartGroup, ByVal s As ChartDataSeries, ByVal onY2 As Boolean)
        Dim pts As New PointPairList
        For i As Integer = 0 To Math.Min(s.X.Length, s.Y.Length) - 1
            pts.Add(ToDouble(s.X(i)), ToDouble(s.Y(i)))
        Next
        Dim label As String = If(s.LegendEntry, s.Label, "")
        Dim color As Color = If(Not s.LineStyle.Color.IsEmpty, s.LineStyle.Color, If(Not s.FillStyle.Color1.IsEmpty, s.FillStyle.Color1, ColorSymbolRotator.StaticInstance.NextColor))
        Dim curve As CurveItem
        Select Case grp.ChartType
            Case Chart2DTypeEnum.Bar
                Dim bar As BarItem = pane.AddBar(label, pts, If(s.FillStyle.Color1.IsEmpty, color, s.FillStyle.Color1))
                bar.Bar.Fill.Type = FillType.Solid
                curve = bar
            Case Chart2DTypeEnum.Pie
                For i As Integer = 0 To pts.Count - 1
                    pane.AddPieSlice(pts(i).Y, ColorSymbolRotator.StaticInstance.NextColor, 0, CStr(i + 1))
                Next
                Return
            Case Else
                Dim line As LineItem = pane.AddCurve(label, pts, color, ToSymbol(s.SymbolStyle.Shape))
                line.Line.Style = If(s.LineStyle.Pattern = LinePatternEnum.Dash, Drawing2D.DashStyle.Dash, Drawing2D.DashStyle.Solid)
                line.Line.IsVisible = s.LineStyle.Pattern <> LinePatternEnum.None
                line.Symbol.Size = s.SymbolStyle.Size
                If Not s.SymbolStyle.Color.IsEmpty Then line.Symbol.Fill = New Fill(s.SymbolStyle.Color)
                If grp.ChartType = Chart2DTypeEnum.Area Then line.Line.Fill = New Fill(If(s.FillStyle.Color1.IsEmpty, color, s.FillStyle.Color1))
                curve = line
                For Each ps As PointStyle In grp.ChartData.PointStylesList
                    If ps.PointIndex >= 0 AndAlso ps.PointIndex < pts.Count Then
                        Dim mark As LineItem = pane.AddCurve("", New PointPairList From {pts(ps.PointIndex)}, ps.SymbolStyle.OutlineColor, ToSymbol(ps.SymbolStyle.Shape))
                        mark.Line.IsVisible = False
                        mark.Symbol.Size = Math.Max(ps.SymbolStyle.Size, 8)
                        mark.Symbol.Fill = New Fill(ps.SymbolStyle.Color)
                        mark.IsY2Axis = onY2
                    End If
                Next
        End Select
        curve.IsY2Axis = onY2
    End Sub

    Private Shared Function ToDouble(ByVal v As Object) As Double
        If v Is Nothing Then Return PointPair.Missing
        Return CDbl(v)
    End Function

    Private Shared Function ToSymbol(ByVal shape As SymbolShapeEnum) As SymbolType
        Select Case shape
            Case SymbolShapeEnum.House : Return SymbolType.Square
            Case SymbolShapeEnum.Tri : Return SymbolType.Triangle
            Case SymbolShapeEnum.OpenInvertedTri : Return SymbolType.TriangleDown
            Case SymbolShapeEnum.Diamond : Return SymbolType.Diamond
            Case SymbolShapeEnum.Star4 : Return SymbolType.Plus
            Case SymbolShapeEnum.HorizontalLine : Return SymbolType.HDash
            Case Else : Return SymbolType.Circle
        End Select
    End Function
End Class
