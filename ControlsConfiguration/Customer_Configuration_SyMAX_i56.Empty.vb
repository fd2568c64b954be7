Imports Microsoft.VisualBasic.ControlChars
Imports C1.Win.C1Chart
Imports C1.Win.C1FlexGrid
Imports EcmMath.Math
Imports EcmMath.Math.Field
Imports ECM.Toolbox

Partial Public Class Customer_Configuration_SyMAX_i56
    Inherits CustomerConfigurationBase

End Class
