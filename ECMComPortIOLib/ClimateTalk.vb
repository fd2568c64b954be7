Namespace ClimateTalk

    Public Module ECMVariables

        ''' <summary>Input watts from shaft torque (oz-ft), speed (rpm) and efficiency (percent).</summary>
        Public Function CalcMotorWattsIn(ByVal torqueOzFt As Double, ByVal speed As Double, ByVal efficiency As Double) As Double
            If efficiency <= 0 Then Return 0
            ' 1 oz-ft = 0.0847458 N·m; shaft watts = N·m × rad/s.
            Dim shaftWatts As Double = torqueOzFt * 0.0847458 * speed * 2 * Math.PI / 60
            Return shaftWatts * 100 / efficiency
        End Function

    End Module

End Namespace
