Imports EcmMath.ZALVOLOR.Math

Public Class SupportLibTests

    <Fact>
    Public Sub TorqueSpeedToAirflowInvertsAirflowToTorque()
        Dim curve As New CurveConstants(2, 0.5, 0.000001, 2, 0, False, False)
        ' At 1000 rpm the speed factor is 0.5 + 1e-6 * 1000^2 = 1.5, so half the airflow needs 0.25 * 1.5.
        Assert.Equal(0.375, AirflowHelper.AirflowToTorque(1000, 0.5, curve), 9)
        ' The torque goes back in as 37.5, which is 100 times the 0.375 returned above, and gives
        ' the 0.5 airflow again.
        Assert.Equal(0.5, AirflowHelper.TorqueSpeedToAirflow(1000, 37.5, curve), 9)
    End Sub

    <Fact>
    Public Sub StoredConstantsComeBackToTheHalfPrecisionAndTooLargeOnesFail()
        ' The same scale factor, 65535 / 1200 (about 54.61), is passed both ways so the round trip
        ' is symmetric.
        Dim kF As Double = 65535 / 1200
        Dim constants As Double() = {12.5, 0.02, 0.01, 0.001, 0.0001, 0.00001, 1.3}
        Dim back As Double() = AirflowHelper.ConvertConstantsFromStorage(AirflowHelper.ConvertConstantsToStorage(constants, kF), kF)
        ' Each constant must survive storage to within 0.5 %.
        For i As Integer = 0 To constants.Length - 1
            Assert.InRange(back(i) / constants(i), 0.995, 1.005)
        Next
        ' A constant of 1e7 does not fit the stored form, so conversion throws OverflowException.
        Assert.Throws(Of OverflowException)(Sub() AirflowHelper.ConvertConstantsToStorage({10000000.0, 0, 0, 0, 0, 0, 0}, kF))
    End Sub

End Class
