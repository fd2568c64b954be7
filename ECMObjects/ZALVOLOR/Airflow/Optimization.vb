Namespace ZALVOLOR.Airflow

    ''' <summary>
    ''' The points include disabled ones. MaxAirflow sets the airflow scale. Constants is the
    ''' starting guess, and CalcConstants replaces it only in the A0A2A4 mode.
    ''' </summary>
    Public Class OptimizationInput
        Public Property Points As PointCollection
        Public Property MaxAirflow As Double
        Public Property Constants As AirflowConstants
        Public Property CalcConstants As AirflowConstants
        Public Property PointsType As PointsTypeOptions
    End Class

    ''' <summary>
    ''' Filled by Calculate: the constants found, one calculated point for every input point, and
    ''' the fit statistics.
    ''' </summary>
    Public Class OptimizationOutput
        Public Property Points As New PointCollection
        Public Property Constants As New AirflowConstants
        Public Property R2ErrorAmount As Double
        Public Property PercentErrorAmount As Double
    End Class

    ''' <summary>
    ''' Fits the blower constants A1..A4 of airflow = A2*speed + A3*speed^A4*torque^A1 (airflow and torque on the
    ''' motor's 0-65535 scales) to the enabled points, by Nelder-Mead (NonLinearRegression) or Powell's method, within the
    ''' constants' limits.
    ''' </summary>
    Public Class Optimization

        Public Enum BestFitOptions
            PercentError
            R2Error
        End Enum

        ' A1..A4 stay within the limits the constants panel (ControlsConfiguration's A_Constants) accepts and the motor's packet carries.
        Private Shared ReadOnly Lower() As Double = {1, 0, 0.000000000234, 0}
        ''' <summary>
        ''' Indexed like the fitted vector x, so position 0 is A1 and position 3 is A4.
        ''' </summary>
        Private Shared ReadOnly Upper() As Double = {2, 1, 0.001, 2}
        Private ReadOnly m_Input As OptimizationInput
        ''' <summary>
        ''' The positions in x that the current Calculate fits. Expand reads it, so it must be set
        ''' before any call to the objective.
        ''' </summary>
        Private m_Free() As Integer

        Public Property SolutionMethod As SolutionMethodOptions
        Public Property BestFitMethod As BestFitOptions
        Public ReadOnly Property Output As New OptimizationOutput
        Public ReadOnly Property ErrorMessage As String = ""
        Public ReadOnly Property WarningMessage As String = ""

        Public Sub New(input As OptimizationInput)
            m_Input = input
        End Sub

        Public Function Calculate(mode As CalculationModeOptions) As Boolean
            ' Messages from an earlier run are cleared, so a False result always carries its own
            ' ErrorMessage.
            _ErrorMessage = "" : _WarningMessage = ""
            ' Only enabled points drive the fit and the statistics. Disabled points still get a
            ' calculated point below.
            Dim pts As List(Of Point) = m_Input.Points.Where(Function(p) p.Enabled).ToList()
            If m_Input.MaxAirflow <= 0 Then _ErrorMessage = "The maximum airflow must be greater than zero." : Return False
            If pts.Count < 4 Then _ErrorMessage = "At least four enabled points are needed to calculate the constants." : Return False

            ' Falls back to Constants when CalcConstants is missing, or when the mode is not
            ' CalculateA0A2A4.
            Dim start As AirflowConstants = If(mode = CalculationModeOptions.CalculateA0A2A4 AndAlso m_Input.CalcConstants IsNot Nothing, m_Input.CalcConstants, m_Input.Constants)
            If start Is Nothing Then start = New AirflowConstants
            Dim x() As Double = {start.A1, start.A2, start.A3, start.A4}
            ' An all-zero start is replaced by a default guess. A1 = 1 and A3 = 0.001 sit on their
            ' lower and upper limits.
            If x(0) = 0 AndAlso x(1) = 0 AndAlso x(2) = 0 AndAlso x(3) = 0 Then x = {1.0, 1.0, 0.001, 1.0}
            ' In the A0A2A4 mode A1 and A3 stay as given and only A2 and A4 are fitted.
            m_Free = If(mode = CalculationModeOptions.CalculateA0A2A4, {1, 3}, {0, 1, 2, 3})

            Dim p0(m_Free.Length - 1) As Double
            ' The free constants are searched as angles whose sine spans their limits.
            For i As Integer = 0 To m_Free.Length - 1
                Dim j As Integer = m_Free(i)
                ' Maps each constant to an angle: the scaled value 2*(x - lower)/(upper - lower) -
                ' 1 is clamped to [-1, 1] before Asin. For example, A1 = 1 with limits 1..2 gives
                ' Asin(-1) = -π/2, which Expand maps back to 1. A start outside the limits lands
                ' on the nearest limit.
                p0(i) = Math.Asin(Math.Max(-1, Math.Min(1, 2 * (x(j) - Lower(j)) / (Upper(j) - Lower(j)) - 1)))
            Next
            ' The objective works on angles. Expand turns them into a full constant vector, so the
            ' search itself is unconstrained while the constants stay within their limits.
            Dim f As Func(Of Double(), Double) = Function(p) Objective(Expand(x, p), pts)
            Dim best() As Double = If(SolutionMethod = SolutionMethodOptions.Powell, Powell(f, p0), NelderMead(f, p0))
            x = Expand(x, best)
            ' A non-finite objective at the returned point ends the run with an error and leaves
            ' Output unchanged.
            If Double.IsNaN(f(best)) OrElse Double.IsInfinity(f(best)) Then _ErrorMessage = "No valid constants were found for these points." : Return False

            ' A0, A5 and A6 are not fitted and are copied from the starting constants.
            Output.Constants = New AirflowConstants(start.A0, x(0), x(1), x(2), x(3), start.A5, start.A6)
            Output.Points = New PointCollection
            Dim ssRes, ssTot, pctSum As Double
            Dim mean As Double = pts.Average(Function(p) Measured(p))
            ' Every input point, enabled or not, gets a predicted clone that is linked back
            ' through CalculatedPoint.
            For Each p As Point In m_Input.Points
                Dim c As Point = CType(p.Clone(), Point)
                Dim pred As Double = Predict(x, p)
                Dim diff As Double = Math.Abs(Measured(p) - pred)
                ' A measured value of zero gives a percent error of 0 rather than a division by
                ' zero.
                Dim pct As Double = If(Measured(p) = 0, 0, diff * 100 / Math.Abs(Measured(p)))
                If m_Input.PointsType = OptimizationInput.PointsTypeOptions.Torque Then c.TorquePercent = pred Else c.ActualAirflow = pred
                c.RegressionError = New PointRegressionError(diff, pct, If(BestFitMethod = BestFitOptions.PercentError, pct, diff))
                p.CalculatedPoint = c
                Output.Points.Add(c)
                ' Only enabled points add to the residual, total and percent sums, matching the
                ' count used below.
                If p.Enabled Then ssRes += diff * diff : ssTot += (Measured(p) - mean) ^ 2 : pctSum += pct
            Next
            Output.PercentErrorAmount = pctSum / pts.Count
            ' R² = 1 - SSres/SStot. When all enabled measured values are equal, SStot is 0 and R²
            ' is reported as 0.
            Output.R2ErrorAmount = If(ssTot = 0, 0, 1 - ssRes / ssTot)
            If Output.R2ErrorAmount < 0.9 Then _WarningMessage = "The fit is poor (R2 = " & Output.R2ErrorAmount.ToString("N3") & ")."
            Return True
        End Function

        Private Function Expand(x() As Double, p() As Double) As Double()
            Dim r() As Double = CType(x.Clone(), Double())
            For i As Integer = 0 To m_Free.Length - 1
                Dim j As Integer = m_Free(i)
                r(j) = Lower(j) + (Upper(j) - Lower(j)) * (Math.Sin(p(i)) + 1) / 2
            Next
            Return r
        End Function

        Private Function Measured(p As Point) As Double
            Return If(m_Input.PointsType = OptimizationInput.PointsTypeOptions.Torque, p.TorquePercent, p.ActualAirflow)
        End Function

        ''' <summary>Predicted torque percent or airflow (in the input's units) of a point for constants x = {A1, A2, A3, A4}.</summary>
        Private Function Predict(x() As Double, p As Point) As Double
            ' Converts airflow to the motor's 0-65535 scale. For example, MaxAirflow 2000 gives k
            ' = 32.7675.
            Dim k As Double = 65535.0 / m_Input.MaxAirflow
            If m_Input.PointsType = OptimizationInput.PointsTypeOptions.Torque Then
                ' Solves the airflow formula for the torque term: (scaled airflow - A2*speed) /
                ' (A3*speed^A4) = (torque*655.35)^A1.
                Dim t As Double = (p.ActualAirflow * k - x(1) * p.Speed) / (x(2) * p.Speed ^ x(3))
                ' A non-positive term has no real root, so the prediction is 0 torque. Otherwise
                ' the A1-th root is taken and 655.35 scales it back to percent.
                Return If(t <= 0, 0, t ^ (1 / x(0)) / 655.35)
            End If
            ' For example, x = {1, 0, 0.001, 1}, speed 1000, torque 50% (32767.5 scaled) gives
            ' 0.001*1000*32767.5 = 32767.5, which is 1000 after dividing by k = 32.7675.
            Return (x(1) * p.Speed + x(2) * p.Speed ^ x(3) * (p.TorquePercent * 655.35) ^ x(0)) / k
        End Function

        Private Function Objective(x() As Double, pts As List(Of Point)) As Double
            Dim sum As Double
            For Each p As Point In pts
                ' High-weight points count 4 times and low-weight points a quarter as much as
                ' normal ones in the squared sum.
                Dim w As Double = If(p.Weight = Point.WeightOptions.High, 4, If(p.Weight = Point.WeightOptions.Low, 0.25, 1))
                Dim d As Double = Measured(p) - Predict(x, p)
                ' In percent mode the residual becomes a percentage of the measured value. A zero
                ' measurement keeps its absolute residual.
                If BestFitMethod = BestFitOptions.PercentError AndAlso Measured(p) <> 0 Then d = d * 100 / Measured(p)
                sum += w * d * d
            Next
            ' A NaN sum is turned into Double.MaxValue, so the searches treat it as the worst
            ' possible value rather than comparing NaN.
            Return If(Double.IsNaN(sum), Double.MaxValue, sum)
        End Function

        ''' <summary>
        ''' Nelder-Mead simplex search over the n angles. It keeps n + 1 vertices and repeatedly
        ''' replaces the worst one by reflection, expansion or contraction, or shrinks all vertices
        ''' toward the best.
        ''' </summary>
        Private Shared Function NelderMead(f As Func(Of Double(), Double), p0() As Double) As Double()
            Dim n As Integer = p0.Length
            Dim s As New List(Of Double())
            s.Add(p0)
            For i As Integer = 0 To n - 1
                Dim q() As Double = CType(p0.Clone(), Double())
                ' Each extra vertex moves one coordinate by 5%, or to 0.00025 when that coordinate
                ' is zero.
                q(i) = If(q(i) = 0, 0.00025, q(i) * 1.05)
                s.Add(q)
            Next
            For iter As Integer = 1 To 2000 * n
                ' Sorting by objective puts the best vertex first and the worst last, index n.
                s.Sort(Function(a, b) f(a).CompareTo(f(b)))
                Dim c(n - 1) As Double
                ' Centroid of the n best vertices, leaving out the worst.
                For i As Integer = 0 To n - 1 : For j As Integer = 0 To n - 1 : c(j) += s(i)(j) / n : Next : Next
                Dim worst() As Double = s(n)
                ' Reflects the worst vertex through the centroid. With t = -1, Combine gives 2c -
                ' worst.
                Dim r() As Double = Combine(c, worst, -1)
                If f(r) < f(s(0)) Then
                    ' When the reflection beats the best vertex, a point twice as far out is
                    ' tried, and the better of the two is kept.
                    Dim e() As Double = Combine(c, worst, -2)
                    s(n) = If(f(e) < f(r), e, r)
                ElseIf f(r) < f(s(n - 1)) Then
                    s(n) = r
                Else
                    ' Contraction halfway between the centroid and the worst vertex.
                    Dim k() As Double = Combine(c, worst, 0.5)
                    If f(k) < f(worst) Then
                        s(n) = k
                    Else
                        ' Nothing improved, so every vertex except the best moves halfway toward
                        ' it.
                        For i As Integer = 1 To n : s(i) = Combine(s(0), s(i), 0.5) : Next
                    End If
                End If
                ' Stops when the best and worst objectives agree to a relative 1e-10. Otherwise
                ' the run is capped at 2000 iterations per fitted constant.
                If Math.Abs(f(s(n)) - f(s(0))) <= 0.0000000001 * (Math.Abs(f(s(0))) + 0.0000000001) Then Exit For
            Next
            s.Sort(Function(a, b) f(a).CompareTo(f(b)))
            Return s(0)
        End Function

        ''' <summary>Returns c + t*(p - c).</summary>
        Private Shared Function Combine(c() As Double, p() As Double, t As Double) As Double()
            Dim r(c.Length - 1) As Double
            ' For example, c = 1, p = 3, t = -1 gives 1 + (-1)*(3 - 1) = -1, the reflection of p
            ' through c.
            For i As Integer = 0 To c.Length - 1 : r(i) = c(i) + t * (p(i) - c(i)) : Next
            Return r
        End Function

        ''' <summary>
        ''' Powell's method: it line-minimizes along each direction in turn, then swaps the
        ''' direction that gave the largest drop for the net move of that pass.
        ''' </summary>
        Private Shared Function Powell(f As Func(Of Double(), Double), p0() As Double) As Double()
            Dim n As Integer = p0.Length
            Dim dirs As New List(Of Double())
            For i As Integer = 0 To n - 1
                Dim d(n - 1) As Double
                ' Starting steps are 10% of each angle's magnitude, or 0.001 for a zero angle.
                d(i) = If(p0(i) = 0, 0.001, Math.Abs(p0(i)) * 0.1)
                dirs.Add(d)
            Next
            Dim x() As Double = p0
            For iter As Integer = 1 To 200
                Dim xStart() As Double = x, fStart As Double = f(x)
                Dim bigIdx As Integer = 0, bigDrop As Double = 0
                For i As Integer = 0 To n - 1
                    Dim fBefore As Double = f(x)
                    x = LineMin(f, x, dirs(i))
                    ' Remembers which direction produced the largest single decrease of the pass.
                    If fBefore - f(x) > bigDrop Then bigDrop = fBefore - f(x) : bigIdx = i
                Next
                ' Stops when a whole pass improves the objective by no more than a relative 1e-10,
                ' or after 200 passes.
                If fStart - f(x) <= 0.0000000001 * (Math.Abs(fStart) + 0.0000000001) Then Exit For
                Dim nd(n - 1) As Double
                For j As Integer = 0 To n - 1 : nd(j) = x(j) - xStart(j) : Next
                ' The net displacement of the pass replaces the most successful direction, and is
                ' searched once more straight away.
                dirs.RemoveAt(bigIdx) : dirs.Add(nd)
                x = LineMin(f, x, nd)
            Next
            Return x
        End Function

        ''' <summary>Golden-section search along x + t*d after bracketing the minimum.</summary>
        Private Shared Function LineMin(f As Func(Of Double(), Double), x() As Double, d() As Double) As Double()
            ' Maps a step t to the point x + t*d.
            Dim at As Func(Of Double, Double()) = Function(t) x.Select(Function(v, i) v + t * d(i)).ToArray()
            Dim a As Double = -1, b As Double = 1
            ' Widens each end of [-1, 1] by doubling while the objective there is still below its
            ' value at t = 0, up to ±1e6.
            While f(at(b)) < f(at(0)) AndAlso b < 1000000.0 : b *= 2 : End While
            While f(at(a)) < f(at(0)) AndAlso a > -1000000.0 : a *= 2 : End While
            ' Golden ratio g ≈ 0.618. Each of the 100 steps keeps the sub-interval around the
            ' lower of the two probes.
            Dim g As Double = (Math.Sqrt(5) - 1) / 2
            For i As Integer = 1 To 100
                Dim c As Double = b - g * (b - a), e As Double = a + g * (b - a)
                If f(at(c)) < f(at(e)) Then b = e Else a = c
            Next
            Dim best() As Double = at((a + b) / 2)
            ' The midpoint is accepted only when it beats x, so a line search never makes the
            ' objective worse.
            Return If(f(best) < f(x), best, x)
        End Function

    End Class

    ''' <summary>The motor's cutback: above the breakdown speed the torque is reduced along the cutback slope.</summary>
    Public Class AirflowGraphCutbackModel
        Public Property BreakdownSpeed As Single
        ''' <summary>Torque reduction in percent per rpm above the breakdown speed.</summary>
        Public Property Slope As Single

        Public Sub New()
        End Sub

        Public Sub New(breakdownSpeed As Single, slope As Single)
            Me.BreakdownSpeed = breakdownSpeed
            Me.Slope = slope
        End Sub

        ''' <summary>Torque percent reached at a speed for a commanded torque level.</summary>
        Public Function GetCutbackTorque(torqueLevel As Single, speed As Single) As Single
            ' At or below the breakdown speed, the commanded torque is used unchanged.
            If speed <= BreakdownSpeed Then Return torqueLevel
            ' For example, breakdown 1000 rpm, slope 0.01 and torque 80% at 1500 rpm give 80 -
            ' 0.01*500 = 75%. Results never go below 0.
            Return Math.Max(0, torqueLevel - Slope * (speed - BreakdownSpeed))
        End Function
    End Class

End Namespace
