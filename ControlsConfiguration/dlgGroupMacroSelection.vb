' Lets the user pick one group or one macro by name, from items read from the data files at
' DataFilePath. The rbGroup radio button decides which kind is listed. Choosing an entry stores
' its name and blanks the other kind's name. OK hides the form instead of closing it, so the
' caller can still read the chosen name.
Imports ZALVOLOR.MacroObjects
Public Class dlgGroupMacroSelection
    ''' <summary>
    ''' After a selection, one of these two names holds the chosen item and the other is the empty
    ''' string.
    ''' </summary>
    Private m_NameOfSelectedGroup As String
    Private m_NameOfSelectedMacro As String
    ''' <summary>
    ''' These are filled once when the form loads, and switching radio buttons reuses them. If a
    ''' collection is Nothing, that kind shows an empty list.
    ''' </summary>
    Private m_AllGroups As ZALVOLOR.MacroObjects.GroupCollection
    Private m_AllMacros As ZALVOLOR.MacroObjects.MacroCollection

    Private m_DataFilePath As String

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
    ''' This must be set before the form loads, because Load passes it to the file manager as the
    ''' user files path.
    ''' </summary>
    Public Property DataFilePath() As String
        Get
            Return m_DataFilePath
        End Get
        Set(ByVal Value As String)
            m_DataFilePath = Value
        End Set
    End Property

    ''' <summary>
    ''' The list holds the Group or Macro objects themselves, which lstItems_SelectedIndexChanged
    ''' casts back using the same rbGroup check.
    ''' </summary>
    Private Sub PopulateItems()
        Dim groupItem As Group
        Dim macroItem As Macro

        Me.lstItems.Items.Clear()

        If Me.rbGroup.Checked Then
            If m_AllGroups Is Nothing Then
                Exit Sub
            Else
                For Each groupItem In m_AllGroups
                    lstItems.Items.Add(groupItem)
                Next
            End If
        Else
            If m_AllMacros Is Nothing Then
                Exit Sub
            Else
                For Each macroItem In m_AllMacros
                    lstItems.Items.Add(macroItem)
                Next
            End If
        End If

        'Clear selection
        lstItems.SelectedItem = -1
    End Sub

    Private Sub dlgGroupMacroSelection_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim fileManager As New MacroFileManager
        fileManager.UserFilesPath = DataFilePath
        m_AllGroups = fileManager.GetGroups()
        ' Only macros of the Macro type for the Eagle_T609 product type are fetched.
        m_AllMacros = fileManager.GetMacros(MacroFileManager.MacroTypeOptions.Macro, ECM_Objects.UserMemory.ProductTypes.Eagle_T609)

        PopulateItems()
    End Sub

    ''' <summary>
    ''' CheckedChanged fires when rbGroup is checked and also when it is unchecked, so choosing the
    ''' other radio button rebuilds the list too.
    ''' </summary>
    Private Sub rbGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbGroup.CheckedChanged
        PopulateItems()
    End Sub

    Private Sub lstItems_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstItems.SelectedIndexChanged
        ' This event can fire when nothing is selected, such as after the list is cleared. The
        ' stored names are then kept.
        If lstItems.SelectedItem Is Nothing Then
            Exit Sub
        End If

        If rbGroup.Checked Then
            m_NameOfSelectedMacro = ""
            m_NameOfSelectedGroup = CType(lstItems.SelectedItem, Group).Name
        Else
            m_NameOfSelectedGroup = ""
            m_NameOfSelectedMacro = CType(lstItems.SelectedItem, Macro).Name
        End If
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        'Don't allow selection without an item selected
        If lstItems.SelectedIndex < 0 Then
            MessageBox.Show("No item currently selected.  Please select an item and try again.", "Selection Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Cancel does not clear the stored names, so callers should check DialogResult before
        ' reading them.
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

End Class
