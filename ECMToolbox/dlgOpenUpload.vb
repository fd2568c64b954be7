' Hosts the _uploader control inside ElementHost1 and carries out the actions it raises: opening a
' file, and editing, copying or deleting applications and the motor programs inside them. Each
' handler reloads the application from the path the control passes, checks names and publication
' status, saves through ECM_ModelFileCompiler, then calls ReloadLocalApps so the control shows the
' new files. The caller must set IsOpenDialog after construction, because that setter configures
' the control and attaches it to the form. In open mode, OpenEvent hands FilePath and ModelName
' back with DialogResult OK, and CloseEvent ends with Cancel. Every close stops the control's
' threads.
Imports ECM_Objects
Imports WPF_Controls

Public Class dlgOpenUpload
    ''' <summary>
    ''' Filled by OpenEvent with the path the control reported, so the caller can read it after
    ''' ShowDialog returns OK.
    ''' </summary>
    Private _filePath As String = String.Empty
    ''' <summary>
    ''' Filled by OpenEvent with the chosen motor program name, read by the caller together with
    ''' FilePath.
    ''' </summary>
    Private _modelName As String = String.Empty
    Private m_UploadToProd As Boolean
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ShowInTaskbar = False
        ShowIcon = False
        ' The control is created here so that UploadToProduction and IsOpenDialog can reach it,
        ' but it is not visible until IsOpenDialog assigns it to ElementHost1.
        _uploader = New ctlAppPgmFilter
    End Sub
    Public Property FilePath() As String
        Get
            Return _filePath
        End Get
        Set(ByVal value As String)
            _filePath = value
        End Set
    End Property
    ''' <summary>
    ''' Has no backing field and forwards straight to the control. In upload mode IsOpenDialog
    ''' overwrites the flag with Globals.Settings.UPLOAD_TO_PRODUCTION, so a value must be set after
    ''' IsOpenDialog to take effect.
    ''' </summary>
    Public Property UploadToProduction() As Boolean
        Get
            Return _uploader.UploadToProduction
        End Get
        Set(ByVal value As Boolean)
            _uploader.UploadToProduction = value
        End Set
    End Property
    Public Property ModelName() As String
        Get
            Return _modelName
        End Get
        Set(ByVal value As String)
            _modelName = value
        End Set
    End Property
    ''' <summary>
    ''' Write-only switch that configures the whole dialog. True gives the "Open File" caption at
    ''' height 410; False gives "Upload Files" at height 765 plus the upload-only settings. It then
    ''' fills the control from Globals and shows it.
    ''' </summary>
    Public WriteOnly Property IsOpenDialog() As Boolean
        Set(ByVal value As Boolean)
            If value Then
                Text = "Open File"
                Height = 410
            Else
                Text = "Upload Files"
                Height = 765
            End If

            If _uploader IsNot Nothing Then
                ' The list passed as LegacyExtensions holds the related customer IDs followed by
                ' the current customer's own ID.
                Dim relatedCustomerIDs As Specialized.StringCollection = Globals.App.RelatedCustomerIDS
                relatedCustomerIDs.Add(Globals.App.CustomerID)

                _uploader.IsOpenDialog = value
                _uploader.LegacyExtensions = relatedCustomerIDs
                _uploader.OEMCode = Globals.App.CustomerID

                _uploader.OEM = Globals.App.CustomerName
                _uploader.ImagePath = Application.StartupPath
                _uploader.FilePath = Globals.Settings.DATA_FILE_PATH
                ' The production flag and distributor path are set only for the upload dialog, so
                ' the open dialog keeps whatever the control already holds for them.
                If Not value Then
                    _uploader.UploadToProduction = Globals.Settings.UPLOAD_TO_PRODUCTION
                    _uploader.UploadFilePath = Globals.Settings.DATA_DISTRIBUTOR_FILE_PATH
                End If
                ' MPTs is rebuilt from the license dictionary each time it is read here.
                _uploader.MPTs = MPTs
                ' Assigning Child puts the control on screen, after all of its properties above
                ' have been set.
                ElementHost1.Child = _uploader

            End If
        End Set
    End Property
    ''' <summary>
    ''' Builds the product-type list handed to the control. Each licensed type whose license allows
    ''' application and program functions is paired with its entry in the main form's
    ''' MotorTypeDictionary. PSC_Blower is then added after the loop whatever the license says.
    ''' </summary>
    Private ReadOnly Property MPTs() As MotorProductTypes
        Get
            Dim productTypes As New MotorProductTypes
            For Each prdType As UserMemory.ProductTypes In Globals.dicCustomerLicense.Keys
                If Globals.dicCustomerLicense(prdType).AllowApplicationAndProgramFunctions Then
                    productTypes.Add(prdType, Globals.MainForm.MotorTypeDictionary(prdType))
                End If
            Next
            productTypes.Add(UserMemory.ProductTypes.PSC_Blower, Globals.MainForm.MotorTypeDictionary(UserMemory.ProductTypes.PSC_Blower))
            Return productTypes
        End Get
    End Property

#Region "Edit App Event"
    ''' <summary>
    ''' Edits only the notes and plant filter of the application at path. The motor-type and
    ''' program-name fields are hidden and the name is read-only. On OK the whole application is
    ''' saved.
    ''' </summary>
    Private Sub EditAppEvent(ByVal path As String) Handles _uploader.EditAppEvent
        Dim app As ECM_Objects.ECM_Application
        Dim dlg As dlgFileNew
        Dim ecw As ECM_Objects.ECM_ModelFileCompiler

        app = New ECM_Objects.ECM_Application("")
        app.Load(path, "")

        dlg = New dlgFileNew()
        dlg.lblMotorType.Visible = False
        dlg.cboMotorType.Visible = False
        dlg.Text = "Application Edit"
        dlg.txtAppName.Text = app.Info.AppName
        dlg.txtAppName.ReadOnly = True
        dlg.txtAppNotes.Text = app.Info.Notes
        dlg.txtFilter.Text = app.Info.PlantFilter
        dlg.txtMtrPgmName.Visible = False
        dlg.lblPgmName.Visible = False
        If dlg.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            app.Info.Notes = dlg.txtAppNotes.Text
            app.Info.PlantFilter = dlg.txtFilter.Text
            ecw = New ECM_ModelFileCompiler
            ecw.SaveApplication(app, "", "")
        End If
        ' Runs whether the dialog was accepted or cancelled, so the control's list is refreshed
        ' either way.
        _uploader.ReloadLocalApps()

        dlg.Dispose()
        Return
    End Sub
#End Region
#Region "Copy App Event"
    ''' <summary>
    ''' Duplicates the application at path under a name the user types, writing it next to the
    ''' others in DATA_FILE_PATH.
    ''' </summary>
    Private Sub CopyAppEvent(ByVal path As String) Handles _uploader.CopyAppEvent
        Dim app As ECM_Objects.ECM_Application
        Dim ecw As ECM_Objects.ECM_ModelFileCompiler
        Dim strNewAppName As String

        app = New ECM_Objects.ECM_Application("")
        app.Load(path, "")

        ecw = New ECM_Objects.ECM_ModelFileCompiler

        ' The compiler's MotorProductType is shared, not per instance, so it is set from the
        ' source before saving and copied back into the new application's info below.
        ECM_Objects.ECM_ModelFileCompiler.MotorProductType = app.Info.MotorProductType

        ' The form is hidden while the InputBox is up and made visible again on every exit path
        ' below.
        Me.Visible = False
        strNewAppName = InputBox("Please enter a new application name.", "New App Name")

        ' An empty answer, which is also what Cancel returns, skips the copy but still refreshes
        ' the list.
        If strNewAppName <> "" Then
            ' The target is DATA_FILE_PATH combined with the new name plus "." and AppFileType.
            ' For example, the name Fan2 becomes Fan2 with that extension in the data folder. An
            ' existing file stops the copy, so nothing is overwritten.
            If New System.IO.FileInfo(System.IO.Path.Combine(Globals.Settings.DATA_FILE_PATH, strNewAppName) & "." & ECM_Objects.ECM_Application.AppFileType).Exists Then
                MsgBox("Target file already exists.  Application not copied.", , "Copy Error")
                Me.Visible = True
                Return
            Else
                app.Info.AppName = strNewAppName
                ' The copy's FileSpec points at the new file instead of the source file it was
                ' loaded from.
                app.Info.FileSpec = System.IO.Path.Combine(Globals.Settings.DATA_FILE_PATH, strNewAppName) & "." & ECM_Objects.ECM_Application.AppFileType
                app.Info.MotorProductType = ECM_Objects.ECM_ModelFileCompiler.MotorProductType

                'When saving the new copy of a program, give each program in the app a new GUID
                For Each mdl As ECM_Objects.ECM_Model In app.Models
                    ' Fresh GUIDs keep the copied programs from sharing identifiers with the
                    ' programs in the source application.
                    mdl.EE.GUID_ee = Guid.NewGuid
                Next
                ecw.SaveApplication(app, "", "")
            End If
        End If

        _uploader.ReloadLocalApps()

        Me.Visible = True
        Return
    End Sub
#End Region
#Region "Delete App Event"
    ''' <summary>
    ''' The file to delete is rebuilt from DATA_FILE_PATH and the loaded AppName, not taken from
    ''' path. It first tries AppFileType and then AppLegacyFileType.
    ''' </summary>
    Private Sub DeleteAppEvent(ByVal path As String) Handles _uploader.DeleteAppEvent
        Dim app As ECM_Objects.ECM_Application
        Dim fiApp As System.IO.FileInfo
        Dim strAppName As String

        app = New ECM_Objects.ECM_Application("")
        app.Load(path, "")

        strAppName = app.Info.AppName
        If MsgBox("Are you sure you want to delete " & strAppName & "?", MsgBoxStyle.YesNo, "Delete Confirmation") = MsgBoxResult.Yes Then
            'delete
            fiApp = New System.IO.FileInfo(System.IO.Path.Combine(Globals.Settings.DATA_FILE_PATH, strAppName) & "." & ECM_Objects.ECM_Application.AppFileType)
            If fiApp.Exists Then
                fiApp.Delete()
                MsgBox("Deleted.", , "Delete Confirmation")
            Else
                fiApp = New System.IO.FileInfo(System.IO.Path.Combine(Globals.Settings.DATA_FILE_PATH, strAppName) & "." & ECM_Objects.ECM_Application.AppLegacyFileType)
                If fiApp.Exists Then
                    fiApp.Delete()
                    MsgBox("Deleted.", , "Delete Confirmation")
                Else
                    MsgBox("Unable to find application file for " & strAppName & ".", , "Delete Error")
                    ' Returning here skips the reload. Answering No still reaches the reload
                    ' below.
                    Return
                End If
            End If
        End If
        _uploader.ReloadLocalApps()
    End Sub
#End Region

#Region "Add New App Event"
    ''' <summary>
    ''' Adds a new motor program to the application at path. An application may hold at most one
    ''' 'Current' program, and the new one is created as 'Current', so any existing 'Current'
    ''' program blocks it.
    ''' </summary>
    Private Sub AddNewMotorProgramEvent(ByVal path As String) Handles _uploader.AddNewMotorProgramEvent
        Dim app As ECM_Objects.ECM_Application
        Dim cpu As ECM_Objects.ECM_Model
        Dim dlg As dlgMdlEdit
        Dim ecw As ECM_Objects.ECM_ModelFileCompiler

        app = New ECM_Objects.ECM_Application("")
        app.Load(path, "")

        ecw = New ECM_Objects.ECM_ModelFileCompiler

        ECM_Objects.ECM_ModelFileCompiler.MotorProductType = app.Info.MotorProductType

        For Each m As ECM_Objects.ECM_Model In app.Models
            If m.PublicationStatus = ECM_Model.PubState.Current Then
                MsgBox("A motor program with status of 'Current' already exists within this Application." & _
                       "  To create a new program, change the status on the existing program to something other than 'Current'.", , "Pub Status Error")
                Return
            End If
        Next

        dlg = New dlgMdlEdit
        dlg.cboPubStatus.Text = "Current"
        ' The status combo is fixed at "Current" and disabled, so the user cannot choose another
        ' status for a new program.
        dlg.cboPubStatus.Enabled = False

        If dlg.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            For Each m As ECM_Objects.ECM_Model In app.Models
                ' The name check runs after the dialog closes, so a clash discards what the user
                ' typed and creates nothing.
                If m.MdlName = dlg.txtMtrPgmName.Text Then
                    MsgBox("Motor Program by that name already exists.  No new motor program created.", , "Name Error")
                    dlg.Dispose()
                    Return
                End If
            Next
            ' Globals.NewModel builds a blank model for the application's motor type. SaveModel
            ' then saves just this one program into the application.
            cpu = ECM_Objects.Globals.NewModel(app.Info.MotorProductType, "")
            cpu.MdlName = dlg.txtMtrPgmName.Text
            cpu.OEMPartNumber = dlg.txtOEMPrtNbr.Text
            cpu.RPartNumber = dlg.txtRPNbr.Text
            cpu.Notes = dlg.txtNotes.Text
            If dlg.cboPubStatus.Text = "Current" Then
                cpu.PublicationStatus = ECM_Model.PubState.Current
            Else
                cpu.PublicationStatus = ECM_Model.PubState.Published
            End If
            ecw.SaveModel(app, cpu, "")
            _uploader.ReloadLocalApps()
        End If
        dlg.Dispose()
        Return
    End Sub
#End Region

#Region "Edit Event"
    ''' <summary>
    ''' Edits one program found by exact name. If no program has that name, nothing happens and the
    ''' list is not reloaded.
    ''' </summary>
    Private Sub EditEvent(ByVal path As String, ByVal mdlName As String) Handles _uploader.EditEvent
        Dim app As ECM_Objects.ECM_Application
        Dim cpu As ECM_Objects.ECM_Model
        Dim dlg As dlgMdlEdit
        Dim ecw As ECM_Objects.ECM_ModelFileCompiler

        app = New ECM_Objects.ECM_Application("")
        app.Load(path, "")

        cpu = Nothing

        For Each m As ECM_Objects.ECM_Model In app.Models
            If m.MdlName = mdlName Then
                cpu = m
                Exit For
            End If
        Next

        If cpu IsNot Nothing Then
            ' Only 'Current' programs may be edited. 'Published' and 'Deleted' programs are
            ' refused before any dialog is shown.
            If cpu.PublicationStatus <> ECM_Model.PubState.Current Then
                MsgBox("Edit allowed only on motor programs with status 'Current'.", , "Status Error")
                Return
            End If

            dlg = New dlgMdlEdit
            dlg.txtMtrPgmName.Text = cpu.MdlName
            dlg.txtOEMPrtNbr.Text = cpu.OEMPartNumber
            dlg.txtRPNbr.Text = cpu.RPartNumber
            dlg.cboPubStatus.Text = "Current"
            dlg.txtNotes.Text = cpu.Notes
            If dlg.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                ' A rename is checked against every other name before anything changes. On a clash
                ' the model is left as it was and nothing is saved.
                If cpu.MdlName <> dlg.txtMtrPgmName.Text Then
                    For Each m As ECM_Objects.ECM_Model In app.Models
                        If m.MdlName = dlg.txtMtrPgmName.Text Then
                            MsgBox("Motor Program by that name already exists.  Motor program not changed.", , "Name Error")
                            dlg.Dispose()
                            Return
                        End If
                    Next
                    app.Models.Remove(cpu)
                    cpu.MdlName = dlg.txtMtrPgmName.Text
                    app.Models.Add(cpu)
                End If
                ' Any combo text other than the three listed leaves the status unchanged.
                Select Case dlg.cboPubStatus.Text
                    Case "Current"
                        cpu.PublicationStatus = ECM_Model.PubState.Current
                    Case "Deleted"
                        cpu.PublicationStatus = ECM_Model.PubState.Deleted
                    Case "Published"
                        cpu.PublicationStatus = ECM_Model.PubState.Published
                End Select
                cpu.Notes = dlg.txtNotes.Text
                cpu.OEMPartNumber = dlg.txtOEMPrtNbr.Text
                cpu.RPartNumber = dlg.txtRPNbr.Text
                ecw = New ECM_Objects.ECM_ModelFileCompiler
                ' Unlike the add and delete handlers, this saves the whole application, because a
                ' rename changes app.Models itself.
                ecw.SaveApplication(app, "", "")
                _uploader.ReloadLocalApps()
            End If
            dlg.Dispose()
        End If
        Return
    End Sub
#End Region

#Region "Copy Event"
    ''' <summary>
    ''' Copies one program from the application at path into another application that the user
    ''' names. The control's FindApp looks up that application, and Nothing means it was not found.
    ''' </summary>
    Private Sub CopyEvent(ByVal path As String, ByVal mdlName As String) Handles _uploader.CopyEvent
        Dim targetApp As ECM_Objects.ECM_Application = Nothing
        Dim sourceCPU As ECM_Objects.ECM_Model = Nothing
        Dim ecw As New ECM_Objects.ECM_ModelFileCompiler
        Dim blnTargetAppExists As Boolean = False
        Dim blnTargetAppMotorTypeExists As Boolean = False
        Dim sourceApp As New ECM_Objects.ECM_Application("")
        Dim strTargetAppName As String

        sourceApp.Load(path, "")

        For Each m As ECM_Objects.ECM_Model In sourceApp.Models
            If m.MdlName = mdlName Then
                sourceCPU = m
                Exit For
            End If
        Next

        ' As in CopyAppEvent, the form is hidden during the InputBox and restored before every
        ' return.
        Me.Visible = False
        strTargetAppName = InputBox("Please enter the name of the Application to which this motor program should be copied.", "Target Application Identification")

        If strTargetAppName = "" Then
            'They cancelled or didn't enter an app name
            Me.Visible = True
            Return
        End If

        targetApp = _uploader.FindApp(strTargetAppName)

        If targetApp IsNot Nothing Then
            blnTargetAppExists = True
        Else
            blnTargetAppExists = False
        End If

        If Not blnTargetAppExists And Not blnTargetAppMotorTypeExists Then
            'The app is not here, the target file in the right motor type dir doesn't exist
            MsgBox("Application name provided could not be found.  Motor Program not copied.", , "Copy Error")
            Me.Visible = True
            Return
        End If

        If blnTargetAppExists Then
            With targetApp.Info
            End With
        End If

        ' Only 'Current' or 'Published' programs can be copied, and only into an application with
        ' no 'Current' program, because the copy arrives as 'Current'.
        If sourceCPU IsNot Nothing Then
            'Validations which require first opening the motor program to copy (cpu object must exist to do them)
            If sourceCPU.PublicationStatus = ECM_Model.PubState.Deleted Or sourceCPU.PublicationStatus = ECM_Model.PubState.Undefined Then
                MsgBox("Attempting to copy a program with status 'Deleted' or 'Undefined'.  Copy not allowed.", , "Copy Error")
                Me.Visible = True
                Return
            ElseIf sourceCPU.PublicationStatus = ECM_Model.PubState.Current Or sourceCPU.PublicationStatus = ECM_Model.PubState.Published Then
                'The user wants to copy and paste a status of "Current" (or "Published")  Only one 'Current' program is allowed in any app.

                'Loop through all programs in app and check for current program
                For Each m As ECM_Objects.ECM_Model In targetApp.Models
                    If m.PublicationStatus = ECM_Model.PubState.Current Then
                        MsgBox("Target application already has a 'Current' program.  To perform this operation there cannot be a 'Current' program in the target application.  Copy aborted.", , "Copy Error")
                        Me.Visible = True
                        Return
                    End If
                Next
            End If

            'Now we have a 'cpu' object to copy

            'Make sure the program name doesn't already exist in the target app
            For Each m As ECM_Objects.ECM_Model In targetApp.Models
                If m.MdlName = sourceCPU.MdlName Then
                    MsgBox("A motor program by that name already exists in the target application.  Motor Program not copied.", , "Copy Error")
                    Me.Visible = True
                    Return
                End If
            Next

            'Every thing is copacetic for this copy operation
            'Assign a new GUID
            If sourceCPU.PublicationStatus = ECM_Model.PubState.Published Then
                sourceCPU.PublicationStatus = ECM_Model.PubState.Current
            End If
            sourceCPU.EE.GUID_ee = Guid.NewGuid
            ' The model loaded from the source file is added to the target and only the target is
            ' saved, so the source application on disk is not changed.
            targetApp.Models.Add(sourceCPU)
            ecw.SaveApplication(targetApp, "", "")
            Me.Visible = True
            _uploader.ReloadLocalApps()

        Else
            Me.Visible = True
        End If
        Return
    End Sub
#End Region

#Region "Delete Event"
    ''' <summary>
    ''' A soft delete: the program's status becomes 'Deleted' and it is saved back into the
    ''' application, not removed. After that, EditEvent refuses to edit it and CopyEvent refuses to
    ''' copy it.
    ''' </summary>
    Private Sub DeleteEvent(ByVal path As String, ByVal mdlName As String) Handles _uploader.DeleteEvent
        Dim app As ECM_Objects.ECM_Application
        Dim cpu As ECM_Objects.ECM_Model
        Dim ecw As ECM_Objects.ECM_ModelFileCompiler

        app = New ECM_Objects.ECM_Application("")
        app.Load(path, "")

        cpu = Nothing

        For Each m As ECM_Objects.ECM_Model In app.Models
            If m.MdlName = mdlName Then
                cpu = m
                Exit For
            End If
        Next

        If cpu IsNot Nothing Then
            If MsgBox("Are you sure you want to delete this Motor Program?", MsgBoxStyle.YesNo, "Are you sure?") = MsgBoxResult.Yes Then
                cpu.PublicationStatus = ECM_Model.PubState.Deleted
                ecw = New ECM_Objects.ECM_ModelFileCompiler
                ecw.SaveModel(app, cpu, "")
                MsgBox("Deleted.", , "Delete Confirmation")
            End If
            ' Refreshes whether or not the user confirmed, as long as the program was found.
            _uploader.ReloadLocalApps()
        End If
        Return
    End Sub
#End Region

    ''' <summary>
    ''' WithEvents lets the Handles clauses in this class bind to the control that the constructor
    ''' creates.
    ''' </summary>
    Private WithEvents _uploader As ctlAppPgmFilter = Nothing
    Private Sub _uploader_Initialized() Handles _uploader.Completed
    End Sub

#Region "Open Event"
    ''' <summary>
    ''' In open mode, records the chosen file and program for the caller and closes with OK, so
    ''' ShowDialog returns OK.
    ''' </summary>
    Private Sub OpenEvent(ByVal path As String, ByVal mdlName As String) Handles _uploader.OpenEvent
        FilePath = path
        ModelName = mdlName
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
#End Region

#Region "Close Event"
    ''' <summary>
    ''' The control's close request ends the dialog with Cancel, so callers leave FilePath and
    ''' ModelName unread.
    ''' </summary>
    Private Sub CloseEvent() Handles _uploader.CloseEvent
        'we're done
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
#End Region

    ''' <summary>
    ''' Runs on every close, including those started by OpenEvent and CloseEvent, and stops the
    ''' control's worker threads before the form goes away.
    ''' </summary>
    Private Sub FormCloseEvent(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If _uploader IsNot Nothing Then
            _uploader.StopThreads()
        End If
    End Sub
End Class
