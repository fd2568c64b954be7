' Hosts an embedded program dialog (pgmDialog) that either opens a motor program or manages
' uploaded ones, and reacts to its edit, copy, delete, open and close events. The caller sets the
' customer, path and motor-type properties first and then IsOpenDialog, which pushes them into
' pgmDialog in one step. Edit, copy and delete each load the application file named by the event's
' path and take the first model whose name matches. When they change something, they save through
' ECM_ModelFileCompiler and have pgmDialog reload its list. Opening stores the chosen path and
' model name and closes with a True result, and every close stops pgmDialog's threads.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Threading

Imports ECM_Objects
Imports System.Collections.Specialized

Imports C1.WPF.FlexGrid
Imports C1.WPF.DataGrid
Imports System.IO

''' <summary>
''' Interaction logic for dlgOpenUpload.xaml
''' </summary>
Partial Public Class dlgOpenUpload
    #Region "Attributes"

        ''' <summary>
        ''' Set by OpenEvent together with _modelName. The caller reads both after ShowDialog
        ''' returns True.
        ''' </summary>
        Private _filePath As String = String.Empty
        Private _modelName As String = String.Empty
        Private _customerID As String = String.Empty
        ''' <summary>
        ''' Shared by reference with the caller. The IsOpenDialog setter appends the customer ID to
        ''' this same collection.
        ''' </summary>
        Private _relatedCustomerIDs As StringCollection
        Private _customerName As String = String.Empty
        Private _startupPath As String = String.Empty
        Private _motorTypeDictionary As MotorProductTypes
        Private _dataFilePath As String = String.Empty

    #End Region

    #Region "Properties"

        ''' <summary>
        ''' Like MotorTypeDictionary, StartupPath, CustomerName, CustomerID and RelatedCustomerIDs,
        ''' this value is copied into pgmDialog only when IsOpenDialog is set. Later changes are not
        ''' forwarded.
        ''' </summary>
        Property DataFilePath As String
            Get
                Return _dataFilePath
            End Get
            Set(value As String)
                _dataFilePath = value
            End Set
        End Property
        Property MotorTypeDictionary As MotorProductTypes
            Get
                Return _motorTypeDictionary
            End Get
            Set(value As MotorProductTypes)
                _motorTypeDictionary = value
            End Set
        End Property

        Property StartupPath As String
            Get
                Return _startupPath
            End Get
            Set(value As String)
                _startupPath = value
            End Set
        End Property

        Property CustomerName As String
            Get
                Return _customerName
            End Get
            Set(value As String)
                _customerName = value
            End Set
        End Property

        Property RelatedCustomerIDs As StringCollection
            Get
                Return _relatedCustomerIDs
            End Get
            Set(value As StringCollection)
                _relatedCustomerIDs = value
            End Set
        End Property

        Property CustomerID As String
            Get
                Return _customerID
            End Get
            Set(value As String)
                _customerID = value
            End Set
        End Property

        ''' <summary>
        ''' Stays empty until OpenEvent fires, so it is meaningful only after ShowDialog returns
        ''' True.
        ''' </summary>
        Property FilePath As String
            Get
                Return Me._filePath
            End Get
            Set(ByVal value As String)
                Me._filePath = value
            End Set
        End Property

        Property ModelName As String
            Get
                Return Me._modelName
            End Get
            Set(ByVal value As String)
                Me._modelName = value
            End Set
        End Property

        ''' <summary>
        ''' Must be set last, after the customer, path and motor-type properties, because the setter
        ''' copies their current values into pgmDialog. True gives a 440-high "Open File" window,
        ''' and False gives a 770-high "Upload Files" one.
        ''' </summary>
        Public WriteOnly Property IsOpenDialog As Boolean
            Set(value As Boolean)
                If (value) Then
                    Me.Title = "Open File"
                    Me.Height = 440
                Else
                    Me.Title = "Upload Files"
                    Me.Height = 770
                End If

                ' legacyCodes refers to the same StringCollection as RelatedCustomerIDs, so the
                ' caller's collection gains CustomerID, and setting this property twice adds it
                ' twice. RelatedCustomerIDs must be non-null, or Add throws a
                ' NullReferenceException.
                Dim legacyCodes As StringCollection = Me.RelatedCustomerIDs
                legacyCodes.Add(Me.CustomerID)
                Me.pgmDialog.IsOpenDialog = value

                ' The legacy extension list holds every related customer ID followed by the
                ' customer's own ID.
                Me.pgmDialog.LegacyExtensions = legacyCodes
                Me.pgmDialog.OEMCode = Me.CustomerID
                Me.pgmDialog.OEM = Me.CustomerName
                Me.pgmDialog.ImagePath = Me.StartupPath
                Me.pgmDialog.FilePath = Me.DataFilePath
                Me.pgmDialog.MPTs = Me.MotorTypeDictionary
            End Set
        End Property

    #End Region

    #Region "Constructors"

        ''' <summary>
        ''' The window is kept out of the taskbar and centred on screen. The caller sets the
        ''' properties after construction.
        ''' </summary>
        Sub New()

            ' This call is required by the Windows Form Designer.
            Me.InitializeComponent()

            ' Add any initialization after the InitializeComponent() call.
            Me.ShowInTaskbar = False
            Me.WindowStartupLocation = Windows.WindowStartupLocation.CenterScreen

        End Sub

    #End Region

    #Region "Functions"

        #Region "Events"

            #Region "Edit Event"
            ''' <summary>
            ''' Edits the metadata of one model in the application file at path. Only a model whose
            ''' status is Current may be edited, and a name that matches no model does nothing.
            ''' </summary>
            Private Sub EditEvent(ByVal path As String, ByVal modelName As String) Handles pgmDialog.EditEvent
                ' A fresh application object is read from path on each event, so the edit starts
                ' from the file's saved contents.
                Dim originalApp As New ECM_Objects.ECM_Application("")
                originalApp.Load(path, "")

                Dim thisMdl As ECM_Objects.ECM_Model = Nothing

                For Each mdl As ECM_Objects.ECM_Model In originalApp.Models
                    If (mdl.MdlName = modelName) Then
                        thisMdl = mdl
                        Exit For
                    End If
                Next

                If Not (thisMdl Is Nothing) Then
                    If (thisMdl.PublicationStatus <> ECM_Model.PubState.Current) Then
                        MsgBox("Edit allowed only on motor programs with status 'Current'.", MsgBoxStyle.OkOnly, "Status Error")
                        Exit Sub
                    Else

                        Dim editor As New dlgMdlEdit
                        editor.txtMtrPgmName.Text = thisMdl.MdlName
                        editor.txtOEMPrtNbr.Text = thisMdl.OEMPartNumber
                        editor.txtRPNbr.Text = thisMdl.RPartNumber
                        ' The combo starts at Current because only Current models reach this
                        ' point.
                        editor.cboPubStatus.Text = "Current"
                        editor.txtNotes.Text = thisMdl.Notes

                        ' Nothing is changed or saved if the editor is cancelled. The editor has
                        ' already checked field formats, so only name uniqueness remains to be
                        ' checked here.
                        If editor.ShowDialog = True Then

                            'Change file name if it changes.  (note:dialog validates all the field that need validation other than uniqueness of program name, checked here)
                            If Not (thisMdl.MdlName = editor.txtMtrPgmName.Text) Then
                                ' The clash check covers every model in the application, whatever
                                ' its status. On a clash the whole edit is dropped, including the
                                ' other field changes.
                                For Each mdl As ECM_Objects.ECM_Model In originalApp.Models
                                    If (mdl.MdlName = editor.txtMtrPgmName.Text) Then
                                        MsgBox("Motor Program by that name already exists.  Motor program not changed.", MsgBoxStyle.OkOnly, "Name Error")
                                        Exit Sub
                                    End If
                                Next
                                ' The model is taken out before its name changes and added back
                                ' afterwards, so Models holds the same object under the new name.
                                originalApp.Models.Remove(thisMdl)
                                thisMdl.MdlName = editor.txtMtrPgmName.Text
                                originalApp.Models.Add(thisMdl)
                            End If

                            ' Maps the combo text to a status: "Published" becomes Pending and
                            ' "Deleted" becomes Delete. Any other text leaves the status
                            ' unchanged.
                            Select Case editor.cboPubStatus.Text
                                Case "Current"
                                    thisMdl.PublicationStatus = ECM_Objects.ECM_Model.PubState.Current
                                Case "Deleted"
                                    thisMdl.PublicationStatus = ECM_Objects.ECM_Model.PubState.Delete
                                Case "Published"
                                    thisMdl.PublicationStatus = ECM_Objects.ECM_Model.PubState.Pending
                            End Select

                            thisMdl.Notes = editor.txtNotes.Text
                            thisMdl.OEMPartNumber = editor.txtOEMPrtNbr.Text
                            thisMdl.RPartNumber = editor.txtRPNbr.Text

                            ' The whole application is written back, then pgmDialog reloads so its
                            ' list shows the new values.
                            Dim fileCompiler As New ECM_ModelFileCompiler()
                            fileCompiler.SaveApplication(originalApp, "", "")
                            Me.pgmDialog.ReloadLocalApps()
                        End If
                    End If
                End If

            End Sub
            #End Region

            #Region "Copy Event"
            ''' <summary>
            ''' Copies one model from the application at path into an application the user names.
            ''' The target must exist, the model must not be Deleted or Undefined, and the target
            ''' may not already hold a model of the same name. A Current or Pending model may be
            ''' copied only into a target with no Current model.
            ''' </summary>
            Private Sub CopyEvent(ByVal path As String, ByVal modelName As String) Handles pgmDialog.CopyEvent
                Dim app As ECM_Objects.ECM_Application = Nothing
                Dim model As ECM_Objects.ECM_Model = Nothing
                Dim fileCompiler As New ECM_ModelFileCompiler()
                Dim isUploadApp As Boolean = False
                Dim isAppStarter As Boolean = False
                Dim originalApp As New ECM_Objects.ECM_Application("")
                originalApp.Load(path, "")

                For Each mdl As ECM_Objects.ECM_Model In originalApp.Models
                    If (mdl.MdlName = modelName) Then
                        model = mdl
                        Exit For
                    End If
                Next

                ' The window is hidden while the input box and messages are shown. Every exit path
                ' below sets it back to Visible.
                Me.Visibility = Windows.Visibility.Collapsed

                Dim msg As String = "Please enter the name of the Application to which this motor program should be copied."
                Dim msgTitle As String = "Target Application Identification"
                Dim strResponse As String = InputBox(msg, msgTitle)

                ' An empty reply, which includes cancelling the input box, ends the copy with no
                ' message.
                If (strResponse = "") Then
                    Me.Visibility = Windows.Visibility.Visible
                    Exit Sub
                Else
                    ' When FindApp returns Nothing, the copy stops below with the not-found
                    ' message.
                    app = Me.pgmDialog.FindApp(strResponse)

                    If Not (app Is Nothing) Then
                        isUploadApp = True
                    Else
                        isUploadApp = False
                    End If

                End If

                If Not (isUploadApp) And Not (isAppStarter) Then
                    MsgBox("Application name provided could not be found.  Motor Program not copied.", MsgBoxStyle.OkOnly, "Copy Error")
                    Me.Visibility = Windows.Visibility.Visible
                    Exit Sub
                ElseIf (isUploadApp) Then
                    Dim targetInfo = app.Info
                Else

                End If

                ' If no source model matched the name, nothing is copied and the window simply
                ' reappears.
                If Not (model Is Nothing) Then

                    If (model.PublicationStatus = ECM_Model.PubState.Delete) Or (model.PublicationStatus = ECM_Model.PubState.Undefined) Then
                        MsgBox("Attempting to copy a program with status 'Deleted' or 'Undefined'.  Copy not allowed.", MsgBoxStyle.OkOnly, "Copy Error")
                        Me.Visibility = Windows.Visibility.Visible
                        Exit Sub
                    End If

                    'If it should be current, check to see if there is a current one, if so abort.
                    '(Rule here must be_ you can't import a pending with the same name as one that's current.  if you are importing always the copy will be the current one.  This is allowed only on customer apps.)
                    If (model.PublicationStatus = ECM_Model.PubState.Current) Or (model.PublicationStatus = ECM_Model.PubState.Pending) Then
                        ' Any Current model in the target blocks the copy, whatever its name. For
                        ' example, a Pending model sent to a target holding one Current model is
                        ' refused here before it could be promoted below.
                        For Each mdl As ECM_Model In app.Models
                            If (mdl.PublicationStatus = ECM_Model.PubState.Current) Then
                                MsgBox("Target application already has a 'Current' program.  To perform this operation there cannot be a 'Current' program in the target application.  Copy aborted.", MsgBoxStyle.OkOnly, "Copy Error")
                                Me.Visibility = Windows.Visibility.Visible
                                Exit Sub
                            End If
                        Next
                    End If

                    'If a model with that name already exists then MsgBox and Exit
                    For Each mdl As ECM_Model In app.Models
                        If (mdl.MdlName = model.MdlName) Then
                            MsgBox("A motor program by that name already exists in the target application.  Motor Program not copied.", MsgBoxStyle.OkOnly, "Copy Error")
                            Me.Visibility = Windows.Visibility.Visible
                            Exit Sub
                        End If
                    Next

                    ' A Pending copy arrives as Current and a Current copy stays Current. Any
                    ' other status not rejected above is kept.
                    If (model.PublicationStatus = ECM_Model.PubState.Pending) Then
                        model.PublicationStatus = ECM_Model.PubState.Current
                    End If

                    ' Make sure new Guid corresponding to new Application
                    model.EE.GUID_ee = System.Guid.NewGuid()
                    ' The model object from the source is changed in memory and added to the
                    ' target. The source application is not saved here, so its file keeps the
                    ' original status and GUID.
                    app.Models.Add(model)
                    ' Only the target application is saved, and pgmDialog then reloads so the copy
                    ' appears.
                    fileCompiler.SaveApplication(app, "", "")
                    Me.Visibility = Windows.Visibility.Visible
                    Me.pgmDialog.ReloadLocalApps()

                Else
                    Me.Visibility = Windows.Visibility.Visible
                End If
            End Sub
            #End Region

            #Region "Delete Event"
            ''' <summary>
            ''' Marks a model as Delete rather than removing it, after a Yes/No confirmation. Only
            ''' that model is written back, through SaveModel.
            ''' </summary>
            Private Sub DeleteEvent(ByVal path As String, ByVal modelName As String) Handles pgmDialog.DeleteEvent
                Dim originalApp As New ECM_Objects.ECM_Application("")
                originalApp.Load(path, "")

                Dim thisMdl As ECM_Objects.ECM_Model = Nothing

                For Each mdl As ECM_Objects.ECM_Model In originalApp.Models
                    If (mdl.MdlName = modelName) Then
                        thisMdl = mdl
                        Exit For
                    End If
                Next

                If Not (thisMdl Is Nothing) Then

                    Dim Deletethis As MsgBoxResult = MsgBox("Are you sure you want to delete this Motor Program?", MsgBoxStyle.YesNo, "Are you sure?")
                    If Deletethis = MsgBoxResult.Yes Then

                        thisMdl.PublicationStatus = ECM_Objects.ECM_Model.PubState.Delete
                        Dim FC As New ECM_ModelFileCompiler()
                        FC.SaveModel(originalApp, thisMdl, "")
                        MsgBox("Deleted.", MsgBoxStyle.OkOnly, "Delete Confirmation")
                    End If

                    ' The list reloads whether the user answered Yes or No. A name that matches no
                    ' model skips both the prompt and the reload.
                    Me.pgmDialog.ReloadLocalApps()
                Else

                End If

            End Sub
            #End Region

            #Region "Open Event"
            ''' <summary>
            ''' Records the chosen file and model, which the caller reads through FilePath and
            ''' ModelName once ShowDialog returns True.
            ''' </summary>
            Private Sub OpenEvent(ByVal path As String, ByVal modelName As String) Handles pgmDialog.OpenEvent
                Me.FilePath = path
                Me.ModelName = modelName
                Me.DialogResult = True
                Me.Close()
            End Sub
            #End Region

            #Region "Close Event"
            ''' <summary>
            ''' Lets pgmDialog dismiss the whole window with a False result.
            ''' </summary>
            Private Sub CloseEvent() Handles pgmDialog.CloseEvent
                Me.DialogResult = False
                Me.Close()
            End Sub

            #End Region

            ''' <summary>
            ''' Runs on every close, including those from OpenEvent, CloseEvent and the window
            ''' frame, so pgmDialog's threads stop however the dialog ends. The check skips the call
            ''' when pgmDialog is Nothing.
            ''' </summary>
            Private Sub WindowCloseEvent(sender As Object, e As CancelEventArgs) Handles Me.Closing
                If Not (Me.pgmDialog Is Nothing) Then
                    Me.pgmDialog.StopThreads()
                End If
            End Sub

        #End Region

    #End Region


End Class
