' Lets the user pick the folder for group and macro data, keeping the path in a field and showing
' it in a text box. The browse button fills both from a folder dialog, and ValidateInput later
' checks that the stored path is an existing directory.
Imports System.Windows.Controls

Partial Public Class SettingsGrps
    Inherits UserControl
    Private m_FldrGrps As String

    Public Sub New()
        Me.InitializeComponent()
    End Sub

    ''' <summary>
    ''' Setting updates the field and the text box together.
    ''' </summary>
    Public Property FolderData() As String
        Get
            Return m_FldrGrps
        End Get
        Set(ByVal Value As String)
            m_FldrGrps = Value
            txtDatasGrpDir.Text = Value
        End Set
    End Property

    Private Sub btnDataGrpsDirBrowse_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) _
    Handles btnDataGrpsDirBrowse.Click
        Dim folderDlg As New FolderDialogCustom.VistaFolderBrowserDialog()

        'check for existing folder selection and set directory in dlg
        'otherwise browse will open to windows directory i.e. desktop
        If System.IO.Directory.Exists(txtDatasGrpDir.Text) Then
            folderDlg.SelectedPath = txtDatasGrpDir.Text
        End If

        'call form dialog
        If folderDlg.ShowDialog().Value Then
            txtDatasGrpDir.Text = folderDlg.SelectedPath
            'append file separator to punched selection
            If Not txtDatasGrpDir.Text.EndsWith("\") Then
                txtDatasGrpDir.Text &= "\"
            End If
        End If
        ' Disposed whether or not a folder was chosen.
        folderDlg.Dispose()
        ' Runs even when the dialog is cancelled, so text typed into the box becomes the stored
        ' folder.
        m_FldrGrps = txtDatasGrpDir.Text
    End Sub

    ''' <summary>
    ''' Fails when the path is null, empty or not an existing directory, and writes Message only
    ''' then; success leaves Message untouched.
    ''' </summary>
    Public Function ValidateInput(ByRef Message As String) As Boolean

        Dim validRegisterBoxDirectory As Boolean = False

        'data directory 
        Dim dirData As System.IO.DirectoryInfo = Nothing
        If Not String.IsNullOrEmpty(FolderData) Then dirData = New System.IO.DirectoryInfo(FolderData)
        If dirData Is Nothing OrElse Not dirData.Exists Then
            Message = "The Group and Macro data directory specified does not exist.  Please select a valid directory."
            validRegisterBoxDirectory = False
        Else
            validRegisterBoxDirectory = True
        End If

        Return validRegisterBoxDirectory

    End Function
End Class
