Namespace ZALVOLOR.Math

    ''' <summary>
    ''' The four airflow constants of a blower curve: torque = (airflow - NoTorqueAirflow)^A1 *
    ''' (A2 + A3 * speed^A4), torque and airflow as fractions of their maximum, speed in rpm.
    ''' </summary>
    Public Class CurveConstants

        Public ReadOnly A1 As Double
        Public ReadOnly A2 As Double
        Public ReadOnly A3 As Double
        Public ReadOnly A4 As Double
        ''' <summary>The airflow fraction below which the blower needs no torque.</summary>
        Public ReadOnly NoTorqueAirflow As Double
        ''' <summary>Keep a computed torque within 0..1.</summary>
        Public ReadOnly LimitTorque As Boolean
        ''' <summary>Keep a computed airflow within 0..1.</summary>
        Public ReadOnly LimitAirflow As Boolean

        Public Sub New(ByVal a1 As Double, ByVal a2 As Double, ByVal a3 As Double, ByVal a4 As Double,
                       ByVal noTorqueAirflow As Double, ByVal limitTorque As Boolean, ByVal limitAirflow As Boolean)
            Me.A1 = a1
            Me.A2 = a2
            Me.A3 = a3
            Me.A4 = a4
            Me.NoTorqueAirflow = noTorqueAirflow
            Me.LimitTorque = limitTorque
            Me.LimitAirflow = limitAirflow
        End Sub

        ''' <summary>The speed factor A2 + A3 * speed^A4.</summary>
        Friend Function SpeedFactor(ByVal speed As Double) As Double
            Return A2 + A3 * System.Math.Pow(speed, A4)
        End Function

    End Class

End Namespace
