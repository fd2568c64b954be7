' Keeps two folder paths, one for session data and one for custom help, in step with two text
' boxes. Setting either property also fills its box. The browse buttons let the user pick a
' folder, add a trailing backslash and copy the box text back into the field. ValidateInput then
' checks that both stored paths exist on disk.
Imports System.IO
Imports System.Windows
Imports FolderDialogCustom
Public Class SettingsAirFlow
    Private m_FldrSession As String
    Private m_FldrHelp As String

    Public Property FolderSessions() As String
        Get
            Return m_FldrSession
        End Get
        Set(ByVal value As String)
            m_FldrSession = value
            ' Writing the property also updates the visible box, so the field and the text agree.
            txtDataSessionsDir.Text = value
        End Set
    End Property

    Public Property FolderCustomHelp() As String
        Get
            Return m_FldrHelp
        End Get
        Set(ByVal value As String)
            m_FldrHelp = value
            txtDataHelpDir.Text = value
        End Set
    End Property

    Private Sub btnDataHelpDirBrowse_Click(sender As Object, e As RoutedEventArgs) Handles btnDataHelpDirBrowse.Click
        Dim fileDialog As New FolderDialogCustom.VistaFolderBrowserDialog
        ' Only an existing folder seeds the dialog; otherwise SelectedPath is left unset.
        If Directory.Exists(txtDataHelpDir.Text) Then
            fileDialog.SelectedPath = txtDataHelpDir.Text
        End If

        If fileDialog.ShowDialog().Value Then
            txtDataHelpDir.Text = fileDialog.SelectedPath
            ' A chosen path always gets a trailing separator, e.g. C:\Help becomes C:\Help\.
            If Not txtDataHelpDir.Text.EndsWith("\") Then
                txtDataHelpDir.Text += "\"
            End If
        End If
        fileDialog.Dispose()
        ' This runs even when the dialog is cancelled, so text typed by hand into the box is also
        ' stored.
        m_FldrHelp = txtDataHelpDir.Text
    End Sub
    Private Sub btnDataSessionsDirBrowse_Click(sender As Object, e As RoutedEventArgs) Handles btnDataSessionsDirBrowse.Click
        Dim fileDialog As New FolderDialogCustom.VistaFolderBrowserDialog
        If Directory.Exists(txtDataSessionsDir.Text) Then
            fileDialog.SelectedPath = txtDataSessionsDir.Text
        End If

        If fileDialog.ShowDialog().Value Then
            txtDataSessionsDir.Text = fileDialog.SelectedPath
            If Not txtDataSessionsDir.Text.EndsWith("\") Then
                txtDataSessionsDir.Text += "\"
            End If
        End If
        fileDialog.Dispose()
        m_FldrSession = txtDataSessionsDir.Text
    End Sub



    ''' <summary>
    ''' Message is written only when a check fails; when both fail, the two sentences are joined
    ''' with CR LF.
    ''' </summary>
    Public Function ValidateInput(ByRef Message As String) As Boolean
        Dim bRtn As Boolean = False
        Dim bResultSessions As Boolean = False
        Dim bResultHelp As Boolean = False

        If Not Directory.Exists(FolderSessions) Then
            Message = "The Airflow Sessions data directory specified does not exist.  Please select a valid directory."
            bResultSessions = False
        Else
            bResultSessions = True
        End If
        If Not Directory.Exists(FolderCustomHelp) Then
            ' If the sessions check passed, Message is replaced rather than appended to.
            If bResultSessions Then
                Message = "The Airflow Sessions custom help data directory specified does not exist.  Please select a valid directory."
            Else
                Message += Chr(13) + Chr(10) + "The Airflow Sessions custom help data directory specified does not exist.  Please select a valid directory."
            End If
            bResultHelp = False
        Else
            bResultHelp = True
        End If
        ' True only when both folders exist.
        bRtn = (bResultSessions = True And bResultHelp = True)
        Return bRtn
    End Function
End Class
