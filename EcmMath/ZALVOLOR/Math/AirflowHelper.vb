Namespace ZALVOLOR.Math

    ''' <summary>
    ''' Blower curve arithmetic and the conversion of airflow constants to and from the form the
    ''' motor stores (each constant a half times 2^15).
    ''' </summary>
    Public Class AirflowHelper

        ''' <summary>Stored constants are a half times this factor.</summary>
        Private Const StorageScale As Double = 2 ^ 15
        ''' <summary>The motor's torque unit: 100 % torque is 65535.</summary>
        Private Const TorqueScale As Double = 65535 / 100
        ''' <summary>The fixed airflow exponent of the seven-constant torque model.</summary>
        Private Const AirflowExponent As Double = 1.95

        ''' <summary>The half nearest to <paramref name="value"/>.</summary>
        Public Shared Function RoundToNearestHalf(ByVal value As Double) As Half
            Return Half.FromDouble(value)
        End Function

        ''' <summary>Torque fraction the blower needs at this speed (rpm) and airflow fraction.</summary>
        Public Shared Function AirflowToTorque(ByVal speed As Double, ByVal airflow As Double, ByVal constants As CurveConstants) As Double
            Dim flow As Double = System.Math.Max(airflow - constants.NoTorqueAirflow, 0)
            Dim torque As Double = System.Math.Pow(flow, constants.A1) * constants.SpeedFactor(speed)
            If constants.LimitTorque Then torque = System.Math.Min(System.Math.Max(torque, 0), 1)
            Return torque
        End Function

        ''' <summary>Airflow fraction the blower moves at this speed (rpm) and torque in percent.</summary>
        Public Shared Function TorqueSpeedToAirflow(ByVal speed As Double, ByVal torquePercent As Double, ByVal constants As CurveConstants) As Double
            Dim torque As Double = System.Math.Max(torquePercent / 100, 0)
            Dim airflow As Double = constants.NoTorqueAirflow + System.Math.Pow(torque / constants.SpeedFactor(speed), 1 / constants.A1)
            If constants.LimitAirflow Then airflow = System.Math.Min(System.Math.Max(airflow, 0), 1)
            Return airflow
        End Function

        ''' <summary>
        ''' Scales the seven constants A0..A6 of torque% = A0 + A1*F + A2*S + A3*S^A6 + A4*F^1.95 +
        ''' A5*F*S (F in airflow units, S in rpm) to the motor's units (torque 0..65535, airflow as a
        ''' fraction of the maximum 65535 / kF) and rounds each to a storable half times 2^15.
        ''' </summary>
        ''' <exception cref="OverflowException">A constant is beyond the largest storable value.</exception>
        Public Shared Function ConvertConstantsToStorage(ByVal constants As Double(), ByVal kF As Double) As Double()
            Dim scales As Double() = StorageScales(kF)
            Dim stored(constants.Length - 1) As Double
            For i As Integer = 0 To constants.Length - 1
                stored(i) = CDbl(RoundToNearestHalf(constants(i) * scales(i) / StorageScale)) * StorageScale
                If Double.IsInfinity(stored(i)) OrElse Double.IsNaN(stored(i)) Then
                    Throw New OverflowException("Airflow constant " & i & " cannot be stored.")
                End If
            Next
            Return stored
        End Function

        ''' <summary>The inverse of <see cref="ConvertConstantsToStorage"/>.</summary>
        Public Shared Function ConvertConstantsFromStorage(ByVal constants As Double(), ByVal kF As Double) As Double()
            Dim scales As Double() = StorageScales(kF)
            Return constants.Select(Function(k, i) k / scales(i)).ToArray()
        End Function

        Private Shared Function StorageScales(ByVal kF As Double) As Double()
            Dim maxAirflow As Double = 65535 / kF
            Return {TorqueScale, TorqueScale * maxAirflow, TorqueScale, TorqueScale,
                    TorqueScale * System.Math.Pow(maxAirflow, AirflowExponent), TorqueScale * maxAirflow, 1}
        End Function

    End Class

End Namespace
