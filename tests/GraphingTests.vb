Imports System.Drawing
Imports ECM_Objects.ZALVOLOR.Airflow
Imports ZALVOLOR.Graphing

Public Class GraphingTests
    <Fact>
    Public Sub TheAirflowGraphPlacesASessionsPointsAndCfmBandsOnItsAxes()
        ' MaxAirFlow is 1000, yet the Y axis is expected to reach 1200, above the highest point
        ' speed of 1150.
        Dim st As New SessionStep With {.MaxAirFlow = 1000}
        ' Each pair is torque percent then speed, so the three points sit at 20%/450, 45%/800 and
        ' 70%/1150.
        For Each p As Double() In {New Double() {20, 450}, New Double() {45, 800}, New Double() {70, 1150}}
            st.OriginalPoints.Add(New ECM_Objects.ZALVOLOR.Airflow.Point With {.TorquePercent = p(0), .Speed = p(1)})
        Next

        Using graph As New AirflowGraph
            graph.GraphType = AirflowGraph.GraphTypeOptions.TorqueToSpeed
            graph.MaxAirflow = CSng(st.MaxAirFlow)
            ' The constants are given directly, so the CFM bands can be built without running a
            ' fit.
            graph.AirflowConstants = New AirflowConstants(0, 1, 0.02, 0.0001, 1.5, 0, 0)
            graph.AddPoint(st.OriginalPoints)
            graph.ShowConstantCfmBands = True

            Dim bmp As New Bitmap(600, 400)
            Using g As Graphics = Graphics.FromImage(bmp)
                ' Drawing into a 600 by 400 bitmap sets the axes and the plot rectangle that the
                ' checks below read.
                graph.DrawGraph(g, New Rectangle(0, 0, 600, 400))
            End Using

            Assert.Equal(0.0, graph.XAxis.Origin)
            Assert.Equal(100.0, graph.XAxis.Maximum)
            Assert.Equal(1200.0, graph.YAxis.Maximum)
            ' Each point is drawn in its colour where its torque and speed fall in the plot area.
            Dim plot As Rectangle = CType(GetType(GraphControl).GetField("graphRect", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(graph), Rectangle)
            For Each p As ECM_Objects.ZALVOLOR.Airflow.Point In st.OriginalPoints
                ' X grows with torque from 0 to 100, so a 500 pixel wide plot starting at 50 puts
                ' 45% at 50 + 225 = 275.
                Dim x As Integer = CInt(plot.X + plot.Width * p.TorquePercent / 100)
                ' Y is flipped and scaled to the 1200 maximum, so a 300 pixel tall plot at Y=20
                ' puts speed 800 at 20 + 300 - 200 = 120.
                Dim y As Integer = CInt(plot.Y + plot.Height - plot.Height * p.Speed / 1200)
                Assert.Equal(p.Color.ToArgb(), bmp.GetPixel(x, y).ToArgb())
            Next

            ' Only visible lines count as drawn bands, so hidden entries in graph.Lines are left
            ' out.
            Dim bands As List(Of Line) = graph.Lines.Values.Cast(Of Line)().Where(Function(l) l.Visible).ToList()
            ' With bands turned on, the test expects exactly ten visible constant CFM lines.
            Assert.Equal(10, bands.Count)
            For Each band As Line In bands
                ' The last coordinate of each band is its top end, which must reach the Y maximum.
                Dim top As Coordinate = band.Points(band.Points.Length - 1)
                ' The Y value is compared to three decimal places.
                Assert.Equal(1200.0, top.Y, 3)
                ' The band's top X must equal what ConstantCfmLine gives at 1200 for that band's
                ' own parameter, compared as Single.
                Assert.Equal(graph.ConstantCfmLine(1200, band.LineBuilderCallbackFunctionParam), CSng(top.X))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub AMeasureLineInTheTorqueViewBeforeAnyConstantsShowsWhatItSpans()
        Using frm As New System.Windows.Forms.Form With {.ClientSize = New Size(600, 400)}
            Dim graph As New AirflowGraph With {.Dock = System.Windows.Forms.DockStyle.Fill}
            frm.Controls.Add(graph)
            graph.GraphType = AirflowGraph.GraphTypeOptions.TorqueToSpeed
            frm.Show()
            ' DoEvents runs the pending messages from Show, so the docked graph takes the 600 by
            ' 400 client size before measuring starts.
            System.Windows.Forms.Application.DoEvents()
            graph.PointerMode = GraphControl.PointerModeOptions.Measure
            Dim canvas As BufferedPanel = graph.Controls.OfType(Of BufferedPanel)().First()
            ' Refresh repaints the canvas at once, before the plot rectangle is read from the
            ' private graphRect field.
            canvas.Refresh()
            Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
            Dim plot As Rectangle = CType(GetType(GraphControl).GetField("graphRect", flags).GetValue(graph), Rectangle)
            ' OnMouseDown and OnMouseUp are protected, so they are invoked through reflection; the
            ' drag runs from 10 pixels inside the plot's bottom left corner to its centre.
            GetType(System.Windows.Forms.Control).GetMethod("OnMouseDown", flags).Invoke(canvas, {New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, plot.X + 10, plot.Bottom - 10, 0)})
            GetType(System.Windows.Forms.Control).GetMethod("OnMouseUp", flags).Invoke(canvas, {New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, plot.X + plot.Width \ 2, plot.Y + plot.Height \ 2, 0)})

            Assert.Equal(1, graph.MeasureLines.Count)
            ' Even with no constants set, the measure line's text must start with the torque
            ' reading.
            Assert.StartsWith("Torque(%) = ", graph.MeasureLines(0).Text)
        End Using
    End Sub

    <Fact>
    Public Sub AfterRemovingAMiddleLineEachListRowStillWorksItsOwnLine()
        Using frm As New System.Windows.Forms.Form With {.ClientSize = New Size(800, 500)}
            Dim perf As New MotorPerformanceGraph With {.Dock = System.Windows.Forms.DockStyle.Fill}
            frm.Controls.Add(perf)
            frm.Show()
            System.Windows.Forms.Application.DoEvents()
            ' The torque line is removed before the list is used, so the rows after it move up by
            ' one.
            perf.RemoveLine(perf.GraphLineTorque)

            Dim rows As System.Windows.Forms.ListView = ProgramTests.Ctl(Of System.Windows.Forms.ListView)(perf, "listLines")
            Dim cfmRow As System.Windows.Forms.ListViewItem = rows.Items.Cast(Of System.Windows.Forms.ListViewItem)().Single(Function(r) r.Text = "CFM")
            ' Unchecking the CFM row must hide the CFM line and leave the removed torque line
            ' untouched.
            cfmRow.Checked = False

            Assert.False(perf.GraphLineCFM.Visible)
            Assert.True(perf.GraphLineTorque.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub AFileLogAfterALineIsRemovedHasAsManyHeaderColumnsAsRowColumns()
        Using frm As New System.Windows.Forms.Form With {.ClientSize = New Size(800, 500)}
            Dim perf As New MotorPerformanceGraph With {.Dock = System.Windows.Forms.DockStyle.Fill}
            frm.Controls.Add(perf)
            frm.Show()
            System.Windows.Forms.Application.DoEvents()
            perf.RemoveLine(perf.GraphLineEfficiency)
            ' GetTempFileName creates an empty file, and the logger writes into it.
            Dim path As String = IO.Path.GetTempFileName()
            ' Logging is turned on after the efficiency line is removed, so the header is built
            ' from the remaining lines.
            perf.SetFileLogging(True, path, False)
            ' UpdateSampleData is private, so one sample row is written by calling it through
            ' reflection with two zero arguments.
            GetType(MotorPerformanceGraph).GetMethod("UpdateSampleData", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(perf, {0, 0})
            perf.SetFileLogging(False)
            Dim log As String() = IO.File.ReadAllLines(path)
            IO.File.Delete(path)

            ' The log starts with a title line and a blank line, then the header and one row.
            Assert.Equal("Time,Speed (RPM),Torque (%),CFM,Power (watts),Temperature (C),Voltage (V),Mark", log(2))
            ' The header and the data row must split into the same number of comma-separated
            ' fields.
            Assert.Equal(log(2).Split(","c).Length, log(3).Split(","c).Length)
        End Using
    End Sub
End Class
