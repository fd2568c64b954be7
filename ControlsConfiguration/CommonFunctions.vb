''' <summary>Helpers the configuration screens call by this class's name.</summary>
Friend NotInheritable Class CommonFunctions

    Public Shared Function IsNothing(ByVal value As Object) As Boolean
        Return value Is Nothing
    End Function

End Class
