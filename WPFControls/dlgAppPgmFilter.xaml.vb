' A WPF dialog that hosts an uploader control and carries out the open, copy, delete and edit
' requests it raises for application files and the motor programs inside them. Most handlers load
' the application from the path the event gives, check names and publication status, save through
' ECM_ModelFileCompiler and then call ReloadLocalApps so the list shows the change. The caller
' sets App, DataFilePath, MotorTypeDictionary, the upload settings and the ValidPrograms_* flags
' first, and then sets IsOpenDialog, whose setter copies all of them into the uploader. After an
' open request the caller reads FilePath and ModelName once ShowDialog returns True.
Imports System.ComponentModel
Imports System.Windows
Imports FentaFen.Programming
Imports C1.WPF
Imports System.IO
Imports ECM_Proxy

Public Class dlgAppPgmFilter

#Region " Local Variables "
    ''' <summary>
    ''' _filePath and _modelName hold the result of an open request. _dataFilePath is joined
    ''' directly to a file name, so it must end with its own separator: a folder "apps\" with name
    ''' "Pump2" gives "apps\Pump2." followed by the file type.
    ''' </summary>
    Private _filePath As String = String.Empty
    Private _modelName As String = String.Empty
    Private _dataFilePath As String = String.Empty
    Private _uploadFilePath As String = String.Empty

    ''' <summary>
    ''' Backing fields for the ValidPrograms_* flags, read by MPTs and NumberOfMotors. They start
    ''' False, so a type is left out until its flag is set.
    ''' </summary>
    Private m_5_0 As Boolean
    Private m_MPT_35 As Boolean
    Private m_DEC_Star As Boolean
    Private m_3_0 As Boolean
    Private m_HERO As Boolean
    Private m_CR51FP As Boolean
    Private m_CR59_ICE As Boolean
    Private m_CR59_Lorrovex As Boolean
    Private m_CR142_Lorrovex As Boolean
    Private m_CR142_ICE As Boolean
    Private m_59 As Boolean
    Private m_59HRV As Boolean
    Private m_X13 As Boolean
    Private m_Xterior As Boolean
    Private m_SpaECM As Boolean
    Private m_FENVOVEL As Boolean
    Private m_42fr As Boolean
    Private m_Leapfrog As Boolean
    Private m_Endura As Boolean
    Private m_Endura_Pro As Boolean
    Private m_MPT_28 As Boolean
    Private m_MPT_29 As Boolean
    Private m_SyMAX_i56 As Boolean
    Private m_DEC_Star_EVRALIX As Boolean

    ''' <summary>
    ''' Reaches the uploader only when IsOpenDialog is set to False.
    ''' </summary>
    Private m_UploadToProd As Boolean
    ''' <summary>
    ''' Supplies the customer IDs and name that the IsOpenDialog setter reads, so it must be set
    ''' before that setter runs while _uploader exists.
    ''' </summary>
    Private m_App As ECM_Toolbox_Application.ECMApplication
    ''' <summary>
    ''' The full lookup that MPTs copies entries from. It must hold an entry for every enabled type
    ''' and for LeapFrog_Select, because MPTs reads each one with Item.
    ''' </summary>
    Private _allMPTs As ECM_Objects.MotorProductTypes

#End Region

#Region " Methods & Functions "

    ''' <summary>
    ''' Hides Window.ShowDialog so that callers get a plain Boolean. It refuses to run without a WPF
    ''' Owner. Closing without setting DialogResult makes the base call return False, so .Value has
    ''' a value to read.
    ''' </summary>
    Public Shadows Function ShowDialog() As Boolean
        If Owner Is Nothing Then
            Throw New Exception("Use ShowDialogFromWinForm(...) to display WPF control in WinForm host.")
        Else
            Return MyBase.ShowDialog().Value
        End If
    End Function


    ''' <summary>
    ''' Sets the native owner to the WinForm handle through WindowInteropHelper, which keeps the
    ''' dialog modal over the form and above it. The WPF Owner property is not set, so the check in
    ''' ShowDialog is bypassed on this path.
    ''' </summary>
    Public Function ShowDialogFromWinFormHost( _
            ByVal Owner As Windows.Forms.Form) As Boolean
        Dim Helper = New System.Windows.Interop.WindowInteropHelper(Me)
        Helper.Owner = Owner.Handle
        Return MyBase.ShowDialog().Value
    End Function

    Private Sub EditAppEvent(ByVal path As String) Handles _uploader.EditAppEvent

    End Sub

    ''' <summary>
    ''' Copies a whole application file under a new name given by the user.
    ''' </summary>
    Private Sub CopyAppEvent(ByVal path As String) Handles _uploader.CopyAppEvent

        Dim ecmApp As New ECM_Objects.ECM_Application()
        ecmApp.Load(path)
        Dim _cmplr As New ECM_Objects.ECM_ModelFileCompiler
        ' MotorProductType is set on the compiler type itself, not on the _cmplr instance, so it
        ' is shared by every compiler. It is taken from the source application before any save.
        ECM_Objects.ECM_ModelFileCompiler.MotorProductType = ecmApp.Info.MotorProductType
        ' The dialog is hidden while InputBox is up, and every exit below sets it Visible again. A
        ' new early return must do the same.
        Me.Visibility = Windows.Visibility.Collapsed
        Dim newname As String = InputBox("Please enter a new application name.", "New App Name", "")
        ' InputBox gives an empty string for both Cancel and a blank entry, so nothing is copied,
        ' but the list still reloads.
        If newname <> "" Then
            Dim fi As New FileInfo(Me.DataFilePath & newname & "." & ECM_Objects.ECM_Application.AppFileType)
            If fi.Exists Then
                MsgBox("Target file already exists.  Application not copied.", , "Copy Error")
                Me.Visibility = Windows.Visibility.Visible
                Return
            End If
            ' AppName and FileSpec are both changed to the new name before saving, so the save is
            ' aimed at the new file and not the source.
            ecmApp.Info.AppName = newname
            ecmApp.Info.FileSpec = Me.DataFilePath & newname & "." & ECM_Objects.ECM_Application.AppFileType
            ecmApp.Info.MotorProductType = ECM_Objects.ECM_ModelFileCompiler.MotorProductType
            ' Each model gets a fresh GUID_ee, so the copied models don't share that identifier
            ' with the models in the source application.
            For Each mdl As ECM_Objects.ECM_Model In ecmApp.Models
                mdl.EE.GUID_ee = Guid.NewGuid
            Next
            _cmplr.SaveApplication(ecmApp)
        End If
        Me._uploader.ReloadLocalApps()
        Me.Visibility = Windows.Visibility.Visible
    End Sub

    ''' <summary>
    ''' The file to delete is found from the application's AppName under DataFilePath, not from the
    ''' path passed in. An application whose name differs from its file name is therefore reported
    ''' as not found.
    ''' </summary>
    Private Sub DeleteAppEvent(ByVal path As String) Handles _uploader.DeleteAppEvent

        Dim ecmApp As New ECM_Objects.ECM_Application()
        ecmApp.Load(path)
        Dim appName As String = ecmApp.Info.AppName
        If MsgBox("Are you sure you want to delete " & appName & "?", MsgBoxStyle.YesNo, "Delete Confirmation") = MsgBoxResult.Yes Then
            ' The current file type is tried first and the legacy type second, and only the first
            ' match is deleted. If neither exists, the method returns without reloading. If the
            ' user answers No, it falls through to the reload.
            Dim fi As New FileInfo(Me.DataFilePath & appName & "." & ECM_Objects.ECM_Application.AppFileType)
            If fi.Exists Then
                fi.Delete()
                MsgBox("Deleted.", , "Delete Confirmation")
            Else
                fi = New FileInfo(Me.DataFilePath & appName & "." & ECM_Objects.ECM_Application.AppLegacyFileType)
                If fi.Exists Then
                    fi.Delete()
                    MsgBox("Deleted.", , "Delete Confirmation")
                Else
                    MsgBox("Unable to find application file for " & appName & ".", , "Delete Error")
                    Return
                End If
            End If
        End If
        Me._uploader.ReloadLocalApps()
    End Sub

    ''' <summary>
    ''' Adds a new motor program to an application, which may hold only one program with status
    ''' Current.
    ''' </summary>
    Private Sub AddNewMotorProgramEvent(ByVal path As String) Handles _uploader.AddNewMotorProgramEvent
        Dim ecmApp As New ECM_Objects.ECM_Application
        ecmApp.Load(path)
        Dim _cmplr As New ECM_Objects.ECM_ModelFileCompiler
        ECM_Objects.ECM_ModelFileCompiler.MotorProductType = ecmApp.Info.MotorProductType
        ' The new program is always created as Current, so any Current program already in the
        ' application blocks the add before the edit dialog opens.
        For Each mdl As ECM_Objects.ECM_Model In ecmApp.Models
            If mdl.PublicationStatus = ECM_Objects.ECM_Model.PubState.Current Then
                MsgBox("A motor program with status of 'Current' already exists within this Application.  To create a new program, change the status on the existing program to something other than 'Current'.", , "Pub Status Error")
                Return
            End If
        Next
        Dim dlg As New dlgMdlEdit
        ' The status is preset to Current and locked. The mapping below still turns any other text
        ' into Published.
        dlg.cboPubStatus.Text = "Current"
        dlg.cboPubStatus.IsEnabled = False
        If dlg.ShowDialog().Value = True Then
            ' The name check uses the = operator against each existing MdlName. A match cancels
            ' the add after the dialog has already been confirmed.
            For Each m As ECM_Objects.ECM_Model In ecmApp.Models
                If m.MdlName = dlg.txtMtrPgmName.Text Then
                    MsgBox("Motor Program by that name already exists.  No new motor program created.", , "Name Error")
                    Return
                End If
            Next
            ' The model is created for the application's own product type and is saved on its own
            ' through SaveModel, not through SaveApplication.
            Dim mdl As ECM_Objects.ECM_Model = ECM_Objects.Globals.NewModel(ecmApp.Info.MotorProductType, "")
            mdl.MdlName = dlg.txtMtrPgmName.Text
            mdl.OEMPartNumber = dlg.txtOEMPrtNbr.Text
            mdl.RPartNumber = dlg.txtRPNbr.Text
            mdl.Notes = dlg.txtNotes.Text
            If dlg.cboPubStatus.Text <> "Current" Then
                mdl.PublicationStatus = ECM_Objects.ECM_Model.PubState.Published
            Else
                mdl.PublicationStatus = ECM_Objects.ECM_Model.PubState.Current
            End If
            _cmplr.SaveModel(ecmApp, mdl)
            Me._uploader.ReloadLocalApps()
        End If
    End Sub

    ''' <summary>
    ''' Edits the first program whose MdlName equals programName. An unknown name does nothing and
    ''' does not reload.
    ''' </summary>
    Private Sub EditEvent(ByVal path As String, ByVal programName As String) Handles _uploader.EditEvent
        Dim ecmApp As New ECM_Objects.ECM_Application()
        ecmApp.Load(path)
        Dim mdl As ECM_Objects.ECM_Model = Nothing
        For Each m As ECM_Objects.ECM_Model In ecmApp.Models
            If m.MdlName = programName Then
                mdl = m
                Exit For
            End If
        Next
        If mdl IsNot Nothing Then
            ' Only Current programs can be edited. The dialog starts at Current, but the user may
            ' change it to Deleted or Published here.
            If mdl.PublicationStatus <> ECM_Objects.ECM_Model.PubState.Current Then
                MsgBox("Edit allowed only on motor programs with status 'Current'.", , "Status Error")
                Return
            End If
            Dim dlg As New dlgMdlEdit
            dlg.txtMtrPgmName.Text = mdl.MdlName
            dlg.txtOEMPrtNbr.Text = mdl.OEMPartNumber
            dlg.txtRPNbr.Text = mdl.RPartNumber
            dlg.cboPubStatus.Text = "Current"
            dlg.txtNotes.Text = mdl.Notes
            If dlg.ShowDialog().Value Then
                ' The duplicate check runs only when the name changes. It skips mdl by reference,
                ' so only other programs can clash.
                If mdl.MdlName <> dlg.txtMtrPgmName.Text Then
                    For Each om As ECM_Objects.ECM_Model In ecmApp.Models
                        If om IsNot mdl AndAlso om.MdlName = dlg.txtMtrPgmName.Text Then
                            MsgBox("Motor Program by that name already exists.  Motor program not changed.", , "Name Error")
                            Return
                        End If
                    Next
                    ' Remove runs while MdlName still holds the old name, and Add runs after the
                    ' new name is set. The model goes back into Models under its new name.
                    ecmApp.Models.Remove(mdl)
                    mdl.MdlName = dlg.txtMtrPgmName.Text
                    ecmApp.Models.Add(mdl)
                End If
                ' Status text outside these three cases leaves PublicationStatus as it was.
                Select Case dlg.cboPubStatus.Text
                    Case "Current"
                        mdl.PublicationStatus = ECM_Objects.ECM_Model.PubState.Current
                    Case "Deleted"
                        mdl.PublicationStatus = ECM_Objects.ECM_Model.PubState.Deleted
                    Case "Published"
                        mdl.PublicationStatus = ECM_Objects.ECM_Model.PubState.Published
                End Select
                mdl.Notes = dlg.txtNotes.Text
                mdl.OEMPartNumber = dlg.txtOEMPrtNbr.Text
                mdl.RPartNumber = dlg.txtRPNbr.Text
                ' The whole application is saved here, unlike the add and delete handlers, which
                ' save one model.
                Dim _cmplr As New ECM_Objects.ECM_ModelFileCompiler
                _cmplr.SaveApplication(ecmApp)
                Me._uploader.ReloadLocalApps()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies one program into another application that the user names, and then saves only that
    ''' target application.
    ''' </summary>
    Private Sub CopyEvent(ByVal path As String, ByVal programName As String) Handles _uploader.CopyEvent
        Dim tFilePath As String
        Dim tApp As ECM_Objects.ECM_Application = Nothing
        Dim mdl As ECM_Objects.ECM_Model = Nothing
        Dim _cmplr As New ECM_Objects.ECM_ModelFileCompiler
        Dim fileExists As Boolean = False
        Dim appExists As Boolean = False
        Dim ecmApp As New ECM_Objects.ECM_Application()
        ecmApp.Load(path)
        For Each m As ECM_Objects.ECM_Model In ecmApp.Models
            If m.MdlName = programName Then
                mdl = m
                Exit For
            End If
        Next

        Me.Visibility = Windows.Visibility.Collapsed
        tFilePath = InputBox("Please enter the name of the Application to which this motor program should be copied.", "Target Application Identification", "")
        If tFilePath = "" Then
            Me.Visibility = Windows.Visibility.Visible
            Return
        End If

        ' FindApp looks the target up by the name the user typed, not by a file path.
        tApp = Me._uploader.FindApp(tFilePath)
        If tApp IsNot Nothing Then fileExists = True Else fileExists = False

        ' appExists is False here, so this aborts exactly when FindApp returned Nothing.
        If (Not fileExists) And (Not appExists) Then
            MsgBox("Application name provided could not be found.  Motor Program not copied.", , "Copy Error")
            Me.Visibility = Windows.Visibility.Visible
            Return
        End If
        If fileExists Then
            Dim ti As ECM_Objects.ECM_Application_Info = tApp.Info
        End If
        ' If programName matched no model, only the window's visibility is restored, with no
        ' message and no reload.
        If mdl IsNot Nothing Then
            If mdl.PublicationStatus = ECM_Objects.ECM_Model.PubState.Deleted Or mdl.PublicationStatus = ECM_Objects.ECM_Model.PubState.Undefined Then
                MsgBox("Attempting to copy a program with status 'Deleted' or 'Undefined'.  Copy not allowed.", , "Copy Error")
                Me.Visibility = Windows.Visibility.Visible
                Return
            End If
            ' A Current source stays Current and a Published source becomes Current below. So with
            ' either one, a Current program in the target would leave two Current programs, and
            ' the copy stops.
            If mdl.PublicationStatus = ECM_Objects.ECM_Model.PubState.Current Or mdl.PublicationStatus = ECM_Objects.ECM_Model.PubState.Published Then
                For Each tmdl As ECM_Objects.ECM_Model In tApp.Models
                    If tmdl.PublicationStatus = ECM_Objects.ECM_Model.PubState.Current Then
                        MsgBox("Target application already has a 'Current' program.  To perform this operation there cannot be a 'Current' program in the target application.  Copy aborted.", , "Copy Error")
                        Me.Visibility = Windows.Visibility.Visible
                        Return
                    End If
                Next
            End If
            For Each tmdl As ECM_Objects.ECM_Model In tApp.Models
                If tmdl.MdlName = mdl.MdlName Then
                    MsgBox("A motor program by that name already exists in the target application.  Motor Program not copied.", , "Copy Error")
                    Me.Visibility = Windows.Visibility.Visible
                    Return
                End If
            Next
            ' For example, a Published program copied into a target with no Current program
            ' arrives as the target's Current program. Deleted and Undefined programs were turned
            ' away above.
            If mdl.PublicationStatus = ECM_Objects.ECM_Model.PubState.Published Then
                mdl.PublicationStatus = ECM_Objects.ECM_Model.PubState.Current
            End If
            ' A fresh GUID_ee is given before the add, and the same model object loaded from the
            ' source is added to tApp. The source application is not saved by this handler.
            mdl.EE.GUID_ee = Guid.NewGuid
            tApp.Models.Add(mdl)
            _cmplr.SaveApplication(tApp)
            Me.Visibility = Windows.Visibility.Visible
            Me._uploader.ReloadLocalApps()
        Else
            Me.Visibility = Windows.Visibility.Visible
        End If
    End Sub

    ''' <summary>
    ''' Marks a program as deleted and does not take it out of Models. It sets the status to Deleted
    ''' and saves the model, so the entry stays as a Deleted program.
    ''' </summary>
    Private Sub DeleteEvent(ByVal path As String, ByVal programName As String) Handles _uploader.DeleteEvent
        Dim ecmApp As New ECM_Objects.ECM_Application()
        ecmApp.Load(path)
        Dim mdl As ECM_Objects.ECM_Model = Nothing
        For Each m As ECM_Objects.ECM_Model In ecmApp.Models
            If m.MdlName = programName Then
                mdl = m
                Exit For
            End If
        Next
        If mdl IsNot Nothing Then
            If MsgBox("Are you sure you want to delete this Motor Program?", MsgBoxStyle.YesNo, "Are you sure?") = MsgBoxResult.Yes Then
                mdl.PublicationStatus = ECM_Objects.ECM_Model.PubState.Deleted
                Dim _cmplr As New ECM_Objects.ECM_ModelFileCompiler
                _cmplr.SaveModel(ecmApp, mdl)
                MsgBox("Deleted.", , "Delete Confirmation")
            End If
            ' The list reloads whether the user confirmed or not, but it does not reload when
            ' programName matched nothing.
            Me._uploader.ReloadLocalApps()
        End If
    End Sub


#End Region

#Region " Dependent Properties "

    ''' <summary>
    ''' The source of RelatedCustomerIDS, CustomerID and CustomerName for the uploader.
    ''' </summary>
    Public Property App As ECM_Toolbox_Application.ECMApplication
        Get
            Return m_App
        End Get
        Set(value As ECM_Toolbox_Application.ECMApplication)
            m_App = value
        End Set
    End Property

    ''' <summary>
    ''' The folder prefix used to build application file names in the copy and delete handlers. It
    ''' is also passed to the uploader as its FilePath.
    ''' </summary>
    Public Property DataFilePath As String
        Get
            Return Me._dataFilePath
        End Get
        Set(value As String)
            Me._dataFilePath = value
        End Set
    End Property

    ''' <summary>
    ''' Set by OpenEvent to the chosen application's path. It keeps its old value, String.Empty at
    ''' first, when the dialog closes another way.
    ''' </summary>
    Public Property FilePath As String
        Get
            Return Me._filePath
        End Get
        Set(value As String)
            Me._filePath = value
        End Set
    End Property


    ''' <summary>
    ''' Forwarded to the uploader only in upload mode, when IsOpenDialog is False.
    ''' </summary>
    Public Property UploadFilePath As String
        Get
            Return Me._uploadFilePath
        End Get
        Set(value As String)
            Me._uploadFilePath = value
        End Set
    End Property

    ''' <summary>
    ''' Must be set before IsOpenDialog, because the setter builds MPTs from it right away.
    ''' </summary>
    Public Property MotorTypeDictionary As ECM_Objects.MotorProductTypes
        Get
            Return Me._allMPTs
        End Get
        Set(value As ECM_Objects.MotorProductTypes)
            Me._allMPTs = value
        End Set
    End Property

    ''' <summary>
    ''' Passed on only in upload mode, like UploadFilePath.
    ''' </summary>
    Public Property UploadToProduction As Boolean
        Get
            Return Me.m_UploadToProd
        End Get
        Set(value As Boolean)
            Me.m_UploadToProd = value
        End Set
    End Property

    ''' <summary>
    ''' Set by OpenEvent to the chosen program name, alongside FilePath.
    ''' </summary>
    Public Property ModelName As String
        Get
            Return Me._modelName
        End Get
        Set(value As String)
            Me._modelName = value
        End Set
    End Property

    ''' <summary>
    ''' Write-only switch between open mode and upload mode. It sets the title and, when the
    ''' uploader exists, copies this dialog's settings into it once. A later change to App,
    ''' DataFilePath, the flags or the upload settings does not reach the uploader until this is set
    ''' again.
    ''' </summary>
    Public WriteOnly Property IsOpenDialog As Boolean
        Set(value As Boolean)
            If value Then
                Me.Title = "Open File"
            Else
                Me.Title = "Upload Files"
            End If
            If Me._uploader IsNot Nothing Then
                ' LegacyExtensions gets the related customer IDs plus the customer's own
                ' CustomerID, added to the collection RelatedCustomerIDS returned.
                Dim ex As Collections.Specialized.StringCollection = Me.App.RelatedCustomerIDS
                ex.Add(Me.App.CustomerID)
                Me._uploader.IsOpenDialog = value
                Me._uploader.LegacyExtensions = ex
                Me._uploader.OEMCode = Me.App.CustomerID
                Me._uploader.OEM = Me.App.CustomerName

                ' Images are looked up relative to the running program's base directory.
                Me._uploader.ImagePath = AppDomain.CurrentDomain.BaseDirectory

                Me._uploader.FilePath = Me.DataFilePath
                If value = False Then
                    Me._uploader.UploadToProduction = Me.UploadToProduction
                    Me._uploader.UploadFilePath = Me.UploadFilePath
                End If

                ' MPTs builds a new filtered collection at this moment, so the uploader gets the
                ' enabled types as they stand now.
                Me._uploader.MPTs = Me.MPTs

            End If

        End Set
    End Property

    ''' <summary>
    ''' Builds a new collection of only the enabled product types, keyed by UserMemory.ProductTypes,
    ''' with each value copied from MotorTypeDictionary. A flag's name does not always match its
    ''' key: ValidPrograms_3_0 gives FH_18 and ValidPrograms_MPT_35 gives Intruder.
    ''' </summary>
    Private ReadOnly Property MPTs As ECM_Objects.MotorProductTypes
        Get
            Dim _mpts As New ECM_Objects.MotorProductTypes()

            If Me.ValidPrograms_3_0 Then _mpts.Add(ECM_Objects.UserMemory.ProductTypes.FH_18, Me.MotorTypeDictionary.Item(ECM_Objects.UserMemory.ProductTypes.FH_18))
            If Me.ValidPrograms_42fr Then _mpts.Add(ECM_Objects.UserMemory.ProductTypes.Endura_42fr, Me.MotorTypeDictionary.Item(ECM_Objects.UserMemory.ProductTypes.Endura_42fr))
            If Me.ValidPrograms_Leapfrog Then _mpts.Add(ECM_Objects.UserMemory.ProductTypes.Leapfrog, Me.MotorTypeDictionary.Item(ECM_Objects.UserMemory.ProductTypes.Leapfrog))


            If Me.ValidPrograms_5_0 Then _mpts.Add(ECM_Objects.UserMemory.ProductTypes.FH_16_Turtle, Me.MotorTypeDictionary.Item(ECM_Objects.UserMemory.ProductTypes.FH_16_Turtle))
            If Me.ValidPrograms_MPT_35 Then _mpts.Add(ECM_Objects.UserMemory.ProductTypes.Intruder, Me.MotorTypeDictionary.Item(ECM_Objects.UserMemory.ProductTypes.Intruder))
            If Me.ValidPrograms_DEC_Star Then _mpts.Add(ECM_Objects.UserMemory.ProductTypes.DEC_Star, Me.MotorTypeDictionary.Item(ECM_Objects.UserMemory.ProductTypes.DEC_Star))
            If Me.ValidPrograms_59 Then _mpts.Add(ECM_Objects.UserMemory.ProductTypes.CR_59, Me.MotorTypeDictionary.Item(ECM_Objects.UserMemory.ProductTypes.CR_59))
            If Me.ValidPrograms_CR142_Lorrovex Then _mpts.Add(ECM_Objects.UserMemory.ProductTypes.CR_142_Lorrovex, Me.MotorTypeDictionary.Item(ECM_Objects.UserMemory.ProductTypes.CR_142_Lorrovex))
            If Me.ValidPrograms_CR142_ICE Then _mpts.Add(ECM_Objects.UserMemory.ProductTypes.CR_142_ICE, Me.MotorTypeDictionary.Item(ECM_Objects.UserMemory.ProductTypes.CR_142_ICE))
            If Me.ValidPrograms_CR59_ICE Then _mpts.Add(ECM_Objects.UserMemory.ProductTypes.CR_59_HRV_ICE, Me.MotorTypeDictionary.Item(ECM_Objects.UserMemory.ProductTypes.CR_59_HRV_ICE))
            If Me.ValidPrograms_CR59_Lorrovex Then _mpts.Add(ECM_Objects.UserMemory.ProductTypes.CR_59_Arctic, Me.MotorTypeDictionary.Item(ECM_Objects.UserMemory.ProductTypes.CR_59_Arctic))
            If Me.ValidPrograms_FENVOVEL Then _mpts.Add(ECM_Objects.UserMemory.ProductTypes.FENVOVEL, Me.MotorTypeDictionary.Item(ECM_Objects.UserMemory.ProductTypes.FENVOVEL))
            If Me.ValidPrograms_SpaECM Then _mpts.Add(ECM_Objects.UserMemory.ProductTypes.SpaECM, Me.MotorTypeDictionary.Item(ECM_Objects.UserMemory.ProductTypes.SpaECM))
            If Me.ValidPrograms_Xterior Then _mpts.Add(ECM_Objects.UserMemory.ProductTypes.FH_16_Xterior, Me.MotorTypeDictionary.Item(ECM_Objects.UserMemory.ProductTypes.FH_16_Xterior))
            If Me.ValidPrograms_Endura Then _mpts.Add(ECM_Objects.UserMemory.ProductTypes.Endura, Me.MotorTypeDictionary.Item(ECM_Objects.UserMemory.ProductTypes.Endura))
            If Me.ValidPrograms_Endura_Pro Then _mpts.Add(ECM_Objects.UserMemory.ProductTypes.Endura_Pro, Me.MotorTypeDictionary.Item(ECM_Objects.UserMemory.ProductTypes.Endura_Pro))
            If Me.ValidPrograms_MPT_28 Then _mpts.Add(ECM_Objects.UserMemory.ProductTypes.MPT_28, Me.MotorTypeDictionary.Item(ECM_Objects.UserMemory.ProductTypes.MPT_28))
            If Me.ValidPrograms_MPT_29 Then _mpts.Add(ECM_Objects.UserMemory.ProductTypes.MPT_29, Me.MotorTypeDictionary.Item(ECM_Objects.UserMemory.ProductTypes.MPT_29))
            If Me.ValidPrograms_SyMAX_i56 Then _mpts.Add(ECM_Objects.UserMemory.ProductTypes.SyMAX_i56, Me.MotorTypeDictionary.Item(ECM_Objects.UserMemory.ProductTypes.SyMAX_i56))
            If Me.ValidPrograms_DEC_Star_EVRALIX Then _mpts.Add(ECM_Objects.UserMemory.ProductTypes.DEC_Star_protocol_EVRALIX, Me.MotorTypeDictionary.Item(ECM_Objects.UserMemory.ProductTypes.DEC_Star_protocol_EVRALIX))
            ' LeapFrog_Select is added with no flag, so the result is never empty. With only
            ' ValidPrograms_42fr and ValidPrograms_Endura set, it holds Endura_42fr, Endura and
            ' LeapFrog_Select, in that order of adding.
            _mpts.Add(ECM_Objects.UserMemory.ProductTypes.LeapFrog_Select, Me.MotorTypeDictionary.Item(ECM_Objects.UserMemory.ProductTypes.LeapFrog_Select))

            Return _mpts
        End Get
    End Property

#Region "2016 FLAGS"

    ''' <summary>
    ''' Each ValidPrograms_* property is a plain get and set over its field. This one enables
    ''' FH_16_Turtle in MPTs.
    ''' </summary>
    Public Property ValidPrograms_5_0 As Boolean
        Get
            Return Me.m_5_0
        End Get
        Set(value As Boolean)
            Me.m_5_0 = value
        End Set
    End Property

    ''' <summary>
    ''' Enables Intruder in MPTs.
    ''' </summary>
    Public Property ValidPrograms_MPT_35 As Boolean
        Get
            Return Me.m_MPT_35
        End Get
        Set(value As Boolean)
            Me.m_MPT_35 = value
        End Set
    End Property

    Public Property ValidPrograms_DEC_Star As Boolean
        Get
            Return Me.m_DEC_Star
        End Get
        Set(value As Boolean)
            Me.m_DEC_Star = value
        End Set
    End Property

    ''' <summary>
    ''' Enables FH_18 in MPTs.
    ''' </summary>
    Public Property ValidPrograms_3_0 As Boolean
        Get
            Return Me.m_3_0
        End Get
        Set(value As Boolean)
            Me.m_3_0 = value
        End Set
    End Property

    Public Property ValidPrograms_HERO As Boolean
        Get
            Return Me.m_HERO
        End Get
        Set(value As Boolean)
            Me.m_HERO = value
        End Set
    End Property

    Public Property ValidPrograms_CR51FP As Boolean
        Get
            Return Me.m_CR51FP
        End Get
        Set(value As Boolean)
            Me.m_CR51FP = value
        End Set
    End Property

    ''' <summary>
    ''' Enables CR_59_HRV_ICE in MPTs.
    ''' </summary>
    Public Property ValidPrograms_CR59_ICE As Boolean
        Get
            Return Me.m_CR59_ICE
        End Get
        Set(value As Boolean)
            Me.m_CR59_ICE = value
        End Set
    End Property

    ''' <summary>
    ''' Enables CR_59_Arctic in MPTs.
    ''' </summary>
    Public Property ValidPrograms_CR59_Lorrovex As Boolean
        Get
            Return Me.m_CR59_Lorrovex
        End Get
        Set(value As Boolean)
            Me.m_CR59_Lorrovex = value
        End Set
    End Property

    Public Property ValidPrograms_CR142_Lorrovex As Boolean
        Get
            Return Me.m_CR142_Lorrovex
        End Get
        Set(value As Boolean)
            Me.m_CR142_Lorrovex = value
        End Set
    End Property

    Public Property ValidPrograms_CR142_ICE As Boolean
        Get
            Return Me.m_CR142_ICE
        End Get
        Set(value As Boolean)
            Me.m_CR142_ICE = value
        End Set
    End Property

    Public Property ValidPrograms_59 As Boolean
        Get
            Return Me.m_59
        End Get
        Set(value As Boolean)
            Me.m_59 = value
        End Set
    End Property

    Public Property ValidPrograms_59HRV As Boolean
        Get
            Return Me.m_59HRV
        End Get
        Set(value As Boolean)
            Me.m_59HRV = value
        End Set
    End Property

    Public Property ValidPrograms_X13 As Boolean
        Get
            Return Me.m_X13
        End Get
        Set(value As Boolean)
            Me.m_X13 = value
        End Set
    End Property

    ''' <summary>
    ''' Enables FH_16_Xterior in MPTs.
    ''' </summary>
    Public Property ValidPrograms_Xterior As Boolean
        Get
            Return Me.m_Xterior
        End Get
        Set(value As Boolean)
            Me.m_Xterior = value
        End Set
    End Property

    Public Property ValidPrograms_SpaECM As Boolean
        Get
            Return Me.m_SpaECM
        End Get
        Set(value As Boolean)
            Me.m_SpaECM = value
        End Set
    End Property

    Public Property ValidPrograms_FENVOVEL As Boolean
        Get
            Return Me.m_FENVOVEL
        End Get
        Set(value As Boolean)
            Me.m_FENVOVEL = value
        End Set
    End Property

    ''' <summary>
    ''' Enables Endura_42fr in MPTs.
    ''' </summary>
    Public Property ValidPrograms_42fr As Boolean
        Get
            Return Me.m_42fr
        End Get
        Set(value As Boolean)
            Me.m_42fr = value
        End Set
    End Property

    Public Property ValidPrograms_Leapfrog As Boolean
        Get
            Return Me.m_Leapfrog
        End Get
        Set(value As Boolean)
            Me.m_Leapfrog = value
        End Set
    End Property

    Public Property ValidPrograms_Endura As Boolean
        Get
            Return Me.m_Endura
        End Get
        Set(value As Boolean)
            Me.m_Endura = value
        End Set
    End Property

    Public Property ValidPrograms_Endura_Pro As Boolean
        Get
            Return Me.m_Endura_Pro
        End Get
        Set(value As Boolean)
            Me.m_Endura_Pro = value
        End Set
    End Property

    Public Property ValidPrograms_MPT_28 As Boolean
        Get
            Return Me.m_MPT_28
        End Get
        Set(value As Boolean)
            Me.m_MPT_28 = value
        End Set
    End Property

    Public Property ValidPrograms_MPT_29 As Boolean
        Get
            Return Me.m_MPT_29
        End Get
        Set(value As Boolean)
            Me.m_MPT_29 = value
        End Set
    End Property

    Public Property ValidPrograms_SyMAX_i56 As Boolean
        Get
            Return Me.m_SyMAX_i56
        End Get
        Set(value As Boolean)
            Me.m_SyMAX_i56 = value
        End Set
    End Property

    ''' <summary>
    ''' Enables DEC_Star_protocol_EVRALIX in MPTs.
    ''' </summary>
    Public Property ValidPrograms_DEC_Star_EVRALIX As Boolean
        Get
            Return Me.m_DEC_Star_EVRALIX
        End Get
        Set(value As Boolean)
            Me.m_DEC_Star_EVRALIX = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Counts enabled flags, not the entries MPTs builds, and the two totals differ. This count
    ''' includes HERO, CR51FP, 59HRV and X13, which MPTs ignores. It leaves out CR59_Lorrovex,
    ''' DEC_Star_EVRALIX and LeapFrog_Select. With only ValidPrograms_5_0 and ValidPrograms_HERO
    ''' set, this returns 2, while MPTs holds FH_16_Turtle and LeapFrog_Select.
    ''' </summary>
    Private ReadOnly Property NumberOfMotors As Integer
        Get
            Dim cnt As Integer = 0

            If Me.ValidPrograms_5_0 Then cnt += 1
            If Me.ValidPrograms_3_0 Then cnt += 1
            If Me.ValidPrograms_MPT_35 Then cnt += 1
            If Me.ValidPrograms_59 Then cnt += 1
            If Me.ValidPrograms_59HRV Then cnt += 1
            If Me.ValidPrograms_CR51FP Then cnt += 1
            If Me.ValidPrograms_CR59_ICE Then cnt += 1
            If Me.ValidPrograms_CR142_Lorrovex Then cnt += 1
            If Me.ValidPrograms_CR142_ICE Then cnt += 1
            If Me.ValidPrograms_HERO Then cnt += 1
            If Me.ValidPrograms_X13 Then cnt += 1
            If Me.ValidPrograms_Xterior Then cnt += 1
            If Me.ValidPrograms_SpaECM Then cnt += 1
            If Me.ValidPrograms_FENVOVEL Then cnt += 1
            If Me.ValidPrograms_42fr Then cnt += 1
            If Me.ValidPrograms_Leapfrog Then cnt += 1
            If Me.ValidPrograms_Endura Then cnt += 1
            If Me.ValidPrograms_Endura_Pro Then cnt += 1
            If Me.ValidPrograms_MPT_28 Then cnt += 1
            If Me.ValidPrograms_MPT_29 Then cnt += 1
            If Me.ValidPrograms_DEC_Star Then cnt += 1
            If Me.ValidPrograms_SyMAX_i56 Then cnt += 1

            Return cnt
        End Get
    End Property

#End Region

#Region " Event Handlers "

    Private Sub _uploader_Initialized() Handles _uploader.Completed

    End Sub

    ''' <summary>
    ''' Records the chosen path and program for the caller and then closes with a True result. The
    ''' Closing handler stops the uploader threads on the way out.
    ''' </summary>
    Private Sub OpenEvent(ByVal path As String, ByVal programName As String) Handles _uploader.OpenEvent
        Me.FilePath = path
        Me.ModelName = programName
        Me.DialogResult = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Also closes with True, so a True result alone does not mean a file was chosen. FilePath and
    ''' ModelName keep whatever they held before.
    ''' </summary>
    Private Sub CloseEvent() Handles _uploader.CloseEvent
        Me.DialogResult = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs on every way the window closes, including OpenEvent and CloseEvent, so the uploader's
    ''' threads are stopped before the window goes away.
    ''' </summary>
    Private Sub FormCloseEvent(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If Me._uploader IsNot Nothing Then
            Me._uploader.StopThreads()
        End If
    End Sub


#End Region

End Class
