' Stand-in for ExceptionMessageBoxLibrary: shows a message with the exception's details in a plain WinForms dialog.

Public Class ExceptionMessageBoxView
    Inherits Form

    Private ReadOnly _message As New Label With {.Dock = DockStyle.Top, .Height = 48, .Padding = New Padding(8)}
    Private ReadOnly _details As New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both}
    Private ReadOnly _ok As New Button With {.Dock = DockStyle.Bottom, .Text = "OK", .DialogResult = DialogResult.OK}

    Public Sub New()
        Text = "Error"
        Size = New Size(520, 320)
        StartPosition = FormStartPosition.CenterScreen
        Controls.Add(_details)
        Controls.Add(_message)
        Controls.Add(_ok)
        AcceptButton = _ok
    End Sub

    Public Sub SetException(ByVal message As String, ByVal ex As Exception)
        _message.Text = message
        _details.Text = If(ex Is Nothing, "", ex.ToString())
    End Sub
End Class

Public NotInheritable Class ExceptionMessageBox(Of TView As {ExceptionMessageBoxView, New})
    Private Sub New()
    End Sub

    Public Shared Sub Show(ByVal message As String, ByVal ex As Exception)
        Using view As New TView()
            view.SetException(message, ex)
            view.ShowDialog()
        End Using
    End Sub
End Class
