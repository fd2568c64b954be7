' Stores a password from a password box when Apply is clicked and checks its length on request.
Imports System.Windows
Imports System.Windows.Controls


Public Class SettingsPassword
    Private m_Pwd As String
    Public Property Password As String
        Get
            Return m_Pwd
        End Get
        Set(value As String)
            m_Pwd = value
            txtPassword.Password = value
        End Set
    End Property
    Private Sub btnPasswordApply_Click(sender As Object, e As RoutedEventArgs) Handles btnPasswordApply.Click
        ' ValidateInput ignores unapplied typing because it checks this stored value.
        Password = txtPassword.Password

    End Sub
    Public Function ValidateInput(ByRef Message As String) As Boolean
        ValidateInput = False
        ' Empty passes; otherwise 5 to 15 characters inclusive, so 4 or 16 fail.
        If Me.Password <> "" AndAlso (Me.Password.Length < 5 Or Me.Password.Length > 15) Then
            Message = "Please enter a password between 5 and 15 characters long."
            Return False
        End If
        Return True
    End Function
End Class
