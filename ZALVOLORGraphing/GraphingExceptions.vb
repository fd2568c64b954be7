''' <summary>
''' Two SystemException subclasses whose only constructors supply fixed messages about an invalid
''' graph or graph axis.
''' </summary>
Public Class GraphInvalidException
    Inherits SystemException
    Public Sub New()
        MyBase.New("Graph object is invalid and or is not an object.")
    End Sub
End Class

Public Class GraphAxisInvalidException
    Inherits SystemException

    Public Sub New()
        MyBase.New("Graph axis is invalid and or is not an object.")
    End Sub

End Class
