Imports AirflowCharacterization
Imports ECM_Objects.ZALVOLOR.Airflow

''' <summary>
''' Checks the CCFM2 and QuickCharacterization fits against torques made from the constants in
''' Known, so each result can be compared with the values that produced it. Torque evaluates the
''' model for one airflow and speed. NewSession puts the points into a one-step Session, whose
''' CurrentSessionStep then holds the points, the constants and the calculated points each run
''' leaves behind. A False argument to CalculateConstants asks for a fit. True, as in the manual
''' test, evaluates constants already set on the step.
''' </summary>
Public Class AirflowFitTests
    ' torque% = A0 + A1*F + A2*S + A3*S^A6 + A4*F^1.95 + A5*F*S, F in cfm, S in rpm
    Private Shared ReadOnly Known() As Double = {0.5, 0.002, 0.001, 0.00001, 0.00002, 0.00001, 1.9}

    Private Shared Function Torque(f As Double, s As Double) As Double
        ' Known(6) is the speed exponent A6, while the airflow exponent stays 1.95; for example f
        ' = 100, s = 400 gives 0.5 + 0.2 + 0.4 + about 0.88 + 0.16 + 0.4, about 2.54 %.
        Return Known(0) + Known(1) * f + Known(2) * s + Known(3) * Math.Pow(s, Known(6)) + Known(4) * Math.Pow(f, 1.95) + Known(5) * f * s
    End Function

    Private Shared Function NewSession(points As IEnumerable(Of Point)) As Session
        ' The manual test converts constants with the scale 65535 / 1000, the same 1000 as this
        ' maximum airflow.
        Dim st As New SessionStep With {.MaxAirFlow = 1000}
        st.OriginalPoints.AddRange(points)
        Dim s As New Session
        s.SessionSteps.Add(st)
        Return s
    End Function

    <Fact>
    Public Sub CCFM2RecoversTheConstantsOfItsPoints()
        Dim pts As New List(Of Point)
        ' Five speeds (400 to 1200) by five airflows (100 to 900) give a full grid of 25 points,
        ' with speed and airflow varied separately.
        For s As Double = 400 To 1200 Step 200
            For f As Double = 100 To 900 Step 200
                pts.Add(New Point With {.Speed = s, .ActualAirflow = f, .TorquePercent = Torque(f, s)})
            Next
        Next
        Dim session As Session = NewSession(pts)

        Assert.True(CCFM2.CalculateConstants(session, False))

        ' A3 is below what a stored half keeps, so it comes back coarse; the rest within half a percent.
        Dim a() As Double = {CCFM2.A0, CCFM2.A1, CCFM2.A2, CCFM2.A3, CCFM2.A4, CCFM2.A5}
        For Each i As Integer In {0, 1, 2, 4, 5}
            ' Each recovered constant must lie within 0.5 % of the one that made the data, taken
            ' as a ratio.
            Assert.InRange(a(i) / Known(i), 0.995, 1.005)
        Next
        Assert.InRange(CCFM2.A6, 1.89, 1.91)
        ' With data that fit the model exactly, the step's error statistic comes out at 1.
        Assert.InRange(session.CurrentSessionStep.StatErrorAmount, 0.9999, 1.0001)
        For Each p As Point In session.CurrentSessionStep.CalculatedPoints
            ' Every calculated point must be within one torque percent of the model at its own
            ' airflow and speed.
            Assert.InRange(p.TorquePercent - Torque(p.ActualAirflow, p.Speed), -1, 1)
        Next
        ' The original point refers to its calculated point itself, not a copy, so both lists hold
        ' the same object at index 3.
        Assert.Same(session.CurrentSessionStep.CalculatedPoints(3), session.CurrentSessionStep.OriginalPoints(3).CalculatedPoint)
    End Sub

    ' Two system curves (airflow = ratio * speed), each met at the six torques the quick method expects.
    <Fact>
    Public Sub QuickCharacterizationFitsTwelvePointsMadeWithKnownConstants()
        Dim pts As New List(Of Point)
        For Each ratio As Double In {0.4, 0.8}
            For Each t As Double In {6, 10, 20, 40, 60, 80}
                ' This is a bisection for the speed at which torque along this curve reaches t,
                ' which works because torque rises with speed there for these positive constants.
                ' Sixty halvings of the 0 to 5000 rpm range leave an interval about 5000 / 2^60
                ' wide, and the point takes the lower bound lo.
                Dim lo As Double = 0, hi As Double = 5000
                For i As Integer = 1 To 60
                    Dim mid As Double = (lo + hi) / 2
                    If Torque(ratio * mid, mid) < t Then lo = mid Else hi = mid
                Next
                pts.Add(New Point With {.Speed = lo, .ActualAirflow = ratio * lo, .TorquePercent = t})
            Next
        Next
        Dim session As Session = NewSession(pts)

        Assert.True(QuickCharacterization.CalculateConstants(session, False))

        Dim calc As PointCollection = session.CurrentSessionStep.CalculatedPoints
        ' There are twelve calculated points, one for each of 2 curves × 6 torques, compared by
        ' index with the points as they were made.
        Assert.Equal(12, calc.Count)
        For i As Integer = 0 To 11
            ' Each calculated torque must be within 4 % of the measured one.
            Assert.InRange(calc(i).TorquePercent / pts(i).TorquePercent, 0.96, 1.04)
            ' RegressionError.AbsoluteError is the unsigned difference between measured and
            ' calculated torque, compared to three decimals.
            Assert.Equal(Math.Abs(pts(i).TorquePercent - calc(i).TorquePercent), calc(i).RegressionError.AbsoluteError, 3)
        Next
        Assert.InRange(session.CurrentSessionStep.StatErrorAmount, 0.999, 1.0001)
    End Sub

    ' A manual run evaluates the constants entered in storage form (here the known ones with A0 = 3) at the measured points.
    <Fact>
    Public Sub QuickCharacterizationInManualModeUsesTheEnteredConstants()
        Dim pts As New List(Of Point)
        For Each ratio As Double In {0.4, 0.8}
            For Each t As Double In {6, 10, 20, 40, 60, 80}
                ' These speeds do not come from the model: ratio 0.4 and t = 6 give 160 + 60 = 220
                ' rpm and 88 cfm. The expected torques below can therefore only come from the
                ' entered constants.
                Dim s As Double = 400 * ratio + 10 * t
                pts.Add(New Point With {.Speed = s, .ActualAirflow = ratio * s, .TorquePercent = t})
            Next
        Next
        Dim session As Session = NewSession(pts)
        ' The known constants with A0 = 3 go into storage form with the scale 65535 / 1000 and
        ' come back through ConvertConstantsFromStorage. This makes a hold exactly what the stored
        ' values decode to, so the check below includes the loss of the round trip.
        Dim k() As Double = EcmMath.ZALVOLOR.Math.AirflowHelper.ConvertConstantsToStorage({3, Known(1), Known(2), Known(3), Known(4), Known(5), Known(6)}, 65535 / 1000)
        Dim a() As Double = EcmMath.ZALVOLOR.Math.AirflowHelper.ConvertConstantsFromStorage(k, 65535 / 1000)
        ' The step is given the storage form of the constants, as entered.
        session.CurrentSessionStep.CalculatedConstants = New AirflowConstants(k(0), k(1), k(2), k(3), k(4), k(5), k(6))

        Assert.True(QuickCharacterization.CalculateConstants(session, True))

        ' A0 stays the entered storage value, so the manual run fits no new constants.
        Assert.Equal(k(0), session.CurrentSessionStep.CalculatedConstants.A0)
        Dim calc As PointCollection = session.CurrentSessionStep.CalculatedPoints
        Assert.Equal(12, calc.Count)
        For i As Integer = 0 To 11
            Dim f As Double = pts(i).ActualAirflow, sp As Double = pts(i).Speed
            ' Each calculated torque must equal the model at the point's airflow and speed,
            ' evaluated with the decoded constants, to nine decimals.
            Assert.Equal(a(0) + a(1) * f + a(2) * sp + a(3) * Math.Pow(sp, a(6)) + a(4) * Math.Pow(f, 1.95) + a(5) * f * sp, calc(i).TorquePercent, 9)
            Assert.Equal(Math.Abs(pts(i).TorquePercent - calc(i).TorquePercent), calc(i).RegressionError.AbsoluteError, 3)
        Next
    End Sub
End Class
