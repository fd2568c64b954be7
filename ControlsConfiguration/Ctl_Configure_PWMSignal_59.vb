''' <summary>
''' PWM signal panel of the type-59 screen: the 3.0 panel over a UserMemory59 image.
''' </summary>
Public Class Ctl_Configure_PWMSignal_59
    Inherits Ctl_Configure_PWMSignal_3P0

    Public Shadows Property EE() As ECM_Objects.UserMemory59
        Get
            Return TryCast(MyBase.EE, ECM_Objects.UserMemory59)
        End Get
        Set(ByVal value As ECM_Objects.UserMemory59)
            MyBase.EE = value
        End Set
    End Property
End Class
