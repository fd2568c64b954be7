' Shows a modal tree of the application files in the data folder, with one root node per licensed
' motor product type, and lets the user pick an application or a motor program or manage them from
' a right-click menu. PopulateTreeView builds the tree from lightweight info objects. The first
' time an application or one of its programs is selected, AfterSelect swaps those tags for the
' fully loaded application and its models, and the OK checks, the context menu and its handlers
' all depend on that swap. Mode decides whether OK accepts a program or an application, and
' callers read the chosen node from tvApps after the dialog closes. Menu actions that change data
' save through ECM_ModelFileCompiler and then rebuild the tree from disk, which drops any loaded
' objects; the compiler's shared MotorProductType is set from the application being loaded or
' saved.
Imports ECM_Objects
Imports System.IO
Imports Globals.Settings
Imports Globals

Public Class dlgFileOpen
    Inherits System.Windows.Forms.Form

    ' Defintions
    Const AppImageIndex As Integer = 1
    ''' <summary>
    ''' Positions in the tree's image list for program nodes, set by publication status, used
    ''' together with AppImageIndex by AddApplicationAndModelNodes; root node images come from
    ''' RootImageIndex instead.
    ''' </summary>
    Const ProgImageIndex As Integer = 2
    Const PubProgramImageIndex As Integer = 3
    Const DelProgImageIndex As Integer = 4

    ''' <summary>
    ''' Chooses what cmdOK_Click accepts: ReturnApp needs an application node, and ReturnMdl needs a
    ''' motor program node, whose parent application is then checked for its schema version.
    ''' </summary>
    Public Enum ModeEnum
        ReturnApp
        ReturnMdl
    End Enum

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Set to ReturnMdl by the constructor; callers change it through Mode before showing the
    ''' dialog.
    ''' </summary>
    Private m_Mode As ModeEnum

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        ' cmdOK_Click is the only place here that sets OK, so any other way of closing reports
        ' Cancel.
        m_Mode = ModeEnum.ReturnMdl

    End Sub

#End Region

#Region " Properties "

    Public Property Mode() As ModeEnum
        Get
            Return m_Mode
        End Get
        Set(ByVal Value As ModeEnum)
            m_Mode = Value
        End Set
    End Property

    ''' <summary>
    ''' The callers read tvApps.SelectedNode after the dialog closes; under Mono the tree loses its
    ''' window, and with it the selection, when the dialog closes, so the selection is put back.
    ''' </summary>
    Public Shadows Function ShowDialog(ByVal owner As IWin32Window) As DialogResult
        Dim selected As TreeNode = Nothing
        ' The lambda stores the selection when the form closes, before the tree can lose it;
        ' because the local is captured, the value is still readable after MyBase.ShowDialog
        ' returns.
        AddHandler FormClosed, Sub() selected = tvApps.SelectedNode
        ShowDialog = MyBase.ShowDialog(owner)
        ' The saved node is put back only when the selection came back empty, so a selection that
        ' survived is left alone.
        If tvApps.SelectedNode Is Nothing Then tvApps.SelectedNode = selected
    End Function

#End Region

#Region " Event Handlers "

    ''' <summary>
    ''' Checks the selected node against Mode and against the stored schema version, and closes with
    ''' OK only when every check passes; each failure shows a message and leaves the dialog open
    ''' with nothing changed.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        Dim oTemp As ECM_Application = Nothing

        If Me.tvApps.SelectedNode Is Nothing Then
            MsgBox("Neither an application nor a motor program is selected.  Please select an item in the tree and try again.", , "Selection Error")
            Exit Sub
        End If

        ' Make sure that the selection coming into this call is consistant with the requested result.
        If m_Mode = ModeEnum.ReturnMdl Then
            ' If needing a model name then the current selection must be a Model.
            If Not TypeOf Me.tvApps.SelectedNode.Tag Is ECM_Model Then
                ' TypeOf accepts ECM_Model and any type derived from it. An ECM_Model_Info tag
                ' fails this test, but selecting the node has normally already made AfterSelect
                ' replace it.
                MsgBox("Please select a motor program.", , "Selection Error")
                Exit Sub
            End If

            ' Do not allow open of model with status 'Deleted'
            If Me.tvApps.SelectedNode.Tag.PublicationStatus = ECM_Model.PubState.Deleted Then
                MsgBox("Please select a motor program that does not have status 'Deleted'.", , "File Open Error")
                Exit Sub
            End If

            ' Verify that the parent app was properly loaded and return.
            oTemp = CType(Me.tvApps.SelectedNode.Parent.Tag, ECM_Application)

        ElseIf m_Mode = ModeEnum.ReturnApp Then
            ' If needing an Application then current selection must be an Application.
            If Me.tvApps.SelectedNode.Tag.GetType IsNot GetType(ECM_Application) Then
                ' GetType IsNot compares exact types, so a node still tagged with
                ' ECM_Application_Info, or a root node with its string tag, is rejected here.
                MsgBox("Please select an application.", , "Selection Error")
                Exit Sub
            End If
            oTemp = CType(Me.tvApps.SelectedNode.Tag, ECM_Application)
        End If

        ' Both versions are held as text and compared as integers, so an application with
        ' SchemaVersion "12" is refused where MODEL_COMPILER_VERSION is "9", while equal or lower
        ' versions pass. In ReturnMdl mode oTemp is the parent application, so a program is judged
        ' by its application's version.
        If Integer.Parse(oTemp.Info.SchemaVersion) > Integer.Parse(Settings.MODEL_COMPILER_VERSION) Then
            MessageBox.Show("The selected application/motor program was created with a newer version of ECM Toolbox." & ChrW(13) & ChrW(10) & ChrW(13) & ChrW(10) & "To work with the selected application/motor program, please upgrade this computer to the latest version of ECM Toolbox.", "Schema Version Incompatibility", MessageBoxButtons.OK)
            Exit Sub
        End If

        ' DialogResult must be set before Close for the ShowDialog call to return OK.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    ''' <summary>
    ''' The tree is built on load. An exception that escapes PopulateTreeView closes the dialog with
    ''' Cancel; file names gathered in the failed-load list are reported by PopulateTreeView itself
    ''' instead.
    ''' </summary>
    Private Sub dlgFileOpen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            PopulateTreeView()

        Catch ex As Exception
            MsgBox("Unexpected error occurred.  Please verify working directory, and the integrity of the contents of that directory.", MsgBoxStyle.Critical, "Unexpected Error!")
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Loads the full application behind the selection on first use and fills the detail boxes. An
    ''' info tag is replaced in place by the loaded ECM_Application, and each program node's tag is
    ''' replaced by the loaded model with the same MdlName. Later selections in that application
    ''' then take the ECM_Application or ECM_Model branches without reading the file again. The
    ''' shared ECM_ModelFileCompiler.MotorProductType is set from the application on every branch
    ''' that has one.
    ''' </summary>
    Private Sub tvApps_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvApps.AfterSelect

        ' When selection changes, load more information about the selection and display for user.

        Dim objCompiler As New ECM_ModelFileCompiler
        Dim oApp As ECM_Application
        Dim oAppInfo As ECM_Application_Info
        Dim oMdl As ECM_Model
        Dim oMdlInfo As ECM_Model_Info

        ' All boxes are cleared first, so a root node, whose "rootnode" string tag matches none of
        ' the branches below, leaves them empty.
        Me.txtAppNotes.Text = ""
        Me.txtAuthor.Text = ""
        Me.txtLastEdited.Text = ""
        Me.txtOEMPrtNbr.Text = ""
        Me.txtRPNbr.Text = ""
        Me.txtPgmNotes.Text = ""
        Me.txtPubStatus.Text = ""
        Me.Cursor = Cursors.WaitCursor

        ' If Application info object clicked, replace that with the full blown application object
        If Me.tvApps.SelectedNode.Tag.GetType Is GetType(ECM_Application_Info) Then
            oApp = objCompiler.LoadApplication(CType(Me.tvApps.SelectedNode.Tag, ECM_Application_Info), "")
            ECM_ModelFileCompiler.MotorProductType = oApp.Info.MotorProductType
            Me.tvApps.SelectedNode.Tag = oApp
            ' Also replace the child node entries of type Model_Info with the actual Model instance object
            For Each nd As TreeNode In Me.tvApps.SelectedNode.Nodes
                ' Every child node is compared with every loaded model by MdlName, so three
                ' programs take nine comparisons. A node that already holds an ECM_Model is also
                ' pointed at the newly loaded instance, which keeps all children tied to the one
                ' application object now in the parent's tag.
                For Each oMdl In oApp.Models
                    If nd.Tag.GetType Is GetType(ECM_Model_Info) Then
                        ' Is looking at a Model_Info object, need to change out for real Model object.
                        If CType(nd.Tag, ECM_Model_Info).MdlName = oMdl.MdlName Then
                            nd.Tag = oMdl
                        End If
                    ElseIf nd.Tag.GetType Is GetType(ECM_Model) Then
                        ' Already looking at a Model object, check to find the right one.
                        If CType(nd.Tag, ECM_Model).MdlName = oMdl.MdlName Then
                            nd.Tag = oMdl
                        End If
                    End If
                Next
            Next 'nd As TreeNode In Me.tvApps.SelectedNode.Nodes
            oAppInfo = oApp.Info
            Me.txtAppNotes.Text = oAppInfo.Notes
            ' Program fields stay blank because an application node has no program details.
            Me.txtAuthor.Text = ""
            Me.txtLastEdited.Text = ""
            Me.txtPgmNotes.Text = ""
            Me.txtOEMPrtNbr.Text = ""
            Me.txtRPNbr.Text = ""
            Me.txtPubStatus.Text = ""

            ' If Model info object clicked, replace that with the actual Model object
        ElseIf Me.tvApps.SelectedNode.Tag.GetType Is GetType(ECM_Model_Info) Then
            ' The info object is kept before the tags are swapped, because the text boxes below
            ' are filled from it rather than from the loaded model.
            oMdlInfo = CType(Me.tvApps.SelectedNode.Tag, ECM_Model_Info)
            ' When a program is selected first, its parent is loaded instead. The parent tag is
            ' still an ECM_Application_Info here, because once the parent is loaded its children
            ' hold ECM_Model tags and this branch is not reached.
            oApp = objCompiler.LoadApplication(CType(Me.tvApps.SelectedNode.Parent.Tag, ECM_Application_Info), "")
            ECM_ModelFileCompiler.MotorProductType = oApp.Info.MotorProductType
            Me.tvApps.SelectedNode.Parent.Tag = oApp
            oAppInfo = oApp.Info
            ' Also replace the child node entries of type Model_Info with the actual model object
            For Each nd As TreeNode In Me.tvApps.SelectedNode.Parent.Nodes
                For Each oMdl In oApp.Models
                    If nd.Tag.GetType Is GetType(ECM_Model_Info) Then
                        ' Is looking at a Model_Info object, need to change out for real Model object.
                        If CType(nd.Tag, ECM_Model_Info).MdlName = oMdl.MdlName Then
                            nd.Tag = oMdl
                        End If
                    ElseIf nd.Tag.GetType Is GetType(ECM_Model) Then
                        ' Already looking at a Model object, check to find the right one.
                        If CType(nd.Tag, ECM_Model).MdlName = oMdl.MdlName Then
                            nd.Tag = oMdl
                        End If
                    End If
                Next
            Next 'nd As TreeNode In Me.tvApps.SelectedNode.Parent.Nodes
            ' Set the object flag for the user selection to the correct program
            oMdl = CType(Me.tvApps.SelectedNode.Tag, ECM_Model)

            Me.txtAppNotes.Text = oAppInfo.Notes
            Me.txtAuthor.Text = oMdlInfo.EditedBy
            Me.txtLastEdited.Text = oMdlInfo.LastEdited
            Me.txtOEMPrtNbr.Text = oMdlInfo.OEMPartNumber
            Me.txtRPNbr.Text = oMdlInfo.RPartNumber
            Me.txtPgmNotes.Text = oMdlInfo.Notes
            ' Enum.GetName turns the numeric status into its member name for display, so
            ' PubState.Deleted shows as "Deleted".
            Me.txtPubStatus.Text = System.Enum.GetName(GetType(ECM_Model.PubState), oMdlInfo.PubStatus)

        ElseIf Me.tvApps.SelectedNode.Tag.GetType Is GetType(ECM_Application) Then
            ' An application that is already loaded reuses the object in its tag and only
            ' refreshes the shared product type and the display.
            oApp = CType(Me.tvApps.SelectedNode.Tag, ECM_Application)
            ECM_ModelFileCompiler.MotorProductType = oApp.Info.MotorProductType
            oAppInfo = oApp.Info
            Me.txtAppNotes.Text = oAppInfo.Notes
            Me.txtAuthor.Text = ""
            Me.txtLastEdited.Text = ""
            Me.txtOEMPrtNbr.Text = ""
            Me.txtRPNbr.Text = ""
            Me.txtPgmNotes.Text = ""
            Me.txtPubStatus.Text = ""

        ElseIf TypeOf Me.tvApps.SelectedNode.Tag Is ECM_Model Then
            ' Program nodes get ECM_Model tags only from the loading branches above, which load
            ' the parent at the same time, so the cast on Parent.Tag matches.
            oApp = CType(Me.tvApps.SelectedNode.Parent.Tag, ECM_Application)
            ECM_ModelFileCompiler.MotorProductType = oApp.Info.MotorProductType
            oAppInfo = oApp.Info
            oMdl = CType(Me.tvApps.SelectedNode.Tag, ECM_Model)

            Me.txtAppNotes.Text = oAppInfo.Notes
            Me.txtAuthor.Text = oMdl.Editor
            Me.txtLastEdited.Text = oMdl.LastEdited
            Me.txtOEMPrtNbr.Text = oMdl.OEMPartNumber
            Me.txtRPNbr.Text = oMdl.RPartNumber
            Me.txtPgmNotes.Text = oMdl.Notes
            Me.txtPubStatus.Text = System.Enum.GetName(GetType(ECM_Model.PubState), oMdl.PublicationStatus)

        End If

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Rebuilds the tree with the current txtFilter text, which AddApplicationAndModelNodes passes
    ''' to EnumerateECMApplications; a failure closes the dialog the same way as on load.
    ''' </summary>
    Private Sub cmdFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFilter.Click

        Try

            PopulateTreeView()

        Catch ex As Exception
            MsgBox("Unexpected error occurred.  Please verify working directory, and the integrity of the contents of that directory.", MsgBoxStyle.Critical, "Unexpected Error!")
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Treats a double-click as pressing OK on the tree's selected node, so the same Mode and
    ''' version checks apply and the dialog closes only if they pass.
    ''' </summary>
    Private Sub tvApps_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tvApps.DoubleClick

        Dim ndTemp As TreeNode
        Cursor.Current = Cursors.WaitCursor
        ndTemp = CType(sender, TreeView).SelectedNode
        If ndTemp IsNot Nothing Then tvApps.SelectedNode = ndTemp

        ' doesn't work if there are already loaded children on the node.
        ' Clicking to expand node then immediately doing a double-click will return OK instability 
        ' because treeview clicking loads objects with ndTemp = TreeView.EmptyNode or ndTemp = <Nothing>

        cmdOK_Click(Me, New EventArgs())
        Cursor.Current = Cursors.Default

    End Sub

#End Region

#Region " Routines "

    ''' <summary>
    ''' Adds a root node for one product type and fills it with that type's applications. rootNode
    ''' is passed by value and replaced at once, so the value the caller passes is ignored and the
    ''' caller never receives the new node; PopulateTreeView reads it back as the last node in
    ''' tvApps. ContextMenu1_Popup tests the "rootnode" string tag to offer "Add New Application".
    ''' </summary>
    Private Sub AddApplicationNode(ByVal mptTemp As MotorProductType, ByVal rootNode As TreeNode, Optional ByRef objFilesInDirectoryToScan() As FileInfo = Nothing, Optional ByRef lstFailedToLoadFilenames As List(Of String) = Nothing)

        rootNode = Me.tvApps.Nodes.Add(mptTemp.Name & " Applications")
        rootNode.Tag = "rootnode"
        rootNode.ImageIndex = RootImageIndex(mptTemp.Type)
        rootNode.SelectedImageIndex = RootImageIndex(mptTemp.Type)
        rootNode.Nodes.Clear()
        AddApplicationAndModelNodes(rootNode, mptTemp.Type, objFilesInDirectoryToScan, lstFailedToLoadFilenames)

    End Sub

    ''' <summary>
    ''' Rebuilds the whole tree from disk and tries to reselect the node that was selected before.
    ''' The file list is read once and shared ByRef across all product types. One failed-file list
    ''' collects names from every type, so all of them are reported in a single message at the end.
    ''' </summary>
    Private Sub PopulateTreeView()

        Dim ndTemp As TreeNode = Nothing
        Dim ndKeep As TreeNode
        Dim sFilterString As String = ""
        Dim bRestoreSelection As Boolean = False
        Dim di As DirectoryInfo = New DirectoryInfo(Settings.DATA_FILE_PATH)
        Dim fiFilesInDirectoryToScan() As FileInfo
        Dim lstFailedToLoadFilenames As List(Of String) = New List(Of String)

        Cursor.Current = Cursors.WaitCursor

        ' Load all the application files for which we have a file.
        fiFilesInDirectoryToScan = di.GetFiles("*." & ECM_Application.AppFileType). _
                        Concat(di.GetFiles("*." & ECM_Application.AppLegacyFileType)). _
                        ToArray()

        ' Save the current selection, if it is an application, so we can reselect after reloading data.
        If tvApps.SelectedNode IsNot Nothing Then sFilterString = tvApps.SelectedNode.Text

        ' Clear the current selection, if any.
        tvApps.Nodes.Clear()

        ' A root node is added for each licensed product type that allows application and program
        ' functions; ENMDet and MultiAxis are skipped even when licensed.
        For Each mpTp As UserMemory.ProductTypes In dicCustomerLicense.Keys
            If dicCustomerLicense(mpTp).AllowApplicationAndProgramFunctions _
            AndAlso mpTp <> UserMemory.ProductTypes.ENMDet _
            AndAlso mpTp <> UserMemory.ProductTypes.MultiAxis Then
                AddApplicationNode(MainForm.MotorTypeDictionary(mpTp), ndTemp, fiFilesInDirectoryToScan, lstFailedToLoadFilenames)
                ' After the loop, ndTemp is the root node added last, and that is the only subtree
                ' the selection restore below searches.
                ndTemp = tvApps.Nodes(tvApps.Nodes.Count - 1)
            End If
        Next

        ' Reset the original selection
        If sFilterString <> "" AndAlso ndTemp IsNot Nothing Then
            ' The old selection is matched by node text. Each application's name is checked first,
            ' then the names of its programs; the first match is selected and jumps past the rest.
            ' A selected program "P1" is therefore found under the first application in this root,
            ' in tree order, that holds a "P1".
            For Each ndKeep In ndTemp.Nodes
                If ndKeep.Text = sFilterString Then
                    tvApps.SelectedNode = ndKeep
                    GoTo CheckFailed
                End If
                For Each ndForm As TreeNode In ndKeep.Nodes
                    If ndForm.Text = sFilterString Then
                        tvApps.SelectedNode = ndForm
                        bRestoreSelection = True
                        GoTo Chk4nd
                    End If
                Next
Chk4nd:
                ' GoTo Chk4nd leaves the inner loop, and the flag then leaves the outer loop
                ' through CheckFailed.
                If bRestoreSelection Then GoTo CheckFailed
            Next
        End If

CheckFailed:
        ' Each failed name goes on its own line after a carriage return and a tab.
        If lstFailedToLoadFilenames.Count > 0 Then
            Dim sFailedFileList As String = ""
            For Each s As String In lstFailedToLoadFilenames
                sFailedFileList = sFailedFileList & ControlChars.Cr & ControlChars.Tab & s
            Next
            MsgBox("Error loading these files:" & sFailedFileList, MsgBoxStyle.SystemModal, "Error Loading Files")
        End If

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Asks the compiler for the applications of one product type that pass the txtFilter text, and
    ''' adds one node per application and per program. Nodes are tagged with info objects only, and
    ''' AfterSelect replaces them with loaded objects when needed.
    ''' </summary>
    Private Sub AddApplicationAndModelNodes(ByRef RootNode As TreeNode, ByVal MotorType As UserMemory.ProductTypes, Optional ByRef objFilesInDirectoryToScan() As FileInfo = Nothing,
                                            Optional ByRef lstFailedToLoadFilenames As List(Of String) = Nothing)

        Dim tnApp As TreeNode
        Dim tnMdl As TreeNode
        Dim objCompiler As New ECM_ModelFileCompiler
        Dim lstAppInfo As ECM_Application_Infos

        lstAppInfo = objCompiler.EnumerateECMApplications(Settings.DATA_FILE_PATH, Me.txtFilter.Text, {MotorType},
                                                        objFilesInDirectoryToScan, lstFailedToLoadFilenames)

        If lstAppInfo IsNot Nothing Then
            If lstAppInfo.Count > 0 Then
                For Each oAppInfo As ECM_Application_Info In lstAppInfo
                    tnApp = RootNode.Nodes.Add(oAppInfo.AppName)
                    tnApp.Tag = oAppInfo
                    tnApp.ImageIndex = AppImageIndex
                    tnApp.SelectedImageIndex = AppImageIndex
                    If oAppInfo.ModelInfos IsNot Nothing Then
                        If oAppInfo.ModelInfos.Count > 0 Then
                            For Each oMdlInfo As ECM_Model_Info In oAppInfo.ModelInfos
                                tnMdl = tnApp.Nodes.Add(oMdlInfo.MdlName)
                                tnMdl.Tag = oMdlInfo
                                ' Deleted and Published programs get their own icons; every other
                                ' status uses the plain program icon.
                                If oMdlInfo.PubStatus = ECM_Model.PubState.Deleted Then
                                    tnMdl.ImageIndex = DelProgImageIndex
                                    tnMdl.SelectedImageIndex = DelProgImageIndex
                                ElseIf oMdlInfo.PubStatus = ECM_Model.PubState.Published Then
                                    tnMdl.ImageIndex = PubProgramImageIndex
                                    tnMdl.SelectedImageIndex = PubProgramImageIndex
                                Else
                                    tnMdl.ImageIndex = ProgImageIndex
                                    tnMdl.SelectedImageIndex = ProgImageIndex
                                End If
                            Next
                        End If
                    End If
                Next
            End If
            ' ExpandAll runs whenever a list came back, even an empty one, and opens every root
            ' node added so far.
            tvApps.ExpandAll()
        End If

    End Sub

    ''' <summary>
    ''' Maps a product type to the image-list position of its root icon. Aux1 and AuxX13 share one
    ''' image, and any other type, including the default value of the optional argument, gets
    ''' position 0.
    ''' </summary>
    Private Function RootImageIndex(Optional ByVal MotorProductType As UserMemory.ProductTypes = Nothing) As Integer

        Select Case MotorProductType
            Case UserMemory.ProductTypes.Sen13
                Return 5
            Case UserMemory.ProductTypes.Aux1
                Return 6
            Case UserMemory.ProductTypes.AuxX13
                Return 6
            Case UserMemory.ProductTypes.ENMDet
                Return 7
            Case Else
                ' covers no MotorProductType passed in
                Return 0
        End Select

    End Function

    ''' <summary>
    ''' Builds the right-click menu for the node under the mouse, which can differ from the current
    ''' selection, and selects that node first.
    ''' </summary>
    Private Sub ContextMenu1_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenu1.Popup

        ' When mouse is right-clicked on a node in the tree
        ' a popup menu should appear to allow the user to perform certain operations
        Dim tn As TreeNode
        tn = tvApps.GetNodeAt(tvApps.PointToClient(Control.MousePosition))

        ' When the mouse is over empty space, no node is found and the menu keeps its earlier
        ' items, because Clear only runs inside this block.
        If tn IsNot Nothing Then
            ContextMenu1.MenuItems.Clear()
            tvApps.SelectedNode = tn
            ' AfterSelect is called directly because assigning a node that is already selected
            ' raises no event. Running it makes sure the tag is the loaded object; an info tag
            ' matches none of the type tests below and would leave the menu empty.
            Me.tvApps_AfterSelect(tvApps, New TreeViewEventArgs(Me.tvApps.SelectedNode))

            ' Check for "Rootnode" node -- menu options only apply to application level and motor program level nodes.
            If Me.tvApps.SelectedNode.Tag.GetType Is GetType(String) Then
                If Me.tvApps.SelectedNode.Tag = "rootnode" Then
                    ContextMenu1.MenuItems.Add("Add New Application", New EventHandler(AddressOf cm1RootNew_OnClick))
                End If

            ElseIf Me.tvApps.SelectedNode.Tag.GetType Is GetType(ECM_Application) Then
                ContextMenu1.MenuItems.Add("Edit", New EventHandler(AddressOf cm1AppEdit_OnClick))
                ContextMenu1.MenuItems.Add("Copy", New EventHandler(AddressOf cm1AppCopy_OnClick))
                ContextMenu1.MenuItems.Add("Delete", New EventHandler(AddressOf cm1AppDel_OnClick))
                ContextMenu1.MenuItems.Add("Add New Motor Program", New EventHandler(AddressOf cm1AppAddMtrPgm_OnClick))

            ElseIf Me.tvApps.SelectedNode.Tag.GetType.IsSubclassOf(GetType(ECM_Model)) Then
                ' This covers all ECM_Model_* specific models.
                ContextMenu1.MenuItems.Add("Edit", New EventHandler(AddressOf cm1MdlEdit_OnClick))
                ' IsSubclassOf is false for ECM_Model itself, so only tags of types derived from
                ' it get these entries.
                ContextMenu1.MenuItems.Add("Copy", New EventHandler(AddressOf cm1MdlCopy_OnClick))
                ContextMenu1.MenuItems.Add("Delete", New EventHandler(AddressOf cm1MdlDel_OnClick))
            End If
        End If

    End Sub

    ''' <summary>
    ''' Creates an application file that holds one Current program. dlgFileNew supplies the
    ''' application name, notes, filter, motor type and program name, and dlgMdlEdit, with name and
    ''' status locked, supplies the program's notes. Nothing is written unless both dialogs return
    ''' OK.
    ''' </summary>
    Private Sub cm1RootNew_OnClick(ByVal sender As Object, ByVal e As EventArgs)
        ' Create new ECM_App and first ECM Model within that app.

        Dim NewObject As dlgFileNew = New dlgFileNew()
        Dim oNewApp As ECM_Application
        Dim oNewPgm As ECM_Model
        Dim oNewPgmEdit As dlgMdlEdit
        Dim objCompiler As ECM_ModelFileCompiler
        Dim oMtrPrd As MotorProductType

        If NewObject.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            oNewApp = New ECM_Application("")
            ' Build the app from the FileNew dialog
            oNewApp.Info.AppName = NewObject.txtAppName.Text
            oNewApp.Info.Notes = NewObject.txtAppNotes.Text
            oNewApp.Info.PlantFilter = NewObject.txtFilter.Text
            oNewApp.Info.Customer = ECM_ModelFileCompiler.Customer
            ' The file path is built from the application name, so each name maps to one file in
            ' DATA_FILE_PATH; an existing file with the current extension stops creation before
            ' the second dialog opens.
            oNewApp.Info.FileSpec = Path.Combine(Settings.DATA_FILE_PATH, oNewApp.Info.AppName) & "." & ECM_Application.AppFileType
            If New System.IO.FileInfo(oNewApp.Info.FileSpec).Exists Then
                MsgBox("An application by that name already exists.  No new application created.", , "App Exists Error")
                Exit Sub
            End If
            ' Let the user enter all the basic stuff for the model
            oNewPgmEdit = New dlgMdlEdit
            oNewPgmEdit.Text = "First Motor Program for New App"
            oNewPgmEdit.txtMtrPgmName.Text = NewObject.txtMtrPgmName.Text
            oNewPgmEdit.txtMtrPgmName.Enabled = False
            oNewPgmEdit.cboPubStatus.Text = "Current"
            oNewPgmEdit.cboPubStatus.Enabled = False

            ' Bring up the model edit dialog for new model creation
            If oNewPgmEdit.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                ' Create and populate the new model object shell
                objCompiler = New ECM_ModelFileCompiler
                oMtrPrd = CType(NewObject.cboMotorType.SelectedItem, MotorProductType)
                ' The model is created for the motor type picked in dlgFileNew, and the
                ' application records the same type on the next line.
                oNewPgm = ECM_Objects.Globals.NewModel(oMtrPrd.Type, "")

                oNewApp.Info.MotorProductType = oMtrPrd.Type
                oNewPgm.MdlName = NewObject.txtMtrPgmName.Text
                oNewPgm.PublicationStatus = ECM_Model.PubState.Current
                oNewPgm.Notes = oNewPgmEdit.txtNotes.Text


                ' Add the model to the app object
                oNewApp.Models.Add(oNewPgm)
                ' Save the model to file
                ECM_ModelFileCompiler.MotorProductType = oNewApp.Info.MotorProductType
                ' The shared MotorProductType is set to the new application's type before the
                ' save.
                objCompiler.SaveApplication(oNewApp, oNewPgm.MdlName, "")

                PopulateTreeView()

            End If
        End If

    End Sub

    ''' <summary>
    ''' Edits an application's notes and plant filter in place. The name box is read-only because
    ''' the file name is derived from AppName, and the motor type controls are hidden because the
    ''' type is not changed here. The tree is rebuilt even on Cancel.
    ''' </summary>
    Private Sub cm1AppEdit_OnClick(ByVal sender As Object, ByVal e As EventArgs)

        Dim oAppEdit As ECM_Application = CType(tvApps.SelectedNode.Tag, ECM_Application)
        Dim dlgAppEdit As dlgFileNew = New dlgFileNew()

        dlgAppEdit.lblMotorType.Visible = False
        dlgAppEdit.cboMotorType.Visible = False
        dlgAppEdit.Text = "Application Edit"
        dlgAppEdit.txtAppName.Text = oAppEdit.Info.AppName
        dlgAppEdit.txtAppName.ReadOnly = True
        dlgAppEdit.txtAppNotes.Text = oAppEdit.Info.Notes
        dlgAppEdit.txtFilter.Text = oAppEdit.Info.PlantFilter
        dlgAppEdit.txtMtrPgmName.Visible = False
        dlgAppEdit.lblPgmName.Visible = False

        If dlgAppEdit.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            oAppEdit.Info.Notes = dlgAppEdit.txtAppNotes.Text
            oAppEdit.Info.PlantFilter = dlgAppEdit.txtFilter.Text
            Dim aFileCompiler As New ECM_ModelFileCompiler()
            ' The save writes the same application object that sits in the node's tag.
            aFileCompiler.SaveApplication(oAppEdit, "", "")
        End If

        PopulateTreeView()

    End Sub

    ''' <summary>
    ''' Copies an application by renaming the loaded object from the node's tag and saving it under
    ''' the new name, which leaves the original file on disk untouched. The rebuild afterwards
    ''' replaces the renamed in-memory object with info objects read from disk, so the source node
    ''' shows its old name again. The form is hidden while the InputBox is open.
    ''' </summary>
    Private Sub cm1AppCopy_OnClick(ByVal sender As Object, ByVal e As EventArgs)


        Dim objCopyApp As ECM_Application = CType(Me.tvApps.SelectedNode.Tag, ECM_Application)
        Dim objCopyFileCompiler As ECM_ModelFileCompiler = New ECM_ModelFileCompiler()
        ECM_ModelFileCompiler.MotorProductType = objCopyApp.Info.MotorProductType
        Dim newAppFile As String
        Dim mdl As ECM_Model

        Me.Visible = False
        newAppFile = InputBox("Please enter a new application name.", "New App Name")

        ' InputBox returns an empty string on Cancel or blank input, which skips the copy but
        ' still rebuilds the tree.
        If newAppFile <> "" Then
            Dim objNewFile As New FileInfo(Path.Combine(Settings.DATA_FILE_PATH, newAppFile) & "." & ECM_Application.AppFileType)
            If objNewFile.Exists Then
                MsgBox("Target file already exists.  Application not copied.", MsgBoxStyle.OkOnly, "Copy Error")
                Me.Visible = True
                Exit Sub
            End If
            objCopyApp.Info.AppName = newAppFile
            objCopyApp.Info.FileSpec = Path.Combine(Settings.DATA_FILE_PATH, newAppFile) & "." & ECM_Application.AppFileType
            objCopyApp.Info.MotorProductType = ECM_ModelFileCompiler.MotorProductType

            ' Change GUIDS of all models in app
            For Each mdl In objCopyApp.Models
                ' Each program gets a new GUID, so no program in the copy shares its GUID_ee with
                ' the source.
                mdl.EE.GUID_ee = Guid.NewGuid
            Next

            objCopyFileCompiler.SaveApplication(objCopyApp, "", "")

        End If

        ' Reload with original app, in case the selected app is different than the copied app.
        PopulateTreeView()

        Me.Visible = True

    End Sub

    ''' <summary>
    ''' Deletes the application's file outright, trying the current extension first and then the
    ''' legacy one, so only one file is removed. Answering No or a successful delete both rebuild
    ''' the tree, while a missing file exits without rebuilding.
    ''' </summary>
    Private Sub cm1AppDel_OnClick(ByVal sender As Object, ByVal e As EventArgs)

        Dim sAppName As String

        sAppName = CType(Me.tvApps.SelectedNode.Tag, ECM_Application).Info.AppName

        If MsgBox("Are you sure you want to delete " & sAppName & "?", MsgBoxStyle.YesNo, "Delete Confirmation") = MsgBoxResult.Yes Then
            Dim objAppFile As New System.IO.FileInfo(Path.Combine(Settings.DATA_FILE_PATH, sAppName) & "." & ECM_Application.AppFileType)
            If objAppFile.Exists Then
                objAppFile.Delete()
                MsgBox("Deleted.", MsgBoxStyle.OkOnly, "Delete Confirmation")
            Else
                objAppFile = New System.IO.FileInfo(Path.Combine(Settings.DATA_FILE_PATH, sAppName) & "." & ECM_Application.AppLegacyFileType)
                If objAppFile.Exists Then
                    objAppFile.Delete()
                    MsgBox("Deleted.", MsgBoxStyle.OkOnly, "Delete Confirmation")
                Else
                    MsgBox("Unable to find application file for " & sAppName & ".", MsgBoxStyle.OkOnly, "Delete Error")
                    Exit Sub
                End If
            End If
        End If

        PopulateTreeView()

    End Sub

    ''' <summary>
    ''' Adds one new program to the selected application and writes it with SaveModel. An
    ''' application may hold only one Current program, so that check runs before the dialog opens,
    ''' and the status box is fixed to "Current".
    ''' </summary>
    Private Sub cm1AppAddMtrPgm_OnClick(ByVal sender As Object, ByVal e As EventArgs)


        Dim oApp As ECM_Application = CType(Me.tvApps.SelectedNode.Tag, ECM_Application)

        Dim objCompiler As ECM_ModelFileCompiler = New ECM_ModelFileCompiler()
        ECM_ModelFileCompiler.MotorProductType = oApp.Info.MotorProductType

        Dim NewObject As dlgMdlEdit
        Dim mdl As ECM_Model
        Dim NewMdl As ECM_Model

        ' If there is already a Current program, only one can be current per app, so return error.
        ' if (for some reason) there is more than one Current program, this will stop the process
        For Each mdl In oApp.Models
            If mdl.PublicationStatus = ECM_Model.PubState.Current Then
                MsgBox("A motor program with status of 'Current' already exists within this Application.  To create a new program, change the status on the existing program to something other than 'Current'.", , "Pub Status Error")
                Exit Sub
            End If
        Next

        NewObject = New dlgMdlEdit()
        NewObject.cboPubStatus.Text = "Current"
        NewObject.cboPubStatus.Enabled = False

        If NewObject.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

            ' Check for existing model by the same name
            For Each mdl In oApp.Models
                ' Names are compared against the models already loaded into oApp, which
                ' AfterSelect put into the tag when the node was selected.
                If mdl.MdlName = NewObject.txtMtrPgmName.Text Then
                    MsgBox("Motor Program by that name already exists.  No new motor program created.", , "Name Error")
                    NewObject.Dispose()
                    Exit Sub
                End If
            Next

            NewMdl = ECM_Objects.Globals.NewModel(oApp.Info.MotorProductType, "")
            NewMdl.MdlName = NewObject.txtMtrPgmName.Text
            NewMdl.Notes = NewObject.txtNotes.Text
            If Not NewObject.cboPubStatus.Text = "Current" Then
                NewMdl.PublicationStatus = ECM_Model.PubState.Published
            Else
                NewMdl.PublicationStatus = ECM_Model.PubState.Current
            End If

            ' The new model is not added to oApp.Models in this method; SaveModel receives the
            ' application and the model separately.
            objCompiler.SaveModel(oApp, NewMdl, "")

            PopulateTreeView()

        End If

        NewObject.Dispose()

    End Sub

    ''' <summary>
    ''' Edits the name, status and notes of a Current program, then saves the whole parent
    ''' application. Part numbers are shown in the dialog but are not copied back.
    ''' </summary>
    Private Sub cm1MdlEdit_OnClick(ByVal sender As Object, ByVal e As EventArgs)

        Dim oApp As ECM_Application
        Dim oMdl As ECM_Model

        oApp = CType(Me.tvApps.SelectedNode.Parent.Tag, ECM_Application)
        oMdl = CType(Me.tvApps.SelectedNode.Tag, ECM_Model)

        If oMdl.PublicationStatus <> ECM_Model.PubState.Current Then
            MsgBox("Edit allowed only on motor programs with status 'Current'.", , "Status Error")
            Exit Sub
        End If

        Dim NewObject As dlgMdlEdit

        NewObject = New dlgMdlEdit()
        NewObject.txtMtrPgmName.Text = oMdl.MdlName
        NewObject.txtOEMPrtNbr.Text = oMdl.OEMPartNumber
        NewObject.txtRPNbr.Text = oMdl.RPartNumber
        NewObject.cboPubStatus.Text = "Current"
        NewObject.txtNotes.Text = oMdl.Notes

        If NewObject.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

            ' The duplicate-name check runs only when the name changed, so keeping the same name
            ' never trips it.
            If oMdl.MdlName <> NewObject.txtMtrPgmName.Text Then
                ' Model name changed.  Change key on model in the collection to match.
                For Each mdlOther As ECM_Model In oApp.Models
                    If mdlOther.MdlName = NewObject.txtMtrPgmName.Text Then
                        MsgBox("Motor Program by that name already exists.  Motor program not changed.", , "Name Error")
                        NewObject.Dispose()
                        Exit Sub
                    End If
                Next
                oApp.Models.Remove(oMdl)
                oMdl.MdlName = NewObject.txtMtrPgmName.Text
                oApp.Models.Add(oMdl)
            End If

            ' Text other than the three listed leaves the status unchanged. Choosing "Deleted"
            ' here marks the program deleted without removing it.
            Select Case NewObject.cboPubStatus.Text
                Case "Current"
                    oMdl.PublicationStatus = ECM_Model.PubState.Current
                Case "Deleted"
                    oMdl.PublicationStatus = ECM_Model.PubState.Deleted
                Case "Published"
                    oMdl.PublicationStatus = ECM_Model.PubState.Published
            End Select

            oMdl.Notes = NewObject.txtNotes.Text

            Dim aFileCompiler As New ECM_ModelFileCompiler()
            aFileCompiler.SaveApplication(oApp, "", "")

            PopulateTreeView()

        End If

        NewObject.Dispose()

    End Sub

    ''' <summary>
    ''' Copies the selected program into another application under the same root node, named by the
    ''' user. A target that is still an info node is loaded from its file first. Deleted or
    ''' Undefined programs are refused, the target must not already hold a Current program, and the
    ''' name must be free in the target.
    ''' </summary>
    Private Sub cm1MdlCopy_OnClick(ByVal sender As Object, ByVal e As EventArgs)


        Dim objTgtApp As ECM_Application = Nothing
        Dim objTgtAppInfo As ECM_Application_Info = Nothing
        Dim objMdl As ECM_Model
        Dim objCopyFC As ECM_ModelFileCompiler = New ECM_ModelFileCompiler()
        Dim blnAppNameOK As Boolean = False
        Dim blnAppInfoNameOK As Boolean = False
        Dim newAppName As String

        Me.Visible = False

        ' Determine the open Application in which to copy the program
        newAppName = InputBox("Please enter the name of the Application to which this motor program should be copied.", "Target Application Identification")
        If newAppName = "" Then
            Me.Visible = True
            Exit Sub
        End If

        ' Only applications under the selected program's root node, which share its product type, are searched.
        For Each nd As TreeNode In Me.tvApps.SelectedNode.Parent.Parent.Nodes
            ' Application nodes are searched by name in tree order, and the first match ends the
            ' loop whether its tag is loaded or still an info object; the two flags record which
            ' kind matched.
            If nd.Tag.GetType Is GetType(ECM_Application) Then
                objTgtApp = CType(nd.Tag, ECM_Application)
                If objTgtApp.Info.AppName <> newAppName Then Continue For
                blnAppNameOK = True
                Exit For
            ElseIf nd.Tag.GetType Is GetType(ECM_Application_Info) Then
                objTgtAppInfo = CType(nd.Tag, ECM_Application_Info)
                If objTgtAppInfo.AppName = newAppName Then
                    blnAppInfoNameOK = True
                    Exit For
                End If
            End If
        Next

        If Not blnAppNameOK And Not blnAppInfoNameOK Then
            MsgBox("Application name provided could not be found.  Motor Program not copied.", , "Copy Error")
            Me.Visible = True
            Exit Sub
        End If
        ' At most one flag can be true, since both paths leave the loop on their first match.
        If blnAppNameOK Then objTgtAppInfo = objTgtApp.Info
        If blnAppInfoNameOK Then objTgtApp = objCopyFC.LoadApplication(objTgtAppInfo, "")

        ' make sure that an ECM_Model is selected
        objMdl = CType(Me.tvApps.SelectedNode.Tag, ECM_Model)
        If objMdl.PublicationStatus = ECM_Model.PubState.Deleted Or objMdl.PublicationStatus = ECM_Model.PubState.Undefined Then
            MsgBox("Attempting to copy a program with status 'Deleted' or 'Undefined'.  Copy not allowed.", , "Copy Error")
            Me.Visible = True
            Exit Sub
        End If

        ' Check the target Application's models for partial index uniqueness
        If objMdl.PublicationStatus = ECM_Model.PubState.Current Or objMdl.PublicationStatus = ECM_Model.PubState.Published Then
            ' After the check above, only Current and Published programs get here, so every copy
            ' needs a target with no Current program; the copy itself becomes Current below.
            For Each mdl As ECM_Model In objTgtApp.Models
                If mdl.PublicationStatus = ECM_Model.PubState.Current Then
                    ' Another copy of the current program exists, can't copy this one.
                    MsgBox("Target application already has a 'Current' program.  To perform this operation there cannot be a 'Current' program in the target application.  Copy aborted.", , "Copy Error")
                    Me.Visible = True
                    Exit Sub
                End If
            Next
        End If

        ' Check for existing model by the same name
        For Each mdl As ECM_Model In objTgtApp.Models
            ' Copying a program into its own application stops here, since the source program is
            ' among that application's models.
            If mdl.MdlName = objMdl.MdlName Then
                MsgBox("A motor program by that name already exists in the target application.  Motor Program not copied.", , "Copy Error")
                Me.Visible = True
                Exit Sub
            End If
        Next

        ' Once you copy a file, if it was a published file it is now the current file of the target application
        If objMdl.PublicationStatus = ECM_Model.PubState.Published Then objMdl.PublicationStatus = ECM_Model.PubState.Current

        ' Must add a new GUID and add a new program to the app object
        objMdl.EE.GUID_ee = System.Guid.NewGuid
        objTgtApp.Models.Add(objMdl)

        ' Send the app through the file compiler to put the new model into the application file
        objCopyFC.SaveApplication(objTgtApp, "", "")

        ' Reset the treeview
        Me.Visible = True
        PopulateTreeView()

    End Sub

    ''' <summary>
    ''' Deleting a program is a status change, not a removal: the program is marked Deleted and
    ''' saved into its application with SaveModel. It stays in the file, reappears with the deleted
    ''' icon, and cmdOK_Click refuses to open it. The tree is rebuilt whether or not the user
    ''' confirms.
    ''' </summary>
    Private Sub cm1MdlDel_OnClick(ByVal sender As Object, ByVal e As EventArgs)

        ' Get dependent objects for delete
        Dim objApp As ECM_Application = CType(Me.tvApps.SelectedNode.Parent.Tag, ECM_Application)
        Dim objMdl As ECM_Model = CType(Me.tvApps.SelectedNode.Tag, ECM_Model)

        If MsgBox("Are you sure you want to delete this Motor Program?", MsgBoxStyle.YesNo, "Are you sure?") = MsgBoxResult.Yes Then

            Dim aFileCompiler As ECM_ModelFileCompiler = New ECM_ModelFileCompiler

            ' Make sure that the model is set to Deleted status and saved in the application file
            objMdl.PublicationStatus = ECM_Model.PubState.Deleted
            aFileCompiler.SaveModel(objApp, objMdl, "")

            MsgBox("Deleted.", MsgBoxStyle.OkOnly, "Delete Confirmation")

        End If

        PopulateTreeView()

    End Sub

#End Region

End Class
