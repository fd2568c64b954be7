''' <summary>
''' Lets the user pick either one macro group or one macro by name. On load it reads all groups and
''' macros from the configured macro data path, then fills a single list box from whichever
''' collection the group radio button selects, refilling it when that button toggles. Selecting an
''' item records its name in one field and blanks the other, so at most one of the two name
''' properties is non-empty. OK requires a selection and hides the form so callers can still read
''' the properties.
''' </summary>
Public Class dlgGroupMacroSelection
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the chosen group's name; it is emptied whenever a macro is chosen or nothing is
    ''' selected.
    ''' </summary>
    Private m_NameOfSelectedGroup As String
    Private m_NameOfSelectedMacro As String

    ''' <summary>
    ''' Both collections are loaded once in the Load handler and reused on every refill, so toggling
    ''' views does not reread files.
    ''' </summary>
    Private m_AllGroups As ZALVOLOR.MacroObjects.GroupCollection
    Private m_AllMacros As ZALVOLOR.MacroObjects.MacroCollection

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    Public ReadOnly Property NameOfSelectedGroup() As String
        Get
            Return m_NameOfSelectedGroup
        End Get
    End Property

    Public ReadOnly Property NameOfSelectedMacro() As String
        Get
            Return m_NameOfSelectedMacro
        End Get
    End Property

    ''' <summary>
    ''' The list holds the group or macro objects themselves, so the selection handler can cast them
    ''' back and read Name.
    ''' </summary>
    Private Sub PopulateItems()

        lstItems.Items.Clear()

        If rbGroup.Checked Then

            'If it's nothing then there is nothing to display.
            If m_AllGroups Is Nothing Then Exit Sub
            For Each g As ZALVOLOR.MacroObjects.Group In m_AllGroups
                lstItems.Items.Add(g)
            Next

        Else

            'If it's nothing then there is nothing to display.
            If m_AllMacros Is Nothing Then Exit Sub
            For Each m As ZALVOLOR.MacroObjects.Macro In m_AllMacros
                lstItems.Items.Add(m)
            Next
        End If

        lstItems.SelectedItem = -1

    End Sub

    Private Sub dlgGroupMacroSelection_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim mfm As New ZALVOLOR.MacroObjects.MacroFileManager
        mfm.UserFilesPath = Globals.Settings.MACRO_DATA_FILE_PATH 'Define the directory to save to.
        m_AllGroups = mfm.GetGroups 'Get a listing of the user groups.
        ' Asks for every macro with no product filter, so the macro view lists the full set.
        m_AllMacros = mfm.GetMacros(ZALVOLOR.MacroObjects.MacroFileManager.MacroTypeOptions.AllMacros, ECM_Objects.UserMemory.ProductTypes.None)
        PopulateItems()

    End Sub

    Private Sub rbGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbGroup.CheckedChanged
        PopulateItems()
    End Sub

    Private Sub lstItems_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstItems.SelectedIndexChanged

        ' Clearing both names on an empty selection keeps a stale name from surviving.
        If lstItems.SelectedItem Is Nothing Then
            m_NameOfSelectedGroup = ""
            m_NameOfSelectedMacro = ""
            Exit Sub
        End If

        ' The same radio check that chose the collection in PopulateItems decides the cast here,
        ' so the item's type always matches.
        If rbGroup.Checked Then
            m_NameOfSelectedMacro = ""
            m_NameOfSelectedGroup = DirectCast(lstItems.SelectedItem, ZALVOLOR.MacroObjects.Group).Name
        Else
            m_NameOfSelectedGroup = ""
            m_NameOfSelectedMacro = DirectCast(lstItems.SelectedItem, ZALVOLOR.MacroObjects.Macro).Name
        End If

    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click

        If lstItems.SelectedIndex < 0 Then
            MessageBox.Show("No item currently selected.  Please select an item and try again.", "Selection Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Me.DialogResult = DialogResult.OK
            ' Hiding keeps the form alive, so the caller can read the selected names after the
            ' dialog returns.
            Me.Hide()
        End If

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

End Class
