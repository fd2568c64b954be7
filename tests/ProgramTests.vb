Imports System.Reflection

' What the tests of the program's own forms (ECMToolbox) share.
Public Class ProgramTests
    ''' <summary>A control of a form, by its designer name (the fields are Friend to the program).</summary>
    Friend Shared Function Ctl(Of T)(ByVal owner As Object, ByVal name As String) As T
        Return CType(owner.GetType().GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(owner), T)
    End Function
End Class
