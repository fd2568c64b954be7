Public Class Utility

    ''' <summary>
    ''' Returns a copy of arr with item added at the end; arr may be Nothing.
    ''' </summary>
    Public Shared Function AppendArray(Of T)(ByVal arr() As T, ByVal item As T) As T()
        Dim count As Integer = 0
        If Not arr Is Nothing Then count = arr.Length
        Dim result(count) As T
        If count > 0 Then Array.Copy(arr, result, count)
        result(count) = item
        Return result
    End Function

    ''' <summary>
    ''' Loads a cursor from the icon file embedded in this assembly under the given file name.
    ''' </summary>
    Public Shared Function GetEmbeddedCursor(ByVal name As String) As Cursor
        Dim asm As Reflection.Assembly = GetType(Utility).Assembly
        For Each resName As String In asm.GetManifestResourceNames()
            If resName.EndsWith("." & name, StringComparison.OrdinalIgnoreCase) Then
                Return New Cursor(asm.GetManifestResourceStream(resName))
            End If
        Next
        Return Nothing
    End Function

End Class
