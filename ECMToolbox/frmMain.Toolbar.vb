' Builds and drives the main window's left-hand list bar and its status bar. LoadFeatures
' configures the bar and adds one group for each licensed feature set, showing the matching File
' menu for each. It then adds the Tools group and the user's saved shortcuts. Each item carries a
' string key, and vlbMainToolbar_ItemClicked maps that key to a click handler, mostly the one its
' menu item uses. The drag handlers share isDragging and originalGroup to add items to, or remove
' them from, the "My Shortcuts" group, and that list round-trips through an XML DataSet with an
' inline schema. OpenModel picks the WPF or WinForms editor by the model's product type and opens
' it as a maximized MDI child, moving the status-bar progress to 50 and back to 0.
Imports vbAccelerator.Components
Imports ECM_Objects

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Constants"

#End Region

#Region "Fields"

#End Region

#Region "Properties"

#End Region

#Region "Construction"
    ''' <summary>
    ''' Builds what the licence allows: the Airflow, Apps/Pgms and Grps/Macs list-bar groups with
    ''' their File menus, then the Tools group and the saved shortcuts. The item keys are the Case
    ''' labels of vlbMainToolbar_ItemClicked.
    ''' </summary>
    Private Sub LoadFeatures()
        ' The user's shortcuts are kept, and saved on close, among the user's documents.
        toolbarShortcutFilePath = System.IO.Path.Combine(ECM_Objects.Globals.DocumentPath, shortcutDataFilename)
        ' The bar is configured before any group is added. Groups then appear in call order:
        ' Airflow, Apps/Pgms, Grps/Macs, Tools, then the shortcuts, with any unlicensed group left
        ' out.
        InitializeToolbar()
        SetBackgroundImage()

        If App.AllowAirflowFunctions Then
            AddToolbarGroup("Airflow", _
                New ListBarControl.VSNetListBarItem("New Session", 0, "", "", "NewAFSession"), _
                New ListBarControl.VSNetListBarItem("Open Session", 1, "", "", "OpenAFSession"), _
                New ListBarControl.VSNetListBarItem("Save Session", 2, "", "", "SaveAFSession"), _
                New ListBarControl.VSNetListBarItem("Mail Session File to ECM Eng. Team", 3, "", "", "MailAFSession"))
            mnuFileAirflow.Visible = True
        End If

        If App.AllowApplicationAndProgramFunctions Then
            ' The App/Pgm File submenu gets its items, separators included, only in this branch
            ' and in this order, so without this licence this code adds nothing to it.
            mnuFileAppPgm.MenuItems.AddRange(New MenuItem() {mnuFileAppPgmNew, mnuFileAppPgmOpen, mnuFileAppPgmSave, mnu_FileAppPgmSaveAs, _
                mnuFileAppPgmCopy, mnuFileAppPgmDelete, mnuFileAppPgmImport2P3, mnuFileAppPgmBatchImport2P3, mnuFileAppPgmBatchImportX13, _
                mnuFileAppPgmSaveLegacy2P3, MenuSeparator17, mnuFileAppPgmMail, MenuSeparator19, mnuFileAppPgmRead, mnuFileAppPgmWrite})
            ' The last argument of each item is its key, which must match a Case in
            ' vlbMainToolbar_ItemClicked or the click only shows the not-implemented notice.
            AddToolbarGroup("Apps/Pgms", _
                New ListBarControl.VSNetListBarItem("New Application", 4, "", "", "NewAPApp"), _
                New ListBarControl.VSNetListBarItem("Open Program", 5, "", "", "OpenAPPgm"), _
                New ListBarControl.VSNetListBarItem("Save Program", 8, "", "", "SaveAPPgm"), _
                New ListBarControl.VSNetListBarItem("Save As", 8, "", "", "SaveAPPgmAs"), _
                New ListBarControl.VSNetListBarItem("Copy Application", 9, "", "", "CopyAPApp"), _
                New ListBarControl.VSNetListBarItem("Delete Application", 10, "", "", "DeleteAPApp"), _
                New ListBarControl.VSNetListBarItem("Import an ECM 2.3 Motor Program", 5, "", "", "Import2P3"), _
                New ListBarControl.VSNetListBarItem("Batch Import ECM 2.3 Motor Programs", 5, "", "", "BatchImport2P3"), _
                New ListBarControl.VSNetListBarItem("Batch Import endura Pro Motor Programs", 5, "", "", "BatchImportX13"), _
                New ListBarControl.VSNetListBarItem("Save Legacy ECM 2.3 Motor Program", 8, "", "", "SaveAPPgmLegacy"), _
                New ListBarControl.VSNetListBarItem("Mail Application File to ECM Eng. Team", 3, "", "", "MailAPApp"), _
                New ListBarControl.VSNetListBarItem("Read From Motor", 12, "", "", "ReadAPMotor"), _
                New ListBarControl.VSNetListBarItem("Write To Motor", 12, "", "", "WriteAPMotor"))
            mnuFileAppPgm.Visible = True
        End If

        If App.AllowGroupAndMacroFunctions Then
            AddToolbarGroup("Grps/Macs", _
                New ListBarControl.VSNetListBarItem("Open Editor and Performance Monitor", 1, "", "", "OpenGMEditor"), _
                New ListBarControl.VSNetListBarItem("Save", 2, "", "", "SaveGMFile"), _
                New ListBarControl.VSNetListBarItem("Generate Macro from ECM 2.3 Motor Program", 4, "", "", "GenerateGMFile"), _
                New ListBarControl.VSNetListBarItem("Mail File(s) to ECM Eng. Team", 3, "", "", "MailGMApp"), _
                New ListBarControl.VSNetListBarItem("Protocol Builder", 1, "", "", "BuildGMProtocol"))
            mnuFileGroup.Visible = True
        End If

        ' Tools is added even when no optional tool is licensed, since its first three items are
        ' unconditional.
        LoadToolFeatures()
        LoadToolbarShortcuts()
    End Sub

    ''' <summary>
    ''' The caption is the key, as the welcome dispatch and MdiChildActivate look the groups up.
    ''' </summary>
    Private Sub AddToolbarGroup(ByVal key As String, ByVal ParamArray items() As ListBarControl.VSNetListBarItem)
        Dim group As New ListBarControl.VSNetListBarGroup(key, items)
        ' The key is set to the same name as the caption; the drop handler finds groups by
        ' Caption, so the two must stay equal.
        group.Key = key
        vlbMainToolbar.Groups.Add(group)
    End Sub

    ''' <summary>
    ''' A "Ready" panel, a panel that springs to fill the rest, and the progress bar (0 to 100) that
    ''' UpdateStatusBarProgress and ResetStatusBarProgress move.
    ''' </summary>
    Private Sub InitializeStatusBar()
        ' UpdateStatusBarProgress and ResetStatusBarProgress do nothing until this has run, since
        ' both check StatusBar for Nothing first.
        StatusBar = New Controls_UIObjects.ProgressStatus
        Dim panel1, panel2 As New System.Windows.Forms.StatusBarPanel()
        panel1.Text = "Ready"
        panel1.Width = 100
        panel2.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        With StatusBar
            .Panels.Add(panel1)
            .Panels.Add(panel2)
            .ShowPanels = True
            .setProgressBar = 1
            ' Progress values are percentages: a ProgressBar throws ArgumentOutOfRangeException
            ' for a Value outside Minimum to Maximum, so callers must pass 0 to 100.
            .progressBar.Minimum = 0
            .progressBar.Maximum = 100
        End With
        Me.Controls.Add(StatusBar)
    End Sub

    Private Sub UpdateStatusBarProgress(ByVal percent As Integer)
        If StatusBar IsNot Nothing Then StatusBar.progressBar.Value = percent
    End Sub

    Private Sub ResetStatusBarProgress()
        If StatusBar IsNot Nothing Then StatusBar.progressBar.Value = 0
    End Sub

    ''' <summary>
    ''' The main window drives no motor itself; whatever motor the port still drives is stopped, as
    ''' the X13 controller stops its motor before it lets the port go.
    ''' </summary>
    Private Sub StopMotor()
        ' Returns without doing anything when there is no application object, no port, or the port
        ' is not connected, so callers need not check first.
        If App Is Nothing OrElse App.ComPort Is Nothing OrElse Not App.ComPort.Connected Then Exit Sub
        With App.ComPort
            ' The motor is stopped while the link is still up, and only then is the port
            ' disconnected; the other order would leave no connection to send the stop over.
            .StopMotor(True) : .Disconnect(False)
        End With
    End Sub

    ''' <summary>
    ''' Two or more of the flags set lets the user choose the product type.
    ''' </summary>
    Private Function CheckIf2Of9AreTrue(ByVal ParamArray flags() As Boolean) As Boolean
        ' For example, flags (True, False, True) count two true values and return True, while
        ' (False, True, False) counts one and returns False, as does an empty list.
        Return flags.Count(Function(flag) flag) >= 2
    End Function

    Private Sub LoadToolFeatures()
        Dim newItems() As vbAccelerator.Components.ListBarControl.VSNetListBarItem = {New vbAccelerator.Components.ListBarControl.VSNetListBarItem, _
                                                                                      New vbAccelerator.Components.ListBarControl.VSNetListBarItem, _
                                                                                      New vbAccelerator.Components.ListBarControl.VSNetListBarItem}

        ' These three tools are always present and fill the first three slots.
        newItems(0) = New ListBarControl.VSNetListBarItem("Read Programming Module Firmware Version", 11, "", "", "ReadPMIFirmware")
        newItems(1) = New ListBarControl.VSNetListBarItem("Read Motor Firmware Version", 13, "", "", "ReadMotorFirmware")
        newItems(2) = New ListBarControl.VSNetListBarItem("View BlaKBox Diagnostic Report", 14, "", "", "ViewDiagnosticReport")

        If App.AllowApplicationAndProgramFunctions_X13 Then
            ' Each licensed tool grows the array by one with ReDim Preserve and fills the new last
            ' slot, so items keep the order of these blocks. With only X13 and PWM licensed, the
            ' array ends with five items: the controller at index 3 and PWM at index 4.
            ReDim Preserve newItems(newItems.GetUpperBound(0) + 1)
            newItems(newItems.GetUpperBound(0)) = New ListBarControl.VSNetListBarItem("endura Series Controller", 16, "", "", "OpenControlX13")
        End If

        If App.AllowPWMFunctions Then
            ReDim Preserve newItems(newItems.GetUpperBound(0) + 1)
            newItems(newItems.GetUpperBound(0)) = New ListBarControl.VSNetListBarItem("PWM Controller", 6, "", "", "OpenControlPWM")
        End If

        If App.AllowEVRALIXSpaFunctions Then
            ReDim Preserve newItems(newItems.GetUpperBound(0) + 1)
            newItems(newItems.GetUpperBound(0)) = New ListBarControl.VSNetListBarItem("MyZone Controller", 15, "", "", "OpenControlEVRALIXSpa")
        End If

        If App.AllowVirtualDevelopmentFunctions Then
            ReDim Preserve newItems(newItems.GetUpperBound(0) + 1)
            newItems(newItems.GetUpperBound(0)) = New ListBarControl.VSNetListBarItem("Development Unit And Analyzer", 18, "", "", "OpenVirtualDevBox")
        End If

        If App.ForInternalUse Then
            ReDim Preserve newItems(newItems.GetUpperBound(0) + 1)
            newItems(newItems.GetUpperBound(0)) = New ListBarControl.VSNetListBarItem("View Serial I/O Log", 7, "", "", "ViewIOLog")
        End If

        'Have this last, so we don't "accidentally" make this menu item visible.
        If App.AllowApplicationAndProgramDistributorFunctions Then
            ReDim Preserve newItems(newItems.GetUpperBound(0) + 1)
            newItems(newItems.GetUpperBound(0)) = New ListBarControl.VSNetListBarItem("Upload Application files To uploads.example", 17, "", "", "DTBUpload")
        End If

        ' The group is built from the finished array, so tools can only be added to it before this
        ' point.
        Dim toolsFolder As New vbAccelerator.Components.ListBarControl.VSNetListBarGroup("Tools", newItems)
        toolsFolder.Key = "Tools"
        vlbMainToolbar.Groups.Add(toolsFolder)

        'show submenues for to be visible if it is turned on 
        If App.ForInternalUse Then
            ' The View menu and its serial-log entry follow the same flag as the View Serial I/O
            ' Log tool item above.
            mnuView.Visible = True
            mnuViewSerialLog.Visible = True
        Else
            mnuView.Visible = False
            mnuViewSerialLog.Visible = False
        End If

        If App.AllowApplicationAndProgramFunctions_X13 Then
            ' Unlike the other tool menus, the X13 menu item is only switched on here, never off,
            ' so without the licence it keeps whatever visibility it had before this call.
            mnuToolsControlDiscX13.Visible = True
        End If

        If App.AllowPWMFunctions Then
            mnuToolsControlPWM.Visible = True
        Else
            mnuToolsControlPWM.Visible = False
        End If

        If App.AllowEVRALIXSpaFunctions Then
            mnuToolsControlEVRALIXSpa.Visible = True
        Else
            mnuToolsControlEVRALIXSpa.Visible = False
        End If

        If App.AllowVirtualDevelopmentFunctions Then
            mnuToolsControlVirtualDevBox.Visible = True
        Else
            mnuToolsControlVirtualDevBox.Visible = False
        End If

        'Have this last, so we don't "accidentally" make this menu item visible.
        If App.AllowApplicationAndProgramDistributorFunctions Then
            mnuToolsDTBUpload.Visible = True
        Else
            mnuToolsDTBUpload.Visible = False
        End If
    End Sub
#End Region

#Region "Events"

    Private Sub vlbMainToolbar_ItemClicked(ByVal sender As Object, ByVal e As vbAccelerator.Components.ListBarControl.ItemClickedEventArgs) Handles vlbMainToolbar.ItemClicked
        ' Right clicks run no command; only other buttons dispatch the clicked item.
        If e.MouseButton = System.Windows.Forms.MouseButtons.Right Then
            Return
        End If

        ' Each key forwards to a click handler, passing the list bar as sender and the
        ' ItemClickedEventArgs as the event arguments, so toolbar and menu share one code path per
        ' command.
        Select Case e.Item.Key
            'AF = AirFlow
            Case "NewAFSession" 'Airflow File New Menu clicked (Table Editor)
                mnuFileAirflowNew_Click(sender, e)

            Case "OpenAFSession" 'Airflow File Open Menu Clicked
                mnuFileAirflowOpen_Click(sender, e)

            Case "SaveAFSession" 'Airflow File Save Menu Clicked
                mnuFileAirflowSave_Click(sender, e)

            Case "MailAFSession" 'Airflow Mail menu clicked
                mnuFileAirflowMail_Click(sender, e)

            'AP = Applications And Programs
            Case "NewAPApp" 'Application File - New Menu Clicked (Model Editor)
                mnuFileAppPgmNew_Click(sender, e)

            Case "OpenAPPgm" 'Applicaiton File - Open Menu Clicked
                mnuFileAppPgmOpen_Click(sender, e)

            Case "SaveAPPgm" 'Application File Save Menu Clicked
                mnuFileAppPgmSave_Click(sender, e)

            Case "SaveAPPgmAs" 'Application File - Save As... Clicked
                mnuFileAppPgmSaveAs_Click(sender, e)

            Case "SaveAPPgmLegacy" 'Application File - Save 2P3 legacy file clicked
                mnuFileAppPgmSaveLegacy2P3_Click(sender, e)

            Case "CopyAPApp" 'Application File - Copy Application Clicked
                mnuFileAppPgmCopy_Click(sender, e)

            Case "DeleteAPApp" 'Applicaiton File - Delete Application Clicked
                mnuFileAppPgmDelete_Click(sender, e)

            Case "Import2P3"
                OnImport2P3Pgm(sender, e)

            Case "BatchImportX13"
                ' Both batch imports share OnBatchImportPgms and pass their own menu item as
                ' sender, unlike the other cases, so the shared handler receives a different
                ' sender for each.
                OnBatchImportPgms(mnuFileAppPgmBatchImportX13, e)

            Case "BatchImport2P3"
                OnBatchImportPgms(mnuFileAppPgmBatchImport2P3, e)

            Case "MailAPApp" 'Application File - Mail function
                mnuFileAppPgmMail_Click(sender, e)

            Case "ReadAPMotor" 'MainToolbarAPReadAppPgmClick - Read Motor Command
                mnuFileAppPgmRead_Click(sender, e)

            Case "WriteAPMotor" 'MainToolbarAPWriteAppPgmClick - Write Motor Command
                mnuFileAppPgmWrite_Click(sender, e)

            'GM = Group Master
            Case "OpenGMEditor" 'Group File - Open Menu
                mnuFileGroupOpen_Click(sender, e)

            Case "SaveGMFile" 'Group File - Save Menu
                mnuFileGroupSave_Click(sender, e)

            Case "GenerateGMFile" 'Group File - Generate Group File
                mnuFileGroupGenerate_Click(sender, e)

            Case "MailGMApp"
                mnuFileGroupMail_Click(sender, e)

            Case "BuildGMProtocol"
                mnuFileGroupProtocol_Click(sender, e)

            Case "ReadPMIFirmware"
                mnuToolsGetPIMFirmwareRev_Click(sender, e)

            Case "ReadMotorFirmware"
                mnuToolsGetMotorFirmwareRev_Click(sender, e)

            Case "ViewIOLog"   'Open Serial Communications Log
                mnuViewSerialLog_Click(sender, e)

            Case "ViewDiagnosticReport"
                mnuToolsViewDiagnosticReport_Click(sender, e)

            Case "OpenControlX13"
                mnuToolsControlDiscX13_Click(sender, e)

            Case "OpenControlPWM"
                mnuToolsControlPWM_Click(sender, e)

            Case "OpenControlEVRALIXSpa"
                mnuToolsControlEVRALIXSpa_Click(sender, e)

            Case "OpenControlTSTAT"
                mnuToolsControlTstat_Click(sender, e)

            Case "OpenVirtualDevBox"
                mnuToolsControlVirtualDevBox_Click(sender, e)

            Case "DTBUpload"
                mnuToolsDTBUpload_Click(sender, e)

            Case Else
                ' Any key without a case here shows this notice and runs nothing.
                MessageBox.Show("This feature hasn't been implemented yet", "ECM Toolbox", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return

        End Select
    End Sub

    Private Sub vlbMainToolbar_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles vlbMainToolbar.DragOver
        ' Only the first DragOver of a drag records where it began; later DragOver events leave
        ' originalGroup alone because isDragging is already True.
        If Not Me.isDragging Then
            Me.originalGroup = Me.vlbMainToolbar.SelectedGroup.Caption
        End If
        Me.isDragging = True
    End Sub

    Private Sub vlbMainToolbar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles vlbMainToolbar.MouseDown
        ' A drag that is cancelled or dropped outside the list bar never reaches the drop handler,
        ' so its state is cleared by the press that starts the next drag.
        Me.isDragging = False
        Me.originalGroup = ""
    End Sub

    ''' <summary>
    ''' Two cases change the bar. Dragging an item out of My Shortcuts onto any other group deletes
    ''' the shortcut and cancels the drop. Dragging an item from another group onto My Shortcuts
    ''' allows the move after removing any shortcut with the same key. Drags within My Shortcuts, or
    ''' between other groups, are cancelled.
    ''' </summary>
    Private Sub vlbMainToolbar_Drop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles vlbMainToolbar.DragDrop

        'If we are droping into a different group than my shortcuts
        If Me.vlbMainToolbar.SelectedGroup.Caption <> "My Shortcuts" Then
            If Me.originalGroup = "My Shortcuts" Then
                Dim objAlreadyInGroup As Boolean = False
                Dim objIndex As Integer = -1
                Dim shortcutGroup As vbAccelerator.Components.ListBarControl.ListBarGroup = Nothing
                ' The shortcut group is found by caption, and the dragged item is matched by key,
                ' read from the Serializable format the drag data carries.
                For Each grp As vbAccelerator.Components.ListBarControl.ListBarGroup In Me.vlbMainToolbar.Groups
                    If grp.Caption = "My Shortcuts" Then shortcutGroup = grp
                Next
                For i As Integer = 0 To shortcutGroup.Items.Count() - 1
                    If shortcutGroup.Items(i).Key = CType(e.Data.GetData(DataFormats.Serializable), vbAccelerator.Components.ListBarControl.ListBarItem).Key Then
                        objIndex = i
                        objAlreadyInGroup = True
                        'End: Get the already existing item.
                        Exit For
                    End If
                Next
                ' The effect is None either way, so the drop never adds the item to the target
                ' group; its only result is the removal below.
                e.Effect = DragDropEffects.None
                If objAlreadyInGroup Then
                    shortcutGroup.Items.RemoveAt(objIndex)
                End If
                'End: Already in Group.
            Else
                e.Effect = DragDropEffects.None
            End If 'If Me.originalGroup = "My Shortcuts" Then
        Else
            'We are droping onto my shortcut group.
            If Me.originalGroup = "My Shortcuts" Then
                e.Effect = DragDropEffects.None
            Else
                ' An existing shortcut with the dropped item's key is removed before the Move
                ' effect lets the dropped item in, so dragging the same tool in twice still leaves
                ' one shortcut.
                Dim objAlreadyInGroup As Boolean = False
                Dim objIndex As Integer = -1
                For i As Integer = 0 To Me.vlbMainToolbar.SelectedGroup.Items.Count() - 1
                    If Me.vlbMainToolbar.SelectedGroup.Items(i).Key = CType(e.Data.GetData(DataFormats.Serializable), vbAccelerator.Components.ListBarControl.ListBarItem).Key Then
                        objIndex = i
                        objAlreadyInGroup = True
                        'End: Get the already existing item.
                        Exit For
                    End If
                Next
                e.Effect = DragDropEffects.Move  'Set effect to move so we can move items into the Shortcut group.
                If objAlreadyInGroup Then
                    Me.vlbMainToolbar.SelectedGroup.Items.RemoveAt(objIndex)
                End If
                'End: DroppedItem
            End If 'If Me.originalGroup = "My Shortcuts" Then
        End If 'If Me.vlbMainToolbar.SelectedGroup.Caption <> "My Shortcuts" Then
        ' Drag state is cleared on every drop, whichever branch ran.
        Me.isDragging = False
        Me.originalGroup = ""
    End Sub

#End Region

#Region "Methods"

    Private Sub OpenModel(ByVal app As ECM_Objects.ECM_Application, ByVal mdl As ECM_Objects.ECM_Model, ByVal save As Boolean)
        ' The child's position is taken before the editor is created, and the status bar shows 50
        ' percent while it loads.
        Dim location As Point = Me.GetNewChildLocation()
        UpdateStatusBarProgress(50)
        ' The model's product type becomes the form's current one and is also passed, as a string,
        ' to the model file compiler before either editor is built.
        ProductType = mdl.MotorProductType
        ECM_Objects.ECM_ModelFileCompiler.MotorProductType = CStr(ProductType)


        Try
            'Application File - New Menu Clicked (Model Editor)
            If (ProductType = UserMemory.ProductTypes.endura_ICM1) OrElse (ProductType = UserMemory.ProductTypes.endura_ICM1_DL) OrElse (ProductType = UserMemory.ProductTypes.GenericPumpMotor) Then
                OpenWPFEditor(app, mdl, save, location)
            Else
                Dim newModelEditor As New frmEditor(app, mdl, save)
                newModelEditor.MdiParent = Me
                ResetStatusBarProgress()
                newModelEditor.WindowState = FormWindowState.Maximized

                newModelEditor.Show()
                newModelEditor.Location = location
            End If
        Catch ex As ECM_Toolbox_Exception_Lib.FeatureNotSupportedException
            ' Only FeatureNotSupportedException is handled here, by clearing the progress; any
            ' other exception leaves the bar at 50 percent and goes on to the caller.
            ResetStatusBarProgress()
        End Try
    End Sub

    ''' <summary>Kept apart so that the WinForms editor opens without loading the WPF editor's types.</summary>
    Private Sub OpenWPFEditor(ByVal app As ECM_Objects.ECM_Application, ByVal mdl As ECM_Objects.ECM_Model, ByVal save As Boolean, ByVal location As Point)
        Dim newModelEditor As New frmWPFEditor(app, mdl, save)
        newModelEditor.MdiParent = Me
        ResetStatusBarProgress()
        newModelEditor.WindowState = FormWindowState.Maximized
        ' Copy and paste in the WPF editor arrive as events from the child and are handled by this
        ' form's WPFCopy and WPFPaste.
        AddHandler newModelEditor.CopyEvent, AddressOf WPFCopy
        AddHandler newModelEditor.PasteEvent, AddressOf WPFPaste
        newModelEditor.Show()
        newModelEditor.Location = location
    End Sub

    Public Sub ShowHideSerialLog(Optional ByVal ForceHide As Boolean = False)
        ' ForceHide hides the log whatever its state; otherwise the call toggles it, using the
        ' menu check mark as the record of whether the log is showing. For example, with the item
        ' checked, a plain call hides the log and clears the check.
        If ForceHide Or mnuViewSerialLog.Checked Then
            IOLog.Hide()
            mnuViewSerialLog.Checked = False
        Else
            IOLog.Show()
            mnuViewSerialLog.Checked = True
        End If
    End Sub

    Private Sub InitializeToolbar()
        '-------------------
        'vlbMainToolbar
        Me.vlbMainToolbar.SmallImageList = Me.ilListBarImages
        Me.vlbMainToolbar.LargeImageList = Nothing
        ' Items may be dragged but groups may not, and AllowDrop must stay True for the DragOver
        ' and DragDrop handlers above to be raised.
        Me.vlbMainToolbar.AllowDragGroups = False
        Me.vlbMainToolbar.AllowDragItems = True
        Me.vlbMainToolbar.AllowDrop = True
        Me.vlbMainToolbar.SelectOnMouseDown = False
        Me.vlbMainToolbar.Dock = DockStyle.Left
        Me.vlbMainToolbar.DrawStyle = vbAccelerator.Components.ListBarControl.ListBarDrawStyle.ListBarDrawStyleOfficeXP
        Me.vlbMainToolbar.Name = "vlbMainToolbar"
        Me.vlbMainToolbar.Size = New System.Drawing.Size(164, 398)
        Me.vlbMainToolbar.TabIndex = 0
        Me.vlbMainToolbar.Visible = True
        '------------------
    End Sub

    Private Sub LoadToolbarShortcutsIntoDataset()
        Try
            dsToolbarShortcut = New DataSet("ECMToolbarShortcutData")

            ' The copy beside the executable is the default; the user's own file replaces it once
            ' it exists, which it does after SaveToolbarShortcutsIntoXML has written it.
            Dim strToolbarShortcutFile As String = System.IO.Path.Combine(Application.StartupPath, shortcutDataFilename)
            If System.IO.File.Exists(Me.toolbarShortcutFilePath) Then
                strToolbarShortcutFile = Me.toolbarShortcutFilePath
            End If
            Using xmlr As New Xml.XmlTextReader(strToolbarShortcutFile)
            ' The schema is read first, so tables and columns exist before the data loads.
            ' BeginLoadData then suspends notifications, index upkeep and constraints on each
            ' table until EndLoadData.
            Me.dsToolbarShortcut.ReadXmlSchema(xmlr)
            For Each dt As DataTable In dsToolbarShortcut.Tables
                dt.BeginLoadData()
            Next
            ' The data is read from the path again, not through the reader, and relies on the
            ' schema that the save writes inline.
            Me.dsToolbarShortcut.ReadXml(strToolbarShortcutFile)
            For Each dt As DataTable In dsToolbarShortcut.Tables
                dt.EndLoadData()
            Next

            End Using
            ' Any exception during the load is caught and ignored, leaving ToolbarDatasetLoaded as
            ' it was and the dataset possibly empty or partly filled.
            ToolbarDatasetLoaded = True
        Catch ex As Exception

        End Try
    End Sub

    Private Sub SaveToolbarShortcutsIntoXML()
        ' FileMode.Create overwrites any earlier file, and WriteSchema embeds the schema that
        ' LoadToolbarShortcutsIntoDataset reads back with ReadXmlSchema before the data.
        Dim xmlFile As System.IO.Stream = New System.IO.FileStream(Me.toolbarShortcutFilePath, System.IO.FileMode.Create)
        Me.dsToolbarShortcut.WriteXml(xmlFile, System.Data.XmlWriteMode.WriteSchema)
        xmlFile.Flush()
        xmlFile.Close()
    End Sub

#End Region

End Class
