' Stand-in for FolderDialogCustom.VistaFolderBrowserDialog: the Windows Forms FolderBrowserDialog
' with the members the callers use (SelectedPath, ShowDialog as Boolean?, Dispose).

Public Class VistaFolderBrowserDialog
    Implements IDisposable

    Private ReadOnly _dialog As New System.Windows.Forms.FolderBrowserDialog

    Public Property SelectedPath As String
        Get
            Return _dialog.SelectedPath
        End Get
        Set(value As String)
            _dialog.SelectedPath = value
        End Set
    End Property

    Public Function ShowDialog() As Boolean?
        Return _dialog.ShowDialog() = System.Windows.Forms.DialogResult.OK
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        _dialog.Dispose()
    End Sub
End Class
