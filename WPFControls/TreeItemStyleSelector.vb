' Picks a tree item's style by its runtime type. Applications, models and motor product types each
' get their own settable style property. Anything else falls through to the base selector's
' choice.
Imports ECM_Objects
Imports System.Windows.Controls

Public Class TreeItemStyleSelector
    Inherits StyleSelector

    Public Property MotorProductTypeStyle() As Style

    Public Property AppStyle() As Style

    Public Property PgmStyle() As Style

    Public Overrides Function SelectStyle(item As Object, container As System.Windows.DependencyObject) As System.Windows.Style
        If TypeOf item Is ECM_Application Then
            Return AppStyle
        ElseIf TypeOf item Is ECM_Model Then
            Return PgmStyle
        ElseIf TypeOf item Is MotorProductType Then
            Return MotorProductTypeStyle
        Else
            Return MyBase.SelectStyle(item, container)
        End If
    End Function

End Class
