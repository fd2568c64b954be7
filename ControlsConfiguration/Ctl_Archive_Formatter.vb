' Shows the field layout of a UserMemory's archive in an editable grid and lets the user load that
' layout from a format file or save it to one. Row zero of gFormat is the header and row i holds
' field i-1, with columns for page number, name, starting location, size and type name.
' InitializeGrid builds the rows from the field list, UpdateGrid rewrites the cells of rows
' already present, and ValidateEdit writes each accepted cell edit back into m_EE.
Imports ECM_Objects
Imports ECM_Objects.Globals
Public Class Ctl_Archive_Formatter

    ''' <summary>
    ''' Every value in the grid comes from this memory, which Initialize or the EE setter replaces.
    ''' </summary>
    Private WithEvents m_EE As UserMemory
    ''' <summary>
    ''' Lets UpdateGrid build the rows first if InitializeGrid has not yet run.
    ''' </summary>
    Private GridInitialized As Boolean = False

    Public Sub New()
        InitializeComponent()
        Initialize()
    End Sub

    Public Sub New(ByVal mpt As UserMemory.ProductTypes)
        ' Me.New already initializes with NotSelected, so the grid is built once for that and
        ' again here, and m_EE ends as the memory for mpt.
        Me.New()
        Initialize(mpt)
    End Sub

    Private Sub Initialize(Optional ByRef mpt As UserMemory.ProductTypes = UserMemory.ProductTypes.NotSelected)
        ' In the designer no memory is created and the grid stays empty.
        If (System.ComponentModel.LicenseManager.UsageMode = System.ComponentModel.LicenseUsageMode.Designtime) Then Return

        m_EE = NewUserMemory(mpt)
        InitializeGrid()
        UpdateGrid()
    End Sub

    Private Sub InitializeGrid()

        Try
            ' Keeps only header row 0; any error while clearing is ignored so the rebuild still
            ' goes on.
            If gFormat.Rows.Count > 1 Then gFormat.Rows.RemoveRange(1, gFormat.Rows.Count - 1)
        Catch ex As Exception
        End Try
        ' Adds one tab-separated row per field, so with FieldCount 3, fields 0 to 2 land in rows 1
        ' to 3.
        For i As Short = 0 To m_EE.ArchiveInfo.FieldCount - 1S
            gFormat.AddItem(m_EE.ArchiveInfo.FieldPageNumber(i) & vbTab & m_EE.ArchiveInfo.FieldName(i) & vbTab & m_EE.ArchiveInfo.FieldStartingLocation(i) & vbTab & m_EE.ArchiveInfo.FieldSize(i) & vbTab & [Enum].GetName(GetType(ECM_Archive_Field.ArchiveFieldValueTypes), m_EE.ArchiveInfo.FieldType(i)))
        Next
        GridInitialized = True
    End Sub

    Private Sub UpdateGrid()
        Try
            If m_EE.ArchiveInfo Is Nothing Then Return
            If GridInitialized = False Then InitializeGrid()
            ' Saves the selected row and suspends painting while cells change, then restores both.
            Dim row As Short = gFormat.Row
            gFormat.Redraw = False
            ' Walks only the rows already in the grid and adds or removes none; row i shows field
            ' i-1.
            For i As Short = 1S To gFormat.Rows.Count - 1S
                gFormat(i, 0) = m_EE.ArchiveInfo.FieldPageNumber(i - 1S)
                gFormat(i, 1) = m_EE.ArchiveInfo.FieldName(i - 1S)
                gFormat(i, 2) = m_EE.ArchiveInfo.FieldStartingLocation(i - 1S)
                gFormat(i, 3) = m_EE.ArchiveInfo.FieldSize(i - 1S)
                gFormat(i, 4) = [Enum].GetName(GetType(ECM_Archive_Field.ArchiveFieldValueTypes), m_EE.ArchiveInfo.FieldType(i - 1S))
            Next
            gFormat.Row = row
            gFormat.Redraw = True
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Public Property EE() As UserMemory
        Get
            Return m_EE
        End Get
        Set(ByVal value As UserMemory)
            m_EE = value
            ' Assigning Nothing stores it without touching the grid.
            If value Is Nothing = False Then UpdateGrid()
        End Set
    End Property

    ''' <summary>
    ''' Turns off the file buttons, cell editing and the button panel, so nothing in the control can
    ''' change or reload the layout.
    ''' </summary>
    Public Sub DisableInteraction()
        Me.btnLoad.Enabled = False
        Me.btnSave.Enabled = False
        gFormat.AllowEditing = False
        pnlButtons.Enabled = False
    End Sub

    Private Sub btnLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoad.Click
        Try
            With OpenFileDialog1
                .DefaultExt = ECM_Archive_Info.ArchiveFormatFileType
                .Filter = "ECM Archive Format File|*" + ECM_Archive_Info.ArchiveFormatFileType
                .Title = "Open ECM Archive Format File"
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Me.Cursor = Cursors.WaitCursor
                    ' Loads the format into the current memory, then UpdateGrid rewrites the shown
                    ' rows from it.
                    m_EE.ArchiveInfo.LoadFormat(.FileName)
                    UpdateGrid()
                    Me.Cursor = Cursors.Default
                    MessageBox.Show("Load Complete!", "ECM Archive Format File Load", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End With
        Catch ex As Exception
            ' Restores the cursor here because the success path resets it only after the load
            ' returns.
            Me.Cursor = Cursors.Default
            MessageBox.Show("Problems loading file." & vbCrLf & ex.ToString, "ECM Archive Format File Load", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            With SaveFileDialog1
                .DefaultExt = ECM_Archive_Info.ArchiveFormatFileType
                .Filter = "ECM Archive Format File|*" + ECM_Archive_Info.ArchiveFormatFileType
                .Title = "Save ECM Archive Format File"
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Me.Cursor = Cursors.WaitCursor
                    m_EE.ArchiveInfo.SaveFormat(.FileName)
                    Me.Cursor = Cursors.Default
                    MessageBox.Show("Save Complete!", "ECM Archive Format File Save", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End With
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MessageBox.Show("Problems saving file." & vbCrLf & ex.ToString, "ECM Archive Format File Save", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub gFormat_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles gFormat.ValidateEdit

        'ignore attempts to update row zero (header line)
        If e.Row < 1 Then
            e.Cancel = False
            Return
        End If

        ' Cancel False accepts the edit in the grid without storing it in m_EE, for header rows
        ' and the page number column alike.
        If e.Col = 0 Then
            e.Cancel = False
            Return
        End If

        Try
            Dim value As String = gFormat.Editor.Text
            Dim col As Short = e.Col
            ' The header offsets rows by one, so an edit in row 2 changes field 1.
            Dim field As Short = e.Row - 1

            Select Case col
                Case 1
                    m_EE.ArchiveInfoFieldName(field) = value
                Case 2
                    m_EE.ArchiveInfoFieldStartingLocation(field) = value
                Case 3
                    m_EE.ArchiveInfoFieldSize(field) = value
                Case 4
                    ' Stores the typed name's position in the enum's name list; text matching no
                    ' name gives -1.
                    m_EE.ArchiveInfoFieldType(field) = Array.IndexOf([Enum].GetNames(GetType(ECM_Archive_Field.ArchiveFieldValueTypes)), value)
            End Select
        Catch ex As Exception
            ' The edit is not cancelled here, so the grid keeps the typed text even when m_EE did
            ' not take it.
            MessageBox.Show("Error validating data entry" + vbCrLf + ex.ToString, "ECM Archive Format", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
End Class
