''' <summary>
''' Lists the session entries found under the configured airflow data path, shows the selected
''' entry's details, and loads the full session when OK is pressed or an item is double-clicked. The
''' constructor fills the list from the file manager, and the OK handler passes the selected entry
''' back to that same manager's Load. Callers should check DialogResult before reading Session,
''' because the dialog only hides itself.
''' </summary>
Public Class dlgFileOpenAFSession
    Private _session As ECM_Objects.ZALVOLOR.Airflow.Session
    Private fm As ECM_Objects.ZALVOLOR.Airflow.SessionFileManager = New ECM_Objects.ZALVOLOR.Airflow.SessionFileManager

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        fm = New ECM_Objects.ZALVOLOR.Airflow.SessionFileManager()

        ' Each returned entry goes into the list as-is, and the selection handler later reads
        ' Name, SystemID and other members from it late-bound.
        Dim filenames As ArrayList = fm.GetSessionInfos(Globals.Settings.AIRFLOW_DATA_FILE_PATH)

        For i As Integer = 0 To filenames.Count - 1
            Me.lstSessions.Items.Add(filenames(i))
        Next

    End Sub

    ''' <summary>
    ''' Returns the loaded session
    ''' </summary>
    ReadOnly Property Session() As ECM_Objects.ZALVOLOR.Airflow.Session
        Get
            ' Stays Nothing until OK is pressed with an entry selected.
            Return _session
        End Get
    End Property

    ''' <summary>
    ''' Loads the selected session on OK
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If lstSessions.SelectedIndex < 0 Then
            MessageBox.Show("Please select a valid session and try again.", "Session Selection Error", MessageBoxButtons.OK)
        Else
            ' Load receives the selected list entry itself, not just its text.
            _session = fm.Load(lstSessions.SelectedItem, Globals.Settings.AIRFLOW_DATA_FILE_PATH)
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Hide()
        End If

    End Sub

    ''' <summary>
    ''' Hides this form and returns
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Updates the display when the selection changes
    ''' </summary>
    Private Sub lstSessions_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSessions.SelectedIndexChanged
        ' When the selection clears, the text boxes keep the previous entry's details.
        If lstSessions.SelectedIndex > -1 Then
            Me.txtName.Text = lstSessions.SelectedItem.Name
            Me.txtSystemID.Text = lstSessions.SelectedItem.SystemID
            Me.txtEditedBy.Text = lstSessions.SelectedItem.EditedBy
            Me.txtLastEdited.Text = lstSessions.SelectedItem.LastEdited
            Me.txtDescription.Text = lstSessions.SelectedItem.GeneralDescription
        End If
    End Sub

    Private Sub lstSessions_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSessions.DoubleClick
        ' A double-click takes the OK path, including its no-selection message.
        Me.cmdOk_Click(Me, New System.EventArgs())
    End Sub
End Class
